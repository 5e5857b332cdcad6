' Sets up the MLEIN grid's look and columns when its layout is initialized, and handles editing,
' keyboard navigation and row drag-and-drop on the ZLEIN grid. MLEIN_InitializeLayout applies
' colors, fonts and selector settings. It then configures the BEZ, ANZ, FAK and ERG columns in
' that visible order, hides every other column, and only afterwards loads any saved layout,
' translates the grid and shows it. On ZLEIN, the shared StartMerker flag makes the cell-activate
' and exit-edit handlers do nothing while it is True. An exit from editing ANZ, FAK or PRO
' rewrites the value with two decimals and calls L_RECHNEN. Dragging selected rows onto another
' row reorders them.
Imports GL.iBSTranslate

Partial Friend Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Grid Initialisierung"

    '***************************************************************************************************
    '* Datum   : Dienstag, 16. Januar 2007
    '* GridSection initialisieren
    '***************************************************************************************************
    Private Sub MLEIN_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MLEIN.InitializeLayout
        ' Zebra mode hands all base coloring to iBSuGrid_InitFarben; otherwise only solid cell and
        ' row borders and vertically centred text are set here, and each visible column gets its
        ' own TLANZ colors further down.
        If BAR_Global.ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(MLEIN,
                                 POANZ_FARBE_V1,
                                 POANZ_FARBE_H1,
                                 POANZ_FARBE_V3,
                                 POANZ_FARBE_H3)
        Else
            MLEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            MLEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            MLEIN.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        ' Any exception in this block ends the handler, so the zebra active-row colors, the Azure
        ' active cell, layout loading, translation and MLEIN.Show are all skipped in that case.
        Try ' lesen einer Datenzeile
            With e.Layout.Bands(0)
                'Anzahl der Ebenen
                .LevelCount = 1
                .GroupHeadersVisible = False
                ' Every column is put in this single group T1 at level 0, so with group headers
                ' hidden the grid looks like a plain one-row band.
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True    'im Grid nicht anzeigen

                ' damit die Länge maximal wird aber nicht länger
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                'Aktivieren der Flag um leere Zeilen zu zeigen
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' An invalid cell entry is reverted and focus stays in that cell rather than
                ' leaving with a bad value.
                MLEIN.DisplayLayout.Override.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RevertValueAndRetainFocus
                ' Aktiviete Drag&Drop
                MLEIN.AllowDrop = True
                '* 01.10.2008
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True             ' Zeilenauswahl einschalten
                ' Row selectors show the row index, giving the user visible line numbers.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                ' Caps a multi-row selection at 100 rows, which also limits how many rows one drag
                ' can carry.
                e.Layout.Override.MaxSelectedRows = 100
                ' Ink Button wird nicht angezeigt
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                ' The active-cell border and the selection overlay border use the same BAR_Global
                ' thickness, so both highlights look alike.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' Alles inaktive gleich
                MLEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                MLEIN.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                MLEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                ' Farbe beim hovern über einer Spalte und Zeile
                MLEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MLEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                'Hoehe der Zeile
                MLEIN.DisplayLayout.Override.DefaultRowHeight = mlein_zh
                'Übereinstimmung mit Einstellung "Kalkulationszeiten setzen":
                If tsm_09.Checked = True Then
                    ' The font size follows the first checked item, tested in the order tsm_09,
                    ' tsm_10, tsm_11, tsm_12; if none is checked the size stays at 8 points.
                    MLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9.0F
                ElseIf tsm_10.Checked = True Then
                    MLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10.0F
                ElseIf tsm_11.Checked = True Then
                    MLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11.0F
                ElseIf tsm_12.Checked = True Then
                    MLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12.0F
                Else
                    MLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8.0F
                End If

                ' Each column is first made read-only and placed in T1; only the cases below
                ' re-enable editing or hide the column.
                Dim enumColumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator()
                While enumColumn.MoveNext()      'alle Columns der Collection durchgehen
                    Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = enumColumn.Current()
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    column.Group = .Groups("T1")
                    ' The key is lowercased before matching, so BEZ, Bez and bez all reach the
                    ' same case.
                    Select Case column.Key.ToLower
                        Case "bez"
                            column.Header.Caption = "Tariflöhne"
                            column.Header.ToolTipText = "Bezeichnung Tariflohn"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 100
                            column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            ' BEZ, ANZ and FAK are the only user-editable columns; ERG below can
                            ' be focused but not edited.
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            ' Limits the description to 80 characters.
                            column.MaxLength = 80 ' Bezeichnung maximal 80 Zeichen

                        Case "anz"
                            column.Header.Caption = "Anzahl"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Anzahl"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 40
                            column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "fak"
                            column.Header.Caption = "Stundenlohn"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Stundenlohn"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 40
                            column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "erg"
                            column.Header.Caption = "Ergebnis"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = ""
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 40
                            column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            ' ActivateOnly lets ERG take focus and stay a tab stop while its value
                            ' cannot be typed over.
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            ' N2 shows two decimals with group separators, for example 1234.5
                            ' appears as 1,234.50 under a culture that uses a comma for grouping.
                            column.Format = "N2"
                            column.MaskInput = "###,###,##0.00;-###,###,##0.00;#"
                            column.TabStop = True
                        ' Any column other than the four known keys is hidden and kept out of the
                        ' column chooser, so the user cannot bring it back.
                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                End While

                ' Fixes the display order BEZ, ANZ, FAK, ERG at positions 0 to 3; if one of these
                ' keys is absent the lookup throws and the catch below ends the method.
                Dim nr As Integer
                nr = 0
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = nr
                nr = nr + 1
                e.Layout.Bands(0).Columns("ANZ").Header.VisiblePosition = nr
                nr = nr + 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = nr
                nr = nr + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = nr
                nr = nr + 1
            End With
        Catch ex As Exception
            ' Passes the current stack trace and the exception to GL.Fehlermeldung, then leaves
            ' without finishing the setup.
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        '*******************************************************************************
        If BAR_Global.ZEBRA_EIN = True Then
            ' In zebra mode the active-row colors are set on every band's override after the
            ' columns are configured.
            Try ' Farben bei Auswahl einer Zeile
                Dim enumBand As Infragistics.Win.UltraWinGrid.BandEnumerator = MLEIN.DisplayLayout.Bands.GetEnumerator()
                While enumBand.MoveNext()      'alle Bands der Collection durchgehen
                    Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = enumBand.Current()
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If
        '*******************************************************************************
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The saved layout is loaded only after all the code defaults above have been applied.
        If MLEIN.iBSLayoutVerwalten Then
            MLEIN.iBSLayoutLaden()
        End If

        ' Verdolmetscher laden
        iBSTranslateGrid(MLEIN)

        ' The grid is shown last, after translation.
        MLEIN.Show()
    End Sub


