' Keeps the window layout and menu settings of the cost-type form for each user, and handles its
' function keys. L_HOLE_VG reads a single preference string from the KAVOR row for this form and
' user. It creates that row with default values when none exists, then applies window size,
' position, splitter and menu checks. On FormClosed, L_SETZE_VG writes the current state back into
' the same row through the same adapter, and only after that are the connections closed.
' VorgabenFehler carries a read failure from loading to closing, so that defaults are not saved
' over a row that could not be read. The remaining helpers copy values between DataRow fields and
' the iBS combo and numeric editor controls.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABKA111

    Inherits iBSForm
    ''' <summary>
    ''' Maps function keys to the buttons of the same name, and Escape to F7. Each handled key
    ''' returns True, so the base class does not process it again.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            ' Ctrl+F and End are matched but have no statements, so they fall through to the base
            ' handler at the end, like any key not listed.
            Case Keys.F Or Keys.Control
 
            Case Keys.F5
                ' The button takes focus before PerformClick, so the control being edited loses
                ' focus and its leave and validation events run before the click handler.
                Call F5.Focus()
                Call F5.PerformClick()
                Return True
            Case Keys.F6
                Call F6.Focus()
                Call F6.PerformClick()
                Return True
            Case Keys.F7, Keys.Escape
                Call F7.Focus()
                Call F7.PerformClick()
                Return True
            Case Keys.F8
                Call F8.Focus()
                Call F8.PerformClick()
                Return True
            Case Keys.F11
                Call F11.Focus()
                Call F11.PerformClick()
                Return True
            Case Keys.F12
                Call F12.Focus()
                Call F12.PerformClick()
                Return True
            Case Keys.End
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes a Tab only when the message's LParam equals this exact value. Every other
    ''' Enter, and every other key, is passed on to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter AndAlso msg.LParam.ToInt32 = 20080415 Then
            Call SendKeys.Send("{TAB}")
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#Region " Declarations "

    Private Me_Text As String = "Kostenarten [01.02.2022]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' cnnPGMKAIBS serves the KAVOR preference queries. Both connections are closed in FormClosed,
    ''' after the preferences have been saved.
    ''' </summary>
    Friend cnnPGMDBIBS As New OdbcConnection
    Friend cnnPGMKAIBS As New OdbcConnection

    Friend daGLSL_UST As New OdbcDataAdapter
    Friend dtGLSL_UST As New DataTable

    Friend daKAVOR As New OdbcDataAdapter
    Friend dtKAVOR As New DataTable
    Friend daKASFIT As New OdbcDataAdapter
    Friend dtKASFIT As New DataTable
    Friend daKASKOA As New OdbcDataAdapter
    Friend dtKASKOA As New DataTable
    Friend daKASKOE As New OdbcDataAdapter
    Friend dtKASKOE As New DataTable

    Friend daKABPRO As New OdbcDataAdapter
    Friend dtKABPRO As New DataTable
    Friend cbKABPRO As New OdbcCommandBuilder
    Friend daKABPRN As New OdbcDataAdapter
    Friend dtKABPRN As New DataTable
    Friend cbKABPRN As New OdbcCommandBuilder
    Friend daKABPRZ As New OdbcDataAdapter
    Friend dtKABPRZ As New DataTable
    Friend cbKABPRZ As New OdbcCommandBuilder
    Friend daKABKOE As New OdbcDataAdapter
    Friend dtKABKOE As New DataTable
    Friend cbKABKOE As New OdbcCommandBuilder

    Friend daKABPOS As New OdbcDataAdapter
    Friend dtKABPOS As New DataTable

    ''' <summary>
    ''' The fields below are form-wide state. X_POS, Y_POS, kaanz_zh, StartMerker and VorgabenFehler
    ''' are set while the preferences load.
    ''' </summary>
    Private letztesFeld As Boolean = False

    Private P_TRE As Boolean = True

    Private StartMerker As Boolean = True

    Private ebene As Integer = 1

    Private nicht_da_pr As Boolean = True

    Private AKT_FELD As String = ""

    Private P_SORT As String = ""

    Private loe_projekt As String = ""

    Private nichts_machen As Boolean = False

    Private HITS As Integer = 0
    Private hits_ba As Integer = 0

    Private ADNR As Integer = 0

    ''' <summary>
    ''' These hold the saved desktop position. X_POS = 0 is read as "no position saved" and centres
    ''' the form.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100

    Private rsplitter As Integer = 0
    ''' <summary>
    ''' This is the grid row height read from the preferences. It falls back to 25 when the value is
    ''' missing or zero.
    ''' </summary>
    Private kaanz_zh As Integer = 25

    Private NichtMehrWarnen As Boolean = False

    ''' <summary>
    ''' It is set True only when reading the preferences fails. L_SETZE_VG then skips saving
    ''' entirely.
    ''' </summary>
    Private VorgabenFehler As Boolean = False

    Private Pro_SK_R As Double = 0

#End Region

    Private Function InitPGM() As Boolean
        Return True
    End Function

#Region " Sql - Funktionen "

    ''' <summary>
    ''' A DBNull field turns into an empty string through ToString, so a null or empty column clears
    ''' the combo to Nothing. Any other value must convert with CInt, or the call throws.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Both empty and zero give 0 here, while the Integer and Long variants give Nothing. For
    ''' example, a stored 0 shows as 0 in a Double editor but as an empty Integer editor.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A combo with no selection writes DBNull when ue_DBNull is True, and otherwise writes the
    ''' fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Zero counts as empty, just like Nothing or an empty string. So an editor showing 0 with
    ''' ue_DBNull True stores DBNull, not 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The test for zero uses CDbl, but the value stored uses CInt. An editor value of 0.4
        ' passes the test and is stored as CInt(0.4) = 0.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Here the zero test itself uses CLng, so 0.4 rounds to 0 and takes the empty branch,
        ' storing DBNull or ue_Wert.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region

#Region " Form - Funktionen "

    ''' <summary>
    ''' L_START runs first, and then the translation walks the whole control tree of the form.
    ''' </summary>
    Private Sub KABKA111_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call L_START()
        Call GL.iBSTranslate.iBSTranslateControl(CType(Me, Control))

    End Sub

    ''' <summary>
    ''' Sets up the grid's layout identity and then loads the preferences. Any exception inside the
    ''' Try shows an error dialog and leaves before the F-key colours are applied.
    ''' </summary>
    Private Sub L_HOLE_VG()

        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd_select As New OdbcCommand
        cmd_select.Parameters.Clear()

        Try
            cmd_select.Connection = cnnPGMKAIBS
            cmd_select.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd_select.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd_select.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd_select.CommandType = CommandType.Text
            ' The command builder derives its insert, update and delete statements from this
            ' SelectCommand. That is why the select is assigned and filled before the builder is
            ' created.
            daKAVOR.SelectCommand = cmd_select
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cmb_a As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb_a.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb_a.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb_a.GetDeleteCommand(True)

            Dim itemID As String = ""

            ' The row count returned by this Fill decides whether a default preference row is
            ' written. Zero means there is no row yet for this form and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NewRow_VorgabeDaten As DataRow = dtKAVOR.NewRow

                ' The defaults are written as key/value items into one string, which is stored in
                ' DRVOR. The key tsm_SCHRIST is not seeded, so it reads blank on the first run.
                PutItemID(itemID, "tsm_TT", "T")
                PutItemID(itemID, "GRAD", "8")
                PutItemID(itemID, "OZANZ_ZH", "25")
                PutItemID(itemID, "PDF_QUER", "F")
                PutItemID(itemID, "SCHWARZ_WEISS", "F")
                PutItemID(itemID, "EXART_EXCEL", "T")
                PutItemID(itemID, "EXART_PDF", "F")
                PutItemID(itemID, "SPLITTER_VER", "305")
                PutItemID(itemID, "X_POS", "0")
                PutItemID(itemID, "Y_POS", "0")
                PutItemID(itemID, "ME_X", "1280")
                PutItemID(itemID, "ME_Y", "710")
                PutItemID(itemID, "MERKER_MAX", "F")
                NewRow_VorgabeDaten.Item("DRVOR") = itemID
                NewRow_VorgabeDaten.Item("PROGRAMM") = Me.Name
                NewRow_VorgabeDaten.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewRow_VorgabeDaten)
                ' The new row is written at once. This lets L_SETZE_VG later rely on Rows(0) being
                ' present.
                daKAVOR.Update(dtKAVOR)
            Else
                itemID = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If


            ' "T" maximizes the window and skips size and position entirely. Any other value
            ' restores the saved bounds.
            If iBSStr(GetItemID(itemID, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' These starting values are always replaced: either by the stored values or by
                ' 1280 and 710 in the Catch. For example, ME_X = "150" is below 200, so XB becomes
                ' 1280.
                Dim XB As Integer = 1100
                Dim YB As Integer = 700

                Try
                    XB = iBSInt(GetItemID(itemID, "ME_X"))
                    YB = iBSInt(GetItemID(itemID, "ME_Y"))
                    If XB < 200 Then
                        XB = 1280
                    End If
                    If YB < 200 Then
                        YB = 710
                    End If
                Catch ex As Exception
                    XB = 1280
                    YB = 710
                End Try

                X_POS = iBSInt(GetItemID(itemID, "X_POS"))
                Y_POS = iBSInt(GetItemID(itemID, "Y_POS"))
                ' Only X_POS is tested. A saved position of (0, 300) therefore still centres the
                ' form and ignores Y_POS.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, XB, YB)
                End If
            End If

            Dim monitors As Screen() = Screen.AllScreens
            Dim bOK As Boolean = False
            Dim tstr As String = ""
            ' Example: with one 1920×1080 monitor, a saved X_POS of 2500 fails the test, bOK stays
            ' False, and tsm_NORM is clicked.
            For Each test_mo As Screen In monitors
                tstr = tstr & test_mo.DeviceName
                Dim B As Integer = test_mo.Bounds.Right
                Dim H As Integer = test_mo.Bounds.Bottom

                ' Each monitor's right and bottom edge on the desktop is compared with the saved
                ' position. A position beyond those of every monitor resets the window through
                ' tsm_NORM. StartMerker is False only while that click runs.
                If X_POS <= B AndAlso Y_POS <= H Then
                    bOK = True
                    Exit For
                End If
            Next
            If bOK = False Then
                StartMerker = False
                Call tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' Each menu flag follows the same pattern: a blank value gives the default, "T" checks
            ' the item, and anything else unchecks it. Only tsm_TT and EXART_EXCEL default to
            ' checked.
            If iBSStr(GetItemID(itemID, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(itemID, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the saved flag is "T". Unchecking it through the
                    ' other branches calls nothing.
                    Call L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(itemID, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(itemID, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(itemID, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(itemID, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(itemID, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(itemID, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(itemID, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(itemID, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            Dim rsplitter As Integer = 0
            Try
                ' A missing or zero distance gives 305. A value the SplitContainer rejects throws,
                ' which is caught below.
                rsplitter = (iBSInt(GetItemID(itemID, "SPLITTER_VER")))
                If rsplitter = 0 Then
                    rsplitter = 305
                End If
                SPLITTER_VER.SplitterDistance = rsplitter
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 305
                ' If the stored distance is rejected, the default is used and loading continues.
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            ' The height is only stored in kaanz_zh here. It is not applied to the grid within
            ' this method.
            kaanz_zh = iBSInt(GetItemID(itemID, "KAANZ_ZH"))
            If kaanz_zh = 0 Then
                kaanz_zh = 25
            End If

            If iBSStr(GetItemID(itemID, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(itemID, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only "9" to "12" select their own menu item. "8", a blank value or any unknown value
            ' checks tsm_08.
            If iBSStr(GetItemID(itemID, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(itemID, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(itemID, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(itemID, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any error while loading is reported and returns at once, so the F-key colours are
            ' not set and the preferences are not written back on close.
            VorgabenFehler = True
            ' The message is handed to BAR_Subs.ASK through the shared ASKText string and
            ' DollarStatus. T0 is the text and B0 is the only button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der Vorgaben")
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
            Call BAR_Subs.ASK()
            Exit Sub
        Finally
            If cmd_select IsNot Nothing Then cmd_select.Dispose()
        End Try

        ' These colours are reached only when loading succeeded, because the Catch above exits the
        ' method first.
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

        F12.ForeColor = BAR_Global.F12_FARBE_V
        F12.BackColor = BAR_Global.F12_FARBE_H

    End Sub
    ''' <summary>
    ''' Re-reads the user's KAVOR row and puts the current window, splitter and menu state into its
    ''' DRVOR string. It then writes the row back with the adapter's update command.
    ''' </summary>
    Private Sub L_SETZE_VG()

        If VorgabenFehler Then Exit Sub

        Dim cmd_select As New OdbcCommand
        cmd_select.Parameters.Clear()

        Try
            cmd_select.Connection = cnnPGMKAIBS
            cmd_select.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd_select.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd_select.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd_select.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd_select
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cmb_a As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb_a.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb_a.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb_a.GetDeleteCommand(True)


            Dim itemID As String = ""

            ' The method assumes the row created or found by L_HOLE_VG still exists. With no row,
            ' Rows(0) throws and the error dialog below is shown.
            itemID = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

            Dim EditRow_VorgabeDaten As DataRow = dtKAVOR.Rows(0)


            ' When maximized, only the flag matters on the next load, because L_HOLE_VG skips the
            ' saved bounds in that case.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(itemID, "MERKER_MAX", "T")
            Else
                PutItemID(itemID, "MERKER_MAX", "F")
            End If

            PutItemID(itemID, "X_POS", CStr(Me.Location.X))
            PutItemID(itemID, "Y_POS", CStr(Me.Location.Y))
            PutItemID(itemID, "ME_X", CStr(Me.Width))
            PutItemID(itemID, "ME_Y", CStr(Me.Height))

            Dim rsplitter As Integer = 0
            rsplitter = SPLITTER_VER.SplitterDistance
            PutItemID(itemID, "SPLITTER_VER", CStr(rsplitter))

            If tsm_SCHRIST.Checked = True Then
                PutItemID(itemID, "tsm_SCHRIST", "T")
            Else
                PutItemID(itemID, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(itemID, "tsm_TT", "T")
            Else
                PutItemID(itemID, "tsm_TT", "F")
            End If

            If tsm_SW.Checked = True Then
                PutItemID(itemID, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(itemID, "SCHWARZ_WEISS", "F")
            End If

            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(itemID, "EXART_EXCEL", "T")
            Else
                PutItemID(itemID, "EXART_EXCEL", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(itemID, "EXART_PDF", "T")
            Else
                PutItemID(itemID, "EXART_PDF", "F")
            End If

            If tsm_QUER.Checked = True Then
                PutItemID(itemID, "PDF_QUER", "T")
            Else
                PutItemID(itemID, "PDF_QUER", "F")
            End If

            ' The font size checks run from 9 up to 12. If none of these is checked, "8" is saved,
            ' which mirrors the reading order in L_HOLE_VG.
            If tsm_09.Checked = True Then
                PutItemID(itemID, "GRAD", "9")
            Else
                If tsm_10.Checked = True Then
                    PutItemID(itemID, "GRAD", "10")
                Else
                    If tsm_11.Checked = True Then
                        PutItemID(itemID, "GRAD", "11")
                    Else
                        If tsm_12.Checked = True Then
                            PutItemID(itemID, "GRAD", "12")
                        Else
                            PutItemID(itemID, "GRAD", "8")
                        End If
                    End If
                End If
            End If
            ' With no active grid row, accessing ActiveRow throws, the error is ignored, and the
            ' previous KAANZ_ZH item stays in the string.
            Try
                PutItemID(itemID, "KAANZ_ZH", CStr(iBSInt(KAANZ.ActiveRow.Height)))
            Catch ex As Exception
            End Try

            ' Only DRVOR actually changes. PROGRAMM and BENUTZER are written back with the same
            ' values the row was selected by.
            EditRow_VorgabeDaten.Item("DRVOR") = itemID
            EditRow_VorgabeDaten.Item("PROGRAMM") = Me.Name
            EditRow_VorgabeDaten.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            Call BAR_Subs.ASK()
            Exit Sub
        Finally
            If cmd_select IsNot Nothing Then cmd_select.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' F7 briefly shows F7Farbe: Refresh paints it at once and the 100 ms pause keeps it visible
    ''' before the normal background returns.
    ''' </summary>
    Private Sub KABKA111_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Saving has to run before the connections are closed, because it queries and updates
        ' through cnnPGMKAIBS.
        L_SETZE_VG()
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

#End Region

    Private Sub KABKA111_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABKA111_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABKA111_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' This starts the system calculator through Process.Start. The editor item below works the
        ' same way for Notepad.
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

End Class
