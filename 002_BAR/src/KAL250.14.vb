' Sets up the OZANZ grid when it initialises its layout, in one of two modes. In one mode the
' bound bands become a read-only outline that shows only a "tx" text column per level. In the
' other, band 0 becomes a single-line position list in which only the print mark and the quantity
' can be edited. Both modes set a status text first and give the active cell and selection overlay
' the same styling. On any exception they report through GL.Fehlermeldung and leave the handler.
' On success the saved layout is loaded if layout management is on, the grid texts are translated,
' and the grid is shown. Colours come from the form's OZANZ_FARBE_V, OZANZ_FARBE_H and HeaderFarbe
' values, and the outline depth from G_OZST1 to G_OZST5.
Partial Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles InitializeLayout of OZANZ, which the grid raises when it builds its layout for bound
    ''' data, so the bands and columns touched here already exist. Nothing is returned. The visible
    ''' result is the grid's styling, the status text, and whether OZANZ.Show is reached. Any
    ''' exception in either mode ends the handler early, so the grid is then neither translated nor
    ''' shown here.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' P_TRE selects the mode. True builds the read-only outline tree, False builds the flat
        ' position list with an editable print mark and quantity.
        If P_TRE Then
            ' This status text stays on screen if the Catch exits, because "Fertig..." is set only
            ' at the end of the Try. Unlike the flat branch, no Me.Refresh follows, so the text is
            ' painted only when the UI thread next repaints.
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Try
                Dim X_Control As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' Only OZANZ raises this event, so sender is that grid. DirectCast fails if it is
                ' not an iBSuGrid, and that failure lands in the Catch below.
                X_Control = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                '... Texte aufbereiten
                With X_Control.DisplayLayout.Bands(0)
                    ' With the band 0 header row hidden, the outline shows only the text lines of
                    ' its rows. The later caption and header colour settings for "tx" have no
                    ' visible effect while headers stay hidden.
                    .ColHeadersVisible = False
                    ' Bands(0).Layout refers to the grid's whole layout object, so this foreground
                    ' and background apply across the grid and not only to band 0. The "tx" cells
                    ' are given the same colour pair again further down.
                    .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = OZANZ_FARBE_H

                End With
                ' e.Layout belongs to the grid raising the event, while the OZANZ.DisplayLayout
                ' lines further down write to OZANZ directly. Both target the same grid only
                ' because this handler is bound to OZANZ alone.
                With e.Layout
                    ' The tree shows no filler rows below the data, while the flat list turns them
                    ' on.
                    .EmptyRowSettings.ShowEmptyRows = False
                    ' Default scroll bounds are kept for the tree, and the flat branch does not
                    ' change them either.
                    .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.Default
                    .UseFixedHeaders = False

                    ' Only "tx" stays visible, so ResizeAllColumns stretches that one column to
                    ' the grid width. The flat list turns autofit off to keep its fixed widths.
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    ' Filtering is switched off for the layout as a whole here, and again on each
                    ' "tx" column, so no filter row or filter icon appears in any band.
                    .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                    ' These two border colours are assigned again further down, and the later
                    ' assignment is the one in effect.
                    .Override.CellAppearance.BorderColor = Color.Silver
                    .Override.RowAppearance.BorderColor = Color.Silver
                    ' No new rows can be added and none deleted. Together with every column being
                    ' Disabled, this leaves the outline as a display that can only be browsed and
                    ' selected.
                    .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                    .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                    .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Clicking selects the whole row, and with SelectTypeRow Single and
                    ' MaxSelectedRows 1 at most one outline entry is selected. The flat list uses
                    ' CellSelect instead.
                    .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    ' Row selectors are turned off, so the number style, column chooser header and
                    ' filter image set on the next lines only matter if selectors are turned back
                    ' on, for example by a layout loaded later.
                    .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                    .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                    .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                    ' HeaderStyle is assigned twice in this block, and Standard is what stays set.
                    .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                    ' Cells and rows can each be selected one at a time, and columns cannot be
                    ' selected at all, so a header click never marks a whole column.
                    .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                    .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                    .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                    .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                    ' No expansion buttons are drawn beside parent rows in any band.
                    .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    ' Hiding the group-by box means the user cannot drag a column up to regroup
                    ' the outline rows.
                    .GroupByBox.Hidden = True

                    ' RowAppearance.BorderColor is set three times in this block, and
                    ' OZANZ_FARBE_H is the value that remains.
                    .Override.RowAppearance.BorderColor = Color.Transparent

                    .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    ' Solid on the next line replaces TwoColor.
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                    .Override.MaxSelectedRows = 1
                    ' In row layout mode, vertical arrow key navigation moves cell by cell.
                    .Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Cell

                    ' The same thickness is used for the active cell border and the selection
                    ' overlay, so both outlines match. The flat list sets the same pair.
                    .Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                    ' The dark blue border and the thickness on the line above are set once more
                    ' with the same values in the flat branch, so the active cell looks the same
                    ' in both modes.
                    .Override.ActiveCellAppearance.BorderColor = Color.DarkBlue

                    ' These blue foregrounds mark the column header and row selector of the active
                    ' cell. Both are hidden in tree mode, so they only show if headers or
                    ' selectors are switched on again.
                    .Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    .Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                    OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                    ' The overlay colour follows the Windows highlight colour, while its border
                    ' stays dark blue.
                    OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                    ' Hot tracking paints the cell under the mouse dark blue on light blue, and
                    ' the flat branch sets the same pair.
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                End With

                ' Every column in the tree is disabled, and only "tx" stays visible, so the tree
                ' is read-only and shows one text column per level. Matching on Key.ToLower makes
                ' the key test case-insensitive. The child bands below follow the same rule.
                For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(0).Columns
                    ' Disabled is set before the key test, so hidden columns are disabled as well
                    ' and no band 0 column can be edited in tree mode.
                    co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case co.Key.ToLower
                        Case "tx"
                            ' The caption is emptied only for band 0. The child bands keep their
                            ' "tx" captions, which stay invisible while their headers are hidden.
                            co.Header.Caption = ""
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' HeaderFarbe has a visible effect only if the header row is shown,
                            ' since ColHeadersVisible is False for this band.
                            co.Header.Appearance.BackColor = HeaderFarbe
                            ' The "tx" cells get the same foreground and background as the layout
                            ' appearance, so the text column blends into the grid colours.
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            ' Any column whose key is not "tx", compared in lower case, is hidden,
                            ' so new columns in the data stay out of sight in the outline.
                            co.Hidden = True
                    End Select
                Next
                ' The chain tests the deepest level first. G_OZST5 > 0 styles bands 1 to 5,
                ' G_OZST4 bands 1 to 4, G_OZST3 bands 1 to 3, G_OZST2 bands 1 and 2, and G_OZST1
                ' band 1 only. Each branch assumes the bound data has at least that many child
                ' bands. If one is missing, Bands(n) fails, the Catch reports it, and the handler
                ' ends before the saved layout is loaded and Show is called.
                If G_OZST5 > 0 Then
                    ' Each child band hides its column headers as well, so deeper levels appear as
                    ' plain text lines below their parent rows and no header strip repeats per
                    ' level.
                    With X_Control.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False

                    End With
                    ' This loop repeats the band 0 column rule for band 1: every column is
                    ' disabled, only "tx" stays visible, and its alignment, colours and filter
                    ' setting match band 0.
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(1).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    ' Band 2 is the second child level and gets the same treatment as band 1.
                    With X_Control.DisplayLayout.Bands(2)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(2).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    ' Band 3 gets the same header and column treatment, still inside the branch
                    ' where G_OZST5 is above zero.
                    With X_Control.DisplayLayout.Bands(3)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(3).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    ' Band 4 gets the same treatment. Bands 4 and 5 are styled only in this first
                    ' branch.
                    With X_Control.DisplayLayout.Bands(4)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(4).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    ' Band 5 is the deepest level this handler styles. A band 6, if the data had
                    ' one, would keep its default headers and columns.
                    With X_Control.DisplayLayout.Bands(5)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(5).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                ElseIf G_OZST4 > 0 Then
                    ' Worked case: G_OZST5 = 0 and G_OZST4 = 3 lead here, and bands 1 to 4 are
                    ' styled. Any band 5 in the data is left untouched and would show all its
                    ' columns with headers.
                    With X_Control.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(1).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    With X_Control.DisplayLayout.Bands(2)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(2).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    With X_Control.DisplayLayout.Bands(3)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(3).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    With X_Control.DisplayLayout.Bands(4)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(4).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                ElseIf G_OZST3 > 0 Then
                    ' Worked case: G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 lead here, and bands 1
                    ' to 3 get hidden headers and a single "tx" column. A deeper band would keep
                    ' the grid's default look, with every column visible.
                    With X_Control.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(1).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    With X_Control.DisplayLayout.Bands(2)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(2).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    With X_Control.DisplayLayout.Bands(3)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(3).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                ElseIf G_OZST2 > 0 Then
                    ' Reached when only G_OZST2 or G_OZST1 may still be above zero, with G_OZST2
                    ' above zero. Bands 1 and 2 are styled.
                    With X_Control.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(1).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                    With X_Control.DisplayLayout.Bands(2)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(2).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                ElseIf G_OZST1 > 0 Then
                    ' Reached when G_OZST1 is the highest value above zero. Only band 1 below band
                    ' 0 is styled, which gives a two-level outline.
                    With X_Control.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(1).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                Else
                    ' Band 1 is styled even when no G_OZST value is above zero, so tree mode
                    ' always expects at least one child band below band 0.
                    With X_Control.DisplayLayout.Bands(1)
                        ' This fallback styles band 1 exactly as the G_OZST1 branch does, so zero
                        ' or negative values in all five fields give the same result as G_OZST1
                        ' above zero.
                        .ColHeadersVisible = False
                    End With
                    For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In X_Control.DisplayLayout.Bands(1).Columns
                        co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case co.Key.ToLower
                            Case "tx"
                                co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                co.Header.Appearance.BackColor = HeaderFarbe
                                co.CellAppearance.ForeColor = OZANZ_FARBE_V
                                co.CellAppearance.BackColor = OZANZ_FARBE_H
                                co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                co.Hidden = True
                        End Select
                    Next
                End If

                ' Reached only if every band lookup and column loop succeeded. The saved layout
                ' load and translation then follow after the If block.
                iBS_SetStatusText("Fertig...")
            Catch ex As Exception
                ' The instance is only constructed and not kept; the stack trace and the exception
                ' are passed to its constructor.
                Dim dummy As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' Exit Sub skips the layout load, the translation and OZANZ.Show below. The status
                ' text is left at "Baumstruktur aufbereiten aktiv...".
                Exit Sub
            End Try
        Else
            ' The flat list handles band 0 only and does not touch child bands.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            ' Refresh repaints the form at once, so the status text appears before this handler
            ' blocks the UI thread with the layout work.
            Me.Refresh()

            Try
                ' Band-level settings go through e.Layout.Bands(0). The layout-wide settings
                ' inside this With block use e.Layout or OZANZ.DisplayLayout directly.
                With e.Layout.Bands(0)
                    ' With one level and one group T1, all visible columns sit side by side on a
                    ' single line per row.
                    .LevelCount = 1

                    ' Clearing first keeps exactly one group named T1 if the layout is initialised
                    ' again.
                    .Groups.Clear()
                    ' Group headers are hidden, so the group T1 does not add a caption row above
                    ' the column headers.
                    .GroupHeadersVisible = False

                    ' T1 must exist before the lookups .Groups("T1") below. Without it, those
                    ' lookups fail and the Catch ends the handler.
                    .Groups.Add("T1")
                    ' As in the tree, the group-by box is hidden, so rows cannot be regrouped by
                    ' dragging a header.
                    e.Layout.GroupByBox.Hidden = True

                    ' With autofit off, the visible columns keep their set widths, 20 + 70 + 70 +
                    ' 40 + 70 + 190 + 70 = 530, and do not stretch to the grid width.
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                    ' Empty rows fill the space below the last position, which the tree turns off.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    ' Row selectors use the standard header style here. The tree instead turns row
                    ' selectors off.
                    e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard

                    ' The same thickness and dark blue border as in tree mode give the active cell
                    ' the same outline after switching modes.
                    e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                    e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue

                    e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                    ' These overlay and hot-track settings repeat the tree values one for one,
                    ' written straight to OZANZ.DisplayLayout.
                    OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness

                    OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' These lookups, and the VisiblePosition block below, expect band 0 to contain
                    ' the columns MARK, DROZ, LVM_, DIM_, EP__, KURZ and PART.
                    .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox

                    ' The loop below also assigns MARK to T1 at level 0, together with every other
                    ' column.
                    .Columns("MARK").Group = .Groups("T1")
                    .Columns("MARK").Level = 0

                End With

                ' CellSelect lets a click reach a single cell, so the MARK checkbox and the
                ' quantity cell can be edited.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

                ' Each column starts disabled and joins group T1, hidden ones included. Only MARK
                ' and LVM_ get AllowEdit back, so the print mark and the quantity are the only
                ' editable cells.
                For Each co As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                    ' Every column is disabled first. Only the MARK and LVM_ cases set AllowEdit
                    ' afterwards, and because that happens later in the same pass, their setting
                    ' wins.
                    co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' Hidden columns join T1 too, so every band 0 column belongs to the single
                    ' group.
                    co.Group = e.Layout.Bands(0).Groups("T1")

                    ' Keys are compared in lower case here. The VisiblePosition lookups further
                    ' down use the upper-case keys as written.
                    Select Case co.Key.ToLower
                        Case "mark"
                            co.Header.Caption = ""
                            ' The header shows the opts_16 image, centred, in place of a caption.
                            co.Header.Appearance.Image = My.Resources.opts_16
                            co.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            ' The tooltip says a checked position is printed and can be toggled by
                            ' mouse click or the space bar. Because translation runs after this
                            ' handler sets the text, this tooltip is included in that step.
                            co.Header.ToolTipText = "Aktiviert: Diese markierte Position wird gedruckt [Markieren: Mausklick oder Leertaste]."

                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            co.Header.Appearance.BackColor = HeaderFarbe
                            ' Bold cell font is set only on MARK.
                            co.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            ' At 20 wide the column holds only the checkbox, which is why the
                            ' caption is empty and the header shows an image with a tooltip
                            ' instead.
                            co.Width = 20
                            ' AllowEdit replaces the Disabled set at the top of the loop, which
                            ' makes the checkbox clickable.
                            co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            co.Level = 0
                            ' MARK is the only column whose TabStop is set in this handler.
                            co.TabStop = True
                        Case "droz"
                            ' DROZ is shown as "Position", left-aligned and 70 wide, and stays
                            ' disabled.
                            co.Header.Caption = "Position"
                            co.Width = 70
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.Header.Appearance.BackColor = HeaderFarbe
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            co.Level = 0
                        ' LVM_ is the quantity column: its header is centred and its values
                        ' right-aligned so figures line up.
                        Case "lvm_"
                            co.Header.Caption = "LV Menge"
                            co.Width = 70
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            co.Header.Appearance.BackColor = HeaderFarbe
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' As with MARK, this AllowEdit overrides the Disabled from the start
                            ' of the loop, so the quantity can be typed in.
                            co.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            co.Level = 0
                        Case "dim_"
                            ' DIM_ is the narrowest data column at 40, next to the quantity it
                            ' belongs to.
                            co.Header.Caption = "ME"
                            co.Width = 40
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.Header.Appearance.BackColor = HeaderFarbe
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            ' Only DIM_ and PART allow row filtering; every other column has it
                            ' switched off.
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            co.Level = 0
                        Case "ep__"
                            ' EP__ gets the caption "EP €", a centred header and right-aligned
                            ' values like the quantity, but it stays disabled.
                            co.Header.Caption = "EP €"
                            co.Width = 70
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            co.Header.Appearance.BackColor = HeaderFarbe
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            co.Level = 0
                        Case "kurz"
                            co.Header.Caption = "Kurztext"
                            ' Kurztext is the widest column at 190. With autofit off, the grid
                            ' does not shrink it when space is short.
                            co.Width = 190
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.Header.Appearance.BackColor = HeaderFarbe
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            co.Level = 0
                        Case "part"
                            ' PART is shown as "PA", with a centred header and left-aligned
                            ' values. Like DIM_, it allows row filtering.
                            co.Header.Caption = "PA"
                            co.Width = 70
                            co.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            co.Header.Appearance.BackColor = HeaderFarbe
                            co.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            co.CellAppearance.ForeColor = OZANZ_FARBE_V
                            co.CellAppearance.BackColor = OZANZ_FARBE_H
                            co.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            co.Level = 0
                        Case Else
                            ' Any key not handled above is hidden. Because hidden columns were
                            ' already placed in T1, they keep that group if a saved layout shows
                            ' them again.
                            co.Hidden = True
                    End Select
                Next

                ' Positions are handed out in steps of one in this order: MARK 0, DROZ 1, LVM_ 2,
                ' DIM_ 3, EP__ 4, KURZ 5, PART 6. To add or move a column, insert its line at the
                ' wanted place; the columns after it each shift up by one. After the last step x
                ' is 7, which is not used.
                Dim x As Integer = 0
                ' Each lookup needs the named column to exist in band 0. If one is missing, the
                ' exception goes to the Catch, and the layout load, translation and Show are
                ' skipped.
                e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = x
                x += 1
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = x
                x += 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = x
                x += 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = x
                x += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = x
                x += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = x
                x += 1
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = x
                x += 1

            Catch ex As Exception
                ' The same error report as in tree mode; the new instance is not kept.
                Dim dummy As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' Exit Sub leaves the status at "Aufbereiten Positionsanzeige..." and does not
                ' reach OZANZ.Show.
                Exit Sub
            End Try
        End If

        ' This runs after all defaults above, in both modes, so whatever iBSLayoutLaden applies is
        ' set last and can override the widths, positions and filters set here.
        If OZANZ.iBSLayoutVerwalten Then OZANZ.iBSLayoutLaden()
        ' This runs after the captions and tooltip are assigned, so it sees the texts set above.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)
        ' Show is reached only when neither Catch has exited the handler.
        OZANZ.Show()
    End Sub


End Class
