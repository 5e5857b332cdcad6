' Sets up the OZANZ grid when Infragistics raises InitializeLayout, and P_TRE picks one of two
' layouts. With P_TRE set, the grid shows a tree: band 0 and a number of child bands each show
' only their "tx" column. The depth comes from the first positive value found when checking
' G_OZST5 down to G_OZST1, and a positive G_OZST5 shows a message through ASK instead. Without
' P_TRE, band 0 becomes a flat list of six visible columns in one group, and only MARK is
' editable. Both paths report progress with iBS_SetStatusText and pass exceptions to
' Fehlermeldung. An exception returns early, so iBSTranslateGrid and Show are reached only when
' the layout work succeeds.
Imports combit.ListLabel27   ' / LL V27 SP2 
Imports combit.ListLabel27.DataProviders
Imports GL

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs for each InitializeLayout of OZANZ. Every setting is assigned rather than added, except
    ''' the group handling in the flat branch, which clears first. This lets the handler run again
    ''' on a rebind without piling up state.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' P_TRE is read once here and picks between two separate layouts. Nothing set in one
        ' branch is undone in the other, so each branch sets its own AutoFitStyle,
        ' EmptyRowSettings and active-cell look.
        If P_TRE Then
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Try
                Dim oGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' The assignment from Object converts implicitly to iBSuGrid. If sender were some
                ' other type, the cast would throw and the Catch below would end the method.
                oGrid = sender
                ' Band 0 is the root level of the tree. Child levels are reached through Bands(1)
                ' to Bands(4) further down.
                Dim DspLout As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(0)
                DspLout.ColHeadersVisible = False
                ' Band-level colors use the same OZANZ_FARBE_V/OZANZ_FARBE_H pair that the "tx"
                ' columns get below. The area around the cells then matches the cells themselves.
                DspLout.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                DspLout.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' In tree mode, empty filler rows are turned off. The flat branch turns them on,
                ' so the two modes differ here.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                ' ScrollToLastItem stops scrolling once the last row is in view, so a short tree
                ' does not scroll into blank space.
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

                ' The Silver border colors set here are overwritten below by the assignments to
                ' BAR_Global.OZANZ_FARBE_H. Those later values are the ones in effect when the
                ' handler returns.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                ' The tree is read-only. Adding and deleting rows is blocked, and every cell is
                ' later set to Activation.Disabled.
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                ' A click selects the whole row. Combined with SelectTypeRow Single and
                ' MaxSelectedRows 1, at most one row is selected at a time.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                '    set the number style to show for row selectors

                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex

                '    show the image in the row selector header

                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

                ' This image goes into the row selector header, whose style was set just above.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                ' HeaderStyle is assigned again a few lines down with Standard. Since the last
                ' assignment wins, Standard is the value that remains.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

                ' This Standard assignment replaces the Default set above.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard


                ' CheckOnExpand shows the expansion indicator only after a row has been expanded
                ' and found to have children. This suits a tree whose depth changes with the
                ' G_OZST levels.
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' RowAppearance.BorderColor is assigned twice in a row. The OZANZ_FARBE_H value on
                ' the next line is the one kept, and together with the cell border it blends grid
                ' lines into the background.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                ' BorderStyle is assigned twice, and Solid on the next line replaces Rounded4.
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                ' This caps the selection at one row, matching the single row select type set
                ' above.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.NextCell
                ' The same BAR_Global.ActiveCellBorderThickness is used for the selection overlay
                ' below and in the flat branch, so both modes draw the active cell with the same
                ' thickness.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' These settings go through OZANZ instead of e.Layout. Because the handler is
                ' bound only to OZANZ.InitializeLayout, both refer to the same grid.
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Each column starts disabled, and only a key equal to "tx" in any letter case
                ' stays visible. For example, the keys "TX" and "Tx" both match after ToLower,
                ' while "ID" falls to Case Else and is hidden.
                For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLout.Columns
                    dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case dColumn.Key.ToLower
                        Case "tx"
                            ' The caption is cleared, but column headers in this band are already
                            ' turned off above. The blank caption matters only if
                            ' ColHeadersVisible is turned back on.
                            dColumn.Header.Caption = ""
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            dColumn.Hidden = True
                    End Select
                Next

                ' The ElseIf chain checks the deepest level first, so only the first positive
                ' value counts. For example, G_OZST4 = 1 with G_OZST2 = 3 takes the G_OZST4 branch
                ' and styles bands 1 to 4. When G_OZST5 is positive, no child band is styled; only
                ' the message below is shown.
                If G_OZST5 > 0 Then
                    ' ASKText is emptied before the entries are put, so it holds only the keys
                    ' written here when ASK is called.
                    ASKText = ""
                    ' T0 and T1 carry the two text lines, and T2 to T5 are written as empty
                    ' strings.
                    PutItemID(ASKText, "T0", "Stufenhierarchie 5 wird noch nicht unterstützt.")
                    PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater.")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    ' B0 gets the only button label, "OK", and B1 to B5 are written empty.
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    ' DollarStatus is set to 0 right before ASK, so this call always starts with
                    ' that value.
                    DollarStatus = 0
                    ' After the dialog, processing continues to the "Fertig..." status. The tree
                    ' stays with only band 0 styled.
                    ASK()
                ElseIf G_OZST4 > 0 Then
                    'Band 1
                    Dim DspLoutBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(1)
                    ' Child bands hide their headers too, so the tree shows just the "tx" text at
                    ' each level.
                    DspLoutBand1.ColHeadersVisible = False

                    ' This is the same rule as in band 0: everything is disabled, and only "tx"
                    ' stays visible. Unlike band 0, the caption is left as is, but it does not
                    ' show because the headers are hidden.
                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand1.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                    'Band 2
                    Dim DspLoutBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(2)
                    ' Bands(2) is needed from depth G_OZST2 onward. Each deeper branch repeats the
                    ' loop for one more band index.
                    DspLoutBand2.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand2.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                    'Band 3
                    Dim DspLoutBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(3)
                    DspLoutBand3.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand3.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                    'Band 4
                    Dim DspLoutBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(4)
                    DspLoutBand4.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand4.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next


                ElseIf G_OZST3 > 0 Then
                    'Band 1
                    Dim DspLoutBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(1)
                    ' For G_OZST3, bands 1 to 3 are styled with the same per-column rules as the
                    ' other levels.
                    DspLoutBand1.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand1.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                    'Band 2
                    Dim DspLoutBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(2)
                    DspLoutBand2.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand2.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                    'Band 3
                    Dim DspLoutBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(3)
                    DspLoutBand3.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand3.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next

                ElseIf G_OZST2 > 0 Then
                    'Band 1
                    Dim DspLoutBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(1)
                    ' For G_OZST2, only bands 1 and 2 are styled.
                    DspLoutBand1.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand1.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                    'Band 2
                    Dim DspLoutBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(2)
                    DspLoutBand2.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand2.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next

                ElseIf G_OZST1 > 0 Then
                    'Band 1
                    Dim DspLoutBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(1)
                    ' For G_OZST1, only band 1 is styled.
                    DspLoutBand1.ColHeadersVisible = False

                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand1.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next
                Else
                    'Band 1
                    Dim DspLoutBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = oGrid.DisplayLayout.Bands(1)
                    ' When none of the G_OZST values is positive, band 1 is still styled exactly
                    ' as in the G_OZST1 branch. The grid therefore needs a band at index 1 even in
                    ' this case.
                    DspLoutBand1.ColHeadersVisible = False
                    For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLoutBand1.Columns
                        dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case dColumn.Key.ToLower
                            Case "tx"
                                dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                dColumn.Header.Appearance.BackColor = HeaderFarbe
                                dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                dColumn.Hidden = True
                        End Select
                    Next

                End If


                ' "Fertig..." is set only when the tree branch finishes without an exception. If
                ' an exception occurs, the earlier status text stays.
                iBS_SetStatusText("Fertig...")
            Catch ex As Exception
                ' The Fehlermeldung object gets the current StackTrace and the exception. Exit Sub
                ' then skips iBSTranslateGrid and OZANZ.Show at the end.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        Else
            ' Refresh repaints right after the status text is set, so the message is visible while
            ' the layout work below runs.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Refresh()
            Try
                Dim DspLout As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                With DspLout
                    ' All columns sit on one level of a single group. The groups are cleared
                    ' before "T1" is added, so a repeated layout initialization still leaves
                    ' exactly one group.
                    .LevelCount = 1
                    .Groups.Clear()
                    ' Group headers are hidden, so the single group "T1" only holds the columns
                    ' and adds no header row.
                    .GroupHeadersVisible = False
                    .Groups.Add("T1")
                End With
                e.Layout.GroupByBox.Hidden = True
                ' In this mode, ResizeAllColumns fits all columns to the grid's width. The tree
                ' mode only extends the last column.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty filler rows are shown in the flat list, unlike the tree mode.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every column is disabled and put into group "T1" first. Known keys are then
                ' styled, and all others are hidden. Group membership has to be set before Level,
                ' since Level refers to the row level inside the group.
                For Each dColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DspLout.Columns
                    dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    dColumn.Group = DspLout.Groups("T1")
                    Select Case dColumn.Key.ToLower
                        ' MARK is the only column set back to AllowEdit after the general
                        ' Disabled, so it is the only one the user can change. TabStop lets
                        ' keyboard navigation reach it, matching the tooltip's mention of the
                        ' space bar.
                        Case "mark"
                            dColumn.Header.Caption = ""
                            dColumn.Header.Appearance.Image = My.Resources.go_32
                            dColumn.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            ' The tooltip says that marked positions are the ones printed. The
                            ' mark state is kept in this column's cells.
                            dColumn.Header.ToolTipText = "Aktiviert: Diese markierte Position wird gedruckt [Markieren: Mausklick oder Leertaste]."
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            ' The visible widths here are 20, 70, 70, 40, 190 and 70, which add up
                            ' to 460. ResizeAllColumns then adjusts them to the available width.
                            dColumn.Width = 20
                            dColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dColumn.Level = 0
                            dColumn.TabStop = True
                        ' DROZ and DIM_ are left-aligned. LVM_ and EP__ are right-aligned in both
                        ' header and cells, so the numeric columns line up on their last digit.
                        Case "droz"
                            dColumn.Header.Caption = "Position"
                            dColumn.Width = 70
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dColumn.Level = 0
                        Case "lvm_"
                            dColumn.Header.Caption = "LV Menge"
                            dColumn.Width = 70
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dColumn.Level = 0
                        Case "dim_"
                            dColumn.Header.Caption = "ME"
                            dColumn.Width = 40
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dColumn.Level = 0
                        ' KURZ gets the largest width, 190 of the 460 total.
                        Case "kurz"
                            dColumn.Header.Caption = "Kurztext"
                            dColumn.Width = 190
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dColumn.Level = 0
                        Case "ep__"
                            dColumn.Header.Caption = "EP €"
                            dColumn.Width = 70
                            dColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dColumn.Header.Appearance.BackColor = HeaderFarbe
                            dColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            dColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            dColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dColumn.Level = 0
                        ' Any column not named in this Select is hidden. It is still assigned to
                        ' group "T1", but it takes no space.
                        Case Else
                            dColumn.Hidden = True
                    End Select
                Next
                ' v counts up from 0, so the six columns get VisiblePositions 0 to 5 in the order
                ' MARK, DROZ, LVM_, DIM_, KURZ, EP__. This order holds regardless of the column
                ' order in the data source.
                Dim v As Integer = 0
                ' These lookups use the uppercase keys directly. If a column with one of these
                ' keys is missing, the lookup fails and the Catch ends the method before the grid
                ' is shown.
                e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = v : v += 1

            Catch ex As Exception
                ' As in the tree branch, the error goes to Fehlermeldung, and Exit Sub returns
                ' without translating or showing the grid. This branch never sets a "Fertig..."
                ' status, even on success.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Translation runs after all captions and tooltips of either mode have been set. Only the
        ' text assigned above is handed to iBSTranslateGrid.
        iBSTranslateGrid(OZANZ)

        ' The grid is shown only on this path. It is never reached when either Catch ends the
        ' method.
        OZANZ.Show()
    End Sub

End Class
