' Drives the BGEIN grid on the KABUB220 form: keyboard navigation, a one-time column layout,
' drag-and-drop reordering of rows, and a modal KABNR220 dialog that is followed by a status-text
' refresh. InitializeLayout hides every column except MAR, BEZ, ANZ, FAK and ERG, and fixes their
' captions, widths and order. The key handler moves the active cell and then re-enters edit mode.
' Dragging runs in three steps: SelectionDrag puts the selected rows into the drag data, DragOver
' auto-scrolls, and DragDrop reads the same collection back by type to move the rows. L_NR keeps
' the form disabled while the dialog is open and then rebuilds the AnzahlStat text from the
' BAR_Global counters.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles keys only while a cell is active. If ActiveCell is Nothing, reading its Column
    ''' throws, the Catch exits, and the grid's default key handling still runs. In VB, comparing a
    ''' string key to Nothing is true for an empty string as well.
    ''' </summary>
    Private Sub BGEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles BGEIN.KeyDown
        Try
            If BGEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        ' Arms that set e.Handled = True stop the grid from also acting on the key, so the cell
        ' moves only once. Empty arms do nothing, and the grid handles those keys as usual.
        Select Case e.KeyValue
            Case Keys.Delete
                ' Delete is explicitly left unhandled so the grid's own delete behaviour applies.
                e.Handled = False

            Case Keys.Up
                ' Moves to the cell above in the same column, then re-enters edit mode so typing
                ' continues in the new cell. Down and Enter below follow the same pattern.
                BGEIN.PerformAction(UltraGridAction.AboveCell, True, True)
                BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                BGEIN.PerformAction(UltraGridAction.BelowCell, True, True)
                BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown
                BGEIN.PerformAction(UltraGridAction.PageDownCell, False, False)
                ' After a page move the SNR cell of the new active row is activated. This relies
                ' on ActiveRow being set and on the band containing a column keyed SNR.
                BGEIN.ActiveRow.Cells("SNR").Activated = True
                BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True

            Case Keys.PageUp
                BGEIN.PerformAction(UltraGridAction.PageUpCell, False, False)
                BGEIN.ActiveRow.Cells("SNR").Activated = True
                BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True

            Case Keys.Enter
                ' Enter acts like Down, moving one row below instead of committing and staying in
                ' place.
                BGEIN.PerformAction(UltraGridAction.BelowCell, True, True)
                BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True

            Case Keys.Escape
                ' Escape calls L_ENDE and leaves e.Handled unchanged.
                L_ENDE()
            Case Keys.End

            Case Keys.Space

            Case Keys.IMEConvert

            Case Keys.IMENonconvert

            Case Keys.IMEAccept

            Case Keys.IMEModeChange

            Case Keys.Home

        End Select
    End Sub

    Private Sub BGEIN_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles BGEIN.InitializeLayout
        ' In zebra mode, iBSuGrid_InitFarben sets the row colours from the global colour pairs.
        ' Otherwise, cell and row borders are removed and text is vertically centred.
        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(BGEIN, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            BGEIN.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
            BGEIN.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
            BGEIN.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                ' One band-level group, T1, with a single level. The loop below puts every column
                ' into it at level 0, so the columns form one header row. The group header itself
                ' is hidden by GroupHeadersVisible = False.
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                BGEIN.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RetainInEditAndRestoreOnCancel
                BGEIN.AllowDrop = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                ' Caps the selection, and therefore the number of rows that one drag can move, at
                ' 100.
                e.Layout.Override.MaxSelectedRows = 100
                e.Layout.Override.ShowInkButton = ShowInkButton.Always
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                BGEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BGEIN.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                BGEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                BGEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BGEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                BGEIN.DisplayLayout.Override.DefaultRowHeight = dranz_zh
                ' The first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12 sets the font
                ' size. For example, if tsm_10 and tsm_12 are both checked, the size is 10. If
                ' none is checked, it falls back to 8.
                If tsm_09.Checked Then BGEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9 Else If tsm_10.Checked Then BGEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10 Else If tsm_11.Checked Then BGEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11 Else If tsm_12.Checked Then BGEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12 Else BGEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                ' Each column first gets AllowEdit and group T1. The five known keys are matched
                ' case-insensitively through ToLower and then switched to NoEdit. Any other column
                ' is hidden and removed from the column chooser, but it keeps AllowEdit.
                For Each sp_clm As UltraGridColumn In .Columns
                    sp_clm.CellActivation = Activation.AllowEdit
                    sp_clm.Group = .Groups("T1")
                    Select Case sp_clm.Key.ToLower
                        Case "mar"
                            sp_clm.Header.Caption = ""
                            sp_clm.Header.Appearance.Image = My.Resources.trash_16
                            sp_clm.Header.Appearance.ImageHAlign = HAlign.Center
                            sp_clm.Header.Appearance.BackColor = HeaderFarbe
                            sp_clm.Header.ToolTipText = "Zum Löschen: Markieren | Demarkieren einer Zeile"
                            sp_clm.Header.Appearance.TextHAlign = HAlign.Center
                            sp_clm.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            sp_clm.Width = 20
                            ' MAR is read-only and has no caption, only a trash icon. Its width of
                            ' 20 fits that icon.
                            sp_clm.CellActivation = Activation.NoEdit
                            sp_clm.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                sp_clm.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                sp_clm.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            sp_clm.AllowRowFiltering = DefaultableBoolean.False
                            sp_clm.Level = 0
                            sp_clm.TabStop = True


                        Case "bez"
                            sp_clm.Header.Caption = "Bezeichnung"
                            sp_clm.Header.ToolTipText = "Bezeichnung der Leistung z.B. Bauleiter"
                            sp_clm.Header.Appearance.TextHAlign = HAlign.Left
                            sp_clm.Header.Appearance.BackColor = HeaderFarbe

                            sp_clm.Width = 100
                            sp_clm.SortIndicator = SortIndicator.Ascending
                            sp_clm.CellActivation = Activation.NoEdit
                            sp_clm.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                sp_clm.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                sp_clm.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            sp_clm.AllowRowFiltering = DefaultableBoolean.False
                            sp_clm.Level = 0
                            ' MaxLength limits how many characters the editor accepts in the cell:
                            ' 80 here, 10 for ANZ and 80 for FAK.
                            sp_clm.MaxLength = 80

                        Case "anz"
                            sp_clm.Header.Caption = "Anzahl"
                            sp_clm.Header.ToolTipText = "Multiplikator für den Ansatz, z.B. Anzahl..."
                            sp_clm.Header.Appearance.TextHAlign = HAlign.Right
                            sp_clm.Header.Appearance.BackColor = HeaderFarbe
                            sp_clm.Width = 30
                            sp_clm.SortIndicator = SortIndicator.Ascending
                            sp_clm.CellActivation = Activation.NoEdit
                            sp_clm.CellAppearance.TextHAlign = HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                sp_clm.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                sp_clm.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            sp_clm.AllowRowFiltering = DefaultableBoolean.False
                            sp_clm.Level = 0
                            sp_clm.MaxLength = 10

                        Case "fak"
                            sp_clm.Header.Caption = "Ansatz"
                            sp_clm.Header.ToolTipText = "Rechenansatz für den Faktor z.B. 5600*5*0,50 [Gehalt x 5 Mon. x 50%]"
                            sp_clm.Header.Appearance.TextHAlign = HAlign.Left
                            sp_clm.Header.Appearance.BackColor = HeaderFarbe
                            sp_clm.Width = 90
                            sp_clm.SortIndicator = SortIndicator.Ascending
                            sp_clm.CellActivation = Activation.NoEdit
                            sp_clm.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                sp_clm.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                sp_clm.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            sp_clm.AllowRowFiltering = DefaultableBoolean.False
                            sp_clm.Level = 0
                            sp_clm.MaxLength = 80

                        Case "erg"
                            sp_clm.Header.Caption = "Umlage €"
                            sp_clm.Header.Appearance.TextHAlign = HAlign.Center
                            sp_clm.Header.ToolTipText = "Ergebnis der Ansatzberechnung"
                            sp_clm.Header.Appearance.BackColor = HeaderFarbe
                            sp_clm.Width = 40
                            sp_clm.SortIndicator = SortIndicator.Ascending
                            sp_clm.CellActivation = Activation.NoEdit
                            sp_clm.CellAppearance.TextHAlign = HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                sp_clm.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                sp_clm.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            sp_clm.AllowRowFiltering = DefaultableBoolean.False
                            sp_clm.Level = 0
                            ' N2 shows two decimals with group separators in the current culture.
                            ' For example, 1234.5 displays as 1,234.50 under an English culture.
                            ' The mask accepts a sign, up to nine integer digits and two decimals.
                            sp_clm.Format = "N2"
                            sp_clm.MaskInput = "-nnn,nnn,nnn.nn"
                            ' Tabbing skips ERG, while MAR explicitly stays a tab stop.
                            sp_clm.TabStop = False
                        Case Else
                            sp_clm.Hidden = True
                            sp_clm.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                Next
                ' Fixes the left-to-right order to MAR, BEZ, ANZ, FAK, ERG at visible positions 0
                ' to 4. The column keys must exist in the band, or the Catch below is reached.
                Dim spalt As Integer = 0
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = spalt
                spalt = spalt + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spalt
                spalt = spalt + 1
                e.Layout.Bands(0).Columns("ANZ").Header.VisiblePosition = spalt
                spalt = spalt + 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = spalt
                spalt = spalt + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = spalt
                spalt = spalt + 1
            End With
        Catch ex As Exception
            ' Any failure during setup is reported through GL.Fehlermeldung. The early exit then
            ' skips the active-row colours, saved-layout loading, translation and the Show call.
            Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' Active-row colours come from the globals only in zebra mode. In the other mode the
        ' active-row appearance stays as reset above.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                Dim oBand As UltraGridBand
                For Each oBand In BGEIN.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Set after the Reset calls above, so the active cell always ends up Azure.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The saved layout is loaded after the defaults, so stored widths or positions can
        ' override the ones set above.
        If BGEIN.iBSLayoutVerwalten Then BGEIN.iBSLayoutLaden()

        ' Captions are translated last, after any saved layout, so the translated text is what
        ' gets displayed.
        GL.iBSTranslate.iBSTranslateGrid(BGEIN)
        BGEIN.Show()
    End Sub

    Private Sub BGEIN_SelectionDrag(sender As Object, e As CancelEventArgs) Handles BGEIN.SelectionDrag
        ' The SelectedRowsCollection itself is the drag data. BGEIN_DragDrop retrieves it by that
        ' exact type.
        BGEIN.DoDragDrop(BGEIN.Selected.Rows, DragDropEffects.Move)
    End Sub

    Private Sub BGEIN_DragOver(sender As Object, e As DragEventArgs) Handles BGEIN.DragOver
        ' The effect is always Move. The event's X and Y are screen coordinates, so they are
        ' converted to grid client coordinates before the edge test.
        e.Effect = DragDropEffects.Move
        Dim w1 As UltraGrid = TryCast(sender, UltraGrid)
        Dim clientPoint As Point = w1.PointToClient(New Point(e.X, e.Y))
        ' Auto-scroll zones are 20 pixels deep. For example, with a grid height of 300, a pointer
        ' at client Y 285 is beyond 280 and scrolls one line down, while Y 10 scrolls one line up.
        If clientPoint.Y < 20 Then
            BGEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf clientPoint.Y > w1.Height - 20 Then
            BGEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If


    End Sub

    Private Sub BGEIN_DragDrop(sender As Object, e As DragEventArgs) Handles BGEIN.DragDrop
        Dim sourceRows As SelectedRowsCollection = Nothing
        Dim targetRowIndex As Integer
        ' Finds the UI element under the drop point. GetContext with True also searches parent
        ' elements, so dropping on a cell still resolves to its row. Dropping outside any row
        ' leaves targetRow as Nothing, and nothing is moved.
        Dim elementContext As UIElement = BGEIN.DisplayLayout.UIElement.ElementFromPoint(BGEIN.PointToClient(New Point(e.X, e.Y)))
        Dim targetRow As UltraGridRow = TryCast(elementContext.GetContext(GetType(UltraGridRow), True), UltraGridRow)
        If Not targetRow Is Nothing Then
            targetRowIndex = targetRow.Index
            sourceRows = e.Data.GetData(GetType(SelectedRowsCollection))
            Dim sourceRow As UltraGridRow
            ' The selected rows are moved to the target in turn, in the collection's order; rows
            ' coming from below advance the target index so the block keeps its order.
            For Each sourceRow In sourceRows
                ' Example with rows 0 to 5. Dragging selected rows 4 and 5 onto row 1: row 4 goes
                ' to index 1 and the target becomes 2, then row 5 goes to 2, giving 0,4,5,1,2,3.
                ' Dragging rows 0 and 1 onto row 4: the target stays at 4 for both moves, giving
                ' 2,3,4,0,1,5. In both cases the block keeps its order.
                Dim vonUnten As Boolean = sourceRow.Index > targetRowIndex
                BGEIN.Rows.Move(sourceRow, targetRowIndex)
                If vonUnten Then targetRowIndex += 1
            Next
        End If
    End Sub

    Private Sub L_NR()
        ' KABNR220 opens as a modal dialog with no taskbar entry. The dialog is disposed only when
        ' ShowDialog returns normally.
        Dim kabnr As New KABNR220
        kabnr.ShowInTaskbar = False
        Try

            ' The form is disabled while the dialog is open. Finally re-enables it even if an
            ' error occurs, and this runs before the Exit Sub in the Catch takes effect.
            Me.Enabled = False
            kabnr.ShowDialog()
            kabnr.Dispose()

        Catch ex As Exception
            Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' Runs only when the dialog returned without an exception. It reads the BAR_Global
        ' counters after the dialog closes. The format ########0 prints at least one digit and no
        ' separators; for example, counts 12, 0 and 3 give "TL=12 · EKT=0 · MO=3".
        AnzahlStat.Value = "TL=" & BAR_Global.AnzahlTL.ToString("########0") & " · " & "EKT=" & BAR_Global.AnzahlEK.ToString("########0") & " · " & "MO=" & BAR_Global.AnzahlMO.ToString("########0")
    End Sub
End Class
