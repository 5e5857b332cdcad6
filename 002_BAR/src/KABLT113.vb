' Runs a window for editing one rich-text block. The caller passes RTF in
' BAR_Global.VerbindungsOffizier and the form shows it in RTF_TEXT; F8 writes the edited RTF back
' there with DollarStatus 123, while F7, Escape or any other close empties it. L_START, run from
' Load, opens two ODBC connections. It then restores this user's window position, size, tooltip
' and font options from KAVOR through L_HOLE_VG, and lists the stored text blocks from GLRTFTEXT
' in the TXANZ grid through L_HOLE_TX. Clicking a grid row replaces the editor content with that
' block, and L_SETZE_VG writes the window and menu state back to KAVOR whenever the form closes.
Imports System
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.Odbc
Imports System.Console
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Threading
Imports GL

Class KABLT113
    ' Programm - Variablen (Declaration)
    Private Me_Text As String = "Textbearbeitung [10.06.2020]"
#Disable Warning BC42105 ' Funktion wird nicht alle Fälle von Werten zurückgeben
#Disable Warning BC42105 ' Funktion wird nicht alle Fälle von Werten zurückgeben
#Disable Warning BC42105 ' Funktion wird nicht alle Fälle von Werten zurückgeben
    Public X_KABLT113_RTF As String = ""
