' Keeps this form's window layout and view options per program and user in one KAVOR row, whose
' DRVOR column holds every setting as an item read and written with UFModule.GetItemID and
' PutItemID. L_HOLE_VG reads or creates that row and applies maximized state, size, position, menu
' checks, the choice of text view, font and splitter distances. L_SETZE_VG reads the same row
' again and writes the current form state into it. StartMerker is True while loading and is
' cleared by the first Paint, so the reset, checkbox and splitter handlers that save or reapply
' settings do nothing until then. Settings are saved when the form closes, after a layout reset
' and after each splitter move once loading is over.
Imports iBS
Imports GL
Partial Friend Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Dim Me_Text As String = "Leistungsverzeichnis [24.02.2021]"
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Connection for every KAVOR read and write; FormClosed closes it only after the final save
    ''' has run.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Adapter and table shared by L_HOLE_VG and L_SETZE_VG; each call rebuilds the select command
    ''' and the derived insert, update and delete commands before using them.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim dtKABPOA1 As New DataTable
    Dim daKABPOA1 As New Odbc.OdbcDataAdapter
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder
    Dim daKABPO1 As New Odbc.OdbcDataAdapter
    Dim dtKABPO1 As New DataTable
    Dim cbKABPO1 As New Odbc.OdbcCommandBuilder
    Dim daKABPON As New Odbc.OdbcDataAdapter
    Dim dtKABPON As New DataTable
    Dim cbKABPON As New Odbc.OdbcCommandBuilder
    ''' <summary>
    ''' True while loading; the first Paint sets it to False, and the handlers that save or reapply
    ''' settings return early until then.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Holds the stored or reset left position; a value of 0 means the form is centered instead of
    ''' placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim P_TREE As Boolean = True
    Dim KeineEvents As Boolean = True                                              ' MIT Anpassen IDAT040
    ''' <summary>
    ''' Splitter distances as applied at load, kept so L_SETZE_VG can tell a real move from a few
    ''' pixels of drift.
    ''' </summary>
    Dim RSplitter_HOR As Integer = 0
    Dim RSplitter_VER As Integer = 0
    ''' <summary>
    ''' Loads this user's KAVOR row for this form, creating a default row on first use, and applies
    ''' every stored setting to the window and its controls.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the write commands from the select; passing True makes
            ' their parameters use column names.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' A row count of 0 from this Fill means no stored row, so a default is inserted:
            ' position 0,0 (which later centers the form), size 700 by 700 and not maximized.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim DtNewRow As DataRow = dtKAVOR.NewRow
                UFModule.PutItemID(DRVOR, "X_POS", "0")
                UFModule.PutItemID(DRVOR, "Y_POS", "0")
                UFModule.PutItemID(DRVOR, "ME_X", "700")
                UFModule.PutItemID(DRVOR, "ME_Y", "700")
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
                DtNewRow("DRVOR") = DRVOR
                DtNewRow("PROGRAMM") = Me.Name
                DtNewRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DtNewRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is read; all settings come from its DRVOR string.
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If
            ' Only the stored value "T" maximizes; any other value uses the stored size and
            ' position.
            If iBSStr(UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 700
                Dim ME_Y As Integer = 700
                Try
                    ME_X = iBSInt(UFModule.GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(UFModule.GetItemID(DRVOR, "ME_Y"))
                    ' Sizes under 200 are treated as unusable, so a stored width of 150 becomes
                    ' 700; a value that cannot be read also falls back to 700.
                    If ME_X < 200 Then ME_X = 700
                    If ME_Y < 200 Then ME_Y = 700
                Catch ex As Exception
                    ME_X = 700
                    ME_Y = 700
                End Try
                X_POS = iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))
                ' Only X_POS decides centering, so a stored position of 0,350 is still centered
                ' and Y_POS is ignored.
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If
            Dim screens() As Screen = Screen.AllScreens
            Dim Merker As Boolean = False
            Dim tmptext As String = ""
            For Each dessen As Screen In screens
                tmptext = tmptext & dessen.DeviceName
                Dim gr_X As Integer = dessen.Bounds.Width
                Dim gr_Y As Integer = dessen.Bounds.Height
                ' The stored position is checked against each screen's bounds, origin included.
                ' A reset is forced only when no screen contains the position.
                If dessen.Bounds.Contains(X_POS, Y_POS) Then
                    Merker = True
                    Exit For
                End If
            Next
            ' When the position lies on no screen, StartMerker is set to False for a moment so the
            ' guard in tsm_NORM_Click lets the reset run. That reset also saves the reset layout.
            ' StartMerker is then set back to True, so the first Paint still ends loading.
            If Merker = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' A missing tsm_SCHRIST item means unchecked. L_SCHRIST runs here only for "T",
            ' because tsm_SCHRIST_CheckedChanged does nothing while StartMerker is True.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' Unlike the other options, a missing tsm_TT item defaults to checked, so tooltips are
            ' on for a new user.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            ' Tooltips follow the loaded check state; setting Checked in code raises no Click, so
            ' tsm_TT_Click would not do this.
            UTOOLTIP.Enabled = tsm_TT.Checked
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_TEXT")) = "" Then
                tsm_TEXT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_TEXT")) = "T" Then
                    tsm_TEXT.Checked = True
                Else
                    tsm_TEXT.Checked = False
                End If
            End If
            ' tsm_TEXT chooses which editor fills the panel: H_LANG when checked, RichTextBox
            ' otherwise. The font button and the bold box are enabled only for H_LANG.
            If tsm_TEXT.Checked Then
                RichTextBox.Hide()
                H_LANG.Dock = DockStyle.Fill
                B_FONT.Enabled = True
                CB_FETT.Enabled = True
            Else
                H_LANG.Hide()
                RichTextBox.Dock = DockStyle.Fill
                B_FONT.Enabled = False
                CB_FETT.Enabled = False
            End If
            ' Only an empty value or "F" gives regular text; any other stored value turns bold on.
            If iBSStr(UFModule.GetItemID(DRVOR, "FETT")).Trim = "" Then
                CB_FETT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "FETT")).Trim = "F" Then
                    CB_FETT.Checked = False
                Else
                    CB_FETT.Checked = True
                End If
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "FONT")).Trim = "" Then
                B_FONT.Text = "Font 10"
            Else
                B_FONT.Text = iBSStr(UFModule.GetItemID(DRVOR, "FONT")).Trim
            End If
            ' B_FONT.Text names the next size in the cycle, not the current one, so the applied
            ' size is one step back: "Font 10" gives 8 point, "Font 12" gives 10, "Font 14" gives
            ' 12 and "Font 8" gives 14. This matches how B_FONT_Click advances the label.
            If B_FONT.Text = "Font 8" And CB_FETT.Checked = False Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Regular)
            ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = False Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = False Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            ElseIf B_FONT.Text = "Font 14" And CB_FETT.Checked = False Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
            ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            ElseIf B_FONT.Text = "Font 14" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            End If
            If tsm_TEXT.Checked Then
                RichTextBox.Hide()
                H_LANG.Dock = DockStyle.Fill
                B_FONT.Enabled = True
                CB_FETT.Enabled = True
            Else
                H_LANG.Hide()
                RichTextBox.Dock = DockStyle.Fill
                B_FONT.Enabled = False
                CB_FETT.Enabled = False
            End If
            ' SPLITTER HOR setzen
            Dim tmpSP As Integer = 0
            Try
                tmpSP = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HOR"))
                ' A stored distance of 0 or a value that cannot be read falls back to 260 pixels.
                If tmpSP = 0 Then
                    tmpSP = 260
                End If
            Catch ex As Exception
                tmpSP = 260
            End Try
            SPLITTER_HOR.SplitterDistance = tmpSP
            ' The loaded distance is remembered for the ±4 pixel comparison in L_SETZE_VG.
            RSplitter_HOR = tmpSP
            ' SPLITTER VER setzen
            Try
                tmpSP = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_VER"))
                ' The vertical splitter falls back to 400 pixels in the same way.
                If tmpSP = 0 Then
                    tmpSP = 400
                End If
            Catch ex As Exception
                tmpSP = 400
            End Try
            SPLITTER_VER.SplitterDistance = tmpSP
            RSplitter_VER = tmpSP
        Catch ex2 As Exception
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the current window and view state back into this user's KAVOR row. The row must
    ''' already exist, as L_HOLE_VG creates it. With no row, Rows(0) throws and the error dialog
    ''' below is shown instead.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim CMD As New System.Data.Odbc.OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", Data.Odbc.OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            Dim DR As DataRow = dtKAVOR.Rows(0)
            ' Only the maximized flag is stored for a maximized window.
            If Me.WindowState = FormWindowState.Maximized Then
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            ' Position is stored only in Normal state, so a maximized or minimized window keeps
            ' the last normal position.
            If Me.WindowState = FormWindowState.Normal Then
                UFModule.PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
                UFModule.PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))
            End If
            ' Width and height are stored in every window state.
            UFModule.PutItemID(DRVOR, "ME_X", CStr(Me.Width))
            UFModule.PutItemID(DRVOR, "ME_Y", CStr(Me.Height))
            If tsm_SCHRIST.Checked Then
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked Then
                UFModule.PutItemID(DRVOR, "tsm_TT", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_TT", "F")
            End If
            If tsm_TEXT.Checked Then
                UFModule.PutItemID(DRVOR, "tsm_TEXT", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_TEXT", "F")
            End If
            If CB_FETT.Checked Then
                UFModule.PutItemID(DRVOR, "FETT", "T")
            Else
                UFModule.PutItemID(DRVOR, "FETT", "F")
            End If
            UFModule.PutItemID(DRVOR, "FONT", B_FONT.Text)
            Dim tmpSP As Integer = 0
            tmpSP = SPLITTER_HOR.SplitterDistance
            ' A distance within 4 pixels of the loaded value saves the loaded value, so small
            ' layout drift never builds up. With 260 loaded, 263 saves 260 and 270 saves 270.
            If tmpSP >= RSplitter_HOR - 4 And tmpSP <= RSplitter_HOR + 4 Then
                UFModule.PutItemID(DRVOR, "SPLITTER_HOR", CStr(RSplitter_HOR))
            Else
                UFModule.PutItemID(DRVOR, "SPLITTER_HOR", CStr(tmpSP))
            End If
            tmpSP = SPLITTER_VER.SplitterDistance
            If tmpSP >= RSplitter_VER - 4 And tmpSP <= RSplitter_VER + 4 Then
                UFModule.PutItemID(DRVOR, "SPLITTER_VER", CStr(RSplitter_VER))
            Else
                UFModule.PutItemID(DRVOR, "SPLITTER_VER", CStr(tmpSP))
            End If
            ' PROGRAMM and BENUTZER are written again with the same key values as the select, so
            ' Update changes only this user's row for this form.
            DR.Item("DRVOR") = DRVOR
            DR.Item("PROGRAMM") = Me.Name
            DR.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' On any failure an ASK dialog is built with the message in T0, one "OK" button in B0
            ' and all other text and button items empty. DollarStatus is set to 0 before ASK is
            ' called.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABAL220")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
    End Sub
    Private Sub KABAL220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' F7 briefly takes F7Farbe for 100 ms with a forced repaint, then returns to F7_FARBE_H.
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Settings are saved before Dispose, while the controls can still be read and cnnPGMKAIBS
        ' is still open. The connections close last.
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub
    Private Sub KABAL220_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

    End Sub
    Private Sub KABAL220_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    Private Sub KABAL220_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub
    Private Sub KABAL220_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Only the first Paint does anything: it ends the loading phase that StartMerker guards.
        If StartMerker = False Then Exit Sub
        StartMerker = False
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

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

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Ignored while loading unless L_HOLE_VG lowers StartMerker on purpose to reset an
        ' off-screen window.
        If StartMerker = True Then Exit Sub
        ' Resets to position 0,0, size 700 by 700, the default splitter distances and Normal
        ' state, then saves that layout at once.
        X_POS = 0
        Y_POS = 0
        Me.Width = 700
        Me.Height = 700
        SPLITTER_HOR.SplitterDistance = 260
        SPLITTER_VER.SplitterDistance = 400
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
    Private Sub tsm_NFE_Click(sender As Object, e As EventArgs)
        tsm_OPTIONEN.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub tsm_SCHRIST_Click(sender As Object, e As EventArgs) Handles tsm_SCHRIST.Click
        ' Reopens the options menu after the click closes it, so several options can be toggled in
        ' a row.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Besides loading, only the click changes UTOOLTIP.Enabled. Setting Checked in code does not raise Click.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' Skipped while loading, so setting Checked in L_HOLE_VG does not run L_SCHRIST a second
        ' time.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Each click applies the size named on the button, keeps the bold state, and moves the label
    ''' one step in the cycle 8, 10, 12, 14, 8. For example, "Font 12" applies 12 point and the
    ''' label becomes "Font 14". The new label is saved only by the next call of L_SETZE_VG.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click
        If B_FONT.Text = "Font 10" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 14"
        ElseIf B_FONT.Text = "Font 14" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            B_FONT.Text = "Font 14"
        ElseIf B_FONT.Text = "Font 14" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
            B_FONT.Text = "Font 8"
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            B_FONT.Text = "Font 10"
        End If
    End Sub

    Private Sub CB_FETT_CheckedChanged(sender As Object, e As EventArgs) Handles CB_FETT.CheckedChanged
        ' Reapplies the current size, which is one step behind the label as in L_HOLE_VG, with the
        ' new bold state; "Font 8" means 14 point. The size label does not change.
        If B_FONT.Text = "Font 10" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 14" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        ElseIf B_FONT.Text = "Font 14" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        End If
    End Sub

    Private Sub SPLITTER_HOR_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPLITTER_HOR.SplitterMoved
        ' After loading, each splitter move saves all settings right away.
        If StartMerker = True Then Exit Sub
        L_SETZE_VG()
    End Sub

    Private Sub SPLITTER_VER_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPLITTER_VER.SplitterMoved
        If StartMerker = True Then Exit Sub
        L_SETZE_VG()
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' On hover F7 gets the FTAbs text color, an 8 point bold font in family FTAfx, and the
        ' input focus.
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
End Class
