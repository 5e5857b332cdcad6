' Sets up the LOANZ grid each time its layout is initialised, choosing one of three layouts from
' the form's logru and lotre fields. When logru is set, the grid shows a hierarchy of bands with
' only the "bez" column visible and no headers, is shown, and the handler stops there. When lotre
' is set, the visible column is "tx", and band 0 plus one to three child bands are styled
' depending on whether lost3, lost2 or lost1 is positive. Otherwise band 0 becomes a flat,
' single-group list of the columns OZ, BZ, ME and EK. All paths except logru then colour the
' active row in every band, may load a stored layout, and translate the grid.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Inf = Infragistics.Win

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The logru test is a separate If with its own Exit Sub, so the Else further down pairs only
    ''' with lotre and runs when neither flag is True. Any exception inside a branch ends the
    ''' handler early, skipping the shared tail.
    ''' </summary>
    Private Sub LOANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles LOANZ.InitializeLayout
        ' Hierarchical "bez" view; this branch returns before the active-row colours, layout
        ' loading and translation at the end of the method.
        If logru = True Then
            Try
                Dim iGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' The grid is taken from sender rather than the LOANZ field, so band settings go
                ' to whichever iBSuGrid raised the event.
                iGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Band 0 is the top level; its headers are hidden because the single visible
                ' column gets an empty caption below.
                Dim B1 As UltraGridBand = iGrid.DisplayLayout.Bands(0)
                B1.ColHeadersVisible = False

                ' Layout-level colours for band 0 use the same foreground and background pair that
                ' each visible cell gets further down.
                B1.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                B1.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' ExtendLastColumn stretches the last visible column to the grid's right edge, and
                ' only "bez" stays visible, so that one column fills the width.
                e.Layout.AutoFitStyle = Inf.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                ' These Silver borders are replaced a few lines down by OZANZ_FARBE_H, which is
                ' the colour the grid ends up with.
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

                ' Rows can neither be added nor deleted, so the grid only displays data.
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' Cells are disabled in the column loops below, so a click selects the whole row
                ' instead of entering a cell.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' CheckOnExpand shows an expansion indicator on each row and checks for child rows
                ' only when the user expands it.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand


                e.Layout.GroupByBox.Hidden = True

                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent
                ' After this line both row and cell borders use the background colour
                ' OZANZ_FARBE_H, so borders blend into the cells.
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                e.Layout.Override.RowSpacingAfter = -10


                ' Hot-track colours are set through the LOANZ field, not e.Layout, and apply while
                ' the mouse is over a cell.
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                ' Every column is disabled, and any column whose lower-cased key is not "bez" is
                ' hidden. A key of "BEZ" or "Bez" also matches because of ToLower.
                For Each iSp As UltraGridColumn In B1.Columns
                    iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case iSp.Key.ToLower
                        Case "bez"
                            ' The caption is blanked even though band headers are hidden, so
                            ' nothing shows if headers are turned on again.
                            iSp.Header.Caption = ""
                            iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            iSp.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            ' Hiding by default means new columns from the data source stay
                            ' invisible unless a case is added for them.
                            iSp.Hidden = True
                    End Select
                Next

                ' Band 1 is used without checking how many bands exist, so this branch needs the
                ' bound data to supply at least a second band. Its "bez" column gets the same
                ' styling as band 0 except for the caption.
                Dim B2 As UltraGridBand = iGrid.DisplayLayout.Bands(1)
                B2.ColHeadersVisible = False
                For Each iSp As UltraGridColumn In B2.Columns
                    iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case iSp.Key.ToLower
                        Case "bez"
                            iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            iSp.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            iSp.Hidden = True
                    End Select
                Next

            Catch ex As Exception
                ' On failure the stack trace and exception go to GL.Fehlermeldung, and the handler
                ' exits, so LOANZ.Show is not reached.
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
            ' The grid is shown only after a successful setup, and Exit Sub keeps the lotre and
            ' shared code from running in this mode.
            LOANZ.Show()
            Exit Sub
        End If

        ' Hierarchical "tx" view; unlike the logru branch it continues to the shared tail after
        ' its Try block.
        If lotre = True Then
            Try
                Dim iGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                iGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Band 0 and the grid-wide settings below match the logru branch; only the visible
                ' column key differs.
                Dim B1 As UltraGridBand = iGrid.DisplayLayout.Bands(0)
                B1.ColHeadersVisible = False

                B1.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                B1.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Inf.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand


                e.Layout.GroupByBox.Hidden = True

                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                e.Layout.Override.RowSpacingAfter = -10


                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                ' Only "tx" stays visible in band 0, with an empty caption; every other column is
                ' disabled and hidden.
                For Each iSp As UltraGridColumn In B1.Columns
                    iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case iSp.Key.ToLower
                        Case "tx"
                            iSp.Header.Caption = ""
                            iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            iSp.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            iSp.Hidden = True
                    End Select
                Next

                ' The depth of styling depends on lost3, lost2 and lost1, checked in that order,
                ' and the first positive one wins. Example: lost3 = 0 and lost2 = 2 styles bands 1
                ' and 2 and never touches Bands(3). If all three are zero or negative, only band 0
                ' is styled.
                If lost3 > 0 Then
                    ' With lost3 positive, bands 1, 2 and 3 are each reduced to a header-less,
                    ' disabled "tx" column.
                    Dim B2 As UltraGridBand = iGrid.DisplayLayout.Bands(1)
                    B2.ColHeadersVisible = False

                    For Each iSp As UltraGridColumn In B2.Columns
                        iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case iSp.Key.ToLower
                            Case "tx"
                                iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                iSp.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                iSp.Hidden = True
                        End Select
                    Next

                    ' Band 2 is the level below band 1; its setup is the same "tx" pattern.
                    Dim B2_EL_0 As UltraGridBand = iGrid.DisplayLayout.Bands(2)
                    B2_EL_0.ColHeadersVisible = False

                    For Each iSp As UltraGridColumn In B2_EL_0.Columns
                        iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case iSp.Key.ToLower
                            Case "tx"
                                iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                iSp.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                iSp.Hidden = True
                        End Select
                    Next

                    ' Band 3 is the deepest band styled here, and it is reached only in the lost3
                    ' case.
                    Dim B2_EL_0_0 As UltraGridBand = iGrid.DisplayLayout.Bands(3)
                    B2_EL_0_0.ColHeadersVisible = False

                    For Each iSp As UltraGridColumn In B2_EL_0_0.Columns
                        iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case iSp.Key.ToLower
                            Case "tx"
                                iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                iSp.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                iSp.Hidden = True
                        End Select
                    Next
                ElseIf lost2 > 0 Then
                    ' With lost2 positive but lost3 not, only bands 1 and 2 are styled.
                    Dim B2 As UltraGridBand = iGrid.DisplayLayout.Bands(1)
                    B2.ColHeadersVisible = False

                    For Each iSp As UltraGridColumn In B2.Columns
                        iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case iSp.Key.ToLower
                            Case "tx"
                                iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                iSp.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                iSp.Hidden = True
                        End Select
                    Next

                    Dim B2_EL_0 As UltraGridBand = iGrid.DisplayLayout.Bands(2)
                    B2_EL_0.ColHeadersVisible = False

                    For Each iSp As UltraGridColumn In B2_EL_0.Columns
                        iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case iSp.Key.ToLower
                            Case "tx"
                                iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                iSp.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                iSp.Hidden = True
                        End Select
                    Next
                ElseIf lost1 > 0 Then
                    ' With only lost1 positive, band 1 alone is styled below band 0.
                    Dim B2 As UltraGridBand = iGrid.DisplayLayout.Bands(1)
                    B2.ColHeadersVisible = False

                    For Each iSp As UltraGridColumn In B2.Columns
                        iSp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case iSp.Key.ToLower
                            Case "tx"
                                iSp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                iSp.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                iSp.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                iSp.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                iSp.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                iSp.Hidden = True
                        End Select
                    Next
                End If
            Catch ex As Exception
                ' Same error path as above; returning here skips the active-row colours, layout
                ' load and translation.
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        Else

            ' Flat list mode: band 0 only, with the visible columns laid out in a single group.
            Try
                With e.Layout.Bands(0)
                    ' One level per row plus a single group means every column below shares one
                    ' row of cells.
                    .LevelCount = 1
                    ' Clearing groups and group-by columns first means that after each run the
                    ' band holds only the T1 group added next, with no grouping left from an
                    ' earlier layout.
                    .Groups.Clear()
                    .ClearGroupByColumns()
                    .GroupHeadersVisible = False

                    .Groups.Add("T1")


                    e.Layout.GroupByBox.Hidden = True
                    ' ResizeAllColumns scales the columns to the grid width, so the widths set
                    ' below act as proportions rather than fixed pixels.
                    e.Layout.AutoFitStyle = Inf.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                    ' Unlike the hierarchical views, empty rows are drawn below the data, so the
                    ' list area looks filled even with few records.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                    ' Row selectors are shown here, without numbers, with the docs_32 image in
                    ' their header and a Silver background.
                    e.Layout.Override.RowSelectors = DefaultableBoolean.True

                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    ' Only one row can be selected at a time.
                    e.Layout.Override.MaxSelectedRows = 1
                    e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' Every column is disabled and put into group T1; the Select Case then styles
                    ' the four known keys and hides the rest.
                    For Each kBand As UltraGridColumn In .Columns
                        kBand.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        kBand.Group = .Groups("T1")

                        Select Case kBand.Key.ToLower
                            Case "oz"
                                kBand.Header.Caption = "Nummer"
                                ' Widths 50, 190, 30 and 50 add up to 320 units, so after resizing
                                ' BZ takes 190/320, a little over half of the width, and ME the
                                ' least.
                                kBand.Width = 50
                                kBand.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                kBand.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                kBand.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                kBand.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                kBand.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                kBand.AllowRowFiltering = DefaultableBoolean.False

                            Case "bz"
                                kBand.Header.Caption = "Bezeichnung"
                                kBand.Width = 190
                                kBand.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                kBand.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                kBand.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                kBand.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                kBand.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                kBand.AllowRowFiltering = DefaultableBoolean.False
                                ' Level 0 is the only level available, since LevelCount is 1.
                                kBand.Level = 0
                                kBand.Level = 0

                            Case "me"
                                kBand.Header.Caption = "ME"
                                kBand.Width = 30
                                kBand.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                kBand.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                kBand.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                kBand.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                kBand.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                kBand.AllowRowFiltering = DefaultableBoolean.False
                                kBand.Level = 0
                                kBand.Level = 0

                            Case "ek"
                                ' EK is the only column aligned right, in both header and cell.
                                kBand.Header.Caption = "Ansatz h"
                                kBand.Width = 50
                                kBand.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                kBand.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                kBand.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                kBand.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                kBand.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                kBand.AllowRowFiltering = DefaultableBoolean.False
                                kBand.Level = 0

                            Case Else
                                ' Columns other than OZ, BZ, ME and EK are hidden, so they appear
                                ' only if a case is added.
                                kBand.Hidden = True
                        End Select

                    Next

                    ' VisiblePosition is set in sequence, giving OZ 0, BZ 1, ME 2 and EK 3, with
                    ' iPos left at 4. This needs all four keys in band 0.
                    Dim iPos As Integer
                    iPos = 0
                    e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = iPos : iPos += 1
                    e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = iPos : iPos += 1
                    e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = iPos : iPos += 1
                    e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = iPos : iPos += 1

                End With
            Catch ex As Exception
                ' Same error reporting; exiting here skips the shared steps that follow.
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Shared tail, reached only by the lotre and flat-list paths after they succeed.
        Try
            ' Looping over all bands of LOANZ gives the active row the same colours at every level
            ' of the hierarchical lotre view.
            For Each kBand As UltraGridBand In LOANZ.DisplayLayout.Bands
                With kBand.Override
                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                End With
            Next

        Catch ex As Exception
            ' An error while colouring also ends the handler before layout loading and
            ' translation.
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' iBSLayoutLaden runs after all defaults are applied, so anything it applies comes last
        ' and can override the settings above.
        If LOANZ.iBSLayoutVerwalten = True Then
            LOANZ.iBSLayoutLaden()
        End If
        ' Translation is the final step, so it works on the captions as left by the branch and any
        ' loaded layout, including "Nummer", "Bezeichnung", "ME" and "Ansatz h".
        GL.iBSTranslate.iBSTranslateGrid(LOANZ)

    End Sub

End Class