#Enable Warning BC42105 ' Funktion wird nicht alle Fälle von Werten zurückgeben
#Enable Warning BC42105 ' Funktion wird nicht alle Fälle von Werten zurückgeben
#Enable Warning BC42105 ' Funktion wird nicht alle Fälle von Werten zurückgeben

    ''' <summary>
    ''' AppVar supplies both connection strings and the BENUTZER value. Together with the form's
    ''' Name, BENUTZER selects this user's KAVOR row.
    ''' </summary>
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' cnnPGMDBIBS carries the GLRTFTEXT text-block queries and cnnPGMKAIBS carries the KAVOR
    ''' settings queries. Both are opened in L_START and closed in FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection
    Dim transPGM As OdbcTransaction
    ''' <summary>
    ''' dtTEX is rebuilt by L_HOLE_TX with the columns TNR, STI and TEX and bound to the TXANZ grid.
    ''' TEX is always filled with an empty string and hidden by the grid layout.
    ''' </summary>
    Dim dtTEX As New DataTable
    ''' <summary>
    ''' daGLRTFTEXT and dtGLRTFTEXT are reused by L_HOLE_TX for the list query and by TXANZ_Click
    ''' for single-block lookups. Each query sets its own SelectCommand and a fresh table.
    ''' </summary>
    Dim daGLRTFTEXT As New Odbc.OdbcDataAdapter
    Dim dtGLRTFTEXT As New DataTable
    ''' <summary>
    ''' daKAVOR and dtKAVOR are shared by L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click. Each of them
    ''' sets its own SelectCommand and clears the table before filling, so none relies on rows
    ''' another left behind.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    ''' <summary>
    ''' StartMerker is true while L_START runs. TXANZ_KeyDown, TXANZ_Click and tsm_NORM_Click exit
    ''' early while it is set, so events raised during setup do nothing.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' X_POS and Y_POS hold the stored top-left corner of the form. An X_POS of 0 makes L_HOLE_VG
    ''' center the form instead.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' F8_OK is set only by F8_Click. FormClosed reads it to decide whether the edited text in
    ''' VerbindungsOffizier is kept or emptied.
    ''' </summary>
    Dim F8_OK As Boolean = False

#Region "Eigene Funktionen (Eine Variable über TAB wechseln)"
    ''' <summary>
    ''' Arrow, page, Home and Enter keys have empty cases, so they reach the editor unchanged; only
    ''' F7, Escape and F8 become button clicks. Focus moves to the button first, so the editor has
    ''' lost focus before the click handler runs.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(sender As Object, e As KeyEventArgs) Handles RTF_TEXT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up           'HOCH
            Case Keys.Down         'RUNTER
            Case Keys.Right        'RECHTS
            Case Keys.Left         'LINKS
            Case Keys.PageDown     'BLÄTTER
            Case Keys.Home         'POS1 
            Case Keys.Enter        'Enter
            Case Keys.F7
                F7.Focus()
                F7.PerformClick()
            Case Keys.Escape
                F7.Focus()
                F7.PerformClick()
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' F7 discards the edit: F8_OK stays false, so FormClosed empties VerbindungsOffizier. The
    ''' colour change, Refresh and 100 ms sleep make the press visible before the form closes.
    ''' Settings are saved here and again in FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Thread.Sleep(100)            'Ziehen
        L_SETZE_VG()
        Close()
        F7.BackColor = BAR_Global.F7_FARBE_H

    End Sub
    ''' <summary>
    ''' F8_OK must be set before Close, because FormClosed would otherwise empty
    ''' VerbindungsOffizier. The RTF from RTF_TEXT is handed back there, and DollarStatus becomes
    ''' 123, unlike the -1 set at startup and in Shown.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        Thread.Sleep(100)            'Ziehen
        F8_OK = True
        L_SETZE_VG()
        BAR_Global.VerbindungsOffizier = RTF_TEXT.Content
        BAR_Global.DollarStatus = 123
        Close()
        F8.BackColor = BAR_Global.F8_FARBE_H
    End Sub
#End Region

#Region "L_START ~ Programmstart:"

    ''' <summary>
    ''' Startup sequence, run once from Load. L_SCHRIST and BAR_Subs.PALAB run before the
    ''' connections open. L_HOLE_VG and L_HOLE_TX need the open connections. StartMerker is cleared
    ''' only at the very end, so the guarded handlers stay inert until everything is loaded.
    ''' </summary>
    Sub L_START()

        KASOUT.START_INI()

        L_SCHRIST()
        '________________________________________________________________________________
        '   Controls paletieren      Controls paletieren      Controls paletieren  
        '________________________________________________________________________________
        BAR_Subs.PALAB(Me)
        '________________________________________________________________________________
        StartMerker = True
        '________________________________________________________________________________
        '________________________________________________________________________________
        '  DB Connect   DB Connect   DB Connect   DB Connect   DB Connect   DB Connect
        '________________________________________________________________________________
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            BAR_Global.DollarStatus = -999
        End Try
        '________________________________________________________________________________

        Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H
        AutoScaleMode = AutoScaleMode.Dpi

        L_HOLE_VG()
        L_HOLE_TX()

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H
        '
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
        If BAR_Global.TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = True Then
            Else
                UTOOLTIP.Enabled = False
            End If
        End If
        StartMerker = False
        BAR_Global.DollarStatus = -1
    End Sub

    ''' <summary>
    ''' Applies an 8-point font to the form's direct child controls only; controls nested inside
    ''' containers keep theirs. Any SCHRIST value other than "Bold" or "Regular" leaves every font
    ''' untouched.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then
            For Each C As Control In Controls
                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each C As Control In Controls
                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' keyData includes modifier bits, so only a bare F7, Escape or F8 matches; Shift+F7, for
    ''' example, goes to the base class. Returning True marks the key as handled. The Keys.Control
    ''' and Keys.End branches do nothing and fall through to the base call.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()          'Abbruch
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes a Tab only when the message's LParam equals this exact value. Any other Enter,
    ''' and every other key, gets the default handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            Dim AuxPtr As IntPtr

            AuxPtr = msg.LParam
            If CInt(AuxPtr) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region
    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function
#Region "UC / DB   UC / DB   UC / DB   UC / DB   UC / DB   UC / DB   UC / DB   UC / DB   UC / DB   "
    ''' <summary>
    ''' These helpers convert between a DataRow field and an editor or combo. DBNull.ToString yields
    ''' an empty string, so a NULL column counts as empty here and the combo is cleared instead of
    ''' CInt failing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Zero and empty are treated alike and both show 0, whereas the Integer and Long versions show
    ''' Nothing for them.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' CInt rounds, so a stored 0.4 becomes 0 and the editor is cleared. A stored 2.5 becomes 2,
    ''' because CInt uses banker's rounding.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A combo with no value writes DBNull when ue_DBNull is True and otherwise the fallback
    ''' ue_Wert. Any selected value is written through CInt.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty or zero editor value counts as missing, so 0 is never written directly. With
    ''' ue_DBNull False and ue_Wert 5, an editor showing 0 stores 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl before CInt, so 0.4 passes the test and is then written as CInt(0.4)
    ''' = 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Here the zero test uses CLng, so 0.4 rounds to 0 and counts as missing, unlike the Integer
    ''' version.
    ''' </summary>
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
#End Region
    Private Sub KABLT113_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub
    Private Sub KABLT113_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

    End Sub
    ''' <summary>
    ''' L_START runs first, so the title taken from Me_Text is already set when iBSTranslateControl
    ''' runs.
    ''' </summary>
    Private Sub KABLT113_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()
        iBSTranslate.iBSTranslateControl(Me)

    End Sub
    ''' <summary>
    ''' Reads this form's KAVOR row for the current user and applies it. The maximized flag,
    ''' position, size, tooltip and RTF font options all come from the DRVOR string through
    ''' GetItemID.
    ''' </summary>
    Private Sub L_HOLE_VG()
        '___________________________________________________________________________
        '
        '  Letzte Positionen für das Form (KAVOR lesen)
        '___________________________________________________________________________
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            ' The command builder derives INSERT, UPDATE and DELETE from this SelectCommand, so
            ' the SelectCommand must be assigned before the builder is created. The Update calls
            ' below depend on these commands.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim b_KAVOR As OdbcCommandBuilder
            b_KAVOR = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = b_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = b_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = b_KAVOR.GetDeleteCommand(True)

            Dim drKAVOR As DataRow
            Dim DRVOR As String = ""
            Dim Max_X As Integer
            Dim Max_Y As Integer

            ' When Fill adds no rows, the user has no stored settings yet. A row with position
            ' 0,0, size 800 x 700 and not maximized is created and saved at once, so L_SETZE_VG
            ' later finds a row to update.
            If daKAVOR.Fill(dtKAVOR) = 0 Then             'Datensatz fehlt
                drKAVOR = dtKAVOR.NewRow
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "800")
                PutItemID(DRVOR, "ME_Y", "700")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                drKAVOR.Item("DRVOR") = DRVOR
                drKAVOR.Item("PROGRAMM") = Me.Name
                drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else                                          'Datensatz vorhanden
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Stored sizes below 200 pixels, and unreadable ones, fall back to the defaults.
                ' For example, ME_X 150 with ME_Y 600 gives 800 x 600.
                Max_X = 800
                Max_Y = 700
                Try
                    Max_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    Max_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If Max_X < 200 Then Max_X = 800
                    If Max_Y < 200 Then Max_Y = 700
                Catch ex As Exception
                    Max_X = 800
                    Max_Y = 700
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' Only X_POS decides centering: X_POS 0 with Y_POS 300 still centers the form, and
                ' neither the stored Y nor the stored size is applied.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, Max_X, Max_Y)
                End If
            End If
            '
            ' Prüfung, ob bei mehreren Monitoren die Form auf dem Monitor angezeigt wird
            '
            Dim SCLST = Screen.AllScreens
            Dim Found = False
            Dim MonRes_X As Integer
            Dim MonRes_Y As Integer
            Dim X As String = ""
            ' A position beyond the width or height of every screen's bounds, measured from that
            ' screen's origin, counts as off-screen. For example, X_POS 2000 with a single
            ' 1920-wide screen resets the form. The loop stops at the first screen that holds it.
            For Each Bildschirm In SCLST
                X = X & Bildschirm.DeviceName
                MonRes_X = Bildschirm.Bounds.Width
                MonRes_Y = Bildschirm.Bounds.Height
                If X_POS - Bildschirm.Bounds.X <= MonRes_X AndAlso Y_POS - Bildschirm.Bounds.Y <= MonRes_Y Then
                    Found = True
                    Exit For
                End If
            Next
            '
            If Found = False Then
                ' tsm_NORM_Click exits while StartMerker is true, so the flag is cleared just for
                ' this call. The reset moves the form to 0,0 at 800 x 700 and saves that, then the
                ' startup flag is restored.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            '
            ' tsm_TT
            '
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            '
            ' tsm_RTF
            '
            If iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "" Then
                tsm_RTF_XX.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A09" Then
                    tsm_RTF_ARIAL_09.Checked = True
                ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A10" Then
                    tsm_RTF_ARIAL_10.Checked = True
                ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A11" Then
                    tsm_RTF_ARIAL_11.Checked = True
                ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A12" Then
                    tsm_RTF_ARIAL_12.Checked = True
                End If
            End If

        Catch ex As Exception
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the current window and menu state back into the user's KAVOR row, which L_HOLE_VG
    ''' creates if missing. Without that row, Rows(0) throws and the catch shows the error message
    ''' instead.
    ''' </summary>
    Private Sub L_SETZE_VG()
        '___________________________________________________________________________
        '
        '  Letzte Positionen für das Form (KAVOR setzen und schreiben)
        '___________________________________________________________________________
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

            Dim b_KAVOR As OdbcCommandBuilder
            b_KAVOR = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = b_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = b_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = b_KAVOR.GetDeleteCommand(True)

            Dim drKAVOR As DataRow
            Dim DRVOR As String = ""
            DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            drKAVOR = dtKAVOR.Rows(0)


            ' Position and size are stored even when the form is maximized. L_HOLE_VG then ignores
            ' them, because MERKER_MAX "T" takes precedence.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
            PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))
            PutItemID(DRVOR, "ME_X", CStr(Me.Width))
            PutItemID(DRVOR, "ME_Y", CStr(Me.Height))
            '
            If tsm_RTF_XX.Checked Then
                PutItemID(DRVOR, "tsm_RTF", "XXX")
            ElseIf tsm_RTF_ARIAL_09.Checked Then
                PutItemID(DRVOR, "tsm_RTF", "A09")
            ElseIf tsm_RTF_ARIAL_10.Checked Then
                PutItemID(DRVOR, "tsm_RTF", "A10")
            ElseIf tsm_RTF_ARIAL_11.Checked Then
                PutItemID(DRVOR, "tsm_RTF", "A11")
            ElseIf tsm_RTF_ARIAL_12.Checked Then
                PutItemID(DRVOR, "tsm_RTF", "A12")
            End If
            If tsm_TT.Checked Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If
            drKAVOR.Item("DRVOR") = DRVOR
            drKAVOR.Item("PROGRAMM") = Me.Name
            drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben der Vorgaben in der KAVOR!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs however the form closes, including F7, F8, Escape and tsm_ENDE, so the settings are
    ''' saved here even when a button handler already saved them. Unless F8 was used, the caller's
    ''' text slot is emptied.
    ''' </summary>
    Private Sub KABLT113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Thread.Sleep(100)            'Ziehen
        F7.BackColor = BAR_Global.F7_FARBE_H
        L_SETZE_VG()
        If F8_OK = False Then
            BAR_Global.VerbindungsOffizier = ""
        End If
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        ' The connections are closed last, because L_SETZE_VG above still needs cnnPGMKAIBS.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub
    Private Sub KABLT113_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
    Private Sub KABLT113_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    ''' <summary>
    ''' Loads the caller's RTF through the RichTextBox so it can be adjusted before it reaches
    ''' RTF_TEXT. The font and size rewrite runs only when that RTF holds no visible text.
    ''' </summary>
    Private Sub KABLT113_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RichTextBox.Rtf = BAR_Global.VerbindungsOffizier
        If RichTextBox.Text = "" Then
            ' In RTF, \fsN gives the size in half-points, so fs18, fs20, fs22 and fs24 are 9, 10,
            ' 11 and 12 point. Only the first size found in each ElseIf chain is replaced, but
            ' Replace changes every occurrence of it; with Arial 10 chosen and fs17 present, every
            ' fs17 becomes fs20.
            RichTextBox.Rtf = RichTextBox.Rtf.Replace("Microsoft Sans Serif", "Arial")
            ' With tsm_RTF_XX checked, none of these branches match and only the font name is
            ' swapped to Arial.
            If tsm_RTF_ARIAL_09.Checked = True Then
                If RichTextBox.Rtf.IndexOf("fs17") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs17", "fs18")
                ElseIf RichTextBox.Rtf.IndexOf("fs19") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs19", "fs18")
                ElseIf RichTextBox.Rtf.IndexOf("fs20") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs20", "fs18")
                End If
            ElseIf tsm_RTF_ARIAL_10.Checked = True Then
                If RichTextBox.Rtf.IndexOf("fs17") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs17", "fs20")
                ElseIf RichTextBox.Rtf.IndexOf("fs19") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs19", "fs20")
                ElseIf RichTextBox.Rtf.IndexOf("fs22") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs22", "fs20")
                End If
            ElseIf tsm_RTF_ARIAL_11.Checked = True Then
                If RichTextBox.Rtf.IndexOf("fs17") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs17", "fs22")
                ElseIf RichTextBox.Rtf.IndexOf("fs19") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs19", "fs22")
                ElseIf RichTextBox.Rtf.IndexOf("fs20") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs20", "fs22")
                End If
            ElseIf tsm_RTF_ARIAL_12.Checked = True Then
                If RichTextBox.Rtf.IndexOf("fs17") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs17", "fs24")
                ElseIf RichTextBox.Rtf.IndexOf("fs19") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs19", "fs24")
                ElseIf RichTextBox.Rtf.IndexOf("fs20") >= 0 Then
                    RichTextBox.Rtf = RichTextBox.Rtf.Replace("fs20", "fs24")
                End If
            Else

            End If
        End If
        ' RTF_TEXT receives the adjusted RTF from the RichTextBox rather than the raw caller
        ' string, then takes the focus so typing goes straight into the editor.
        RTF_TEXT.Content = Nothing
        RTF_TEXT.Content = RichTextBox.Rtf
        RTF_TEXT.Focus()

        BAR_Global.DollarStatus = -1
    End Sub

    ''' <summary>
    ''' Acts only while StartMerker is still true, and then clears it. L_START normally clears the
    ''' flag already, in which case this returns at once.
    ''' </summary>
    Private Sub KABLT113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        '_______________________________
        StartMerker = False
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' Starts the calculator as a separate process that does not depend on this form.
        Process.Start("calc.exe")        'Rechner
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")     'Notepad
    End Sub


    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click

        ' Delegates to tsm_FAVI_Click through PerformClick, so both menu entries run the same
        ' KAS111 call.
        tsm_FAVI.PerformClick()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' Closing this way counts as a cancel: FormClosed saves the settings and empties
        ' VerbindungsOffizier, because F8_OK is false.
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' The toolbar button shares the menu handler, including its StartMerker guard.
        tsm_NORM.PerformClick()

    End Sub
    ''' <summary>
    ''' Resets the window to the top-left of the desktop at 800 x 700 in normal state and saves it
    ''' at once. When the saved Location.X is 0, L_HOLE_VG centers the form on the next start.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If
        X_POS = 0
        Y_POS = 0
        Me.Width = 800
        Me.Height = 700
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
    ''' <summary>
    ''' Mirrors tsm_TT.Checked into UTOOLTIP without consulting the global tooltip switch that
    ''' L_START checks. Reopening tsm_OPTIONEN keeps the options menu open for further choices.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the shared GLOBAL/ALLE row of KAVOR and stores its INFO folder, with
    ''' "\Materialexplorer" appended, in BAR_Global.PROGRAMM_INFO. It then opens ANZINFO as a
    ''' non-modal form owned by this one. Reusing daKAVOR and dtKAVOR replaces the user's loaded
    ''' row, but L_SETZE_VG re-reads that row anyway.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        '______________________________________________________________________________
        '
        '   lesen Verzeichnis der INFOS's aus GLOBAL
        '______________________________________________________________________________
        Dim cmd As New OdbcCommand
        Dim DR As DataRow
        Dim DRVOR As String
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            DRVOR = ""

            If dtKAVOR.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End If
            DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            ' Trailing spaces in the INFO value are trimmed before the suffix is added.
            BAR_Global.PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\Materialexplorer"
        Catch ex As Exception
            ' On a query error the error object is built and ANZINFO is not opened.
            Dim objKAError = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        '______________________________________________________________________________
        Dim info_frm As New ANZINFO
        ' As an owned form, ANZINFO stays in front of this form and closes with it, while
        ' ShowInTaskbar gives it its own taskbar entry.
        AddOwnedForm(info_frm)
        info_frm.ShowInTaskbar = True
        info_frm.Text = Me.Text
        Try
            info_frm.Show()
            info_frm.Activate()
        Catch ex As Exception
            Dim objKAError = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally

        End Try


    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' The five font items act as radio buttons: checking one unchecks the rest, and if the click
    ''' left this item unchecked it is checked again, so clicking the selected item cannot leave
    ''' none selected. Reopening tsm_OPTIONEN and tsm_RTF keeps the submenu visible. The choice
    ''' takes effect only at the next Shown, and there only for an empty text.
    ''' </summary>
    Private Sub tsm_RTF_XX_Click(sender As Object, e As EventArgs) Handles tsm_RTF_XX.Click
        If tsm_RTF_XX.Checked = True Then
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
        Else
            tsm_RTF_XX.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Follows the same rule as tsm_RTF_XX_Click. tsm_RTF_ARIAL is reopened too, because the Arial
    ''' sizes sit one menu level deeper.
    ''' </summary>
    Private Sub tsm_RTF_ARIAL_09_Click(sender As Object, e As EventArgs) Handles tsm_RTF_ARIAL_09.Click
        If tsm_RTF_ARIAL_09.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
        Else
            tsm_RTF_ARIAL_09.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()
    End Sub
    Private Sub tsm_RTF_ARIAL_10_Click(sender As Object, e As EventArgs) Handles tsm_RTF_ARIAL_10.Click
        If tsm_RTF_ARIAL_10.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
        Else
            tsm_RTF_ARIAL_10.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()
    End Sub
    Private Sub tsm_RTF_ARIAL_11_Click(sender As Object, e As EventArgs) Handles tsm_RTF_ARIAL_11.Click
        If tsm_RTF_ARIAL_11.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
        Else
            tsm_RTF_ARIAL_11.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()
    End Sub
    Private Sub tsm_RTF_ARIAL_12_Click(sender As Object, e As EventArgs) Handles tsm_RTF_ARIAL_12.Click
        If tsm_RTF_ARIAL_12.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
        Else
            tsm_RTF_ARIAL_12.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Docks the grid to fill its container and shows it; TXANZ_Click hides it again once a block
    ''' is chosen.
    ''' </summary>
    Private Sub tsb_TXSUCH_Click(sender As Object, e As EventArgs) Handles tsb_TXSUCH.Click
        TXANZ.Dock = DockStyle.Fill
        TXANZ.Show()
    End Sub
    ''' <summary>
    ''' Builds the grid list from every GLRTFTEXT row whose PROGRAMM falls in the "BAR-" range. Only
    ''' the number and keyword are loaded here; TXANZ_Click fetches each block's RTF when its row is
    ''' chosen.
    ''' </summary>
    Private Sub L_HOLE_TX()
        '________________________________________
        '
        '   lesen aller Textbausteine aus GLRTFTEXT
        '________________________________________
        Me.iBS_SetStatusText("Einlesen Textbausteine aktiv...")
        Me.Refresh()

        dtTEX = New DataTable
        dtTEX.Columns.Add("TNR", GetType(String))           ' T-Nr.
        dtTEX.Columns.Add("STI", GetType(String))           ' Stichwort
        dtTEX.Columns.Add("TEX", GetType(String))           ' Text

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMDBIBS
            ' ODBC binds ? markers by position, so the two parameters that are both named PROGRAMM
            ' fill the markers in order. "BAR-" is the exclusive lower bound and "BAR-zzzzzzzzzz"
            ' the inclusive upper bound.
            cmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-zzzzzzzzzz"

            cmd.CommandType = CommandType.Text

            daGLRTFTEXT.SelectCommand = cmd
            dtGLRTFTEXT = New DataTable
            dtGLRTFTEXT.Clear()
            daGLRTFTEXT.Fill(dtGLRTFTEXT)
            ' With no stored blocks, the grid is hidden and the status text cleared before
            ' leaving, because Exit Sub skips the cleanup at the end.
            If dtGLRTFTEXT.Rows.Count = 0 Then 'Datensatz nicht vorhanden
                TXANZ.Hide()
                Me.iBS_SetStatusText("")
                Me.Refresh()
                Exit Sub
            End If
            Dim TNR As String      'Nr in GLRTFTEXT ohne den Prefix 'BAR-'
            Dim STI As String      'Stichwort in GLRTFTEXT
            Dim LFDNR As Integer = 0

            For i As Integer = 0 To dtGLRTFTEXT.Rows.Count - 1
                Dim dr As DataRow = dtGLRTFTEXT.Rows(i)
                Dim MX As Integer = dtGLRTFTEXT.Rows.Count
                ' TNR drops the four-character "BAR-" prefix. A trimmed PROGRAMM of "BAR-0042"
                ' gives a length of 8 - 4 = 4 and a TNR of "0042".
                Dim LEN As Integer = iBSStr(dtGLRTFTEXT.Rows(i).Item("PROGRAMM")).Trim.Length - 4
                TNR = iBSStr(dtGLRTFTEXT.Rows(i).Item("PROGRAMM")).Trim.Substring(4, LEN)
                STI = iBSStr(dtGLRTFTEXT.Rows(i).Item("BEZ")).Trim
                dtTEX.Rows.Add(New Object() {TNR, STI, ""})
            Next
            '
            ' Datemquelle TXANZ zuweisen
            '
            TXANZ.DataSource = dtTEX
        Catch ex As Exception
            ' On a read error, the message goes out through BAR_Subs.ASK. Execution then continues
            ' after the Try, so the status line is still cleared.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Lesen der Textbausteine!")
            PutItemID(BAR_Global.ASKText, "T1", "Eventuell fehlt die Tabelle 'GLRTFTEXT'?")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' During startup every key is ignored. Afterwards, navigation keys map to grid actions and are
    ''' marked handled, so the grid's own handling does not also run; Enter and Escape stay
    ''' unhandled.
    ''' </summary>
    Private Sub TXANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TXANZ.KeyDown
        If StartMerker Then Exit Sub      ' Start des Programms
        Select Case e.KeyValue
            Case Keys.Up           'HOCH
                TXANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down         'RUNTER
                TXANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case Keys.Right        'RECHTS
                TXANZ.PerformAction(UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case Keys.Left         'LINKS
                TXANZ.PerformAction(UltraGridAction.PrevCell, False, False)
                e.Handled = True
            Case Keys.Next         'BLÄTTER Pfeil AB
                TXANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.Prior        'BLÄTTER Pfeil AUF
                TXANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home         'POS1
                TXANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True
            Case Keys.End          'END
                TXANZ.PerformAction(UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
            Case Keys.Enter        'Enter
            Case Keys.Escape
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Loads the chosen block's RTF from the row with LFDNR 0 whose PROGRAMM is "BAR-" plus the TNR
    ''' cell, replaces the whole editor content with it, and hides the grid. A missing row exits
    ''' with the grid still shown. A row whose RTFTEXT cannot be read leaves the editor unchanged
    ''' but still hides the grid.
    ''' </summary>
    Private Sub TXANZ_Click(sender As Object, e As MouseEventArgs) Handles TXANZ.Click
        If TXANZ.ActiveRow Is Nothing Then Exit Sub
        If StartMerker Then Exit Sub      ' Start des Programms

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
            cmd.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
            cmd.CommandType = CommandType.Text

            daGLRTFTEXT.SelectCommand = cmd
            dtGLRTFTEXT = New DataTable
            daGLRTFTEXT.Fill(dtGLRTFTEXT)
            If dtGLRTFTEXT.Rows.Count = 0 Then 'Datensatz nicht vorhanden
                Exit Sub
            End If
        Catch ex As Exception
            Dim objKAError = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        Try
            RTF_TEXT.Content = CStr(dtGLRTFTEXT.Rows(0).Item("RTFTEXT"))
        Catch ex As Exception
        End Try


        TXANZ.Hide()
        RTF_TEXT.Focus()

    End Sub
    ''' <summary>
    ''' Zebra mode uses the shared colour setup; otherwise the grid gets solid cell and row borders
    ''' with vertically centered text.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout
        If BAR_Global.ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(TXANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V2, BAR_Global.POANZ_FARBE_H2)
        Else
            TXANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Every column goes into the single group T1. Only TNR and STI stay visible; every other
        ' column, including TEX, is hidden and excluded from the column chooser. Keys are compared
        ' lower-cased.
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True                      'Gruppierung ausblenden

            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn       'Gitter wird an die Größe von TXANZ angepast
            e.Layout.EmptyRowSettings.ShowEmptyRows = True              'Leere Zeilen einblenden
            e.Layout.Override.RowSelectors = DefaultableBoolean.True    'Zeilenselektoren werden zusätzlich angezeigt
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex  'Zeilenselektorennummer
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                column.CellActivation = Activation.AllowEdit
                column.Group = band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "tnr"
                        column.Header.Caption = "Nummer"

                        column.Width = 20
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0

                    Case "sti"
                        column.Header.Caption = "Stichwort"

                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0

                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            '
            ' Spalten an die gewünschte Position schieben
            '
            Dim ipos As Integer = 0
            '___________________________
            e.Layout.Bands(0).Columns.Item("TNR").Header.VisiblePosition = ipos
            ' TNR takes visible position 0 and STI position 1. Columns.Item throws if either key
            ' is missing, and the catch below then builds the error object.
            ipos = ipos + 1
            '___________________________
            e.Layout.Bands(0).Columns.Item("STI").Header.VisiblePosition = ipos
            ipos = ipos + 1
            '___________________________

        Catch ex As Exception
            Dim objKAError = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

        ' Active-row colours are set for every band, but only in zebra mode.
        If BAR_Global.ZEBRA_EIN Then
            Try
                For Each aktBand As UltraGridBand In TXANZ.DisplayLayout.Bands
                    With aktBand.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim objKAError = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            End Try
        End If
        ' The saved grid layout is loaded after all the defaults above, and translation runs last
        ' over the final headers.
        If TXANZ.iBSLayoutVerwalten = True Then
            TXANZ.iBSLayoutLaden()
        End If
        '_______________________________________________________________________________
        iBSTranslate.iBSTranslateGrid(TXANZ)
        '_______________________________________________________________________________
    End Sub

    ''' <summary>
    ''' Hovering highlights the button and moves the focus to it; MouseLeave restores the normal
    ''' colour and font.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        F7.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub
    ''' <summary>
    ''' Gives F8 the same hover behaviour as F7.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = BAR_Global.FTAbs
        F8.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
    End Sub

End Class
