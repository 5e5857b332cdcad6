' Configures how the GEANZ grid looks and behaves each time it initializes its layout, in one of
' three modes picked by the form flags gegru, getre and otherwise. Each mode styles the grid's
' bands and columns inside its own Try, and any exception there is reported through
' GL.Fehlermeldung before the handler returns early. After the chosen mode, the handler sets
' active-row colours on every band of the LOANZ grid. It then loads a saved layout into GEANZ when
' iBSLayoutVerwalten is set, and finally translates GEANZ through GL.iBSTranslate.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Initialize Layout"

    ''' <summary>
    ''' Fires through Handles GEANZ.InitializeLayout, so sender is always GEANZ; the gegru and getre
    ''' branches cast it to iBSuGrid and work through ogrid, while other lines address GEANZ
    ''' directly, and both reach the same grid.
    ''' </summary>
    Private Sub GEANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GEANZ.InitializeLayout

#Region "Gruppen"
        ' Exactly one mode branch runs, and gegru is tested first, so if gegru and getre are both
        ' True the group layout wins and getre is ignored.
        If gegru = True Then
            Try

                ' The cast throws if sender is not an iBSuGrid, and the Catch below then reports
                ' the error and returns before any later step.
                Dim ogrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ogrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                '*** Band
                With ogrid.DisplayLayout.Bands(0)
                    ' Band 0 shows no column headers, and its whole layout area takes the shared
                    ' foreground and background colours so empty space matches the cells.
                    .ColHeadersVisible = False
                    .Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                End With

                ' e.Layout is the same DisplayLayout as ogrid.DisplayLayout; settings made here
                ' apply to every band unless a band or column overrides them.
                With e.Layout

                    ' Empty filler rows are switched off, so the grid area below the last group
                    ' row is painted only with the layout background set above.
                    .EmptyRowSettings.ShowEmptyRows = False
                    .ScrollBounds = UltraWinGrid.ScrollBounds.ScrollToFill
                    .UseFixedHeaders = False
                    .AutoFitStyle = AutoFitStyle.ExtendLastColumn
                    .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    .Override.FixedHeaderIndicator = UltraWinGrid.FixedHeaderIndicator.None
                    .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                    .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                    .Override.AllowAddNew = AllowAddNew.No
                    .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                    .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' A click on any cell selects the whole row rather than activating the cell,
                    ' which suits a read-only list of groups.
                    .Override.CellClickAction = CellClickAction.RowSelect

                    .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
                    .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                    .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                    .Override.HeaderStyle = HeaderStyle.Default
                    .Override.SelectTypeCell = SelectType.Single
                    .Override.SelectTypeCol = SelectType.None
                    .Override.SelectTypeRow = SelectType.Single
                    ' HeaderStyle is assigned twice here; only the later value, Standard, is in
                    ' effect once the block finishes.
                    .Override.HeaderStyle = HeaderStyle.Standard

                    .Override.ExpansionIndicator = ShowExpansionIndicator.Never
                    .GroupByBox.Hidden = True
                    .Override.RowAppearance.BorderColor = Color.Transparent
                    ' The border colour properties are also assigned more than once; the final
                    ' values make row and cell borders the same colour as the background.
                    .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded3
                    ' Of the two BorderStyle assignments, None is the one that stays in effect.
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                    .Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.NextCell
                    .Override.RowSpacingAfter = -10

                End With


                ' Hot tracking highlights the cell under the mouse in dark blue on light blue;
                ' this is set identically in all three modes.
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Columns in band 0 are made read-only, and all except "bez" are hidden, so each
                ' group row shows a single text column.
                For Each Band0Col As UltraGridColumn In ogrid.DisplayLayout.Bands(0).Columns

                    Band0Col.CellActivation = Activation.NoEdit

                    ' Keys are lowered before matching, so a column keyed "BEZ" or "Bez" still
                    ' falls into the "bez" case.
                    Select Case Band0Col.Key.ToLower
                        Case "bez"

                            ' The caption is cleared as well as the band headers being hidden, so
                            ' nothing shows even if a later step makes headers visible again.
                            Band0Col.Header.Caption = ""
                            Band0Col.CellAppearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band0Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band0Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band0Col.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            ' Any column other than "bez" is hidden but remains in the data, so it
                            ' can still be read from row cells in code.
                            Band0Col.Hidden = True
                    End Select

                Next

                ' The group mode expects at least two bands; if the data has no child band,
                ' indexing Bands(1) throws, and the Catch ends the handler early.
                With ogrid.DisplayLayout.Bands(1)
                    .ColHeadersVisible = False

                End With
                Dim Band1Col As UltraGridColumn
                For Each Band1Col In ogrid.DisplayLayout.Bands(1).Columns

                    ' Child rows get the same treatment as band 0: read-only, only "bez" visible,
                    ' and the same colours.
                    Band1Col.CellActivation = Activation.NoEdit

                    Select Case Band1Col.Key.ToLower
                        Case "bez"

                            Band1Col.CellAppearance.TextHAlign = HAlign.Left

                            Band1Col.Header.Appearance.TextHAlign = HAlign.Left
                            Band1Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band1Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band1Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band1Col.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            Band1Col.Hidden = True
                    End Select

                Next

            Catch ex As Exception
                ' The stack trace and exception go to GL.Fehlermeldung; the Return then skips
                ' GEANZ.Show, the LOANZ colours, the layout load and the translation.
                Dim st As New StackTrace()
                Dim mr As New GL.Fehlermeldung(st, ex, False, "")
                Return
            End Try
            ' Only the group mode calls GEANZ.Show, and only when its styling finished without an
            ' exception.
            GEANZ.Show()
#End Region

#Region "Gebuchte Rechnung"
        ElseIf getre = True Then

            ' The invoice mode repeats the group mode's grid settings, except for the click
            ' action, and shows the column keyed "tx" instead of "bez".
            Try

                Dim ogrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ogrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                '*** Band
                With ogrid.DisplayLayout.Bands(0)
                    .ColHeadersVisible = False
                    .Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                End With

                With e.Layout

                    .EmptyRowSettings.ShowEmptyRows = False
                    .ScrollBounds = UltraWinGrid.ScrollBounds.ScrollToFill
                    .UseFixedHeaders = False
                    .AutoFitStyle = AutoFitStyle.ExtendLastColumn
                    .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    .Override.FixedHeaderIndicator = UltraWinGrid.FixedHeaderIndicator.None
                    .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                    .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                    .Override.AllowAddNew = AllowAddNew.No
                    .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                    .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Unlike the group mode, a click uses the grid's default action instead of
                    ' always selecting the whole row.
                    .Override.CellClickAction = CellClickAction.Default

                    .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
                    .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                    .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                    .Override.HeaderStyle = HeaderStyle.Default
                    .Override.SelectTypeCell = SelectType.Single
                    .Override.SelectTypeCol = SelectType.None
                    .Override.SelectTypeRow = SelectType.Single
                    .Override.HeaderStyle = HeaderStyle.Standard
                    .Override.ExpansionIndicator = ShowExpansionIndicator.Never
                    .GroupByBox.Hidden = True
                    .Override.RowAppearance.BorderColor = Color.Transparent
                    .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded3
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.None

                    .Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.NextCell
                    .Override.RowSpacingAfter = -10
                End With


                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' In every band this mode styles, only the "tx" column stays visible and all
                ' columns are read-only.
                For Each Band0Col As UltraGridColumn In ogrid.DisplayLayout.Bands(0).Columns

                    Band0Col.CellActivation = Activation.NoEdit

                    Select Case Band0Col.Key.ToLower
                        ' The key is lowered before the Select, so "TX" in the data still matches
                        ' this case.
                        Case "tx"

                            Band0Col.Header.Caption = ""
                            Band0Col.CellAppearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band0Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band0Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band0Col.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            Band0Col.Hidden = True
                    End Select

                Next

                ' The depth counters are checked from deepest to shallowest, and only the first
                ' one above zero applies. For example, gest3 = 0, gest2 = 2 and gest1 = 5 styles
                ' bands 1 and 2 only. If all three are zero or below, only band 0 is styled and
                ' any child bands keep the grid defaults.
                If gest3 > 0 Then

                    ' With gest3 above zero the bound data must have at least four bands (0 to 3);
                    ' a missing band makes the indexer throw into the Catch below.
                    With ogrid.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False

                    End With
                    Dim Band1Col As UltraGridColumn
                    For Each Band1Col In ogrid.DisplayLayout.Bands(1).Columns

                        Band1Col.CellActivation = Activation.NoEdit

                        Select Case Band1Col.Key.ToLower
                            Case "tx"

                                Band1Col.CellAppearance.TextHAlign = HAlign.Left

                                Band1Col.Header.Appearance.TextHAlign = HAlign.Left
                                Band1Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Band1Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Band1Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Band1Col.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Band1Col.Hidden = True
                        End Select

                    Next

                    ' Band 2 is styled like band 1: headers off, only "tx" visible and read-only.
                    With ogrid.DisplayLayout.Bands(2)
                        .ColHeadersVisible = False

                    End With
                    Dim Band2Col As UltraGridColumn
                    For Each Band2Col In ogrid.DisplayLayout.Bands(2).Columns

                        Band2Col.CellActivation = Activation.NoEdit

                        Select Case Band2Col.Key.ToLower
                            Case "tx"

                                Band2Col.CellAppearance.TextHAlign = HAlign.Left

                                Band2Col.Header.Appearance.TextHAlign = HAlign.Left
                                Band2Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Band2Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Band2Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Band2Col.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Band2Col.Hidden = True
                        End Select

                    Next

                    ' Band 3 is the deepest band this handler styles; bands below it, if any, are
                    ' left at the grid defaults.
                    With ogrid.DisplayLayout.Bands(3)
                        .ColHeadersVisible = False

                    End With
                    Dim Band3Col As UltraGridColumn
                    For Each Band3Col In ogrid.DisplayLayout.Bands(3).Columns

                        Band3Col.CellActivation = Activation.NoEdit

                        Select Case Band3Col.Key.ToLower
                            Case "tx"

                                Band3Col.CellAppearance.TextHAlign = HAlign.Left

                                Band3Col.Header.Appearance.TextHAlign = HAlign.Left
                                Band3Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Band3Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Band3Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Band3Col.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Band3Col.Hidden = True
                        End Select

                    Next
                ElseIf gest2 > 0 Then

                    ' Here the data is expected to have three bands, so the same styling is
                    ' applied to bands 1 and 2. The variable names Band2Col and Band3Col here
                    ' refer to bands 1 and 2.
                    With ogrid.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False

                    End With
                    Dim Band2Col As UltraGridColumn
                    For Each Band2Col In ogrid.DisplayLayout.Bands(1).Columns

                        Band2Col.CellActivation = Activation.NoEdit

                        Select Case Band2Col.Key.ToLower
                            Case "tx"

                                Band2Col.CellAppearance.TextHAlign = HAlign.Left

                                Band2Col.Header.Appearance.TextHAlign = HAlign.Left
                                Band2Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Band2Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Band2Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Band2Col.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Band2Col.Hidden = True
                        End Select

                    Next

                    With ogrid.DisplayLayout.Bands(2)
                        .ColHeadersVisible = False

                    End With
                    Dim Band3Col As UltraGridColumn
                    For Each Band3Col In ogrid.DisplayLayout.Bands(2).Columns

                        Band3Col.CellActivation = Activation.NoEdit

                        Select Case Band3Col.Key.ToLower
                            Case "tx"

                                Band3Col.CellAppearance.TextHAlign = HAlign.Left

                                Band3Col.Header.Appearance.TextHAlign = HAlign.Left
                                Band3Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Band3Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Band3Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Band3Col.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Band3Col.Hidden = True
                        End Select

                    Next
                ElseIf gest1 > 0 Then

                    ' With only gest1 above zero, one child band is styled, again hiding
                    ' everything except "tx".
                    With ogrid.DisplayLayout.Bands(1)
                        .ColHeadersVisible = False

                    End With
                    Dim Band3Col As UltraGridColumn
                    For Each Band3Col In ogrid.DisplayLayout.Bands(1).Columns

                        Band3Col.CellActivation = Activation.NoEdit

                        Select Case Band3Col.Key.ToLower
                            Case "tx"

                                Band3Col.CellAppearance.TextHAlign = HAlign.Left

                                Band3Col.Header.Appearance.TextHAlign = HAlign.Left
                                Band3Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Band3Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Band3Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Band3Col.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Band3Col.Hidden = True
                        End Select

                    Next
                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim mr As New GL.Fehlermeldung(st, ex, False, "")
                Return
            End Try

        Else

#Region "OZANZ"
            ' The default mode lays band 0 out as a single column group, "T1", on one level, and
            ' shows four columns with captions and fixed order.
            Try

                With e.Layout.Bands(0)

                    ' LevelCount 1 means each row has only level 0, which is why the visible
                    ' columns are set to Level 0 below.
                    .LevelCount = 1

                    ' Groups and group-by columns are cleared before "T1" is added, so a repeated
                    ' InitializeLayout does not stack duplicate groups.
                    .Groups.Clear()

                    .ClearGroupByColumns()
                    .GroupHeadersVisible = False
                    ' The group header is hidden, so "T1" only arranges the columns and shows no
                    ' caption of its own.
                    .Groups.Add("T1")
                End With

                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns stretches or shrinks all visible columns to fill the grid
                ' width, so the widths set below act as relative sizes. They add up to 50 + 190 +
                ' 30 + 50 = 320, so "BZ" gets about 190/320, or 59%, of the width.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                e.Layout.Override.CellClickAction = CellClickAction.Default
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Row selectors are shown, and selection is limited to one row at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Never
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                For Each Band0Col As UltraGridColumn In e.Layout.Bands(0).Columns
                    Band0Col.CellActivation = Activation.NoEdit
                    ' Every column in band 0 is placed in "T1", including those hidden below,
                    ' because a column left outside a group would not appear in the group layout.
                    Band0Col.Group = e.Layout.Bands(0).Groups("T1")
                    Select Case Band0Col.Key.ToLower
                        Case "oz"

                            Band0Col.Header.Caption = "Nummer"
                            ' "OZ" is captioned "Nummer" and gets relative width 50.
                            Band0Col.Width = 50

                            Band0Col.Header.Appearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band0Col.CellAppearance.TextHAlign = HAlign.Left

                            Band0Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band0Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band0Col.AllowRowFiltering = DefaultableBoolean.False

                        Case "bz"

                            Band0Col.Header.Caption = "Bezeichnung"
                            ' "BZ" is the widest column and carries the description; Level is
                            ' assigned 0 twice, and the value stays 0.
                            Band0Col.Width = 190

                            Band0Col.Header.Appearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band0Col.CellAppearance.TextHAlign = HAlign.Left

                            Band0Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band0Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band0Col.AllowRowFiltering = DefaultableBoolean.False

                            Band0Col.Level = 0

                            Band0Col.Level = 0
                        Case "me"

                            Band0Col.Header.Caption = "ME"
                            Band0Col.Width = 30

                            Band0Col.Header.Appearance.TextHAlign = HAlign.Left
                            Band0Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band0Col.CellAppearance.TextHAlign = HAlign.Left

                            Band0Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band0Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band0Col.AllowRowFiltering = DefaultableBoolean.False
                            Band0Col.Level = 0
                            Band0Col.Level = 0

                        Case "ep"

                            ' "EP" is captioned "AfA €" with a per-hour tooltip, and unlike the
                            ' other columns its header and cells are right-aligned, as numbers
                            ' usually are.
                            Band0Col.Header.Caption = "AfA €"
                            Band0Col.Header.ToolTipText = "Afa je Stunde"
                            Band0Col.Width = 50

                            Band0Col.Header.Appearance.TextHAlign = HAlign.Right
                            Band0Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Band0Col.CellAppearance.TextHAlign = HAlign.Right

                            Band0Col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Band0Col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Band0Col.AllowRowFiltering = DefaultableBoolean.False
                            Band0Col.Level = 0
                        Case Else
                            ' Any column other than OZ, BZ, ME and EP is hidden.
                            Band0Col.Hidden = True
                    End Select
                Next
                ' The counter sets visible positions one after another, giving OZ = 0, BZ = 1, ME
                ' = 2 and EP = 3. Inserting a column means placing its line between two others so
                ' the later positions shift up by one.
                Dim I As Integer
                I = 0
                ' Columns are looked up by key here; if any of the four keys is missing from band
                ' 0, the lookup fails and the Catch ends the handler early.
                e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = I
                I += 1
                e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = I
                I += 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = I
                I += 1

                e.Layout.Bands(0).Columns("EP").Header.VisiblePosition = I

                I += 1

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim mr As New GL.Fehlermeldung(st, ex, False, "")
                Return
            End Try
#End Region
        End If
#End Region

#Region "OZANZ_L"
        ' This step runs after whichever mode was applied, unless that mode's Catch already
        ' returned. It styles the LOANZ grid, not GEANZ.
        Try

            ' Each band of LOANZ, including any child bands, gets the same active-row colours from
            ' BAR_Global.
            For Each band As UltraGridBand In LOANZ.DisplayLayout.Bands

                With band.Override

                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                End With

            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim mr As New GL.Fehlermeldung(st, ex, False, "")
            ' An error here also returns before the saved layout is loaded and the grid is
            ' translated.
            Return
        End Try
#End Region
        ' The saved layout is loaded after all the settings above, so it is applied on top of
        ' them; it runs only when iBSLayoutVerwalten is set.
        If GEANZ.iBSLayoutVerwalten Then
            GEANZ.iBSLayoutLaden()

        End If
        ' Translation comes last, after any saved layout has been applied, and it runs in every
        ' mode whose steps finished without an exception.
        GL.iBSTranslate.iBSTranslateGrid(GEANZ)
    End Sub
#End Region

End Class
