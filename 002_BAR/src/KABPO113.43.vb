' Manages the text-module picker grid TXANZ on the KABPO113 form, a few option menus, and font
' normalisation of the long RTF text. Pressing Enter on a row or double-clicking it copies that
' row's text to the clipboard and hides the grid. When RTF_AKTIV is set, the text is first read as
' RTF from GLRTFTEXT under the key "BAR-" plus the row's TNR; otherwise the plain TEX cell is
' used. The grid handlers do nothing while StartMerker is set. They share the adapter daGLRTFTEXT
' and the table dtGLRTFTEXT. L_RTF_NORM rewrites font names and sizes in RTF_TEXT and saves the
' result to row 0 of dtKABPOS through daKABPOS.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Private Declarations "


#End Region

#Region " Public Declarations "


#End Region

    ''' <summary>
    ''' Takes over grid navigation keys so they move between whole rows instead of cells. Setting
    ''' e.Handled stops the grid's own handling of each key except Tab. While StartMerker is set the
    ''' method returns at once, so every key falls through to the grid's default behaviour.
    ''' </summary>
    Private Sub TXANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXANZ.KeyDown

        If StartMerker Then
            Exit Sub
        End If

        Select Case e.KeyValue

            Case Keys.Up

                ' Edit mode is left before the row changes, so the move is not caught inside an
                ' active cell.
                TXANZ.PerformAction(UltraGridAction.ExitEditMode)
                TXANZ.PerformAction(UltraGridAction.PrevRow)
                e.Handled = True

            Case Keys.Down

                TXANZ.PerformAction(UltraGridAction.ExitEditMode)
                TXANZ.PerformAction(UltraGridAction.NextRow)
                e.Handled = True

            Case Keys.Right

                ' Left and Right only leave edit mode and are swallowed, so the active cell never
                ' moves sideways.
                TXANZ.PerformAction(UltraGridAction.ExitEditMode)
                e.Handled = True

            Case Keys.Left

                TXANZ.PerformAction(UltraGridAction.ExitEditMode)
                e.Handled = True

            Case Keys.PageDown

                TXANZ.PerformAction(UltraGridAction.NextPage)
                e.Handled = True

            Case Keys.PageUp

                TXANZ.PerformAction(UltraGridAction.PrevPage)
                e.Handled = True

            Case Keys.Home

                TXANZ.PerformAction(UltraGridAction.FirstRowInBand)
                e.Handled = True

            Case Keys.End

                TXANZ.PerformAction(UltraGridAction.LastRowInBand)
                e.Handled = True

            Case Keys.Enter

                ' With no active row nothing is copied and the grid stays visible.
                If TXANZ.ActiveRow Is Nothing Then
                    Exit Sub
                End If

                If RTF_AKTIV = True Then
                    Dim s_Programm As String = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim

                    Using cmdGLRTFTEXT As New OdbcCommand
                        With cmdGLRTFTEXT
                            Try
                                .Connection = cnnPGMDBIBS
                                .CommandText = "SELECT * " & _
                                               "FROM GLRTFTEXT " & _
                                               "WHERE PROGRAMM = ? AND LFDNR = ?"
                                ' The lookup key is "BAR-" plus the trimmed number, e.g. a TNR of
                                ' " 12 " gives "BAR-12"; only the record with LFDNR 0 is
                                ' requested.
                                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & s_Programm
                                .Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                                .CommandType = CommandType.Text
                                ' The shared adapter gets a new SelectCommand each time, and a
                                ' fresh DataTable keeps rows from an earlier lookup from piling
                                ' up.
                                daGLRTFTEXT.SelectCommand = cmdGLRTFTEXT
                                dtGLRTFTEXT = New DataTable
                                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                                ' If no record exists the method returns before the clipboard is
                                ' touched, and the grid stays open.
                                If dtGLRTFTEXT.Rows.Count = 0 Then
                                    Exit Sub
                                End If
                            Catch exce As Exception
                                ' Errors are passed to Fehlermeldung with the current stack trace,
                                ' and the method returns without copying or hiding the grid.
                                Dim st As New StackTrace(True)
                                Dim fm As New Fehlermeldung(st, exce)
                                Exit Sub
                            End Try

                        End With
                    End Using

                    ' The RTF is loaded into RichTextBox only to convert it; just its plain Text
                    ' reaches the clipboard, so formatting is dropped. Only the first returned row
                    ' is used.
                    RichTextBox.Rtf = CType(dtGLRTFTEXT.Rows(0).Item("RTFTEXT"), String)
                    Clipboard.SetText(RichTextBox.Text)
                    ' Focus moves to RTF_TEXT so the copied text can be pasted there directly.
                    RTF_TEXT.Focus()
                Else
                    Dim s_Tex As String = iBSStr(TXANZ.ActiveRow.Cells("TEX").Value).Trim
                    ' Clipboard.SetText rejects an empty string, so a blank TEX cell leaves the
                    ' clipboard unchanged instead of raising an exception.
                    If s_Tex <> "" Then
                        Clipboard.SetText(s_Tex)
                    End If
                End If

                ' The grid is hidden only after a successful copy; the early exits above leave it
                ' shown.
                TXANZ.Hide()

            ' Tab closes the picker without copying anything and without marking the key handled.
            Case Keys.Tab

                TXANZ.Hide()

        End Select


    End Sub

    ''' <summary>
    ''' Does the same copy as Enter in the key handler. It can also show a notice and then
    ''' deactivates the row. The active-row check runs before the StartMerker guard, the reverse of
    ''' the key handler, but both must pass before anything happens.
    ''' </summary>
    Private Sub TXANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXANZ.MouseDoubleClick
        If TXANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        If StartMerker = True Then
            Exit Sub
        End If

        ' Same GLRTFTEXT lookup as the Enter key: key "BAR-" plus trimmed TNR, LFDNR 0, first row
        ' only. A missing record or an error exits before the notice and before the grid is
        ' hidden.
        If RTF_AKTIV = True Then
            Dim s_Programm As String = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim

            Using cmdGLRTFTEXT As New OdbcCommand
                With cmdGLRTFTEXT
                    Try
                        .Connection = cnnPGMDBIBS
                        .CommandText = "SELECT * " & _
                                       "FROM GLRTFTEXT " & _
                                       "WHERE PROGRAMM = ? AND LFDNR = ?"
                        .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & s_Programm
                        .Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                        .CommandType = CommandType.Text
                        daGLRTFTEXT.SelectCommand = cmdGLRTFTEXT
                        dtGLRTFTEXT = New DataTable
                        daGLRTFTEXT.Fill(dtGLRTFTEXT)
                        If dtGLRTFTEXT.Rows.Count = 0 Then
                            Exit Sub
                        End If
                    Catch exce As Exception
                        Dim st As New StackTrace(True)
                        Dim fm As New Fehlermeldung(st, exce)
                        Exit Sub
                    End Try

                End With
            End Using

            RichTextBox.Rtf = CType(dtGLRTFTEXT.Rows(0).Item("RTFTEXT"), String)
            Clipboard.SetText(RichTextBox.Text)
        Else
            ' Unlike the Enter path, the TEX value is copied here without a check for empty text.
            Clipboard.SetText(iBSStr(TXANZ.ActiveRow.Cells("TEX").Value).Trim)
        End If

        ' The confirmation message appears only while the menu item tsm_TXANZ_HINWEIS is checked.
        If tsm_TXANZ_HINWEIS.Checked = True Then
            ' ASKText is cleared and rebuilt item by item through PutItemID. Unused text lines T2
            ' to T5 and buttons B1 to B5 are written as empty strings, so only one line pair and
            ' the OK button carry content.
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Textbaustein wurde in die Zwischenablage übernommen!")
            PutItemID(ASKText, "T1", "Sie können ihn jetzt an beliebiger Stelle des Langtextes einfügen.")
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
            ' DollarStatus is reset to 0 right before ASK() is called.
            DollarStatus = 0
            ASK()
        End If
        ' The chosen row is deactivated before the grid is hidden.
        TXANZ.ActiveRow.Activated = False
        TXANZ.Hide()

    End Sub

    ''' <summary>
    ''' Empty handler; a click adds nothing to the grid's default behaviour.
    ''' </summary>
    Private Sub TXANZ_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXANZ.Click

    End Sub

    ''' <summary>
    ''' Empty handler; activating a row triggers nothing here, and copying happens only through
    ''' Enter or double-click.
    ''' </summary>
    Private Sub TXANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXANZ.AfterRowActivate

    End Sub

    ''' <summary>
    ''' Builds the picker's look whenever the grid layout is initialised. Only the TNR and STI
    ''' columns are shown, in that order, within one hidden group. A saved user layout and
    ''' translation are applied last. Any exception in the main block is reported through
    ''' Fehlermeldung, and the remaining steps of that block are skipped.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout

        ' With ZEBRA_EIN, iBSuGrid_InitFarben applies the two colour pairs for alternating rows.
        ' Otherwise cell and row borders are removed and text is vertically centred.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(TXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            With TXANZ.DisplayLayout.Override
                .BorderStyleCell = UIElementBorderStyle.None
                .BorderStyleRow = UIElementBorderStyle.None
                .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            End With
        End If


        Dim i_Index As Integer

        Try

            With e.Layout.Bands(0)
                ' A single level and one group "T1" with its header hidden hold every column. Each
                ' column is assigned to this group in the loop below.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                ' Empty rows are drawn so the grid area stays filled when there are few text
                ' modules.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors show the row index as a number next to each row.
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' At most one row can be selected at a time, matching the single-row copy in the
                ' key and double-click handlers.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.OnRowActivation

                TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each column In .Columns
                    ' ActivateOnly lets cells be activated for navigation but never edited, so the
                    ' source text cannot be changed here.
                    column.CellActivation = Activation.ActivateOnly
                    column.Group = .Groups("T1")
                    ' Column keys are compared in lower case, so "TNR" and "tnr" both match. Every
                    ' column other than TNR and STI is hidden and kept out of the column chooser.
                    ' Hidden columns such as TEX can still be read from the active row's cells.
                    Select Case column.Key.ToLower

                        Case "tnr"
                            column.Header.Caption = "Nummer"
                            column.Width = 20
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ' Without zebra colouring, the two visible columns get the fixed
                            ' colours OZANZ_FARBE_V and OZANZ_FARBE_H instead.
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0

                        Case "sti"

                            column.Header.Caption = "Stichwort"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0

                        Case Else

                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                Next

                ' Fixes the order TNR at position 0 and STI at 1. Column lookup by key throws if
                ' either column is absent, and the outer Catch reports that.
                i_Index = 0
                e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = i_Index
                i_Index = i_Index + 1
                e.Layout.Bands(0).Columns("STI").Header.VisiblePosition = i_Index
                i_Index = i_Index + 1


            End With

            ' Active-row colours are set for every band inside their own Try, so a failure here
            ' does not skip loading the saved layout below.
            If ZEBRA_EIN Then
                Try

                    For Each band In TXANZ.DisplayLayout.Bands
                        With band.Override

                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                        End With

                    Next band

                Catch exce As Exception
                    Dim st As New StackTrace(True)
                    Dim fm As New Fehlermeldung(st, exce)
                End Try
            End If

            ' The saved layout is loaded after all defaults are set, so user settings override
            ' them; translation of captions runs last.
            If TXANZ.iBSLayoutVerwalten Then
                TXANZ.iBSLayoutLaden()
            End If

            iBSTranslateGrid(TXANZ)
        Catch exce As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, exce)
        End Try
    End Sub

    ''' <summary>
    ''' Opens KABKA215 as a modal dialog with this form disabled. Finally re-enables the form even
    ''' if ShowDialog throws. Dispose is reached only when the dialog closes without an error.
    ''' </summary>
    Private Sub tsm_KABKA215_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABKA215.Click
        Dim myform As New KABKA215
        With myform
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch exce As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, exce)
            Finally
                Me.Enabled = True
            End Try
        End With

    End Sub

