' Handles this form's startup, the saving of per-user layout and option settings, font selection,
' the options-menu handlers, keyboard shortcuts, and helpers that move values between DataRow
' fields and editor controls. L_START opens the two ODBC connections and loads the KABULV, KABKOA
' and KABPRZ tables, each with a command builder. It then calls the loader routines, ending with
' L_ANZ. L_SETZE_VG uses the open cnnPGMKAIBS connection to write window geometry and menu check
' states into the DRVOR string of the KAVOR row for this form and user. ENDE_MERKER is shared
' state that lets that save run at most once. The font-size menu handlers uncheck the other four
' size items and redisplay through L_ANZ.
Imports System.Data
Imports System.Data.Odbc
Imports System.Net.Mail
Imports System.Reflection
Imports combit.ListLabel
Imports Infragistics.Excel
Imports Infragistics.UncFormatProviders
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha.ZUGFeRD
Imports GL


Partial Friend Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Saves the form state as key/value pairs in DRVOR, using PutItemID, and writes the row back
    ''' through daKAVOR. The ENDE_MERKER guard is set before any database work, so even a failed
    ''' save is not retried on a later call. Any exception is reported to the user through the ASK
    ''' dialog and is not rethrown.
    ''' </summary>
    Private Sub L_SETZE_VG()

        If ENDE_MERKER = True Then
            Exit Sub
        End If
        ENDE_MERKER = True

        Dim setzeCmd As New OdbcCommand

        setzeCmd.Parameters.Clear()

        Try

            setzeCmd.Connection = cnnPGMKAIBS
            ' ODBC binds "?" markers by position, so the PROGRAMM parameter must be added before
            ' BENUTZER.
            setzeCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            setzeCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            setzeCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
            setzeCmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = setzeCmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbSetze As OdbcCommandBuilder

            cbSetze = New OdbcCommandBuilder(daKAVOR)

            ' The command builder derives insert, update and delete statements from the SELECT
            ' just assigned; passing True names the parameters after the columns.
            daKAVOR.InsertCommand = cbSetze.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbSetze.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbSetze.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' Only the first row is used; if KAVOR has no row for this program and user, Rows(0)
            ' throws and the Catch shows the error, so nothing is saved.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)

                ' Boolean flags are stored as "T"/"F" strings; the comparison evaluates left to
                ' right, so it is True only when the window is maximized.
                If Me.WindowState = FormWindowState.Maximized = True Then
                    Call PutItemID(DRVOR, "MERKER_MAX", "T")
                Else
                    Call PutItemID(DRVOR, "MERKER_MAX", "F")
                End If
                Call PutItemID(DRVOR, "X_POS", Location.X)
                Call PutItemID(DRVOR, "Y_POS", Location.Y)
                Call PutItemID(DRVOR, "ME_X", Width)
                Call PutItemID(DRVOR, "ME_Y", Height)

                If CB_ANZ.Checked = True Then
                    Call PutItemID(DRVOR, "CB_ANZ", "T")
                Else
                    Call PutItemID(DRVOR, "CB_ANZ", "F")
                End If

                If tsm_SCHRIST.Checked = True Then
                    Call PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    Call PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_TT.Checked = True Then
                    Call PutItemID(DRVOR, "tsm_TT", "T")
                Else
                    Call PutItemID(DRVOR, "tsm_TT", "F")
                End If

                If tsm_EXART_EXCEL.Checked = True Then
                    Call PutItemID(DRVOR, "EXART_EXCEL", "T")
                Else
                    Call PutItemID(DRVOR, "EXART_EXCEL", "F")
                End If

                If tsm_EXART_PDF.Checked = True Then
                    Call PutItemID(DRVOR, "EXART_PDF", "T")
                Else
                    Call PutItemID(DRVOR, "EXART_PDF", "F")
                End If

                If tsm_SW.Checked = True Then
                    Call PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
                Else
                    Call PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                End If

                If tsm_QUER.Checked = True Then
                    Call PutItemID(DRVOR, "PDF_QUER", "T")
                Else
                    Call PutItemID(DRVOR, "PDF_QUER", "F")
                End If

                ' Only one size is stored: 9, 10, 11 and 12 are tested in that order, and when
                ' none of them is checked the value falls back to "8".
                If tsm_09.Checked = True Then
                    Call PutItemID(DRVOR, "GRAD", "9")
                ElseIf tsm_10.Checked = True Then
                    Call PutItemID(DRVOR, "GRAD", "10")
                ElseIf tsm_11.Checked = True Then
                    Call PutItemID(DRVOR, "GRAD", "11")
                ElseIf tsm_12.Checked = True Then
                    Call PutItemID(DRVOR, "GRAD", "12")
                Else
                    Call PutItemID(DRVOR, "GRAD", "8")
                End If

                ' ActiveRow is Nothing when the grid has no active row; the empty Catch then skips
                ' only this key, so whatever DRVOR already held for it is kept.
                Try
                    Call PutItemID(DRVOR, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Try
                    Call PutItemID(DRVOR, "MLEIN_ZH", iBSInt(MLEIN.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Dim Wert As Integer = 0

                Wert = SPLITTER_VER.SplitterDistance

                Call PutItemID(DRVOR, "SPLITTER_VER", Wert)

                ' The updated string goes back into the row; the key columns are reassigned with
                ' the same values the SELECT matched on.
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = BENUTZER

            End With

            ' Sends the modified row through the generated UpdateCommand.
            daKAVOR.Update(dtKAVOR)

        Catch myException As Exception

            ' The message is built as a key/value string: every T0–T5 and B0–B5 key is set, with
            ' only T0 and B0 non-empty, and DollarStatus is reset to 0 before ASK is called.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0

            ASK()

        Finally

            ' Disposes the command even though daKAVOR still holds it as its SelectCommand.
            If setzeCmd IsNot Nothing Then setzeCmd.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Startup sequence: the form is hidden while it is initialised, fonts are applied, connections
    ''' are opened, and the three tables are prepared before the loader routines run. A failed
    ''' connection ends the method early, leaving DollarStatus at -999.
    ''' </summary>
    Public Sub L_START()

        Me.Hide()

        Call START_INI()

        Call L_SCHRIST()

        Call PALAB(Me)

        MLEIN.Dock = DockStyle.Fill

        ' StartMerker is set here and again at the end of the method, after the loaders have run.
        StartMerker = True

        ' Both connections share one Try. If the first Open fails, the second is not attempted;
        ' the error is reported, DollarStatus is set to -999 and the loading below is skipped.
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        MLEIN.Hide()

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On screens shorter than 991 the form height is cut to SCREEN_VER - 50 (e.g. 900 gives
        ' 850), and Panel1 loses its bottom anchor so it does not stretch vertically.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        Dim VKCmd As New OdbcCommand

        VKCmd.Parameters.Clear()

        Try
            VKCmd.Connection = cnnPGMKAIBS
            ' The query filters on FIRMA = -1; a fresh DataTable replaces any earlier one, so
            ' columns come from KABULV as it is now.
            VKCmd.CommandText = "SELECT * FROM KABULV WHERE FIRMA = -1"
            VKCmd.CommandType = CommandType.Text
            daKABULV.SelectCommand = VKCmd
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)
        Catch myException As Exception
            ' Each table has its own Try, so a failure is reported through Fehlermeldung with the
            ' stack trace, and the following tables are still processed.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.Name

            Dim FM As New Fehlermeldung(st, myException, True, "")
        Finally

        End Try

        ' The builder reads the adapter's SelectCommand; if the fill block above failed before
        ' that assignment, this block throws and reports separately.
        Try
            cbKABULV = New OdbcCommandBuilder(daKABULV)
            daKABULV.InsertCommand = cbKABULV.GetInsertCommand(True)
            daKABULV.UpdateCommand = cbKABULV.GetUpdateCommand(True)
            daKABULV.DeleteCommand = cbKABULV.GetDeleteCommand(True)
        Catch myException As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.Name

            Dim FM As New Fehlermeldung(st, myException, True, "")
        Finally

        End Try

        Dim K_VKCmd As New OdbcCommand

        K_VKCmd.Parameters.Clear()

        Try
            K_VKCmd.Connection = cnnPGMKAIBS
            ' Same pattern as KABULV: fill KABKOA, then build its commands in a separate Try.
            K_VKCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            K_VKCmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = K_VKCmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch myException As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.Name

            Dim FM As New Fehlermeldung(st, myException, True, "")
        Finally

        End Try

        Try
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch myException As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.Name

            Dim FM As New Fehlermeldung(st, myException, True, "")
        Finally

        End Try

        Dim KPCmd As New OdbcCommand

        KPCmd.Parameters.Clear()

        Try
            KPCmd.Connection = cnnPGMKAIBS
            ' Same pattern again for KABPRZ.
            KPCmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            KPCmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = KPCmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch myException As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.Name

            Dim FM As New Fehlermeldung(st, myException, True, "")
        Finally

        End Try

        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch myException As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.Name

            Dim FM As New Fehlermeldung(st, myException, True, "")
        Finally

        End Try

        ' The loaders run only after all three tables and their commands exist; L_ANZ comes last
        ' so it sees what the earlier calls have set up.
        Call L_PB_ANZ("AUS", 0)

        Call L_HOLE_VG()
        Call L_HOLE_VL()

        Call L_HOLE_BA()
        Call L_ANZ()

        StartMerker = True

        PROJEKT_REF = PROJEKT_NR

        ' TOOLTIP_EIN = False forces tooltips off and unchecks the menu item; when it is True,
        ' tooltips also stay off if tsm_TT is unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' SCHRIST = "Bold" or a checked tsm_SCHRIST gives 8 pt bold for the form's direct child
    ''' controls and 9 pt bold for seven named controls. "Bold" wins over an unchecked menu item,
    ''' and a checked item wins over "Regular". With any other SCHRIST value and the item unchecked,
    ''' no font is changed.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each MyControl As Control In Me.Controls
                MyControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            ML_N2.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            SK_PRO.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_SKB.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_LNB.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            ML_B.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each MyControl As Control In Me.Controls
                MyControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            ML_N2.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            SK_PRO.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_SKB.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_LNB.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            ML_B.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        Else

            ' In regular style A_PROJEKT gets 8 pt, unlike the bold branches where it gets 9 pt.
            If SCHRIST = "Regular" Then

                For Each MyControl As Control In Me.Controls
                    MyControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next

                A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                ML_N2.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                SK_PRO.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                H_SKB.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                LN_PRO.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                H_LNB.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                ML_B.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Disposes the form and closes both connections opened in L_START.
    ''' </summary>
    Private Sub L_ENDE()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub


    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        ' The notice is shown only when the item ends up checked; unchecking shows nothing.
        If tsm_SW.Checked = True Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0

            ASK()
        End If


    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        ' Reopens the options menu so it stays visible after the click.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click

        ' Reopens both menu levels so the export submenu stays open after the choice.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    ''' <summary>
    ''' If the item is unchecked when this runs, it is checked again and nothing else changes.
    ''' Otherwise the other four sizes are unchecked and L_ANZ redisplays. Either way the menus are
    ''' reopened, so one size item stays checked.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        If tsm_08.Checked = False Then

            tsm_08.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same rule as tsm_08_Click, applied to size 9.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

        If tsm_09.Checked = False Then

            tsm_09.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub

    ''' <summary>
    ''' Same rule, applied to size 10.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

        If tsm_10.Checked = False Then

            tsm_10.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub

    ''' <summary>
    ''' Same rule, applied to size 11.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        If tsm_11.Checked = False Then

            tsm_11.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        Call L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub

    ''' <summary>
    ''' Same rule, applied to size 12.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

        If tsm_12.Checked = False Then

            tsm_12.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        Call L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then
        End If

        ' F7 and Escape both trigger the F7 button, and F8 triggers the F8 button; focusing first
        ' lets the focused control's validation run before the click, and returning True marks the
        ' key as handled.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If

        If keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        ' Only an Enter message whose LParam equals 20080415 is turned into a Tab; every other
        ' Enter press goes to the base handler.
        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' DBNull converts to "" through ToString, so a null field clears the combo; otherwise the
    ''' value is converted with CInt, e.g. "3" becomes 3.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empty and zero both give 0 here, whereas the Integer and Long variants give Nothing, so a
    ''' blank field shows as 0, not empty.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' An empty field or a value of 0 leaves the editor empty (Nothing); e.g. 0 shows nothing and 5
    ''' shows 5.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger, but with CLng, so values beyond the Integer range load without
    ''' overflow.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reverse direction: a set combo value is stored as an Integer. With no value, ue_DBNull
    ''' chooses between DBNull and the fallback ue_Wert, e.g. (Nothing, False, 0) stores 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

End Class
