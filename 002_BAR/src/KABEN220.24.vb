' Configures the OZANZ grid of KABEN220 whenever its InitializeLayout event fires, in one of two
' modes chosen by P_TREE. With P_TREE set, band 0 and a number of child bands get headerless,
' read-only columns in which only "tx" stays visible. How many child bands are handled depends on
' which of G_OZST5 down to G_OZST1 is first found above zero. Otherwise band 0 becomes a flat
' one-group table of seven named columns, and rows with a non-empty PART are tinted. Both modes
' then set active-row colours from tscb_POLI, translate the grid, optionally load a stored layout
' and show it.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.Misc
Imports Infragistics.Win.Printing
Imports System.Diagnostics

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Handles only OZANZ, so sender is that grid; the tree branch reaches it through the cast
    ''' sender while both branches also address OZANZ directly. Every Try below ends its Catch with
    ''' Exit Sub, so an error in the tree setup, the column layout or a colour branch returns at
    ''' once, and the translation, stored-layout loading and closing Show call at the end of the
    ''' handler are not reached.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' P_TREE selects the layout: True builds the tree view over several bands, anything else
        ' the flat table of band 0, the branch marked 'Positionsanzeige'.
        If P_TREE = True Then
            ' The status text is set and the form refreshed at once, so the message is painted
            ' before the styling work starts; the handler keeps the UI thread busy until it
            ' finishes, and without Refresh the text could appear only afterwards.
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Refresh()
            Try
                Dim MyGrid As iBSuGrid = Nothing
                ' CType raises when sender is not an iBSuGrid; that happens inside the Try, so it
                ' is handed to Fehlermeldung and the handler returns.
                MyGrid = CType(sender, iBSuGrid)
                ' Band 0 holds the top-level rows; its headers are hidden so the tree shows only
                ' lines of text, drawn with OZANZ_FARBE_V as text colour and OZANZ_FARBE_H as
                ' background on band and cells alike.
                Dim pb0 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(0)
                pb0.ColHeadersVisible = False
                pb0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                pb0.Layout.Appearance.BackColor = OZANZ_FARBE_H
                ' No filler rows are drawn below the data, and scrolling stops once the last row
                ' is in view rather than letting it move further up.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                ' Adding, deleting and row filtering are switched off for the whole layout, so the
                ' tree can only be browsed; the per-column loops below set filtering off again for
                ' each "tx" column.
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' A click on any cell selects its whole row; together with single row selection
                ' and MaxSelectedRows = 1 further down, at most one row can be selected at a time.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

                'rechts maus-icon
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' CheckOnExpand draws the expansion indicator first and settles whether a row
                ' really has children only when it is expanded, so rows are not examined for
                ' children in advance.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                ' The group-by box is hidden, so rows cannot be grouped by dragging a column
                ' header into it.
                e.Layout.GroupByBox.Hidden = True

                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor

                ' 3d effekt des grids
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 1

                ' Tree rows have a fixed height of 20, whereas the flat table takes ozanz_zh;
                ' hovered cells show dark blue text on light blue in both modes.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = 20
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Default
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every band-0 column is set to NoEdit, so cells can be activated and selected but
                ' not edited. The key is lower-cased before the Select Case, so "TX", "Tx" and
                ' "tx" all match, and every other column is hidden, leaving one visible text
                ' column per level.
                Dim ColumnEnumerator As UltraGridBand.ColumnEnumerator = pb0.Columns.GetEnumerator
                Dim xCOL0 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                Do While ColumnEnumerator.MoveNext = True
                    xCOL0 = ColumnEnumerator.Current
                    xCOL0.CellActivation = Activation.NoEdit
                    Select Case xCOL0.Key.ToLower
                        Case "tx"
                            xCOL0.Header.Caption = ""
                            xCOL0.CellAppearance.TextHAlign = HAlign.Left
                            xCOL0.Header.Appearance.TextHAlign = HAlign.Left
                            xCOL0.Header.Appearance.BackColor = HeaderFarbe
                            xCOL0.CellAppearance.ForeColor = OZANZ_FARBE_V
                            xCOL0.CellAppearance.BackColor = OZANZ_FARBE_H
                            xCOL0.AllowRowFiltering = DefaultableBoolean.False
                            ' CellMultiLine off keeps each tree entry on one text line within the
                            ' fixed row height of 20.
                            xCOL0.Layout.Override.CellMultiLine = DefaultableBoolean.False
                        Case Else
                            xCOL0.Hidden = True
                    End Select
                Loop
                ' The G_OZST values are tested from 5 down to 1 and only the first one above zero
                ' is acted on; it decides how many child bands get the band-0 column rule.
                ' Example: G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 selects the third branch, so
                ' bands 1 to 3 are handled and any band 4 or 5 keeps its columns without this
                ' per-column setup.
                If G_OZST5 > 0 Then
                    'Ozst 5 optimieren

                    Dim pb1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
                    ' Band 1 is the first child level; like band 0 its headers are hidden, all
                    ' columns become read-only and only "tx" stays visible with the shared
                    ' colours, but the caption is left unchanged.
                    pb1.ColHeadersVisible = False
                    Dim ColumnEnumerator1 As UltraGridBand.ColumnEnumerator = pb1.Columns.GetEnumerator

                    Dim xCOL1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator1.MoveNext = True
                        xCOL1 = ColumnEnumerator1.Current
                        xCOL1.CellActivation = Activation.NoEdit
                        Select Case xCOL1.Key.ToLower
                            Case "tx"
                                xCOL1.CellAppearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.BackColor = HeaderFarbe
                                xCOL1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL1.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL1.AllowRowFiltering = DefaultableBoolean.False
                                xCOL1.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL1.Hidden = True
                        End Select

                    Loop

                    ' This branch addresses bands by fixed index up to Bands(5), so it expects the
                    ' grid's data to yield six bands, band 0 plus five child levels.
                    Dim pb2 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(2)
                    pb2.ColHeadersVisible = False
                    Dim ColumnEnumerator2 As UltraGridBand.ColumnEnumerator = pb2.Columns.GetEnumerator

                    Dim xCOL2 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator2.MoveNext = True
                        xCOL2 = ColumnEnumerator2.Current
                        xCOL2.CellActivation = Activation.NoEdit
                        Select Case xCOL2.Key.ToLower
                            Case "tx"
                                xCOL2.CellAppearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.BackColor = HeaderFarbe
                                xCOL2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL2.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL2.AllowRowFiltering = DefaultableBoolean.False
                                xCOL2.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL2.Hidden = True
                        End Select

                    Loop

                    ' Band 3 gets the same column rule, with cells left-aligned and filtering off.
                    Dim pb3 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(3)
                    pb3.ColHeadersVisible = False
                    Dim ColumnEnumerator3 As UltraGridBand.ColumnEnumerator = pb3.Columns.GetEnumerator

                    Dim xCOL3 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator3.MoveNext = True
                        xCOL3 = ColumnEnumerator3.Current
                        xCOL3.CellActivation = Activation.NoEdit
                        Select Case xCOL3.Key.ToLower
                            Case "tx"
                                xCOL3.CellAppearance.TextHAlign = HAlign.Left
                                xCOL3.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL3.Header.Appearance.BackColor = HeaderFarbe
                                xCOL3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL3.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL3.AllowRowFiltering = DefaultableBoolean.False
                                xCOL3.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL3.Hidden = True
                        End Select

                    Loop

                    ' Band 4 follows the same pattern; only the band index changes from block to
                    ' block.
                    Dim pb4 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(4)
                    pb4.ColHeadersVisible = False
                    Dim ColumnEnumerator4 As UltraGridBand.ColumnEnumerator = pb4.Columns.GetEnumerator

                    Dim xCOL4 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator4.MoveNext = True
                        xCOL4 = ColumnEnumerator4.Current
                        xCOL4.CellActivation = Activation.NoEdit
                        Select Case xCOL4.Key.ToLower
                            Case "tx"
                                xCOL4.CellAppearance.TextHAlign = HAlign.Left
                                xCOL4.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL4.Header.Appearance.BackColor = HeaderFarbe
                                xCOL4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL4.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL4.AllowRowFiltering = DefaultableBoolean.False
                                xCOL4.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL4.Hidden = True
                        End Select

                    Loop

                    ' Band 5 is the deepest level handled anywhere in this handler; no band beyond
                    ' it is touched.
                    Dim pb5 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(5)
                    pb5.ColHeadersVisible = False
                    Dim ColumnEnumerator5 As UltraGridBand.ColumnEnumerator = pb5.Columns.GetEnumerator

                    Dim xCOL5 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator5.MoveNext = True
                        xCOL5 = ColumnEnumerator5.Current
                        xCOL5.CellActivation = Activation.NoEdit
                        Select Case xCOL5.Key.ToLower
                            Case "tx"
                                xCOL5.CellAppearance.TextHAlign = HAlign.Left
                                xCOL5.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL5.Header.Appearance.BackColor = HeaderFarbe
                                xCOL5.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL5.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL5.AllowRowFiltering = DefaultableBoolean.False
                                xCOL5.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL5.Hidden = True
                        End Select
                    Loop
                ElseIf G_OZST4 > 0 Then

                    ' With G_OZST5 not above zero but G_OZST4 above zero, bands 1 to 4 receive the
                    ' "tx"-only setup, one level fewer than the branch above.
                    Dim pb1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
                    pb1.ColHeadersVisible = False
                    Dim ColumnEnumerator1 As UltraGridBand.ColumnEnumerator = pb1.Columns.GetEnumerator

                    Dim xCOL1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator1.MoveNext = True
                        xCOL1 = ColumnEnumerator1.Current
                        xCOL1.CellActivation = Activation.NoEdit
                        Select Case xCOL1.Key.ToLower
                            Case "tx"
                                xCOL1.CellAppearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.BackColor = HeaderFarbe
                                xCOL1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL1.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL1.AllowRowFiltering = DefaultableBoolean.False
                                xCOL1.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL1.Hidden = True
                        End Select
                    Loop

                    Dim pb2 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(2)
                    pb2.ColHeadersVisible = False
                    Dim ColumnEnumerator2 As UltraGridBand.ColumnEnumerator = pb2.Columns.GetEnumerator

                    Dim xCOL2 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator2.MoveNext = True
                        xCOL2 = ColumnEnumerator2.Current
                        xCOL2.CellActivation = Activation.NoEdit
                        Select Case xCOL2.Key.ToLower
                            Case "tx"
                                xCOL2.CellAppearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.BackColor = HeaderFarbe
                                xCOL2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL2.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL2.AllowRowFiltering = DefaultableBoolean.False
                                xCOL2.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL2.Hidden = True
                        End Select
                    Loop

                    Dim pb3 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(3)
                    pb3.ColHeadersVisible = False
                    Dim ColumnEnumerator3 As UltraGridBand.ColumnEnumerator = pb3.Columns.GetEnumerator

                    Dim xCOL3 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator3.MoveNext = True
                        xCOL3 = ColumnEnumerator3.Current
                        xCOL3.CellActivation = Activation.NoEdit
                        Select Case xCOL3.Key.ToLower
                            Case "tx"
                                xCOL3.CellAppearance.TextHAlign = HAlign.Left
                                xCOL3.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL3.Header.Appearance.BackColor = HeaderFarbe
                                xCOL3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL3.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL3.AllowRowFiltering = DefaultableBoolean.False
                                xCOL3.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL3.Hidden = True
                        End Select
                    Loop

                    Dim pb4 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(4)
                    pb4.ColHeadersVisible = False
                    Dim ColumnEnumerator4 As UltraGridBand.ColumnEnumerator = pb4.Columns.GetEnumerator

                    Dim xCOL4 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator4.MoveNext = True
                        xCOL4 = ColumnEnumerator4.Current
                        xCOL4.CellActivation = Activation.NoEdit
                        Select Case xCOL4.Key.ToLower
                            Case "tx"
                                xCOL4.CellAppearance.TextHAlign = HAlign.Left
                                xCOL4.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL4.Header.Appearance.BackColor = HeaderFarbe
                                xCOL4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL4.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL4.AllowRowFiltering = DefaultableBoolean.False
                                xCOL4.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL4.Hidden = True
                        End Select
                    Loop
                ElseIf G_OZST3 > 0 Then

                    ' G_OZST3 above zero, with G_OZST4 and G_OZST5 not, handles bands 1 to 3.
                    Dim pb1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
                    pb1.ColHeadersVisible = False
                    Dim ColumnEnumerator1 As UltraGridBand.ColumnEnumerator = pb1.Columns.GetEnumerator

                    Dim xCOL1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator1.MoveNext = True
                        xCOL1 = ColumnEnumerator1.Current
                        xCOL1.CellActivation = Activation.NoEdit
                        Select Case xCOL1.Key.ToLower
                            Case "tx"
                                xCOL1.CellAppearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.BackColor = HeaderFarbe
                                xCOL1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL1.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL1.AllowRowFiltering = DefaultableBoolean.False
                                xCOL1.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL1.Hidden = True
                        End Select
                    Loop

                    Dim pb2 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(2)
                    pb2.ColHeadersVisible = False
                    Dim ColumnEnumerator2 As UltraGridBand.ColumnEnumerator = pb2.Columns.GetEnumerator

                    Dim xCOL2 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator2.MoveNext = True
                        xCOL2 = ColumnEnumerator2.Current
                        xCOL2.CellActivation = Activation.NoEdit
                        Select Case xCOL2.Key.ToLower
                            Case "tx"
                                xCOL2.CellAppearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.BackColor = HeaderFarbe
                                xCOL2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL2.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL2.AllowRowFiltering = DefaultableBoolean.False
                                xCOL2.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL2.Hidden = True
                        End Select
                    Loop

                    Dim pb3 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(3)
                    pb3.ColHeadersVisible = False
                    Dim ColumnEnumerator3 As UltraGridBand.ColumnEnumerator = pb3.Columns.GetEnumerator

                    Dim xCOL3 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator3.MoveNext = True
                        xCOL3 = ColumnEnumerator3.Current
                        xCOL3.CellActivation = Activation.NoEdit
                        Select Case xCOL3.Key.ToLower
                            Case "tx"
                                xCOL3.CellAppearance.TextHAlign = HAlign.Left
                                xCOL3.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL3.Header.Appearance.BackColor = HeaderFarbe
                                xCOL3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL3.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL3.AllowRowFiltering = DefaultableBoolean.False
                                xCOL3.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL3.Hidden = True
                        End Select
                    Loop
                ElseIf G_OZST2 > 0 Then

                    ' Bands 1 and 2 are handled when G_OZST2 is the highest level above zero.
                    Dim pb1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
                    pb1.ColHeadersVisible = False
                    Dim ColumnEnumerator1 As UltraGridBand.ColumnEnumerator = pb1.Columns.GetEnumerator

                    Dim xCOL1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator1.MoveNext = True
                        xCOL1 = ColumnEnumerator1.Current
                        xCOL1.CellActivation = Activation.NoEdit
                        Select Case xCOL1.Key.ToLower
                            Case "tx"
                                xCOL1.CellAppearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.BackColor = HeaderFarbe
                                xCOL1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL1.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL1.AllowRowFiltering = DefaultableBoolean.False
                                xCOL1.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL1.Hidden = True
                        End Select
                    Loop

                    Dim pb2 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(2)
                    pb2.ColHeadersVisible = False
                    Dim ColumnEnumerator2 As UltraGridBand.ColumnEnumerator = pb2.Columns.GetEnumerator

                    Dim xCOL2 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator2.MoveNext = True
                        xCOL2 = ColumnEnumerator2.Current
                        xCOL2.CellActivation = Activation.NoEdit
                        Select Case xCOL2.Key.ToLower
                            Case "tx"
                                xCOL2.CellAppearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL2.Header.Appearance.BackColor = HeaderFarbe
                                xCOL2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL2.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL2.AllowRowFiltering = DefaultableBoolean.False
                                xCOL2.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL2.Hidden = True
                        End Select
                    Loop




                ElseIf G_OZST1 > 0 Then

                    ' Only band 1 is handled when G_OZST1 is the sole level above zero.
                    Dim pb1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
                    pb1.ColHeadersVisible = False
                    Dim ColumnEnumerator1 As UltraGridBand.ColumnEnumerator = pb1.Columns.GetEnumerator

                    Dim xCOL1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator1.MoveNext = True
                        xCOL1 = ColumnEnumerator1.Current
                        xCOL1.CellActivation = Activation.NoEdit
                        Select Case xCOL1.Key.ToLower
                            Case "tx"
                                xCOL1.CellAppearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.BackColor = HeaderFarbe
                                xCOL1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL1.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL1.AllowRowFiltering = DefaultableBoolean.False
                                xCOL1.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL1.Hidden = True
                        End Select
                    Loop
                    'ohne ozst


                Else

                    ' When none of G_OZST1 to G_OZST5 is above zero, band 1 is still handled
                    ' exactly as in the G_OZST1 branch, so every path through the tree setup
                    ' reaches Bands(1) besides band 0.
                    Dim pb1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
                    pb1.ColHeadersVisible = False
                    Dim ColumnEnumerator1 As UltraGridBand.ColumnEnumerator = pb1.Columns.GetEnumerator

                    Dim xCOL1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Do While ColumnEnumerator1.MoveNext = True
                        xCOL1 = ColumnEnumerator1.Current
                        xCOL1.CellActivation = Activation.NoEdit
                        Select Case xCOL1.Key.ToLower
                            Case "tx"
                                xCOL1.CellAppearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.TextHAlign = HAlign.Left
                                xCOL1.Header.Appearance.BackColor = HeaderFarbe
                                xCOL1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL1.CellAppearance.BackColor = OZANZ_FARBE_H
                                xCOL1.AllowRowFiltering = DefaultableBoolean.False
                                xCOL1.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                xCOL1.Hidden = True
                        End Select
                    Loop


                End If
                ' Set only on the path without an exception; the Catch below does not touch the
                ' status text.
                iBS_SetStatusText("Fertig...")
                Refresh()
            Catch ex As Exception
                ' The StackTrace records the call stack at this point and is passed with the
                ' exception to Fehlermeldung; Exit Sub then skips the colour choice from
                ' tscb_POLI, translation, layout loading and Show.
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        Else 'Positionsanzeige

            ' Flat table mode: same status message and Refresh as the tree branch, then band 0 is
            ' built as a single-line table.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Refresh()

            ' With ZEBRA_EIN set, border style and vertical alignment stay as they are; with it
            ' off, cells and rows get solid borders and vertically centred text, and the column
            ' loop below also applies OZANZ_FARBE_V and OZANZ_FARBE_H to each shown column.
            If ZEBRA_EIN = True Then

            Else
                OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            End If

            Try

                ' Band 0 is set to one level with a single group "T1" whose header is hidden;
                ' clearing the groups first means each run of this handler starts from exactly one
                ' group, however often InitializeLayout fires.
                Dim pb0 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                pb0.LevelCount = 1
                pb0.Groups.Clear()
                pb0.GroupHeadersVisible = False
                pb0.Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' With tsm_GRID_FIX checked the widths set below are kept as they are, whatever
                ' the grid's width; unchecked, ResizeAllColumns stretches or shrinks all shown
                ' columns to fill the visible width. Example: the seven widths add up to
                ' 70+70+40+170+40+70+70 = 530, which stays 530 with the box checked.
                If tsm_GRID_FIX.Checked = True Then
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                End If

                ' Unlike the tree view, empty rows fill the space below the data and numbered row
                ' selectors are shown, counting by visible index; the row selector header holds
                ' the column chooser button and carries the forwd_16 image.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

                'ohne maus-icon
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16
                ' Row height here comes from ozanz_zh rather than the fixed 20 of the tree view.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Each band-0 column is made read-only, put into group T1 at level 0, and if its
                ' lower-cased key is one of seven known keys it gets a caption, width and
                ' alignment; every other column is hidden.
                Dim ColumnEnumerator As UltraGridBand.ColumnEnumerator = pb0.Columns.GetEnumerator
                Dim xCOL As Infragistics.Win.UltraWinGrid.UltraGridColumn
                Do While ColumnEnumerator.MoveNext = True
                    xCOL = ColumnEnumerator.Current
                    xCOL.CellActivation = Activation.NoEdit
                    ' Group is assigned before the Select Case, so hidden columns also go into T1
                    ' and no column of band 0 stays outside the only group.
                    xCOL.Group = pb0.Groups("T1")
                    Select Case xCOL.Key.ToLower
                        ' HITS is used as the caption as it stands; this is the only column whose
                        ' header text is bold.
                        Case "droz"
                            xCOL.Header.Caption = HITS
                            xCOL.Width = 70
                            xCOL.Header.Appearance.TextHAlign = HAlign.Center
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            xCOL.CellAppearance.TextHAlign = HAlign.Left
                            ' Column colours are applied only with ZEBRA_EIN off; with it on,
                            ' these cells keep the appearance the grid otherwise gives them.
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.False
                            xCOL.Level = 0

                        ' lvm_, ep__ and gp__ have right-aligned cells and no row filter, while
                        ' dim_, kurz and part are left-aligned and can be filtered.
                        Case "lvm_"
                            xCOL.Header.Caption = "LV Menge"
                            xCOL.Width = 70
                            xCOL.Header.Appearance.TextHAlign = HAlign.Center
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.False
                            xCOL.Level = 0

                        ' dim_ is one of just three columns, with kurz and part, whose row filter
                        ' is switched on.
                        Case "dim_"
                            xCOL.Header.Caption = "ME"
                            xCOL.Width = 40
                            xCOL.Header.Appearance.TextHAlign = HAlign.Center
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.True
                            xCOL.Level = 0

                        ' kurz is the widest column at 170 and the only one whose cells may wrap
                        ' onto several lines.
                        Case "kurz"
                            xCOL.Header.Caption = "Kurztext"
                            xCOL.Width = 170
                            xCOL.Header.Appearance.TextHAlign = HAlign.Left
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.True
                            xCOL.Layout.Override.CellMultiLine = DefaultableBoolean.True
                            xCOL.Level = 0

                        ' part is also the column the row loop further down tests to decide which
                        ' rows are tinted.
                        Case "part"
                            xCOL.Header.Caption = "Art"
                            xCOL.Width = 40
                            xCOL.Header.Appearance.TextHAlign = HAlign.Center
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.True
                            xCOL.Level = 0


                        ' ep__ and gp__ share the 70-pixel width, centred headers and
                        ' right-aligned values.
                        Case "ep__"
                            xCOL.Header.Caption = "EP €"
                            xCOL.Width = 70
                            xCOL.Header.Appearance.TextHAlign = HAlign.Center
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.False
                            xCOL.Level = 0

                        Case "gp__"
                            xCOL.Header.Caption = "GP €"
                            xCOL.Width = 70
                            xCOL.Header.Appearance.TextHAlign = HAlign.Center
                            xCOL.Header.Appearance.BackColor = HeaderFarbe
                            xCOL.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                xCOL.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xCOL.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xCOL.AllowRowFiltering = DefaultableBoolean.False
                            xCOL.Level = 0

                        ' A key not among the seven is hidden, so a further data column stays out
                        ' of sight unless it gets its own Case here.
                        Case Else
                            xCOL.Hidden = True
                    End Select
                Loop
                ' The display order is set explicitly, whatever order the columns arrive in: v
                ' counts up from 0, giving DROZ 0, LVM_ 1, DIM_ 2, KURZ 3, PART 4, EP__ 5 and GP__
                ' 6. Each lookup is by key, so all seven columns are expected in band 0.
                Dim v As Integer = 0

                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = v : v += 1
                e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = v : v += 1


            Catch ex As Exception
                ' As in the tree branch, an error here goes to Fehlermeldung and ends the handler,
                ' so neither the ZEBRA colours nor the tinted rows nor any later step are applied.
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

            ' With ZEBRA_EIN on, the active row in every band, not only band 0, gets AKT_ZEILE_V
            ' as text and AKT_ZEILE_H as background. The tscb_POLI block further down runs
            ' afterwards and replaces these colours whenever its text names one of its colours.
            If ZEBRA_EIN = True Then
                Try
                    Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                    For Each band0 In OZANZ.DisplayLayout.Bands
                        vband0 = band0.Override
                        vband0.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        vband0.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    Next
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim f As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End If


            ' Walks the top-level rows and tints all seven shown cells LightCoral when the PART
            ' cell, turned to text by iBSStr, is not empty. The colour is set on each cell's own
            ' appearance, so it shows over the column colours set above. Example: a row whose PART
            ' gives any non-empty text turns LightCoral across DROZ to GP__, while a row whose
            ' PART gives an empty string keeps the column colours.
            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If iBSStr(Row.Cells("PART").Value) <> "" Then
                    Row.Cells("DROZ").Appearance.BackColor = Color.LightCoral
                    Row.Cells("LVM_").Appearance.BackColor = Color.LightCoral
                    Row.Cells("DIM_").Appearance.BackColor = Color.LightCoral
                    Row.Cells("KURZ").Appearance.BackColor = Color.LightCoral
                    Row.Cells("PART").Appearance.BackColor = Color.LightCoral
                    Row.Cells("EP__").Appearance.BackColor = Color.LightCoral
                    Row.Cells("GP__").Appearance.BackColor = Color.LightCoral
                End If
            Next

        End If


        ' The text of tscb_POLI picks the active-row colours in both modes; "Standard" and any
        ' text not listed below change nothing, while each named choice sets black text on its own
        ' background, for example "Grün" gives black on LightGreen and "Blau" black on LightBlue.
        If tscb_POLI.Text = "Standard" Then
            'nothing

        ElseIf tscb_POLI.Text = "Gelb" Then
            ' Each colour branch walks every band of OZANZ, so the child levels of the tree view
            ' get the same highlight as band 0.
            Try
                Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each band0 In OZANZ.DisplayLayout.Bands
                    vband0 = band0.Override
                    vband0.ActiveRowAppearance.ForeColor = Color.Black
                    vband0.ActiveRowAppearance.BackColor = Color.Yellow
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Grün" Then
            Try
                Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each band0 In OZANZ.DisplayLayout.Bands
                    vband0 = band0.Override
                    vband0.ActiveRowAppearance.ForeColor = Color.Black
                    vband0.ActiveRowAppearance.BackColor = Color.LightGreen
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Rot" Then
            ' "Rot" uses plain Red, while "Dunkelrot" below maps to Firebrick and "Beige" to
            ' PeachPuff.
            Try
                Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each band0 In OZANZ.DisplayLayout.Bands
                    vband0 = band0.Override
                    vband0.ActiveRowAppearance.ForeColor = Color.Black
                    vband0.ActiveRowAppearance.BackColor = Color.Red
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Blau" Then
            Try
                Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each band0 In OZANZ.DisplayLayout.Bands

                    vband0 = band0.Override
                    vband0.ActiveRowAppearance.ForeColor = Color.Black
                    vband0.ActiveRowAppearance.BackColor = Color.LightBlue
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            Try
                Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each band0 In OZANZ.DisplayLayout.Bands

                    vband0 = band0.Override
                    vband0.ActiveRowAppearance.ForeColor = Color.Black
                    vband0.ActiveRowAppearance.BackColor = Color.Firebrick
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Beige" Then
            Try
                Dim vband0 As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each band0 In OZANZ.DisplayLayout.Bands

                    vband0 = band0.Override
                    vband0.ActiveRowAppearance.ForeColor = Color.Black
                    vband0.ActiveRowAppearance.BackColor = Color.PeachPuff
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If


        ' Translation, the optional stored layout and Show come last, after every caption, colour
        ' and column position above has been set; iBSLayoutLaden runs only when the grid's
        ' iBSLayoutVerwalten flag is True, and none of these three steps runs if a Catch returned
        ' early.
        iBSTranslate.iBSTranslateGrid(OZANZ)
        If OZANZ.iBSLayoutVerwalten = True Then OZANZ.iBSLayoutLaden()
        OZANZ.Show()
    End Sub

End Class
