' Configures the LOANZ grid's bands and columns each time its layout is initialized, choosing one
' of three layouts from form state. When logru is True, a two-level view shows only the "bez"
' column of bands 0 and 1. When lotre is True, a tree shows only "tx" columns, styling as many
' child bands as the lost3, lost2 and lost1 counts call for. Otherwise band 0 is built as a flat
' table of four captioned columns. The last two layouts share a step that colors the active row of
' every band, and all three end by optionally loading a managed layout and translating the grid;
' any exception in a stage is passed to GL.Fehlermeldung and ends the handler early.
Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Handles InitializeLayout of LOANZ only, so sender is that grid; the DirectCast in the first
    ''' two branches throws into that branch's Catch if sender is not an iBSuGrid.
    ''' </summary>
    Private Sub LOANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles LOANZ.InitializeLayout
        ' logru is tested before lotre, so if both are True the two-level "bez" layout is built
        ' and the lotre and table layouts are never reached.
        If logru = True Then
            Try
                Dim sFeldName As String
                Dim Oz_Band As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim Pos_Band As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim oUltraGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing

                oUltraGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Band 0 holds the top-level rows; its column headers are hidden, and its rows
                ' take the OZANZ foreground and background colors from BAR_Global.
                Oz_Band = oUltraGrid.DisplayLayout.Bands(0)
                Oz_Band.ColHeadersVisible = False
                Oz_Band.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                Oz_Band.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                ' Grid-wide rules: no filler rows are drawn below the data, and scrolling stops at
                ' the last row. Rows cannot be added, deleted or filtered from the UI, and one
                ' cell and one row can be selected at a time but never a whole column.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard


                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True


                ' Where a property in this block is set more than once, the later value is the one
                ' in effect: the header style ends as Standard, the border style as Solid, and row
                ' and cell borders as OZANZ_FARBE_H rather than Silver.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Field
                e.Layout.Override.RowSpacingAfter = -10

                ' Hot-track colors are set through the LOANZ field rather than e.Layout and mark
                ' the cell under the mouse as dark blue on light blue.
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Each column is made read-only before the Select, so cells can be activated but
                ' not edited despite the EditAndSelectText click action. Keys are lowercased
                ' before matching, so "BEZ" or "Bez" also match "bez", and every other column is
                ' hidden.
                For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Oz_Band.Columns
                    ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    sFeldName = ColLoanz.Key.ToLower
                    Select Case sFeldName
                        Case "bez"
                            ' Only band 0 clears the caption of its "bez" column; band 1 keeps its
                            ' caption, though it is not shown while column headers are off.
                            ColLoanz.Header.Caption = ""
                            ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            ColLoanz.Hidden = True
                    End Select
                Next

                ' Band 1 is the child level under each band-0 row. If the bound data does not
                ' supply it, the exception goes to the Catch below, which returns before
                ' LOANZ.Show and the layout and translation calls.
                Pos_Band = oUltraGrid.DisplayLayout.Bands(1)
                Pos_Band.ColHeadersVisible = False


                ' Same rule as band 0: every column is read-only, and only "bez" stays visible,
                ' left-aligned in the OZANZ colors.
                For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Pos_Band.Columns
                    ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    sFeldName = ColLoanz.Key.ToLower
                    Select Case sFeldName
                        Case "bez"
                            ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            ColLoanz.Hidden = True
                    End Select
                Next


            Catch ex As Exception
                ' On failure GL.Fehlermeldung receives a fresh stack trace and the exception. The
                ' Return skips Show, layout loading and translation, but settings applied before
                ' the failing line stay in place.
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Return
            End Try

            ' Only this branch calls Show. It also never reaches the active-row coloring loop,
            ' which runs only in the Else part. The managed layout is loaded after the coded
            ' settings, and translation runs last.
            LOANZ.Show()
            If LOANZ.iBSLayoutVerwalten = True Then LOANZ.iBSLayoutLaden()
            GL.iBSTranslate.iBSTranslateGrid(LOANZ)


        Else
            ' lotre selects a tree of "tx" columns; when it is also False, the flat table branch
            ' below is used.
            If lotre = True Then


                Try
                    Dim sFeldName As String
                    Dim Oz_Band As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim Pos_Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim Pos_Band2 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim Zus_Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim Zus_Band2 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim oUltraGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing

                    oUltraGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                    ' Band 0 gets the same treatment as in the logru branch, except that the one
                    ' visible column is keyed "tx".
                    Oz_Band = oUltraGrid.DisplayLayout.Bands(0)
                    Oz_Band.ColHeadersVisible = False
                    Oz_Band.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                    Oz_Band.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H


                    e.Layout.EmptyRowSettings.ShowEmptyRows = False
                    e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                    e.Layout.UseFixedHeaders = False
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                    e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                    e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                    e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                    e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16
                    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                    e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                    e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                    e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard


                    e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                    e.Layout.GroupByBox.Hidden = True


                    e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                    e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                    e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                    e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                    e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                    e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Field
                    e.Layout.Override.RowSpacingAfter = -10

                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                    For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Oz_Band.Columns
                        ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        sFeldName = ColLoanz.Key.ToLower
                        Select Case sFeldName
                            Case "tx"
                                ColLoanz.Header.Caption = ""
                                ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ColLoanz.Hidden = True
                        End Select
                    Next

                    ' The number of styled child bands follows the first positive count, tested in
                    ' the order lost3, lost2, lost1. For example, lost3 = 0, lost2 = 4 and lost1 =
                    ' 7 styles bands 1 and 2 only. lost3 = 1 styles bands 1, 2 and 3 whatever the
                    ' others hold. If all three are zero or below, only band 0 is configured. Each
                    ' band index must exist in the grid when its count selects it.
                    If lost3 > 0 Then
                        ' Bands 1 and 2 get identical treatment: headers off, every column
                        ' read-only, and only "tx" visible in the OZANZ colors.
                        Pos_Band1 = oUltraGrid.DisplayLayout.Bands(1)
                        Pos_Band1.ColHeadersVisible = False


                        For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Pos_Band1.Columns
                            ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            sFeldName = ColLoanz.Key.ToLower
                            Select Case sFeldName
                                Case "tx"
                                    ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    ColLoanz.Hidden = True
                            End Select
                        Next

                        Pos_Band2 = oUltraGrid.DisplayLayout.Bands(2)
                        Pos_Band2.ColHeadersVisible = False

                        For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Pos_Band2.Columns
                            ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            sFeldName = ColLoanz.Key.ToLower
                            Select Case sFeldName
                                Case "tx"
                                    ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    ColLoanz.Hidden = True
                            End Select
                        Next

                        ' Band 3 is styled only when lost3 is positive, and it too shows just
                        ' "tx".
                        Zus_Band1 = oUltraGrid.DisplayLayout.Bands(3)
                        Zus_Band1.ColHeadersVisible = False

                        For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Zus_Band1.Columns
                            ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            sFeldName = ColLoanz.Key.ToLower
                            Select Case sFeldName
                                Case "tx"
                                    ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    ColLoanz.Hidden = True
                            End Select
                        Next

                    ElseIf lost2 > 0 Then

                        Pos_Band1 = oUltraGrid.DisplayLayout.Bands(1)
                        Pos_Band1.ColHeadersVisible = False

                        For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Pos_Band1.Columns
                            ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            sFeldName = ColLoanz.Key.ToLower
                            Select Case sFeldName
                                Case "tx"
                                    ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    ColLoanz.Hidden = True
                            End Select
                        Next

                        Pos_Band2 = oUltraGrid.DisplayLayout.Bands(2)
                        Pos_Band2.ColHeadersVisible = False

                        For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Pos_Band2.Columns
                            ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            sFeldName = ColLoanz.Key.ToLower
                            Select Case sFeldName
                                Case "tx"
                                    ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    ColLoanz.Hidden = True
                            End Select
                        Next

                    ElseIf lost1 > 0 Then

                        Pos_Band1 = oUltraGrid.DisplayLayout.Bands(1)
                        Pos_Band1.ColHeadersVisible = False


                        For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In Pos_Band1.Columns
                            ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            sFeldName = ColLoanz.Key.ToLower
                            Select Case sFeldName
                                Case "tx"
                                    ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    ColLoanz.Hidden = True
                            End Select
                        Next

                    End If
                Catch ex As Exception
                    ' A failure in the tree setup returns before the active-row coloring and the
                    ' layout and translation calls that follow the If block.
                    Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    Return
                End Try

            Else
                ' Flat table: only band 0 is shaped, with all its columns in a single group "T1"
                ' on one row level and the group header hidden.
                Try
                    Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim sFeldName As String

                    oBand = e.Layout.Bands(0)
                    oBand.LevelCount = 1
                    ' Groups and group-by columns are cleared before "T1" is added, so each run of
                    ' the handler starts from an empty group collection instead of adding beside a
                    ' group left by an earlier run.
                    oBand.Groups.Clear()
                    oBand.ClearGroupByColumns()
                    oBand.GroupHeadersVisible = False
                    Dim oGroup1 As Infragistics.Win.UltraWinGrid.UltraGridGroup = oBand.Groups.Add("T1")
                    e.Layout.GroupByBox.Hidden = True
                    ' With tsm_GRID_FIX checked, AutoFitStyle None keeps the coded widths of 50,
                    ' 190, 30 and 50 (320 in all) as they are. Unchecked, ResizeAllColumns resizes
                    ' the visible columns to fill the grid width.
                    If tsm_GRID_FIX.Checked Then
                        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                    Else
                        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    End If
                    ' Unlike the tree layouts, this one draws empty rows and shows unnumbered row
                    ' selectors. MaxSelectedRows limits selection to one row.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True
                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                    e.Layout.Override.MaxSelectedRows = 1
                    e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    Dim lSpalten As Integer

                    ' Every column is made read-only and assigned to group T1, hidden or not. Keys
                    ' are compared lowercased, so OZ, BZ, ME and EK are shown with the captions
                    ' and widths set here, and any other column is hidden.
                    For Each ColLoanz As Infragistics.Win.UltraWinGrid.UltraGridColumn In oBand.Columns
                        ColLoanz.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        ColLoanz.Group = oBand.Groups("T1")
                        sFeldName = ColLoanz.Key.ToLower
                        Select Case sFeldName
                            Case "oz"
                                ColLoanz.Header.Caption = "Nummer"
                                ColLoanz.Width = 50
                                ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Case "bz"
                                ColLoanz.Header.Caption = "Bezeichnung"
                                ColLoanz.Width = 190
                                ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                ColLoanz.Level = 0
                                ColLoanz.Level = 0

                            Case "me"
                                ColLoanz.Header.Caption = "ME"
                                ColLoanz.Width = 30
                                ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                ColLoanz.Level = 0
                                ColLoanz.Level = 0

                            ' EK is the only right-aligned column, in both its header and its
                            ' cells.
                            Case "ek"
                                ColLoanz.Header.Caption = "Ansatz h"
                                ColLoanz.Width = 50
                                ColLoanz.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                ColLoanz.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ColLoanz.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                ColLoanz.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ColLoanz.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ColLoanz.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                ColLoanz.Level = 0

                            Case Else
                                ColLoanz.Hidden = True
                        End Select
                    Next

                    ' lSpalten counts up from 0 to fix the display order: OZ at 0, BZ at 1, ME at
                    ' 2 and EK at 3, ending at 4. These lookups need all four columns in band 0; a
                    ' missing one raises an exception that ends the handler before active-row
                    ' coloring and layout loading.
                    lSpalten = 0
                    e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = lSpalten : lSpalten += 1
                    e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = lSpalten : lSpalten += 1
                    e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = lSpalten : lSpalten += 1
                    e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = lSpalten : lSpalten += 1


                Catch ex As Exception
                    ' A failure while building the table returns before the shared coloring and
                    ' layout steps below.
                    Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    Return
                End Try

            End If

            ' Runs for both the lotre and table layouts. Every band in LOANZ, child bands
            ' included, gets the AKT_ZEILE foreground and background for its active row.
            Try
                Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim oOverride As Infragistics.Win.UltraWinGrid.UltraGridOverride

                For Each oBand In LOANZ.DisplayLayout.Bands
                    oOverride = oBand.Override
                    oOverride.ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    oOverride.ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    oOverride = Nothing
                Next

            Catch ex As Exception
                ' A failure while coloring returns before layout loading and translation.
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Return
            End Try

            ' Runs after all coded settings for the two non-logru layouts. Loading is skipped when
            ' iBSLayoutVerwalten is False, while translation always runs.
            If LOANZ.iBSLayoutVerwalten = True Then LOANZ.iBSLayoutLaden()
            GL.iBSTranslate.iBSTranslateGrid(LOANZ)

        End If

    End Sub
End Class