#Region " cmd Mengeneinheiten "


    ''' <summary>
    ''' Opens the GLME dialog modally with this form disabled and re-enables the form in Finally. It
    ''' then reloads the unit list into H_ME so the current entries show up.
    ''' </summary>
    Private Sub tsm_GLME_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_GLME.Click
        Dim GLMEDialog As New GLME
        GLMEDialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            GLMEDialog.ShowDialog()
            GLMEDialog.Dispose()
        Catch exce As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, exce)
            ' On an error the unit list is not reloaded, but Finally still runs first and
            ' re-enables the form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' Both the shown text and the stored value of H_ME come from the ME column.
        H_ME.DataSource = Lese_Mengeneinheiten()
        H_ME.DisplayMember = "ME"
        H_ME.ValueMember = "ME"

    End Sub

    ''' <summary>
    ''' Rewrites the font family and the \fsN size control words in RTF_TEXT.Content to match the
    ''' first checked item of the eight font menu items. In RTF, \fsN is in half-points, so fs18,
    ''' fs20, fs22 and fs24 mean 9, 10, 11 and 12 points. The content is saved back only if some
    ''' replacement happened.
    ''' </summary>
    Sub L_RTF_NORM()

        Dim Geandert As Boolean = False

        Try

            ' Each branch replaces only the first foreign family name it finds, because of ElseIf.
            ' For example, if both "Microsoft Sans Serif" and "Courier New" occur, only the first
            ' becomes "Arial".
            If tsm_RTF_ARIAL_09.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    Geandert = True
                End If

                ' Sizes work the same way: only the first size found in the order listed is
                ' replaced. For Arial 9 with content holding fs24 and fs20, fs24 becomes fs18 and
                ' fs20 remains.
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                    Geandert = True
                End If

            ElseIf tsm_RTF_ARIAL_10.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                    Geandert = True
                End If

            ElseIf tsm_RTF_ARIAL_11.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                    Geandert = True
                End If

            ElseIf tsm_RTF_ARIAL_12.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                    Geandert = True
                End If

            ElseIf tsm_RTF_COURIER_09.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                    Geandert = True
                End If

            ElseIf tsm_RTF_COURIER_10.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                    Geandert = True
                End If

            ElseIf tsm_RTF_COURIER_11.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                    Geandert = True
                End If

            ElseIf tsm_RTF_COURIER_12.Checked Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    Geandert = True
                End If

                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                    Geandert = True
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                    Geandert = True
                End If

            End If

            ' The changed RTF is written into RTF_LANG of the first dtKABPOS row and saved with
            ' daKABPOS.Update. An empty table or a failed update is reported by the inner Catch,
            ' which then ends the method.
            If Geandert Then
                Try
                    dtKABPOS.Rows(0).Item("RTF_LANG") = RTF_TEXT.Content
                    daKABPOS.Update(dtKABPOS)
                Catch exce As Exception
                    Dim st As New StackTrace(True)
                    Dim fm As New Fehlermeldung(st, exce)
                    Exit Sub
                End Try
            End If

        Catch exce As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, exce)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Keeps the three unit menu items mutually exclusive. When this item ends up checked, the
    ''' other two are unchecked and the H_ME list is reloaded; unchecking it changes nothing else.
    ''' </summary>
    Private Sub tsm_ME_GR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ME_GR.Click
        If tsm_ME_GR.Checked = True Then
            tsm_ME_KL.Checked = False
            tsm_ME_WE.Checked = False

            H_ME.DataSource = Lese_Mengeneinheiten()
            H_ME.DisplayMember = "ME"
            H_ME.ValueMember = "ME"
        End If

        ' The Options menu and its unit submenu are reopened, so the menu stays open after the
        ' click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_ME.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Mirror of the handler above for tsm_ME_KL: it unchecks tsm_ME_GR and tsm_ME_WE, reloads H_ME
    ''' when checked, and reopens the menus.
    ''' </summary>
    Private Sub tsm_ME_KL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ME_KL.Click
        If tsm_ME_KL.Checked = True Then
            tsm_ME_GR.Checked = False
            tsm_ME_WE.Checked = False

            H_ME.DataSource = Lese_Mengeneinheiten()
            H_ME.DisplayMember = "ME"
            H_ME.ValueMember = "ME"
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_ME.ShowDropDown()
    End Sub

End Class
