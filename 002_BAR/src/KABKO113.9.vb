' Sets up the ZIANZ position grid on this form and lets the user reorder its rows by dragging
' them. The InitializeLayout handler reads shared form state each time it runs: the ZEBRA_EIN
' colour mode, the checked font-size and index menu items, the z_oz* digit counts and the colour
' fields. It then styles the grid, keeps only the level, position, index, quantity, unit and
' short-text columns, and fixes their left-to-right order. The drag handlers work as a chain:
' SelectionDrag packs the selected rows into a Move drag, DragOver allows the drop and scrolls
' near the edges, and DragDrop finds the row under the cursor and moves the dragged rows to its
' index.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKO113
    Inherits iBSForm

    ''' <summary>
    ''' Runs whenever the grid builds its layout, so every change to ZEBRA_EIN, the tsm_ menu items
    ''' or the z_oz* counts only shows once the layout is initialized again.
    ''' </summary>
    Private Sub ZIANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ZIANZ.InitializeLayout

        MyBase.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh repaints the form right away, so the status text is visible while the longer
        ' layout work below runs.
        Refresh()

        ' In zebra mode the four POANZ colours come from iBSuGrid_InitFarben, and the per-column
        ' TLANZ/OZANZ colours further down are skipped so they do not overwrite the stripes;
        ' otherwise solid cell and row borders with vertically centred text are used.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(ZIANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ZIANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            ZIANZ.DisplayLayout.Override.BorderStyleRow  = UIElementBorderStyle.Solid
            ZIANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        ' Any exception while styling logs a GL.Fehlermeldung and returns at once, so the
        ' active-row colours, the translation and ZIANZ.Show further down are then skipped too.
        Try
            With e.Layout.Bands(0)
                ' One level and one group T1 with hidden group headers; the loop below puts every
                ' column into T1, so only the normal column headers are shown.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' Unit entries are forced to lower case, while the index column is forced to upper
                ' case further down.
                .Columns("ME__").CharacterCasing = CharacterCasing.Lower

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                'Leerzeilen anzeigen
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' An invalid entry is reverted and the cursor stays in the cell instead of leaving
                ' it with bad data.
                ZIANZ.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainFocus

                'DragDrop fÅr Position verschieben
                ZIANZ.AllowDrop = True

                'Selektionsbox auf Selektionsverschiebeanwendung anpassen
                e.Layout.Override.RowSelectors                  = DefaultableBoolean.True
                ' Row selectors show the row index and are where the user grabs rows; the high
                ' MaxSelectedRows lets large blocks be selected and dragged together.
                e.Layout.Override.RowSelectorNumberStyle        = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle        = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle              = HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 100000
                e.Layout.Override.ShowInkButton    = ShowInkButton.WhenInkAvailable

                ' The same ActiveCellBorderThickness value is used for the active cell border and
                ' the selection overlay border, so both frames are drawn equally thick.
                e.Layout.Override.ActiveCellBorderThickness       = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
                ZIANZ.DisplayLayout.SelectionOverlayBorderColor    = System.Drawing.Color.DarkBlue
                ZIANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                ZIANZ.DisplayLayout.SelectionOverlayColor          = System.Drawing.SystemColors.Highlight

                ZIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                ZIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' Row height comes from zianz_zh, set elsewhere on the form.
                ZIANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh

                ' The first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12 sets the font
                ' size; e.g. with tsm_10 and tsm_12 both checked the size is 10, and with none
                ' checked it falls back to 8 points.
                If tsm_09.Checked Then
                    ZIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    ZIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    ZIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    ZIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    ZIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                .Columns("IND").CharacterCasing = CharacterCasing.Upper

                ' Every column is first disabled and placed in T1; only the cases below switch
                ' editing back on with AllowEdit, and Case Else hides the rest.
                Dim cc As UltraGridColumn
                For Each cc In .Columns
                    cc.CellActivation = Activation.Disabled
                    cc.Group = .Groups.Item("T1")

                    ' Keys are compared in lower case, so the bound column "ST5" matches "st5".
                    Select Case cc.Key.ToLower
                        Case "st5"
                            ' A level column is hidden when its digit count is 0; otherwise that
                            ' count becomes MaxLength, e.g. z_ozst5 = 2 allows at most two
                            ' characters.
                            If z_ozst5 = 0 Then
                                cc.Hidden = True
                            Else
                                cc.Header.Caption = "St 5"
                                cc.Header.ToolTipText = "Nummer der Stufe 5"
                                cc.Header.Appearance.TextHAlign = HAlign.Center
                                cc.Header.Appearance.BackColor = HeaderFarbe
                                cc.Width = 30
                                cc.SortIndicator = SortIndicator.Disabled
                                cc.CellActivation = Activation.AllowEdit
                                cc.CellAppearance.TextHAlign = HAlign.Left
                                ' Column colours are set only outside zebra mode so the stripe
                                ' colours set before stay visible.
                                If Not ZEBRA_EIN Then
                                    cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    cc.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                cc.AllowRowFiltering = DefaultableBoolean.False
                                cc.Level = 0
                                cc.MaxLength = z_ozst5
                            End If

                        ' Same rules as ST5, using the digit count z_ozst4.
                        Case "st4"
                            If z_ozst4 = 0 Then
                                cc.Hidden = True
                            Else
                                cc.Header.Caption = "St 4"
                                cc.Header.ToolTipText = "Nummer der Stufe 4"
                                cc.Header.Appearance.TextHAlign = HAlign.Center
                                cc.Header.Appearance.BackColor = HeaderFarbe
                                cc.Width = 30
                                cc.SortIndicator = SortIndicator.Disabled
                                cc.CellActivation = Activation.AllowEdit
                                cc.CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    cc.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                cc.AllowRowFiltering = DefaultableBoolean.False
                                cc.Level = 0
                                cc.MaxLength = z_ozst4
                            End If

                        ' Same rules as ST5, using the digit count z_ozst3.
                        Case "st3"
                            If z_ozst3 = 0 Then
                                cc.Hidden = True
                            Else
                                cc.Header.Caption = "St 3"
                                cc.Header.ToolTipText = "Nummer der Stufe 3"
                                cc.Header.Appearance.TextHAlign = HAlign.Center
                                cc.Header.Appearance.BackColor = HeaderFarbe
                                cc.Width = 30
                                cc.SortIndicator = SortIndicator.Disabled
                                cc.CellActivation = Activation.AllowEdit
                                cc.CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    cc.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                cc.AllowRowFiltering = DefaultableBoolean.False
                                cc.Level = 0
                                cc.MaxLength = z_ozst3
                            End If

                        ' Same rules as ST5, using the digit count z_ozst2.
                        Case "st2"
                            If z_ozst2 = 0 Then
                                cc.Hidden = True
                            Else
                                cc.Header.Caption = "St 2"
                                cc.Header.ToolTipText = "Nummer der Stufe 2"
                                cc.Header.Appearance.TextHAlign = HAlign.Center
                                cc.Header.Appearance.BackColor = HeaderFarbe
                                cc.Width = 30
                                cc.SortIndicator = SortIndicator.Disabled
                                cc.CellActivation = Activation.AllowEdit
                                cc.CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    cc.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                cc.AllowRowFiltering = DefaultableBoolean.False
                                cc.Level = 0
                                cc.MaxLength = z_ozst2
                            End If

                        ' Same rules as ST5, using the digit count z_ozst1.
                        Case "st1"
                            If z_ozst1 = 0 Then
                                cc.Hidden = True
                            Else
                                cc.Header.Caption = "St 1"
                                cc.Header.ToolTipText = "Positionsnummer"
                                cc.Header.Appearance.TextHAlign = HAlign.Center
                                cc.Header.Appearance.BackColor = HeaderFarbe
                                cc.Width = 30
                                cc.SortIndicator = SortIndicator.Disabled
                                cc.CellActivation = Activation.AllowEdit
                                cc.CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    cc.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                cc.AllowRowFiltering = DefaultableBoolean.False
                                cc.Level = 0
                                cc.MaxLength = z_ozst1
                            End If

                        ' Unlike the level columns, the position column has no zero check and is
                        ' always shown; its length is capped by z_ozpos.
                        Case "pos"
                            cc.Header.Caption = "Po-Nr"
                            cc.Header.ToolTipText = "Positionsnummer"
                            cc.Header.Appearance.TextHAlign = HAlign.Center
                            cc.Header.Appearance.BackColor = HeaderFarbe
                            cc.Width = 40
                            cc.SortIndicator = SortIndicator.Disabled
                            cc.CellActivation = Activation.AllowEdit
                            cc.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                cc.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            cc.AllowRowFiltering = DefaultableBoolean.False
                            cc.Level = 0
                            cc.MaxLength = z_ozpos

                        Case "ind"
                            ' The index column needs both a nonzero z_ozind and the tsm_IND menu
                            ' item checked; the same test further down decides whether it gets a
                            ' visible position.
                            If z_ozind = 0 Or Not tsm_IND.Checked Then
                                cc.Hidden = True
                            Else
                                cc.Header.Caption = "Index"
                                cc.Header.ToolTipText = "Positionsnummer Index"
                                cc.Header.Appearance.TextHAlign = HAlign.Center
                                cc.Header.Appearance.BackColor = HeaderFarbe
                                cc.Width = 30
                                cc.SortIndicator = SortIndicator.Disabled
                                cc.CellActivation = Activation.AllowEdit
                                cc.CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    cc.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    cc.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                cc.AllowRowFiltering = DefaultableBoolean.False
                                cc.Level = 0
                                cc.MaxLength = z_ozind
                                cc.TabStop = True
                                cc.MaxLength = z_ozind
                            End If

                        ' N3 shows three decimals with group separators in the current culture,
                        ' e.g. 1234.5 as 1,234.500 in English; the input mask allows a minus sign,
                        ' nine integer digits and three decimals.
                        Case "lvme"
                            cc.Header.Caption = "LV Menge"
                            cc.Width = 70
                            cc.Header.Appearance.TextHAlign = HAlign.Center '2
                            cc.Header.Appearance.BackColor = HeaderFarbe
                            cc.CellAppearance.TextHAlign = HAlign.Right
                            cc.SortIndicator = SortIndicator.Disabled
                            cc.CellActivation = Activation.AllowEdit
                            cc.Format = "N3"
                            cc.MaskInput = "-nnn,nnn,nnn.nnn"
                            If Not ZEBRA_EIN Then
                                cc.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cc.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            cc.AllowRowFiltering = DefaultableBoolean.False
                            cc.Level = 0

                        ' The unit accepts up to four characters and is stored in lower case
                        ' because of the CharacterCasing set further up.
                        Case "me__"
                            cc.Header.Caption = "ME"
                            cc.Width = 30
                            cc.Header.Appearance.TextHAlign = HAlign.Center '2
                            cc.Header.Appearance.BackColor = HeaderFarbe
                            cc.CellAppearance.TextHAlign = HAlign.Left
                            cc.SortIndicator = SortIndicator.Disabled
                            cc.CellActivation = Activation.AllowEdit
                            If Not ZEBRA_EIN Then
                                cc.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cc.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            cc.AllowRowFiltering = DefaultableBoolean.False
                            cc.Level = 0
                            cc.MaxLength = 4

                        ' The short text is the widest column and takes up to 255 characters.
                        Case "kurz"
                            cc.Header.Caption = "Kurztext"
                            cc.Width = 190
                            cc.Header.Appearance.TextHAlign = HAlign.Center '2
                            cc.Header.Appearance.BackColor = HeaderFarbe
                            cc.CellAppearance.TextHAlign = HAlign.Left
                            cc.SortIndicator = SortIndicator.Disabled
                            cc.CellActivation = Activation.AllowEdit
                            If Not ZEBRA_EIN Then
                                cc.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cc.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            cc.AllowRowFiltering = DefaultableBoolean.False
                            cc.Level = 0
                            cc.MaxLength = 255

                        ' Any other bound column stays disabled and hidden.
                        Case Else
                            cc.Hidden = True
                    End Select
                Next

                ' Positions are given out one after another: ST5 = 0 through ST1 = 4 and POS = 5,
                ' then IND = 6 when shown. Without IND, LVME = 6, ME__ = 7 and KURZ = 8; with it
                ' each of these moves up by one. Hidden level columns still take a number.
                Dim pos_visible As Integer = 0

                e.Layout.Bands(0).Columns("ST5").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("ST4").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("ST3").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("ST2").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("ST1").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("POS").Header.VisiblePosition = pos_visible
                pos_visible += 1
                ' The Then branch is empty on purpose, so IND only gets a position under the same
                ' condition that showed it.
                If z_ozind = 0 Or Not tsm_IND.Checked Then
                Else
                    e.Layout.Bands(0).Columns("IND").Header.VisiblePosition = pos_visible
                    pos_visible += 1
                End If
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = pos_visible
                pos_visible += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = pos_visible
                pos_visible += 1

            End With
        Catch ex As Exception
            Dim F As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Return
        End Try

        'Neu fÅr Zebragrid (ZEBRA_EIN) Farbvorgaben Åbernehmen

        If ZEBRA_EIN Then

            ' In zebra mode the active row colours AKT_ZEILE_V/H are set on every band's Override,
            ' after the layout Try has finished without error.
            Try
                Dim _Band As UltraGridBand
                For Each _Band In ZIANZ.DisplayLayout.Bands

                    With _Band.Override
                        .ActiveRowAppearance.ForeColor     = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor     = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim F As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Return
            End Try
        End If

        ' Reached only when no exception occurred above, so the grid is translated and shown only
        ' with its final captions and colours.
        GL.iBSTranslate.iBSTranslateGrid(ZIANZ)
        ZIANZ.Show()

    End Sub

    ''' <summary>
    ''' Raised when the user starts dragging the selected rows; the SelectedRowsCollection itself is
    ''' the drag data, which ZIANZ_DragDrop reads back by its type, and only Move is offered.
    ''' </summary>
    Private Sub ZIANZ_SelectionDrag(sender As Object, e As ComponentModel.CancelEventArgs) Handles ZIANZ.SelectionDrag

        'DragEffect starten, Åbergebe ausgewÑhlte Zeilen
        ZIANZ.DoDragDrop(ZIANZ.Selected.Rows, DragDropEffects.Move)

    End Sub


    ''' <summary>
    ''' Setting Move on every DragOver is what allows the drop; without it the cursor would show
    ''' no-drop and DragDrop would not fire.
    ''' </summary>
    Private Sub ZIANZ_DragOver(sender As Object, e As DragEventArgs) Handles ZIANZ.DragOver

        'wurde Element Åber ZielflÑche gezogen
        e.Effect = DragDropEffects.Move

        ' The grid is taken from sender for the edge check, while the scrolling itself always acts
        ' on ZIANZ's active scroll region.
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)

        'Scroll-Bereich des Grids festlegen. (20 Pixel sollten ausreichen)
        Dim localPoint As Point = grid.PointToClient(New Point(e.X, e.Y))

        ' e.X/e.Y are screen coordinates, so they are converted to client coordinates first.
        ' Within 20 pixels of the top the grid scrolls one line up, within 20 of the bottom one
        ' line down; e.g. with Height 300 a local Y of 285 is above 280 and scrolls down.
        If localPoint.Y < 20 Then
            ZIANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf localPoint.Y > grid.Height - 20 Then
            ZIANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If

    End Sub

    ''' <summary>
    ''' The drop point is turned into the row under it; a drop on the header or on empty space finds
    ''' no row and nothing is moved.
    ''' </summary>
    Private Sub ZIANZ_DragDrop(sender As Object, e As DragEventArgs) Handles ZIANZ.DragDrop

        'welche Zeile wurde "gefangen"
        Dim pos As Integer = Nothing

        'StandortermittlungsflÑche erstellen
        Dim element As UIElement = ZIANZ.DisplayLayout.UIElement.ElementFromPoint(ZIANZ.PointToClient(New Point(e.X, e.Y)))
        ' Passing True lets GetContext also search parent elements, so a drop on a cell still
        ' resolves to its row.
        Dim row As UltraGridRow = TryCast(element.GetContext(GetType(UltraGridRow), True), UltraGridRow)

        If row IsNot Nothing Then
            'neuer Standort
            pos = row.Index

            ' GetData gives back the collection handed over in ZIANZ_SelectionDrag; data of any
            ' other type gives Nothing and the drop is ignored.
            Dim selectedRows As SelectedRowsCollection = DirectCast(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)

            If selectedRows IsNot Nothing Then
                ' Each dragged row is moved in enumeration order to the same target index pos,
                ' which was taken from the drop row before any move.
                Dim enumerator As RowEnumerator = selectedRows.GetEnumerator()

                While enumerator.MoveNext()
                    Dim row1 As UltraGridRow = enumerator.Current
                    ZIANZ.Rows.Move(row1, pos)
                End While
            End If
        End If

    End Sub

End Class
