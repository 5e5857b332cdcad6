' Sets up the OZANZ grid when its layout is initialized, in one of two modes chosen by P_TREE. In
' tree mode each formatted band shows only its tx column, without column headers. How many child
' bands get formatted (one to five) depends on which of G_OZST5 down to G_OZST1 is the first one
' above zero. In position mode band 0 becomes a flat list of seven named columns in a fixed order;
' row height and sizing follow the tsm_POLI menu items, cell colours follow ZEBRA_EIN, and rows
' with a non-empty PART value are shaded light coral. Both modes then colour the active row
' according to the text of tscb_POLI, translate the grid, optionally load a stored layout and show
' the grid. An exception in any guarded block goes to GL.Fehlermeldung and ends the handler at
' once, so every later step, including Show, is skipped.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles only OZANZ.InitializeLayout, so sender is OZANZ itself. That is why settings go
    ''' through e.Layout, iBSGrid.DisplayLayout and OZANZ.DisplayLayout without distinction: all
    ''' three reach the same grid's layout. The method returns nothing; its only effects are on the
    ''' grid's appearance and on the form's status text.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' P_TREE picks the display mode. True builds a band hierarchy that shows only the tx
        ' column at each level. False builds the flat position list in the Else branch. Code after
        ' End If (active-row colouring, translation, layout loading, Show) runs for both modes,
        ' unless a Catch has already left the method.
        If P_TREE Then

            ' Refresh repaints the form right away, so the status text is visible before the
            ' layout work starts instead of after the handler returns.
            Me.iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Me.Refresh()

            Try

                Dim iBSGrid As iBSuGrid = Nothing
                ' DirectCast throws when sender is not an iBSuGrid. The exception lands in the
                ' Catch below, which reports it and leaves the method before any band is touched.
                iBSGrid = DirectCast(sender, iBSuGrid)

                ' Band 0 is the root level of the tree. Its column loop below runs in every tree
                ' case, whatever the G_OZST values are.
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(0)

                ' Tree mode hides the headers of every band it formats. For that reason the tx
                ' caption and header colours set further down have no visible effect.
                band.ColHeadersVisible = False

                ' These colours are set once on the band layout. The same pair is then set again
                ' on each tx column, so root and child bands look the same.
                band.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band.Layout.Appearance.BackColor = OZANZ_FARBE_H


                ' Empty rows are switched off and scrolling stops at the last item, so the tree
                ' does not pad itself with blank filler rows the way the position list does.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                ' These two Silver border colours are overwritten further down by OZANZ_FARBE_H.
                ' Only the later assignment is in effect once the method finishes.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' RowSelect turns a click anywhere in a row into row selection. Every column is
                ' also set to Activation.Disabled below, so no cell can enter edit mode.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                ' The header image is assigned even though RowSelectors is False on the line
                ' above. It can only appear if row selectors are switched on again, for example by
                ' a layout loaded later.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                ' HeaderStyle is written twice in this block, first Default and then Standard;
                ' Standard is the value that remains.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                ' Single cell and single row selection, no column selection, together with
                ' MaxSelectedRows = 1 further down, keep at most one tree node selected at a time.
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                ' CheckOnExpand shows an expansion indicator only where a row turns out to have
                ' child rows. Leaf nodes therefore get no plus sign.
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True
                ' The row border colour is written twice in a row; OZANZ_FARBE_H is the value that
                ' sticks. It matches the band background, so row and cell borders blend into it.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                ' BorderStyle is likewise set to TwoColor and then to Solid; Solid is the value in
                ' effect.
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 1

                ' Tree mode uses a fixed 20-pixel row height. Position mode instead uses ozanz_zh,
                ' which is driven by the menu items.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = 20
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Default

                'Zeile unter Maus mit Hintergrundfarbe einfärben
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ' Hot tracking colours whichever cell the mouse is over, dark blue text on light
                ' blue. Position mode sets the same pair again.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Walks every column of band 0. Only the column whose key is tx, in any letter
                ' case, stays visible; all others are hidden.
                Dim c1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator
                Do While c1.MoveNext

                    Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c1.Current
                    ' Every column is disabled, including the visible tx column, so the tree is
                    ' read-only whatever a loaded layout might allow.
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    ' ToLower makes the key match case-insensitive: a key of TX, Tx or tx all
                    ' reach the first Case.
                    Select Case col.Key.ToLower
                        Case "tx"
                            ' Only band 0 clears the tx caption; the child bands keep theirs. With
                            ' headers hidden this makes no visible difference.
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' CellMultiLine False keeps each node to a single text line, which
                            ' fits the fixed 20-pixel row height.
                            col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            ' Every column other than tx is hidden but still exists, so its data
                            ' stays reachable through the row's Cells.
                            col.Hidden = True
                    End Select
                Loop

                ' The tests run from G_OZST5 down to G_OZST1, and the first value above zero
                ' decides the branch. For example, G_OZST5 = 0, G_OZST4 = 3 and G_OZST3 = 7
                ' formats bands 1 to 4, and the G_OZST3 branch never runs. The level-5 branch
                ' formats bands 1 to 5, which makes six levels together with band 0.
                If G_OZST5 > 0 Then

                    ' Bands(1) throws when the bound data has no second band. That exception
                    ' reaches the Catch, which skips the rest of the method.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(1)
                    ' Each child band gets the same treatment as band 0: headers hidden, every
                    ' cell disabled, and only tx shown, left-aligned in the OZANZ_FARBE colours.
                    band1.ColHeadersVisible = False
                    Dim c2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band1.Columns.GetEnumerator
                    Do While c2.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c2.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Bands(2) must exist here as well. This branch formats five child bands, and
                    ' each one needs a matching relation in the data.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    Dim c3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band2.Columns.GetEnumerator
                    Do While c3.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c3.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False
                    Dim c4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band3.Columns.GetEnumerator
                    Do While c4.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c4.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 4 is formatted only in the G_OZST5 and G_OZST4 branches.
                    Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False
                    Dim c5 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band4.Columns.GetEnumerator
                    Do While c5.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c5.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 5 is the deepest level handled anywhere in this method. Any band beyond
                    ' it keeps the grid's default column settings, all columns shown.
                    Dim band5 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(5)
                    band5.ColHeadersVisible = False
                    Dim c6 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band5.Columns.GetEnumerator
                    Do While c6.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c6.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                ElseIf G_OZST4 > 0 Then

                    ' G_OZST5 is not above zero here, but G_OZST4 is, so bands 1 to 4 are
                    ' formatted. The same column rule applies per band: only tx is visible.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    Dim c2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band1.Columns.GetEnumerator
                    Do While c2.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c2.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Second child band of the four-band branch. It runs only after band 1 has
                    ' been formatted without error.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    Dim c3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band2.Columns.GetEnumerator
                    Do While c3.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c3.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 3 is formatted in the G_OZST5, G_OZST4 and G_OZST3 branches only.
                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False
                    Dim c4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band3.Columns.GetEnumerator
                    Do While c4.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c4.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 4 is the last one formatted in this branch. A band 5, if the data has
                    ' one, keeps its default layout.
                    Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False
                    Dim c5 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band4.Columns.GetEnumerator
                    Do While c5.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c5.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                ElseIf G_OZST3 > 0 Then

                    ' With G_OZST3 as the first value above zero, the tree has three child levels,
                    ' so bands 1 to 3 are formatted.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    Dim c2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band1.Columns.GetEnumerator
                    Do While c2.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c2.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 2 is formatted in every branch from G_OZST2 upward.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    Dim c3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band2.Columns.GetEnumerator
                    Do While c3.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c3.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 3 is the deepest band formatted in this branch.
                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False
                    Dim c4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band3.Columns.GetEnumerator
                    Do While c4.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c4.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                ElseIf G_OZST2 > 0 Then

                    ' When G_OZST2 is the first value above zero, only bands 1 and 2 are
                    ' formatted.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    Dim c2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band1.Columns.GetEnumerator
                    Do While c2.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c2.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                    ' Band 2 is the last band formatted in this branch.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    Dim c3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band2.Columns.GetEnumerator
                    Do While c3.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c3.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                ElseIf G_OZST1 > 0 Then

                    ' When only G_OZST1 is above zero, band 1 alone is formatted.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    Dim c2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band1.Columns.GetEnumerator
                    Do While c2.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c2.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                Else

                    ' Reached when none of G_OZST5 to G_OZST1 is above zero, including when all
                    ' are zero or negative. It still formats band 1, exactly as the G_OZST1 branch
                    ' does, so Bands(1) must exist here too.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = iBSGrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    Dim c2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band1.Columns.GetEnumerator
                    Do While c2.MoveNext

                        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c2.Current
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Loop

                End If

                ' "Fertig..." is set only on the tree path. The position path leaves its own
                ' status text in place.
                Me.iBS_SetStatusText("Fertig...")
                Me.Refresh()

            Catch ex As Exception
                ' The stack trace is captured here, inside the handler, and passed to
                ' GL.Fehlermeldung together with the exception. The third argument is False in
                ' every Catch of this method.
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                ' Exit Sub here skips the tscb_POLI colouring, the translation, the layout loading
                ' and OZANZ.Show. After a failure in tree setup the grid is therefore not
                ' explicitly shown.
                Exit Sub
            End Try

        Else

            ' Position mode shows band 0 as a flat list. Child bands are not configured here.
            Me.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Me.Refresh()

            ' With ZEBRA_EIN on, BAR_Subs.iBSuGrid_InitFarben receives the grid and the POANZ
            ' colour pairs. Because of this, the column loop below leaves the cell colours alone.
            If ZEBRA_EIN = True Then
                BAR_Subs.iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                ' Without zebra colouring, rows get solid cell and row borders and vertically
                ' centred text. Each column then gets the OZANZ_FARBE colours in the loop.
                OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

            Try

                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                ' LevelCount 1, together with the single group T1, puts all visible columns on one
                ' row level in one group.
                band.LevelCount = 1
                ' Clearing the groups before adding T1 keeps a second run of this handler from
                ' adding T1 twice.
                band.Groups.Clear()
                ' Group headers are hidden, so the T1 group only collects the columns and takes no
                ' screen space.
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                ' With AutoFitStyle None the fixed widths set below (40, 70 and 170 pixels) are
                ' kept as they are instead of being stretched to the grid width.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                ' Empty rows are on here, unlike in tree mode, so the list area is filled with
                ' blank rows below the last position.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Row selectors are on and numbered by ListIndex, that is, by each row's position
                ' in its collection. The header button shows the forwd_16 image.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16

                ' The tsm_POLI_VAR menu item picks the row sizing. AutoFree lets each row take its
                ' own height, which is what the multi-line KURZ column needs. Sychronized, the
                ' library's own spelling, gives every row the same height.
                If tsm_POLI_VAR.Checked Then
                    e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
                Else
                    e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Sychronized
                End If

                ' If tsm_POLI_25 is checked the height is 25, otherwise if tsm_POLI_50 is checked
                ' it is 50. If neither is checked, ozanz_zh keeps whatever value it already had,
                ' so it must be set before the first call.
                If tsm_POLI_25.Checked = True Then
                    ozanz_zh = 25
                ElseIf tsm_POLI_50.Checked = True Then
                    ozanz_zh = 50
                End If
                ' Sets the default row height for every band of the grid. Under AutoFree sizing,
                ' individual rows may still grow beyond it.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                'Zeile unter Maus mit Hintergrundfarbe einfärben
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Column loop for band 0 in position mode. Only the seven keys named in the Cases
                ' stay visible; all others are hidden.
                Dim c1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator
                Do While c1.MoveNext

                    Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = c1.Current
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' The group is assigned before the Select, so even columns hidden in Case Else
                    ' belong to T1.
                    col.Group = band.Groups("T1")

                    Select Case col.Key.ToLower
                        ' DROZ is headed with the value of HITS, the only caption here that comes
                        ' from a variable; it is also the only bold header. All seven visible
                        ' columns go on level 0 of the single level.
                        Case "droz"
                            col.Header.Caption = HITS
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' Cell colours are set only without zebra colouring, so the
                            ' alternating colours from iBSuGrid_InitFarben are not overwritten.
                            ' The same check repeats in each Case.
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "lvm_"
                            col.Header.Caption = "LV Menge"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            ' Quantity and price columns (LVM_, EP__, GP__) are right-aligned.
                            ' Text and code columns are left-aligned.
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "dim_"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            ' Row filtering is allowed only on DIM_, KURZ and PART. The other four
                            ' visible columns keep it switched off.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "kurz"
                            col.Header.Caption = "Kurztext"
                            col.Width = 170
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            ' KURZ is the only multi-line column. Its text wraps inside the
                            ' 170-pixel width and shows in full when row sizing is AutoFree.
                            col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "part"
                            col.Header.Caption = "Art"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "ep__"
                            col.Header.Caption = "EP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "gp__"
                            col.Header.Caption = "GP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case Else
                            ' Every column key not listed above is hidden but remains readable
                            ' through the row's Cells.
                            col.Hidden = True

                    End Select

                Loop

                ' Visible positions are set from 0 to 6 in the order DROZ, LVM_, DIM_, KURZ, PART,
                ' EP__, GP__, whatever the column order in the data source. Each lookup throws
                ' when a column is missing, and that exception ends the method through the Catch
                ' below.
                Dim spalte As Integer = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = spalte
                spalte += 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = spalte
                spalte += 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = spalte
                spalte += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = spalte
                spalte += 1
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = spalte
                spalte += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = spalte
                spalte += 1
                e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = spalte
                spalte += 1

            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                ' As in tree mode, a setup failure returns before the coral highlighting, the
                ' tscb_POLI colours, the translation and Show.
                Exit Sub
            End Try

            ' Only with zebra colouring is the active row coloured with AKT_ZEILE_V and
            ' AKT_ZEILE_H, in every band. A non-Standard tscb_POLI choice further down overwrites
            ' this again.
            If ZEBRA_EIN = True Then

                'Aktive Zeile
                Try
                    ' Iterates all bands, not just band 0, so child bands (if there are any) get
                    ' the same active-row colours.
                    Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                    Do While BE.MoveNext
                        Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                        With BA.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    Loop
                Catch ex As Exception
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                    ' This Exit Sub also skips the coral highlighting and every step after it.
                    Exit Sub
                End Try

            End If

            ' Runs outside any Try. An exception here, for example from a missing cell key, is not
            ' handled in this method.
            Dim Z As Infragistics.Win.UltraWinGrid.RowEnumerator = OZANZ.Rows.GetEnumerator
            Do While Z.MoveNext
                Dim uRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Z.Current()
                ' iBSStr turns the PART value into a string first. Rows where that string is empty
                ' keep their normal colours; every other row has all seven visible cells shaded
                ' light coral.
                If iBSStr(uRow.Cells("PART").Value) = "" Then Continue Do
                ' The colour goes on each cell's own appearance. Cell appearance takes precedence
                ' over the column and zebra colours for these rows.
                uRow.Cells("DROZ").Appearance.BackColor = Color.LightCoral
                uRow.Cells("LVM_").Appearance.BackColor = Color.LightCoral
                uRow.Cells("DIM_").Appearance.BackColor = Color.LightCoral
                uRow.Cells("KURZ").Appearance.BackColor = Color.LightCoral
                uRow.Cells("PART").Appearance.BackColor = Color.LightCoral
                uRow.Cells("EP__").Appearance.BackColor = Color.LightCoral
                uRow.Cells("GP__").Appearance.BackColor = Color.LightCoral
            Loop

        End If 'If P_TREE Then


        'Positionsanzeige einfärben
        If tscb_POLI.Text = "Standard" Then

        ElseIf tscb_POLI.Text = "Gelb" Then
            ' tscb_POLI decides the active-row colour for all bands in both modes. Standard, and
            ' any text not listed, leaves the earlier colours as they are (AKT_ZEILE in zebra
            ' mode, otherwise the defaults). Each named colour pairs a black foreground with its
            ' own background and replaces the zebra active-row colours set above.
            Try
                Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While BE.MoveNext
                    Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                    With BA.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Yellow
                    End With
                Loop
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Grün" Then
            ' Same band loop as for Gelb, with LightGreen as the background.
            Try
                Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While BE.MoveNext
                    Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                    With BA.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightGreen
                    End With
                Loop
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Rot" Then
            ' Red background with black text; Dunkelrot below uses Firebrick instead.
            Try
                Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While BE.MoveNext
                    Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                    With BA.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Red
                    End With
                Loop
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Blau" Then
            Try
                Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While BE.MoveNext
                    Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                    With BA.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightBlue
                    End With
                Loop
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            Try
                ' Same loop over all bands with a Firebrick background.
                Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While BE.MoveNext
                    Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                    With BA.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Firebrick
                    End With
                Loop
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Beige" Then
            Try
                ' PeachPuff is the background for Beige; a failure here, as in every branch, ends
                ' the method before translation.
                Dim BE As Infragistics.Win.UltraWinGrid.BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While BE.MoveNext
                    Dim BA As Infragistics.Win.UltraWinGrid.UltraGridBand = BE.Current
                    With BA.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.PeachPuff
                    End With
                Loop
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace()
                Dim F1 As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        End If

        'Übersetzen
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)
        'Grid Layout laden
        If OZANZ.iBSLayoutVerwalten = True Then OZANZ.iBSLayoutLaden()
        ' This line is reached only when no guarded block failed. By then the translation has run,
        ' and a stored layout has been loaded if OZANZ.iBSLayoutVerwalten is True. Because that
        ' layout is applied after all the settings above, anything it stores can override them.
        OZANZ.Show()

    End Sub
End Class
