' Configures the two-band TLEKT grid each time it raises InitializeLayout: the parent band holds
' the TL rows and the child band holds the rows listed under each of them. Layout-wide settings
' come first. Then each band's columns get captions from the form's tst_ label texts, widths,
' alignment and read-only activation, and every other key is hidden. A fixed column order follows
' and, for the parent band, sum footers. Negative or zero prices are coloured after the main Try
' block, and only then is the grid translated, its stored layout optionally loaded and the grid
' shown.
Imports System.Windows.Forms
Imports Infragistics.Win
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Shared
Imports CYLARIA.ENTW.iBS
Imports GL


Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles InitializeLayout of TLEKT, which the grid raises when a data source is bound, so
    ''' everything here applies to the rows that binding produced. The handler expects both Bands(0)
    ''' and Bands(1) to exist, each with the column keys used in the positioning blocks below. If a
    ''' band or key is missing, the exception goes to the catch and the handler ends early.
    ''' </summary>
    Private Sub TLEKT_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TLEKT.InitializeLayout

        Try
            Dim grid As CYLARIA.ENTW.iBS.iBSuGrid
            grid = Nothing
            ' CType throws if sender is not an iBSuGrid. The catch then reports the error and the
            ' handler returns without colouring, translating or showing the grid.
            grid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            Dim Band0 As UltraGridBand = grid.DisplayLayout.Bands(0)
            Band0.ColHeadersVisible = True
            ' These colours go on the band's Layout appearance. The cells of each visible parent
            ' column are given the same TLANZ_V/TLANZ_H pair explicitly in the column loop below.
            Band0.Layout.Appearance.ForeColor = TLANZ_V
            Band0.Layout.Appearance.BackColor = TLANZ_H

            ' Empty rows fill the space below the last data row. ScrollToLastItem stops vertical
            ' scrolling once the last row is in view, instead of letting it scroll off the top.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

            e.Layout.UseFixedHeaders = False
            ' With the tsm_GRID_FIX menu item checked, columns keep the pixel widths set below and
            ' the grid may scroll sideways. Unchecked, all columns are stretched or shrunk to fill
            ' the grid width.
            If tsm_GRID_FIX.Checked Then
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False       ' ermöglicht Zeilenfiltern --> "Ticken" rechts oben am Grid
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            ' New rows may be added through the grid, but AllowDelete is off, so the grid's own
            ' delete command removes nothing. The MAR checkbox column is the only column in either
            ' band left editable.
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            ' Clicking any cell selects its whole row. Together with SelectTypeRow Single and
            ' MaxSelectedRows 1, this means at most one row is selected at a time.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            ' CheckOnExpand shows the expansion indicator on every row until the row is first
            ' expanded. After that it is kept only if child rows were found, so rows without child
            ' rows lose their plus sign after one click.
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            e.Layout.Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.Rounded4
            e.Layout.BorderStyle = UIElementBorderStyle.Solid

            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

            ' FixedOnTop keeps the parent column headers at the top of the grid instead of
            ' repeating them above each parent row's child rows.
            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            ' The active cell, its column header and its row selector are drawn in blue tones. The
            ' selection overlay gets a dark blue border of the shared ActiveCellBorderThickness.
            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
            TLEKT.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            TLEKT.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            TLEKT.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
            ' Cells under the mouse pointer get dark blue text on a light blue background.
            TLEKT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            TLEKT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            TLEKT.AllowDrop = True                                                                  'AllowDrop erlaubt die Drop Funktion

            ' Placing MAR into group T1 at level 0 fails if either the column or the group does
            ' not exist. The empty catch swallows that failure so the rest of the layout still
            ' runs. If only the group is missing, the checkbox style set first is kept.
            Try
                Band0.Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                Band0.Columns("MAR").Group = Band0.Groups("T1")
                Band0.Columns("MAR").Level = 0
            Catch ex As Exception

            End Try

            ' Every column starts as NoEdit and is overridden only for the listed keys. Most
            ' become ActivateOnly, so their cells can take focus but not be edited, and MAR
            ' becomes AllowEdit. Keys are compared lower-cased, so a key such as "Tnr" lands in
            ' the same branch as "TNR".
            For Each col As UltraGridColumn In Band0.Columns
                col.CellActivation = Activation.NoEdit
                Select Case col.Key.ToLower
                    Case "tnr"
                        ' Captions come from the form's tst_ label texts, so changing or
                        ' translating those labels also changes the grid headers.
                        col.Header.Caption = tst_MT_TL_NR_.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Nummer der Teilleistung"
                        ' Widths are in pixels and serve as starting widths. With ResizeAllColumns
                        ' active they are scaled in proportion, so BEZ at 300 stays seven and a
                        ' half times as wide as TNR at 40.
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        ' Each listed parent column is given a descending sort indicator.
                        col.SortIndicator = SortIndicator.Descending
                    Case "snr"
                        col.Header.Caption = tst_MT_TL_SNR.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 60
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Descending
                    Case "bez"
                        col.Header.Caption = tst_MT_TL_BEZ.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 300
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Descending
                    Case "me_"
                        col.Header.Caption = tst_MT_TL_ME_.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Descending
                    Case "raf"
                        col.Header.Caption = tst_MT_TL_RAF.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Rechenansatz Faktor"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Descending
                    Case "ral"
                        col.Header.Caption = tst_MT_TL_RAL.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Rechenansatz Leistung"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Descending
                    Case "std"
                        col.Header.Caption = tst_MT_TL_STD.Text
                        col.Header.ToolTipText = "Stunden der TL"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 60
                        col.SortIndicator = SortIndicator.Descending
                        ' N4 shows four decimals in the cell, e.g. 1234.5 appears as 1,234.5000 in
                        ' an English culture. The input mask allows an optional minus sign, up to
                        ' nine integer digits with group separators and four decimals.
                        col.Format = "N4"
                        col.MaskInput = "-nnn,nnn,nnn.nnnn"
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending
                    Case "kox"
                        col.Header.Caption = tst_MT_TL_KOS.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Kosten aller TL = Kosten der Position"
                        col.Width = 60
                        col.SortIndicator = SortIndicator.Descending
                        ' KOX, ZUL and TEP use two decimals instead, e.g. 1234.5 appears as
                        ' 1,234.50 in an English culture.
                        col.Format = "N2"
                        col.MaskInput = "-nnn,nnn,nnn.nn"
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending
                    Case "zul"
                        col.Header.Caption = tst_MT_TL_ZUL.Text
                        col.Header.ToolTipText = "Zulage auf Kosten"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 60
                        col.SortIndicator = SortIndicator.Descending
                        col.Format = "N2"
                        col.MaskInput = "-nnn,nnn,nnn.nn"
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending
                    Case "tep"
                        col.Header.Caption = tst_MT_TL_EP_.Text
                        col.Header.ToolTipText = "Preis der TL"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 60
                        col.SortIndicator = SortIndicator.Descending
                        col.Format = "N2"
                        col.MaskInput = "-nnn,nnn,nnn.nn"

                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellAppearance.ForeColor = TLANZ_V
                        col.CellAppearance.BackColor = TLANZ_H
                        ' TEP is the only parent data column drawn in bold. Negative values in it
                        ' are repainted red after the summaries are set up.
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending
                    Case "mar"
                        ' MAR shows a trash icon instead of caption text. It is a checkbox whose
                        ' header tooltip describes it as marking the TL for deletion, and TabStop
                        ' keeps it reachable with the Tab key.
                        col.Header.Caption = ""
                        col.Header.Appearance.Image = My.Resources.trash_16
                        col.Header.Appearance.ImageHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Markieren zum Löschen der TL"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.Width = 20
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        ' When ZEBRA_EIN is False, the MAR cells get the TLANZ_FARBE colour pair.
                        ' When it is True, no cell colours are assigned here and the column keeps
                        ' whatever appearance applies otherwise.
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = True
                    ' Any parent column not listed above is hidden and also excluded from the
                    ' column chooser, so the user cannot bring it back through the chooser.
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                End Select

            Next
            ' Visible positions are assigned in a fixed order starting at 0, so TNR, SNR, BEZ,
            ' ME_, RAF, RAL, STD, KOX, ZUL, TEP and MAR take positions 0 to 10. A missing key
            ' throws here and sends control to the outer catch, skipping the summaries, the child
            ' band and the final steps.
            Dim i As Integer = 0
            Band0.Columns("TNR").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("SNR").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("BEZ").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("ME_").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("RAF").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("RAL").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("STD").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("KOX").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("ZUL").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("TEP").Header.VisiblePosition = i
            i = i + 1
            Band0.Columns("MAR").Header.VisiblePosition = i
            i = i + 1


            ' Summaries appear in a footer at the bottom of the rows, with no caption and no extra
            ' spacing after it, framed and filled in the FARBE_WIF colour pair.
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H


            ' The four summary variables are only needed while the newly added summaries are being
            ' configured.
            Dim summStd, summKox, summZul, summTep As SummarySettings
            summStd = Nothing
            summKox = Nothing
            summZul = Nothing
            summTep = Nothing
            ' Summaries are added only when the band has none. A repeated InitializeLayout on a
            ' layout that already holds them therefore does not add a second set of footers.
            If Band0.Summaries.Count = 0 Then
                ' Sums STD over the rows with three decimals and group separators. A total of
                ' 1234.5 shows as 1,234.500 in an English culture, and a total of 0 shows as 0.000
                ' because of the trailing 0 placeholders.
                summStd = Band0.Summaries.Add(SummaryType.Sum, e.Layout.Bands.Item(0).Columns("STD"))
                summStd.DisplayFormat = "{0:###,###,##0.000}"
                summStd.Appearance.TextHAlign = HAlign.Right
                summStd.Appearance.TextVAlign = VAlign.Middle
                summStd.Tag = "Stunden"
                summStd.Appearance.BackColor = Color.LightYellow
                summStd.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                summStd.Appearance.FontData.Bold = DefaultableBoolean.True

                ' The KOX, ZUL and TEP totals use two decimals, so 1234.5 shows as 1,234.50 and
                ' 0.5 as 0.50. All four footers are bold on light yellow.
                summKox = Band0.Summaries.Add(SummaryType.Sum, e.Layout.Bands.Item(0).Columns("KOX"))
                summKox.DisplayFormat = "{0:###,###,##0.00}"
                summKox.Appearance.TextHAlign = HAlign.Right
                summKox.Appearance.TextVAlign = VAlign.Middle
                summKox.Tag = "Kosten"
                summKox.Appearance.BackColor = Color.LightYellow
                summKox.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                summKox.Appearance.FontData.Bold = DefaultableBoolean.True

                summZul = Band0.Summaries.Add(SummaryType.Sum, e.Layout.Bands.Item(0).Columns("ZUL"))
                summZul.DisplayFormat = "{0:###,###,##0.00}"
                summZul.Appearance.TextHAlign = HAlign.Right
                summZul.Appearance.TextVAlign = VAlign.Middle
                summZul.Tag = "Zulage"
                summZul.Appearance.BackColor = Color.LightYellow
                summZul.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                summZul.Appearance.FontData.Bold = DefaultableBoolean.True

                summTep = Band0.Summaries.Add(SummaryType.Sum, e.Layout.Bands.Item(0).Columns("TEP"))
                summTep.DisplayFormat = "{0:###,###,##0.00}"
                summTep.Appearance.TextHAlign = HAlign.Right
                summTep.Appearance.TextVAlign = VAlign.Middle
                summTep.Tag = "Kosten"
                summTep.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                summTep.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                summTep.Appearance.BackColor = Color.LightYellow
                summTep.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                summTep.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                summStd = Band0.Summaries(0)
                summKox = Band0.Summaries(0)
                summZul = Band0.Summaries(0)
                summTep = Band0.Summaries(0)
            End If
            ' Negative TEP values in the top-level rows get black text on red, set per cell. A row
            ' with TEP = -12.50 is coloured, while 0 and positive values keep the column's TLANZ
            ' colours. Only rows that exist when the layout is initialised are visited.
            For Each row As UltraGridRow In TLEKT.Rows
                If iBSDec(row.Cells("TEP").Value) < 0 Then
                    row.Cells("TEP").Appearance.ForeColor = Color.Black
                    row.Cells("TEP").Appearance.BackColor = Color.Red
                End If
            Next

            ' Bands(1) is the child band. If the bound data has no child relation, this index
            ' throws and the outer catch ends the handler.
            Dim Band1 As UltraGridBand = grid.DisplayLayout.Bands(1)
            ' The tsm_UEEKT menu item decides whether column headers are shown above the child
            ' rows.
            If tsm_UEEKT.Checked Then
                Band1.ColHeadersVisible = True
            Else
                Band1.ColHeadersVisible = False
            End If

            ' The child band's layout uses the second EKANZ_FARBE pair, while the visible child
            ' columns below get EKANZ_V/EKANZ_H on their cells.
            Band1.Layout.Appearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
            Band1.Layout.Appearance.BackColor = BAR_Global.EKANZ_FARBE_H2

            If tsm_GRID_FIX.Checked Then
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If

            ' Cells and rows get solid borders, and cell text is centred vertically through the
            ' grid-wide override, which covers both bands.
            grid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            grid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            grid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle


            ' Child columns follow the parent pattern: NoEdit by default, ActivateOnly with
            ' row-select clicking for the listed keys, and hidden otherwise. Unlike the parent
            ' band, hidden child columns are not excluded from the column chooser here, and no
            ' child column gets a sort indicator.
            For Each col As UltraGridColumn In Band1.Columns
                col.CellActivation = Activation.NoEdit
                Select Case col.Key.ToLower
                    Case "enr"
                        col.Header.Caption = tst_MT_EK_NR_.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 30
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "art"
                        col.Header.Caption = tst_MT_EK_ART.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 20
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "snr"
                        col.Header.Caption = tst_MT_EK_SNR.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 30
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "bez"
                        col.Header.Caption = tst_MT_EK_BEZ.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 100
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "me_"
                        col.Header.Caption = tst_MT_EK_ME_.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 25
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "ka_" 'Kostenart
                        col.Header.Caption = tst_MT_EK_KA_.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "std"
                        col.Header.Caption = tst_MT_EK_EIS.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "kos"
                        col.Header.Caption = tst_MT_EK_EIB.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "kof"
                        col.Header.Caption = tst_MT_EK_KOF.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Korrekturfaktor oder Literanzahl bei Geräten"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "raf"
                        col.Header.Caption = tst_MT_EK_RAF.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 50
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "ral"
                        col.Header.Caption = tst_MT_EK_RAL.Text
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 50
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "stx"
                        col.Header.Caption = tst_MT_EK_STD.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ' The STX and KOX tooltips describe the value as a rate times factor
                        ' divided by output. The grid only displays these values and computes
                        ' nothing itself.
                        col.Header.ToolTipText = "Stundenansatz x (Faktor / Leistung)"
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "kox"
                        col.Header.Caption = tst_MT_EK_KOS.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Kostenansatz x (Faktor / Leistung)"
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "zfa"
                        col.Header.Caption = tst_MT_EK_ZUL.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.ToolTipText = "Zuschlagsfaktor oder Kalkulatorischer ML"
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case "ep_"
                        col.Header.Caption = tst_MT_EK_EP_.Text
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 40
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.ForeColor = EKANZ_V
                        col.CellAppearance.BackColor = EKANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                    Case Else
                        col.Hidden = True

                End Select

            Next

            ' Resets i to 0 and places the fifteen child columns, ENR through EP_, at positions 0
            ' to 14. Any missing key throws into the outer catch.
            i = 0
            Band1.Columns("ENR").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("ART").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("SNR").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("BEZ").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("ME_").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("KA_").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("STD").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("KOS").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("KOF").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("RAF").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("RAL").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("STX").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("KOX").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("ZFA").Header.VisiblePosition = i
            i = i + 1
            Band1.Columns("EP_").Header.VisiblePosition = i
            i = i + 1


        Catch ex As Exception
            ' The catch hands a stack trace of this call and the exception to GL.Fehlermeldung.
            ' Exit Sub then skips the price colouring, the translation, the layout loading and
            ' Show that follow the Try block.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim ergebnis_meldung As String = ""
            Dim Fehler As New GL.Fehlermeldung(ST, ex, False, ergebnis_meldung)
            Exit Sub
        End Try


        ' These loops run outside the Try, so an exception here, e.g. a child band without an EP_
        ' or BEZ cell, is not caught by this handler. Every row of each child band is checked
        ' under each top-level row that has children, and a negative EP_ paints that row's BEZ and
        ' EP_ cells red.
        For Each row As UltraGridRow In TLEKT.Rows
            If row.HasChild Then
                For Each band As UltraGridChildBand In row.ChildBands
                    For Each rowc As UltraGridRow In band.Rows
                        If iBSDec(rowc.Cells("EP_").Value) < 0 Then
                            rowc.Cells("BEZ").Appearance.BackColor = Color.Red
                            rowc.Cells("EP_").Appearance.BackColor = Color.Red
                        End If
                    Next
                Next
            End If
        Next

        ' A second pass paints BEZ, KOF and EP_ pink where EP_ is exactly zero. Zero and negative
        ' exclude each other, so no cell is coloured by both passes. EP_ = -3 turns red in the
        ' first pass and is skipped here, while EP_ = 0 is skipped there and turns pink here.
        For Each row As UltraGridRow In TLEKT.Rows
            If row.HasChild Then
                For Each band As UltraGridChildBand In row.ChildBands
                    For Each rowc As UltraGridRow In band.Rows
                        If iBSDec(rowc.Cells("EP_").Value) = 0 Then
                            rowc.Cells("BEZ").Appearance.BackColor = Color.Pink
                            rowc.Cells("KOF").Appearance.BackColor = Color.Pink
                            rowc.Cells("EP_").Appearance.BackColor = Color.Pink
                        End If
                    Next
                Next
            End If
        Next
        ' Translation and the optional stored layout run after all the defaults above, so whatever
        ' they apply is set last. iBSLayoutLaden is called only when iBSLayoutVerwalten is True.
        iBSTranslateGrid(TLEKT)
        If TLEKT.iBSLayoutVerwalten Then TLEKT.iBSLayoutLaden()
        ' Show is reached only when the main block finished without an exception; a failure there
        ' returns before this point.
        TLEKT.Show()
    End Sub

End Class