#End Region

#Region "ZLEIN Verwaltung"

    '***************************************************************************************************
    '* AfterExitEditMode AfterCellActivate KeyEventArgs
    '***************************************************************************************************
    Private Sub ZLEIN_AfterExitEditMode(sender As Object, e As EventArgs) Handles ZLEIN.AfterExitEditMode
        ' While StartMerker is True, leaving edit mode triggers no reformatting or recalculation.
        If StartMerker = True Then Exit Sub
        Try
            ' A missing active cell raises an exception here that is swallowed; a key compared
            ' with Nothing also matches an empty string in VB, so an empty key exits too.
            If ZLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try
        Select Case ZLEIN.ActiveCell.Column.Key
            Case "ANZ" ' nur Eingabe sonst nichts
                ' The value goes through GL.GLModule.iBSDec and is written back as text with at
                ' least one integer digit and exactly two decimals, for example 3.5 becomes 3.50,
                ' using the current culture's decimal separator. L_RECHNEN then runs with the
                ' updated cell.
                ZLEIN.ActiveCell.Value = GL.GLModule.iBSDec(ZLEIN.ActiveCell.Value).ToString("##0.00")
                Call L_RECHNEN()
            Case "FAK"
                ZLEIN.ActiveCell.Value = GL.GLModule.iBSDec(ZLEIN.ActiveCell.Value).ToString("##0.00")
                Call L_RECHNEN()
            Case "PRO"
                ZLEIN.ActiveCell.Value = GL.GLModule.iBSDec(ZLEIN.ActiveCell.Value).ToString("##0.00")
                Call L_RECHNEN()
        End Select
    End Sub

    '***************************************************************************************************
    '* ZLEIN_AfterCellActivate KeyEventArgs
    '***************************************************************************************************
    Private Sub ZLEIN_AfterCellActivate(sender As Object, e As EventArgs) Handles ZLEIN.AfterCellActivate
        ' Same startup guard and null-cell exit as in ZLEIN_AfterExitEditMode.
        If StartMerker = True Then Exit Sub
        Try
            If ZLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try
        ' Each input column shows a hint in the status bar and opens its editor at once, so the
        ' user can type without first pressing a key.
        Select Case ZLEIN.ActiveCell.Column.Key
            Case "BEZ"
                Me.iBS_SetStatusText("Bezeichnung, z.B. VWL")
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "ANZ"
                Me.iBS_SetStatusText("Anzahl")
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "FAK"
                Me.iBS_SetStatusText("Faktor")
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "PRO"
                Me.iBS_SetStatusText("Prozentsatz")
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "ERG"
                ' Activating ERG sends focus to the BEZ cell of the first row instead.
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                ZLEIN.ActiveRow.Cells.Item("BEZ").Activated = True
        End Select
    End Sub

    '***************************************************************************************************
    '* KeyEventArgs
    '***************************************************************************************************
    Private Sub ZLEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles ZLEIN.KeyDown
        ' No StartMerker check here; keys are handled whenever a cell is active.
        Try
            If ZLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        ' Keys that set Handled to True replace the grid's own handling; the empty cases, and
        ' Delete with Handled False, leave the grid's default behavior in place.
        Select Case e.KeyValue
            Case Keys.Delete ' Del
                e.Handled = False
            Case Keys.Up ' Up
                ' Moves one cell up, then reopens the editor, so the user stays in edit mode while
                ' moving vertically.
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, True, True)
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down ' DOWN
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Right ' RECHTS
            Case Keys.Left ' LINKS
            Case Keys.PageDown ' Pfeil runter
                ' PageDown jumps to the BEZ cell of the first row and PageUp to the BEZ cell of
                ' the last row, each with the editor opened.
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                ZLEIN.ActiveRow.Cells.Item("BEZ").Activated = True
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.PageUp ' Pfeil hoch
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                ZLEIN.ActiveRow.Cells.Item("BEZ").Activated = True
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Enter acts like Down: next row, same column, editor open.
            Case Keys.Enter ' Enter
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                ZLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Escape ' Escape
                ' Escape calls L_ENDE and leaves Handled unset.
                Call L_ENDE()
            Case Keys.End ' Ende
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.Home ' Pos1
        End Select
    End Sub

