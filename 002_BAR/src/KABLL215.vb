' Shows the wage entries of the current user's catalogue in the grid LOANZ, lets the user filter
' them through the search box SUEIN, and passes the chosen entry's number to the owner form. On
' load, L_START opens two ODBC connections. It then calls L_HOLE_VG, which restores window size,
' position and menu toggles from the per-user KAVOR settings row and finds the catalogue key uk_lo
' through KAUSER and KASKAT. Last, L_LO_EIN fills dtKASLON from KASLON and binds a DataView of it
' to the grid. L_SETZE_VG writes the settings back on close and after several menu clicks. The
' flag StartMerker keeps some handlers quiet while startup is still setting controls.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports GL.iBSTranslate
Partial Friend Class KABLL215
    Inherits iBSForm

#Region "Deklarationen"
    ''' <summary>
    ''' L_START sets this as the window caption, and tsm_INFO_Click reuses it (through Me.Text) as
    ''' the caption of the info window.
    ''' </summary>
    Private Me_Text As String = "Liste Lohn [28.02.2018]"

    ''' <summary>
    ''' Supplies the user name, firm and the two connection strings read by L_START, L_HOLE_VG,
    ''' L_SETZE_VG and the grid setup.
    ''' </summary>
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Opened in L_START and closed in FormClosed. cnnPGMKAIBS carries every query in this form,
    ''' and the connection string of cnnPGMDBIBS is also handed to the grid for its layout storage.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection
    Dim transPGM As OdbcTransaction

    ''' <summary>
    ''' Shared by L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click. Each one rebinds SelectCommand and
    ''' clears the table before filling, so dtKAVOR holds the result of whichever query ran last.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    ''' <summary>
    ''' Holds the catalogue row found in L_HOLE_VG, whose UK_LO column becomes uk_lo.
    ''' </summary>
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As New DataTable

    Dim daKASGEW As New OdbcDataAdapter
    Dim dtKASGEW As New DataTable

    ''' <summary>
    ''' dtKASLON is the table the grid shows. orKASLON is set to the same DataTable object after
    ''' each load, so F3 can rebuild an unfiltered view from it after a search.
    ''' </summary>
    Dim daKASLON As New OdbcDataAdapter
    Dim dtKASLON As New DataTable
    Dim dvKASLON As DataView
    Dim orKASLON As New DataTable

    ''' <summary>
    ''' Stays True during startup. tsm_NORM_Click, tsm_SCHRIST_CheckedChanged and SUEIN_KeyDown
    ''' return at once while it is set. L_START clears it at the end, and so does the first Paint.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Restored from the KAVOR settings. An X_POS of 0 means the form is centred on screen instead
    ''' of placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Number of rows loaded by L_LO_EIN. It is used as the progress bar maximum and reset to 0
    ''' when the catalogue is empty.
    ''' </summary>
    Dim lozae As Integer = 0
    ''' <summary>
    ''' Catalogue key read from KASKAT.UK_LO in L_HOLE_VG. L_LO_EIN passes it as the KATALOG
    ''' parameter, so it must be set before the list is loaded.
    ''' </summary>
    Dim uk_lo As String = ""
    Dim KeineEvents As Boolean = True

#End Region

#Region "Sub Routine"

#Region "Feldtransfer Datenbank -> UI"

    'Feldtransfer Integer aus DB von DataRow in UI iBSuCombo
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UCBO As iBSuCombo)
        ' DBNull gives an empty ToString, which clears the combo to Nothing. Any other value is
        ' converted with CInt, so a stored "12" selects value 12.
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    'Feldtransfer Double aus DB von DataRow in UI iBSuNumeric Editor
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UNE As iBSuNumericEditor)

        ' Empty and zero both end as 0 in the editor, so the editor never shows a blank here. A
        ' stored 2.5 shows as 2.5.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    'Feldtransfer Integer aus DB von DataRow in UI iBSuNumeric Editor
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UNE As iBSuNumericEditor)

        ' Unlike the Double variant, an empty or zero value leaves the editor at Nothing, so it
        ' shows blank rather than 0.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    'Feldtransfer Long aus DB von DataRow in UI iBSuNumeric Editor
    Private Sub DB2UNELong(ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As iBSuNumericEditor)

        ' Same rule as the Integer variant: an empty or zero value leaves the editor at Nothing.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

#End Region

#Region "Feldtransfer UI -> Datenbank"

    'Feldtransfer Integer aus UI iBSuCombo in DB von DataRow
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow,
                               ByVal ue_FeldName As String,
                               ByRef ue_UCBO As iBSuCombo,
                               ByVal ue_DBNull As Boolean,
                               ByVal ue_Wert As Integer)

        ' A combo with a value writes that value. An empty combo writes DBNull when ue_DBNull is
        ' True, otherwise the fallback ue_Wert.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    'Feldtransfer Double aus UI iBSuNuimeric Editor in DB von DataRow
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UNE As iBSuNumericEditor,
                            ByVal ue_DBNull As Boolean,
                            ByVal ue_Wert As Double)

        ' Nothing, empty text and zero are all treated as "no value", and each writes DBNull or
        ' ue_Wert as chosen by ue_DBNull. Example: editor 0, ue_DBNull False, ue_Wert 1.5 stores
        ' 1.5.
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString() <> "" Then
                If Not CDbl(ue_UNE.Value) = 0 Then
                    ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    'Feldtransfer Integer aus UI iBSuNuimeric Editor in DB von DataRow
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UNE As iBSuNumericEditor,
                            ByVal ue_DBNull As Boolean,
                            ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString() <> "" Then
                ' The zero test uses CDbl but the stored value uses CInt. An editor value of 0.4
                ' therefore passes the test, and CInt(0.4) writes 0 into the column.
                If Not CDbl(ue_UNE.Value) = 0 Then
                    ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    'Feldtransfer Long aus UI iBSuNuimeric Editor in DB von DataRow
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean,
                           ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString() <> "" Then
                ' Here the zero test itself uses CLng, so 0.4 becomes 0 and follows the no-value
                ' branch (DBNull or ue_Wert).
                If Not CLng(ue_UNE.Value) = 0 Then
                    ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

#End Region

    Private Sub KABLL215_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub KABLL215_MouseLeave(sender As Object, e As System.EventArgs) Handles Me.MouseLeave

    End Sub

    ''' <summary>
    ''' All setup happens in L_START. Translation of the controls runs once, after L_START has
    ''' finished.
    ''' </summary>
    Private Sub KABLL215_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        L_START()

        Call iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' "AUS" hides the progress bar and shows button F2 in its place. Any other ART resets the bar
    ''' to 0, gives it F2's width, hides F2 and sets the maximum to V_MAX. With Step 1, each
    ''' PerformStep advances one row, so 250 rows fill the bar after 250 steps.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            F2.Show()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = F2.Width
            F2.Hide()
            UPB.Maximum = V_MAX
            ' With UPB_WiN set, the themed fill is used (alpha 0). Otherwise the bar is drawn in
            ' the colours UPB_FARBE_V and UPB_FARBE_H.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = 0
            Else
                UPB.FillAppearance.ThemedElementAlpha = 3
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Loads the settings string DRVOR for this form and user from KAVOR, creating a default row
    ''' when none exists, and applies it to the window and menus. Its settings part then reads the
    ''' user's catalogue from KAUSER and KASKAT to set uk_lo. If no catalogue is found, the user is
    ''' told and the form is closed through F7.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select, so Update
            ' below can store a newly created default row.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim CFG_VG As String = ""

            ' The row count from this second Fill decides the branch. Zero means this form and
            ' user have no saved settings, so a default row is created.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim drNew As DataRow
                drNew = dtKAVOR.NewRow

                ' Defaults: position 0/0 (which later means centred), size 700 by 700, not
                ' maximized.
                PutItemID(CFG_VG, "X_POS", "0")
                PutItemID(CFG_VG, "Y_POS", "0")
                PutItemID(CFG_VG, "ME_X", "700")
                PutItemID(CFG_VG, "ME_Y", "700")
                PutItemID(CFG_VG, "MERKER_MAX", "F")

                drNew("DRVOR") = CFG_VG
                drNew("PROGRAMM") = Me.Name
                drNew("BENUTZER") = AppVar.BENUTZER


                dtKAVOR.Rows.Add(drNew)

                ' The default row is inserted at once, so a later L_SETZE_VG finds a row to
                ' update.
                daKAVOR.Update(dtKAVOR)

            Else

                CFG_VG = CStr(dtKAVOR.Rows(0)("DRVOR"))

            End If

            ' When maximized is stored, the size and position items are skipped.
            If iBSStr(GetItemID(CFG_VG, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                ' A stored size below 200 or one that cannot be converted falls back to 700. For
                ' example, ME_X "150" gives a width of 700.
                Dim x As Integer = CInt(700)
                Dim y As Integer = CInt(700)

                Try
                    x = CInt(GL.GLModule.iBSInt(GL.UFModule.GetItemID(CFG_VG, "ME_X")))
                    y = CInt(GL.GLModule.iBSInt(GL.UFModule.GetItemID(CFG_VG, "ME_Y")))
                    If x < 200 Then x = 700
                    If y < 200 Then y = 700
                Catch ex As Exception
                    x = 700
                    y = 700
                End Try

                X_POS = CInt(GL.GLModule.iBSInt(GL.UFModule.GetItemID(CFG_VG, "X_POS")))
                Y_POS = CInt(GL.GLModule.iBSInt(GL.UFModule.GetItemID(CFG_VG, "Y_POS")))

                ' With X_POS 0 the stored Y_POS is not used and the form opens centred. Any other
                ' X_POS applies the stored position and size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, x, y)
                End If

            End If
            Dim Screens() As Screen = Screen.AllScreens
            Dim _weiter As Boolean = False
            Dim ScreenString As String = ""
            ' The saved position is kept if it lies within the right and bottom edge of at least
            ' one screen, otherwise the window is reset. Example: X_POS 2500 with a single
            ' 1920-pixel-wide screen triggers a reset.
            For Each BildSchirm As Screen In Screens
                ScreenString &= BildSchirm.DeviceName
                Dim X_AUS As Integer = CInt(BildSchirm.Bounds.Right)
                Dim Y_AUS As Integer = CInt(BildSchirm.Bounds.Bottom)
                If X_POS <= X_AUS AndAlso Y_POS <= Y_AUS Then
                    _weiter = True
                    Exit For
                End If
            Next
            ' StartMerker is cleared just for this call because tsm_NORM_Click returns while it is
            ' set. The reset moves the form to 0/0 at 700 by 700 and saves the settings.
            If _weiter = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' A missing or "N" entry sorts by number; any other stored value sorts by description.
            ' Only the menu checks are set here, and L_LO_EIN reads them when L_START loads the
            ' list.
            If iBSStr(GetItemID(CFG_VG, "SORT")) = "" Then
                tsm_SORT_NR.Checked = True
            Else
                If iBSStr(GetItemID(CFG_VG, "SORT")) = "N" Then
                    tsm_SORT_NR.Checked = True
                Else
                    tsm_SORT_BEZ.Checked = True
                End If
            End If

            ' tsm_AUF_TL takes priority when both are stored as "T". If neither is "T", both items
            ' keep their designer state.
            If iBSStr(GetItemID(CFG_VG, "tsm_AUF_TL")) = "T" Then
                tsm_AUF_TL.Checked = True
                tsm_AUF_SU.Checked = False
            Else
                If iBSStr(GetItemID(CFG_VG, "tsm_AUF_SU")) = "T" Then
                    tsm_AUF_SU.Checked = True
                    tsm_AUF_TL.Checked = False
                End If
            End If

            ' L_SCHRIST is called directly because tsm_SCHRIST_CheckedChanged ignores the change
            ' while StartMerker is True.
            If iBSStr(GetItemID(CFG_VG, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(CFG_VG, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Tooltips default to on when the key is missing. L_START later turns UTOOLTIP off
            ' when this item ends up unchecked.
            If iBSStr(GetItemID(CFG_VG, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(CFG_VG, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            ' tsm_NFE defaults to off. When checked, L_UEB minimizes the form after each
            ' hand-over.
            If iBSStr(GetItemID(CFG_VG, "tsm_NFE")) = "" Then
                tsm_NFE.Checked = False
            Else
                If iBSStr(GetItemID(CFG_VG, "tsm_NFE")) = "T" Then
                    tsm_NFE.Checked = True
                Else
                    tsm_NFE.Checked = False
                End If
            End If

        Catch ex As Exception
            ' On failure the error is logged and the method returns before the catalogue lookup,
            ' so uk_lo is not set in this run.
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' Reads the user's KAUSER record, whose KATALOG column gives the catalogue number to look
        ' up in KASKAT.
        Dim cmdKAUSER As New OdbcCommand
        Try
            cmdKAUSER.Connection = cnnPGMKAIBS
            cmdKAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdKAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAUSER.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdKAUSER
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)
        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
        Finally
            If cmdKAUSER IsNot Nothing Then
                cmdKAUSER.Dispose()
            End If
        End Try
        Dim KA As String = ""
        If dtKAUSER.Rows.Count > 0 Then KA = iBSStr(dtKAUSER.Rows(0)("KATALOG")).Trim
        ' An empty catalogue number or a missing user record falls back to catalogue "1".
        If KA = "" Then KA = "1"
        Dim cmdKAKUSK As New OdbcCommand
        Try
            cmdKAKUSK.Connection = cnnPGMKAIBS
            ' The catalogue is looked up by firm KT_FIRMA and the catalogue number from the user
            ' record.
            cmdKAKUSK.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdKAKUSK.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdKAKUSK.Parameters.Add("NUMMER", OdbcType.Char).Value = KA
            cmdKAKUSK.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdKAKUSK
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)
            ' With no catalogue row the list cannot be filtered. The user is told, and F7 is
            ' clicked, which saves the settings and closes the form.
            If dtKASKAT.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & KA & "' ist im Benutzer nicht definiert!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")

                DollarStatus = 0

                ASK()

                F7.PerformClick()
                Exit Sub

            End If
            ' This key is the KATALOG filter that L_LO_EIN uses for KASLON.
            uk_lo = iBSStr(dtKASKAT.Rows(0)("UK_LO")).Trim
        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
        Finally
            If cmdKAKUSK IsNot Nothing Then cmdKAKUSK.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current window state and menu toggles into DRVOR of this form's KAVOR row. It
    ''' first re-selects that row, because tsm_INFO_Click may have left the shared adapter pointing
    ''' at the global row. It expects the row created or read by L_HOLE_VG: with no row, Rows(0)
    ''' throws and the catch shows the error message.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim CFG_VG As String = ""

            CFG_VG = CStr(dtKAVOR.Rows(0)("DRVOR"))

            Dim drVMK As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(CFG_VG, "MERKER_MAX", "T")
            Else
                PutItemID(CFG_VG, "MERKER_MAX", "F")

            End If

            ' Position is stored only in the normal window state, so a minimized or maximized form
            ' keeps the last normal position. Width and height are stored in every state.
            If Me.WindowState = FormWindowState.Normal Then
                PutItemID(CFG_VG, "X_POS", Me.Location.X)
                PutItemID(CFG_VG, "Y_POS", Me.Location.Y)
            End If

            PutItemID(CFG_VG, "ME_X", Me.Width)
            PutItemID(CFG_VG, "ME_Y", Me.Height)

            If tsm_SORT_NR.Checked = True Then
                PutItemID(CFG_VG, "SORT", "N")
            Else
                PutItemID(CFG_VG, "SORT", "B")
            End If

            ' When neither start mode is checked, both stored entries keep their previous values.
            If tsm_AUF_TL.Checked = True Then
                PutItemID(CFG_VG, "tsm_AUF_TL", "T")
                PutItemID(CFG_VG, "tsm_AUF_SU", "F")
            End If

            If tsm_AUF_SU.Checked = True Then
                PutItemID(CFG_VG, "tsm_AUF_SU", "T")
                PutItemID(CFG_VG, "tsm_AUF_TL", "F")
            End If

            If tsm_SCHRIST.Checked = True Then
                PutItemID(CFG_VG, "tsm_SCHRIST", "T")
            Else
                PutItemID(CFG_VG, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(CFG_VG, "tsm_TT", "T")
            Else
                PutItemID(CFG_VG, "tsm_TT", "F")
            End If

            If tsm_NFE.Checked = True Then
                PutItemID(CFG_VG, "tsm_NFE", "T")
            Else
                PutItemID(CFG_VG, "tsm_NFE", "F")
            End If

            drVMK("DRVOR") = CFG_VG
            drVMK("PROGRAMM") = Me.Name
            drVMK("BENUTZER") = AppVar.BENUTZER

            ' Update uses the commands generated by the builder above, and the form name and user
            ' stay the row's key.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' Any failure while reading or writing the settings, including a missing KAVOR row,
            ' ends here with a message box.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABLL215")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")

            DollarStatus = 0

            ASK()

            Exit Sub

        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Flashes F7 for 100 ms, saves the settings and closes both connections. After closing through
    ''' F7, the settings are therefore written twice, once in F7_Click and once here.
    ''' </summary>
    Private Sub KABLL215_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        F7.BackColor = F7Farbe

        Me.Refresh()
        Threading.Thread.Sleep(100)

        F7.BackColor = BAR_Global.F7_FARBE_H

        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABLL215_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABLL215_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Focus follows the stored start mode: search mode focuses the search box, list mode focuses
    ''' the grid with its first row active. With neither mode checked, focus is not moved.
    ''' </summary>
    Private Sub KABLL215_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If tsm_AUF_SU.Checked = True Then
            iBS_SetStatusText("Suchbegriff eingeben...")
            Me.Refresh()
            SUEIN.Focus()
        End If
        If tsm_AUF_TL.Checked = True Then
            iBS_SetStatusText("Gerät wählen...")
            Me.Refresh()
            LOANZ.Focus()
            If LOANZ.Rows.Count > 0 Then LOANZ.Rows(0).Activated = True
        End If
    End Sub

    ''' <summary>
    ''' The first paint ends the startup phase for the handlers that test StartMerker.
    ''' </summary>
    Private Sub KABLL215_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Exit Sub
        StartMerker = False
    End Sub

#End Region

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click

        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click

        Process.Start("notepad.exe")

    End Sub

    ''' <summary>
    ''' Remote maintenance uses the same path as tsm_FAVI.
    ''' </summary>
    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click

        tsm_FAVI.PerformClick()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar button shares the menu item's reset logic.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets the form to the top-left corner at 700 by 700 in the normal state and saves the
    ''' settings. It does nothing during startup, which is why L_HOLE_VG clears StartMerker before
    ''' calling it.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = CInt(700)
        Me.Height = CInt(700)
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' The Options menu is reopened so several options can be toggled in a row. This option is
    ''' saved at once, while tsm_SCHRIST and tsm_TT are saved only with the next L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NFE_Click(sender As Object, e As EventArgs) Handles tsm_NFE.Click
        tsm_OPTIONEN.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub tsm_SCHRIST_Click(sender As Object, e As EventArgs) Handles tsm_SCHRIST.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Switches tooltips on this form only; the state is stored with the next L_SETZE_VG.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (program "GLOBAL", user "ALLE"), builds the info path from its
    ''' INFO item and opens ANZINFO. For example, INFO "C:\Info" gives "C:\Info\Liste der
    ''' Lohndaten". This leaves daKAVOR selecting the global row until L_SETZE_VG or L_HOLE_VG
    ''' rebinds it.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdPOS As New OdbcCommand
        cmdPOS.Parameters.Clear()
        Try
            cmdPOS.Connection = cnnPGMKAIBS
            cmdPOS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdPOS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdPOS.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdPOS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdPOS
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim CFG_VG As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                CFG_VG = CStr(dtKAVOR.Rows(0)("DRVOR"))
                PROGRAMM_INFO = iBSStr(GetItemID(CFG_VG, "INFO")).Trim & "\Liste der Lohndaten"
            End If
        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
            Exit Sub
        Finally
            If cmdPOS IsNot Nothing Then
                cmdPOS.Dispose()
                cmdPOS = Nothing
            End If
        End Try

        ' As an owned form, the info window stays in front of this form and is minimized and
        ' closed together with it.
        Dim FilterForm As New ANZINFO
        AddOwnedForm(FilterForm)
        FilterForm.ShowInTaskbar = True
        FilterForm.Text = Me.Text
        Try
            FilterForm.Show()
            FilterForm.Activate()
        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
        Finally

        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Skipped during startup because L_HOLE_VG applies the font itself. Afterwards each toggle
    ''' reapplies the font and reopens the Options menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The button's check state records whether the rows are currently expanded. The short icon
    ''' swaps with pauses give visible feedback before the final up or down arrow is set.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click

        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            LOANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            LOANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' If the item is unchecked at this point, it is checked again without reloading, so one sort
    ''' order stays selected. If it is checked, the other sort item is cleared and L_LO_EIN reloads
    ''' with ORDER BY NUMMER.
    ''' </summary>
    Private Sub tsm_SORT_NR_Click(sender As Object, e As EventArgs) Handles tsm_SORT_NR.Click
        If tsm_SORT_NR.Checked = False Then
            tsm_SORT_NR.Checked = True
        Else
            tsm_SORT_BEZ.Checked = False
            L_LO_EIN()
        End If

    End Sub

    ''' <summary>
    ''' Mirror of tsm_SORT_NR_Click; the reload uses ORDER BY BEZ.
    ''' </summary>
    Private Sub tsm_SORT_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_SORT_BEZ.Click

        If tsm_SORT_BEZ.Checked = False Then
            tsm_SORT_BEZ.Checked = True
        Else
            tsm_SORT_NR.Checked = False
            L_LO_EIN()
        End If

    End Sub

    ''' <summary>
    ''' Checking one start mode clears the other; unchecking leaves both off. The choice is saved at
    ''' once.
    ''' </summary>
    Private Sub tsm_AUF_TL_Click(sender As Object, e As EventArgs) Handles tsm_AUF_TL.Click
        If tsm_AUF_TL.Checked = True Then
            tsm_AUF_SU.Checked = False
        End If
        tsm_AUF.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub tsm_AUF_SU_Click(sender As Object, e As EventArgs) Handles tsm_AUF_SU.Click
        If tsm_AUF_SU.Checked = True Then
            tsm_AUF_TL.Checked = False
        End If
        tsm_AUF.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter' oder den 'Pfeiltasten' oder 'Strg+M' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' A leading "#" sets AS_sw and searches with the rest of the text, which the status text
    ''' describes as a "begins with" search. Plain text is passed with AS_sw False. Empty input or a
    ''' lone "#" returns without calling SUCHEN, so the current filter stays. Example: "#mau" calls
    ''' SUCHEN(dvKASLON, "mau", True), and "mau" calls SUCHEN(dvKASLON, "mau", False).
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim ST As String = iBSStr(SUEIN.Value).Trim
        Dim AS_sw As Boolean = True
        If ST = "" Then
            Exit Sub
        Else
            If ST.Substring(0, 1) = "#" Then
                Dim _l As Integer = ST.Length
                If _l = 1 Then
                    Exit Sub
                Else
                    AS_sw = True
                    ST = ST.Substring(1, _l - 1)
                End If
            Else
                AS_sw = False
            End If
        End If
        SUCHEN(dvKASLON, ST, AS_sw)
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move focus into the grid so the user can pick from the filtered rows. The
    ''' other listed keys are left to the search box.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        If StartMerker Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                LOANZ.Focus()
            Case Keys.Down
                LOANZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                LOANZ.Focus()
            Case Keys.End
        End Select


    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave

    End Sub

    ''' <summary>
    ''' Clears the search: the full table is restored from orKASLON and wrapped in a fresh view with
    ''' no filter. Clearing SUEIN raises TextChanged, which returns on empty text. Setting
    ''' DataSource to Nothing first makes the grid rebind to the new view.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        dtKASLON = orKASLON

        dvKASLON = New DataView(dtKASLON)
        dvKASLON.RowFilter = ""

        SUEIN.Value = ""
        If tsm_AUF_TL.Checked = True Then
            LOANZ.Focus()
            If LOANZ.Rows.Count > 0 Then LOANZ.Rows(0).Activated = True
        End If
        If tsm_AUF_SU.Checked = True Then
            SUEIN.Focus()
        End If
        LOANZ.DataSource = Nothing
        LOANZ.DataSource = dvKASLON

    End Sub

    ''' <summary>
    ''' Resets the list through F3, then focuses the search box whatever the start mode is.
    ''' </summary>
    Private Sub tsm_FINDEN_Click(sender As Object, e As EventArgs) Handles tsm_FINDEN.Click
        F3.PerformClick()
        SUEIN.Value = ""
        SUEIN.Focus()
    End Sub

    Private Sub tsm_MAANZ_Click(sender As Object, e As EventArgs) Handles tsm_MAANZ.Click
        LOANZ.Focus()
    End Sub

    ''' <summary>
    ''' The hover handlers for F2, F3 and F7 all follow one pattern: bold and highlighted while the
    ''' mouse is over the button, which also takes focus, and back to FTAbi and FTAf0 on leave.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

#Region "Control frei"

    ''' <summary>
    ''' Hands the selected number to the owner, chosen by text in the owner's caption: "215" calls
    ''' KABTK215, "220" calls KABEN220. The two checks are independent, and cast or call failures
    ''' are ignored. An owner form is required, since Me.Owner.Text is read without a check.
    ''' Example: an owner caption containing "220" and OZ "105" call KABEN220.L_KABLL215_LM("105").
    ''' </summary>
    Private Sub L_UEB(_lnr As String)
        If Me.Owner.Text.IndexOf("215") >= 0 Then
            Try
                CType(Me.Owner, KABTK215).L_KABLL215_LM(_lnr)
            Catch ex As Exception
            End Try
        End If
        If Me.Owner.Text.IndexOf("220") >= 0 Then
            Try
                CType(Me.Owner, KABEN220).L_KABLL215_LM(_lnr)
            Catch ex As Exception
            End Try
        End If
        If tsm_NFE.Checked Then F2.PerformClick()

    End Sub
    ''' <summary>
    ''' Loads the KASLON rows of firm TL_FIRMA and catalogue uk_lo, sorted by number or by
    ''' description per the sort menu. It adds the display columns OZ and BZ and the combined column
    ''' ALL, then binds a fresh DataView to the grid. An empty result shows a message and unbinds
    ''' the grid.
    ''' </summary>
    Private Sub L_LO_EIN()
        Dim cmdKASLON As New OdbcCommand
        Call Me.iBS_SetStatusText("Einlesen Lohngruppen aktiv...")
        Me.Refresh()
        cmdKASLON.Parameters.Clear()
        Try
            cmdKASLON.Connection = cnnPGMKAIBS
            If tsm_SORT_NR.Checked Then
                cmdKASLON.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            Else
                cmdKASLON.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY BEZ"
            End If
            cmdKASLON.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            cmdKASLON.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            ' NUMMER is passed as text "0", so the greater-than test compares as the database
            ' compares character values.
            cmdKASLON.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdKASLON.CommandType = CommandType.Text
            daKASLON.SelectCommand = cmdKASLON
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)
            If dtKASLON.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Lohndaten im Katalog '" & uk_lo & "' vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                lozae = 0
                LOANZ.Show()
                LOANZ.DataSource = Nothing
                Exit Sub
            End If
            lozae = dtKASLON.Rows.Count
            ' The progress bar replaces F2 while the rows are processed and advances one step per
            ' row.
            L_PB_ANZ("EIN", lozae)
            dtKASLON.Columns.Add("OZ", GetType(System.String))
            dtKASLON.Columns.Add("BZ", GetType(System.String))
            dtKASLON.Columns.Add("ALL", GetType(System.String))
            Dim _zae As Integer = 0
            For i As Integer = 0 To dtKASLON.Rows.Count - 1
                UPB.PerformStep()
                With dtKASLON.Rows(i)
                    Dim sp = dtKASLON.Rows.Count
                    ' OZ and BZ are trimmed copies, while ALL joins the untrimmed NUMMER, BEZ and
                    ' ME. For example, NUMMER "12  " gives OZ "12", but ALL begins with "12  ".
                    .Item("OZ") = iBSStr(dtKASLON.Rows(i)("NUMMER")).Trim
                    .Item("BZ") = iBSStr(dtKASLON.Rows(i)("BEZ")).Trim
                    .Item("ALL") = .Item("NUMMER") & .Item("BEZ") & .Item("ME")
                End With
            Next
            L_PB_ANZ("AUS", 0)
            ' orKASLON keeps a reference to this freshly loaded table so F3 can return to it after
            ' a search.
            orKASLON = dtKASLON

            dvKASLON = New DataView(dtKASLON)
            dvKASLON.RowFilter = ""
            ' Binding the view raises LOANZ_InitializeLayout, which sets up the columns and clears
            ' the status text set above.
            LOANZ.DataSource = dvKASLON
        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
        Finally
            If cmdKASLON IsNot Nothing Then cmdKASLON.Dispose()
        End Try
    End Sub
    Private Sub LOANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) _
     Handles LOANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' A click on any cell hands the active row's OZ to the owner.
    ''' </summary>
    Private Sub LoANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) _
        Handles LOANZ.ClickCell
        L_UEB(iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub

    Private Sub LOANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) _
     Handles LOANZ.MouseDoubleClick
        ' A double-click on a cell has already been handed over by ClickCell.
        Dim el As Infragistics.Win.UIElement = LOANZ.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        If el IsNot Nothing AndAlso el.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)) IsNot Nothing Then Exit Sub
        If LOANZ.ActiveRow Is Nothing Then Exit Sub
        ' Covers double-clicks outside the cells, such as on row selectors, using the active row.
        ' Nothing is handed over when no row is active.
        L_UEB(iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub
    Private Sub LOANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) _
    Handles LOANZ.AfterRowExpanded

        KeineEvents = True

    End Sub
    Private Sub LOANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) _
        Handles LOANZ.AfterRowCollapsed

        KeineEvents = True

    End Sub
    Private Sub LOANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
       Handles LOANZ.KeyDown
        ' Arrow and page keys are mapped to grid actions and marked handled so the grid's default
        ' handling does not also run. Left collapses an expanded row before it moves between
        ' columns. Enter hands over the active row and is not marked handled.
        Select Case e.KeyValue
            Case Keys.Up
                LOANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow)
                e.Handled = True
            Case Keys.Down
                LOANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case Keys.Right
                LOANZ.PerformAction(UltraWinGrid.UltraGridAction.NextColByPos)
                e.Handled = True
            Case Keys.Left
                If LOANZ.ActiveRow IsNot Nothing AndAlso LOANZ.ActiveRow.Expanded Then
                    LOANZ.PerformAction(UltraWinGrid.UltraGridAction.Collapse)
                Else
                    LOANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevColByPos)
                End If
                e.Handled = True
            Case Keys.PageDown
                LOANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownRow)
                e.Handled = True
            Case Keys.PageUp
                LOANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpRow)
                e.Handled = True
            Case Keys.Enter
                If LOANZ.ActiveRow IsNot Nothing Then L_UEB(iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim)
            Case Keys.End
            Case Keys.Home
        End Select
    End Sub
    ''' <summary>
    ''' Builds the visible layout each time a data source is bound. The single band gets one group
    ''' "T1" holding every column, only OZ, BZ and ME are shown, and their cells are disabled so a
    ''' click selects the whole row. If one of the three columns is missing, the error is logged,
    ''' and the active-row colours in the second Try are still applied.
    ''' </summary>
    Private Sub LOANZ_InitializeLayout(ByVal sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
     Handles LOANZ.InitializeLayout
        Try
            Dim _bNDst As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            _bNDst.LevelCount = 1

            _bNDst.Groups.Clear()
            _bNDst.ClearGroupByColumns()
            _bNDst.GroupHeadersVisible = False
            _bNDst.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.[Default]
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each _cLP As UltraWinGrid.UltraGridColumn In _bNDst.Columns
                _cLP.CellActivation = UltraWinGrid.Activation.Disabled
                _cLP.Group = _bNDst.Groups("T1")
                Select Case _cLP.Key.ToLower
                    Case "oz"
                        ' The number column's header shows the row count of dtKASLON, so 250
                        ' loaded rows give a header of "250".
                        _cLP.Header.Caption = dtKASLON.Rows.Count
                        _cLP.Width = 50
                        _cLP.Header.Appearance.TextHAlign = HAlign.Center
                        _cLP.Header.Appearance.BackColor = HeaderFarbe
                        _cLP.CellAppearance.TextHAlign = HAlign.Left
                        _cLP.CellAppearance.ForeColor = OZANZ_FARBE_V
                        _cLP.CellAppearance.BackColor = OZANZ_FARBE_H
                        _cLP.AllowRowFiltering = DefaultableBoolean.False
                    Case "bz"
                        _cLP.Header.Caption = "Bezeichnung"
                        _cLP.Width = 190
                        _cLP.Header.Appearance.TextHAlign = HAlign.Left
                        _cLP.Header.Appearance.BackColor = HeaderFarbe
                        _cLP.CellAppearance.TextHAlign = HAlign.Left
                        _cLP.CellAppearance.ForeColor = OZANZ_FARBE_V
                        _cLP.CellAppearance.BackColor = OZANZ_FARBE_H
                        _cLP.AllowRowFiltering = DefaultableBoolean.True
                        _cLP.Level = 0
                        _cLP.Level = 0
                    Case "me"
                        _cLP.Header.Caption = "ME"
                        _cLP.Width = 30
                        _cLP.Header.Appearance.TextHAlign = HAlign.Left
                        _cLP.Header.Appearance.BackColor = HeaderFarbe
                        _cLP.CellAppearance.TextHAlign = HAlign.Left
                        _cLP.CellAppearance.ForeColor = OZANZ_FARBE_V
                        _cLP.CellAppearance.BackColor = OZANZ_FARBE_H
                        _cLP.AllowRowFiltering = DefaultableBoolean.True
                        _cLP.Level = 0
                        _cLP.Level = 0
                    Case Else
                        _cLP.Hidden = True
                End Select
            Next

            ' Spaltenpositionen setzen
            Dim i As Integer = 0

            ' Fixes the visible order OZ, BZ, ME, whatever the column order in the query result.
            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = i
            i += 1

            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = i
            i += 1

        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
        End Try
        Try


            For Each _band As UltraWinGrid.UltraGridBand In LOANZ.DisplayLayout.Bands
                With _band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim stMyST As New StackTrace(True)
            Dim _Fehlermeldung As New Fehlermeldung(stMyST, ex, False)
        End Try
        ' A managed layout is loaded after the defaults above, so its stored settings take
        ' precedence over them.
        If LOANZ.iBSLayoutVerwalten Then
            LOANZ.iBSLayoutLaden()
        End If
        iBSTranslateGrid(LOANZ)
        Call Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Minimizes the form; L_UEB uses the same button when tsm_NFE is checked.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' Flashes F7, sets DollarStatus to -1, saves the settings and closes the form. The colour
    ''' reset at the end runs after Close has returned.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        DollarStatus = -1
        L_SETZE_VG()
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub
    ''' <summary>
    ''' Startup order matters: connections must be open before L_HOLE_VG queries, and L_HOLE_VG must
    ''' set uk_lo and the sort menu before L_LO_EIN loads. The grid's layout identity must also be
    ''' set before loading binds data. A connection failure only sets DollarStatus to -999, and
    ''' later queries then fail into their own catch blocks.
    ''' </summary>
    Public Sub L_START()

        START_INI()
        L_SCHRIST()
        PALAB(Me)

        ' Set before L_HOLE_VG so that the menu changes it makes do not trigger the handlers that
        ' test this flag.
        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        L_PB_ANZ("AUS", 0)
        L_HOLE_VG()

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        SUEIN.Appearance.ForeColor = Color.Black

        SUEIN.Appearance.BackColor = HeaderFarbe

        SUEIN.Appearance.FontData.Bold = DefaultableBoolean.True

        ' The search box forces lower case, so SUCHEN always receives lower-case text.
        SUEIN.CharacterCasing = CharacterCasing.Lower
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' The global TOOLTIP_EIN switch overrides the user's menu choice. When it is on, the
        ' tsm_TT state restored by L_HOLE_VG decides.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else

            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False

            End If
        End If
        ' Firm, program, user and the layout name "STANDARD" identify the saved grid layout, which
        ' is stored through the DBIBS connection string.
        LOANZ.iBSFirma = AppVar.FIRMA
        LOANZ.iBSProgramm = Name
        LOANZ.iBSBenutzer = AppVar.BENUTZER
        LOANZ.iBSLayoutName = "STANDARD"
        LOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        LOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        L_LO_EIN()
        StartMerker = False
    End Sub
    ''' <summary>
    ''' A global SCHRIST of "Bold" forces bold whatever the menu says. Otherwise the checked menu
    ''' item gives bold, and an unchecked item restores regular only when SCHRIST is "Regular"; any
    ''' other value leaves fonts unchanged. Only the form's direct child controls are set here.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            Exit Sub
        End If

        If tsm_SCHRIST.Checked Then

            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        Else

            If SCHRIST = "Regular" Then

                For Each ctl As Control In Me.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' F2 minimizes, F3 resets the search, and F7 or Escape closes, before the focused control sees
    ''' the key. Control and End match but do nothing, so they reach the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case Keys.Control
            Case Keys.F2
                F2.Focus()
                F2.PerformClick()
                Return True
            Case Keys.F3
                F3.Focus()
                F3.PerformClick()
                Return True
            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True
            Case Keys.End
        End Select

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter becomes a Tab only when the message's LParam equals this constant; every other
        ' Enter goes through the normal path.
        If keyData = Keys.Enter AndAlso CInt(msg.LParam) = 20080415 Then
            SendKeys.Send("{TAB}")
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

#End Region

End Class