#End Region

#Region "MLEIN Drag und Drop"

    '***************************************************************************************************
    '* Datum   : Samstag, 22. August 2009
    '***************************************************************************************************
    Private Sub ZLEIN_SelectionDrag(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ZLEIN.SelectionDrag
        ' Starts the drag with the selected-rows collection as data; ZLEIN_DragDrop reads that
        ' same collection type back.
        ZLEIN.DoDragDrop(ZLEIN.Selected.Rows, DragDropEffects.Move)
    End Sub
    Private Sub ZLEIN_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ZLEIN.DragOver
        ' Always reports Move, so a drop is accepted anywhere over the grid.
        e.Effect = DragDropEffects.Move

        Dim ug As Infragistics.Win.UltraWinGrid.UltraGrid = TryCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        ' Drag coordinates arrive in screen space and must be turned into grid client coordinates
        ' before being compared with the 20-pixel bands.
        Dim pt As Point = ug.PointToClient(New Point(e.X, e.Y))

        ' Holding the pointer within 20 pixels of the top or bottom edge scrolls one line per
        ' DragOver event, so the user can drag to rows that are out of view.
        If pt.Y < 20 Then
            ZLEIN.ActiveRowScrollRegion.Scroll(Infragistics.Win.UltraWinGrid.RowScrollAction.LineUp)
        ElseIf pt.Y > ug.Height - 20 Then
            ZLEIN.ActiveRowScrollRegion.Scroll(Infragistics.Win.UltraWinGrid.RowScrollAction.LineDown)
        End If
    End Sub
    Private Sub ZLEIN_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ZLEIN.DragDrop
        Dim ptScreen As Point = New Point(e.X, e.Y)
        Dim ptClient As Point = ZLEIN.PointToClient(ptScreen)

        ' Finds the UI element under the drop point and walks up to the row that contains it, if
        ' there is one.
        Dim uiElement As Infragistics.Win.UIElement = ZLEIN.DisplayLayout.UIElement.ElementFromPoint(ptClient)
        Dim dropTarget As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(uiElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)

        ' A drop that is not on a row, for example on a header or on empty space, moves nothing.
        If dropTarget IsNot Nothing Then
            Dim index As Int32 = dropTarget.Index

            Dim selectedRows As Infragistics.Win.UltraWinGrid.SelectedRowsCollection = DirectCast(e.Data.GetData(GetType(Infragistics.Win.UltraWinGrid.SelectedRowsCollection)), Infragistics.Win.UltraWinGrid.SelectedRowsCollection)

            Dim dragRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' Each dragged row is moved to the target's index in the order the collection holds
            ' them. For example, with rows A B C D E F, dragging A and B onto E (index 4) gives B
            ' C D E A F after the first move and C D E A B F after the second.
            For Each dragRow In selectedRows
                ZLEIN.Rows.Move(dragRow, index)
            Next dragRow
        End If
    End Sub

#End Region

End Class
