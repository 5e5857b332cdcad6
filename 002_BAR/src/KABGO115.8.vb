' Configures the grid BIANZ when Infragistics raises its InitializeLayout event. Band 0 holds the
' top-level rows; the tooltips of its option and delete buttons call these rows bidders. Band 1
' holds the position rows under each of them. The handler first sets grid-wide behaviour and
' colours. It then walks each band's columns, formats a fixed set of keys, hides every other
' column, and puts the shown columns in a fixed left-to-right order. Position colouring depends on
' the shared flag BAR_Global.ZEBRA_EIN. Any exception is passed to GL.Fehlermeldung and ends the
' handler before GL.iBSTranslate.iBSTranslateGrid runs, so only a fully configured grid reaches
' translation.
Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time the grid builds its layout, typically after a data source is bound, so the
    ''' data source must already provide the column keys used below and a second, child band.
    ''' </summary>
    Private Sub BIANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BIANZ.InitializeLayout
        Try
            Dim iBSuG As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' The handler is wired only to BIANZ, so sender is BIANZ. If sender could not be cast
            ' to iBSuGrid, the InvalidCastException would land in the Catch.
            iBSuG = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
            Dim BandPOs As Infragistics.Win.UltraWinGrid.UltraGridBand

            ' Band 0 is the top level of the hierarchy. Its colours and header font apply to all
            ' its columns unless a column overrides them below.
            Band = iBSuG.DisplayLayout.Bands(0)
            Band.ColHeadersVisible = True
            Band.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            Band.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            Band.Layout.Appearance.BackColor = TLANZ_FARBE_H
            ' Fills the space below the last data row with empty rows, so the grid area looks
            ' uniform even when few rows exist.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            ' With ResizeAllColumns, the grid stretches or shrinks columns to fill its width, so
            ' the Width values set below act roughly as proportions. In band 0 the shown widths
            ' add up to 50+20+200+40+60+20 = 390, so NAM gets about half the width.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
            ' These silver border colours are replaced further down by TLANZ_FARBE_H for both rows
            ' and cells, so only the later values show.
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            ' Adding rows is allowed, but deleting them through the grid's own delete is not.
            ' Removing rows is left to the DEL button column configured below.
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16
            ' Single cell and single row selection, together with MaxSelectedRows = 1 further
            ' down, mean at most one row is ever selected. Column selection is switched off
            ' entirely.
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            ' Controls the expander that lets a top-level row show or hide its child position rows
            ' from band 1.
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            ' BorderStyle is assigned twice in a row; the second assignment wins, so the grid
            ' border ends up Solid.
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Adjacent
            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            ' The active-cell border thickness and the selection overlay thickness both read
            ' BAR_Global.ActiveCellBorderThickness, so changing that one value changes both.
            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            ' bianz_zh is a form member, so every top-level row gets the same default height
            ' however many rows are loaded.
            BIANZ.DisplayLayout.Override.DefaultRowHeight = bianz_zh
            BIANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            BIANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            BIANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            BIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            BIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            BIANZ.AllowDrop = False

            ' Running counter that hands out consecutive VisiblePosition values, reset to 0 before
            ' each band.
            Dim pos As Integer


            ' Every column first becomes NoEdit, and only the matched keys loosen that again. Keys
            ' are compared in lower case, so "Rng" and "RNG" both match "rng". A column with any
            ' other key, for example "id", falls to Case Else and is hidden.
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Dim cn As String = col.Key.ToLower
                Select Case cn
                    Case "rng" 'Rang
                        col.Header.Caption = "Rang"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.ToolTipText = "Einfachklick: Die Positionen werden angezeigt oder verborgen."
                        col.Header.Appearance.BackColor = HeaderFarbe
                        ' ActivateOnly lets the cell take focus and be selected but not edited.
                        ' That differs from the NoEdit set at the top of the loop.
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        col.CellAppearance.BackColor = TLANZ_FARBE_H
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                    ' Option button column. It shows the same image in the header and in each
                    ' cell's button, and takes no tab stop, so keyboard navigation skips it.
                    Case "mar" 'Markierungsspalte
                        col.Header.Caption = ""
                        col.Header.Appearance.Image = My.Resources.Resources.opts_16
                        col.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Verschiedene Bieteroptionen [Preisübernahme, Löschen...]."
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.CellButtonAppearance.Image = My.Resources.Resources.opts_16
                        col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        col.Width = 20
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        col.CellAppearance.BackColor = TLANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False
                    Case "nam" 'Namenskürzel
                        ' Takes its caption from the form's GEWERK_NR and GEWERK_BZ, joined by a
                        ' hyphen, so the header reflects whatever those values hold when the
                        ' layout is built.
                        col.Header.Caption = GEWERK_NR & "-" & GEWERK_BZ
                        col.Width = 200
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.ToolTipText = "Einfachklick: Die Positionen werden angezeigt oder verborgen."
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        col.CellAppearance.BackColor = TLANZ_FARBE_H
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                    ' The only column in band 0 whose cells allow editing; all other top-level
                    ' columns are NoEdit or ActivateOnly.
                    Case "pro" 'prozente
                        col.Header.Caption = "%"
                        col.Header.ToolTipText = "Einfachklick: Die Positionen werden angezeigt oder verborgen."
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 40
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        col.CellAppearance.BackColor = TLANZ_FARBE_H
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                    Case "sum" 'Summe Gewerk
                        col.Header.Caption = "Σ Gewerk €"
                        col.Header.ToolTipText = "Einfachklick: Die Positionen werden angezeigt oder verborgen."
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        col.CellAppearance.BackColor = TLANZ_FARBE_H
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                    ' Delete button column, laid out like MAR: a fixed 20 wide, image in both the
                    ' header and the cell button, no tab stop. It stands in for the grid-level
                    ' delete that AllowDelete switches off.
                    Case "del"  'Bieter löschen
                        col.Header.Caption = ""
                        col.Header.Appearance.Image = My.Resources.Resources.trash_16
                        col.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Bieter löschen"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.CellButtonAppearance.Image = My.Resources.Resources.trash_16
                        col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        col.Width = 20
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        col.CellAppearance.BackColor = TLANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False
                    ' Hiding keeps unknown columns in the data but out of view, so new fields from
                    ' the data source do not show up unannounced.
                    Case Else
                        col.Hidden = True
                End Select
            Next
            ' Sets the left-to-right order: RNG 0, MAR 1, NAM 2, PRO 3, SUM 4, DEL 5. The keys are
            ' looked up in upper case, and all six are expected in band 0; any exception here goes
            ' to the Catch, which also skips translation.
            pos = 0
            Band.Columns("RNG").Header.VisiblePosition = pos : pos += 1
            Band.Columns("MAR").Header.VisiblePosition = pos : pos += 1
            Band.Columns("NAM").Header.VisiblePosition = pos : pos += 1
            Band.Columns("PRO").Header.VisiblePosition = pos : pos += 1
            Band.Columns("SUM").Header.VisiblePosition = pos : pos += 1
            Band.Columns("DEL").Header.VisiblePosition = pos : pos += 1

            ' Requires a second band. Without a child relation in the data source, this access
            ' fails and the handler ends in the Catch.
            BandPOs = iBSuG.DisplayLayout.Bands(1)
            BandPOs.ColHeadersVisible = True
            BandPOs.Layout.Appearance.ForeColor = EKANZ_FARBE_V2
            BandPOs.Layout.Appearance.BackColor = EKANZ_FARBE_H2

            ' These two settings repeat what was already set above for the same layout.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

            ' When zebra colouring is on, iBSuGrid_InitFarben receives the POANZ colour pairs from
            ' BAR_Global. Otherwise, cells and rows get solid borders and middle vertical
            ' alignment instead.
            If BAR_Global.ZEBRA_EIN Then
                iBSuGrid_InitFarben(iBSuG, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
            Else
                iBSuG.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                iBSuG.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                iBSuG.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

            ' Same scheme as band 0: everything starts NoEdit, matched lower-case keys are
            ' formatted, and the rest are hidden.
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In BandPOs.Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Dim cn As String = col.Key
                Select Case cn.ToLower
                    Case "doz" 'Ordnungszahl
                        col.Header.Caption = "OZ"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 70
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ' Fixed cell colours are set only when zebra colouring is off. With zebra
                        ' on, the cell colours of this column are left to whatever
                        ' iBSuGrid_InitFarben set up. Every visible position column repeats this
                        ' check.
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    Case "lvm" 'Leistungsverzeichnis Menge
                        col.Header.Caption = "LV Menge"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    Case "dim" 'Mengeneinheit
                        col.Header.Caption = "ME"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 40
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    Case "tex" 'Text Kurztext
                        col.Header.Caption = "Kurztext"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 220
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    ' Unit price column. It is one of only two editable position columns, together
                    ' with KOM, is shown in bold, and is the only position column with TabStop
                    ' True, so tabbing through a position row lands on it.
                    Case "ep_"  'Einheitspreis
                        col.Header.Caption = "EP €"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = True
                    ' GP_ is read-only here (ActivateOnly). This handler never computes its value,
                    ' so it shows whatever the data source supplies.
                    Case "gp_"  'Gesamtpreis €
                        col.Header.Caption = "GP €"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    Case "ssu"
                        col.Header.Caption = "Σ €"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    Case "poa"
                        col.Header.Caption = "PA"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    ' KOM allows editing but has TabStop False, so it can only be reached by
                    ' clicking, not by tabbing.
                    Case "kom"
                        col.Header.Caption = "Kommentar"
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        If BAR_Global.ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        col.TabStop = False
                    Case Else
                        col.Hidden = True
                End Select
            Next
            ' Position order: DOZ 0, LVM 1, DIM 2, TEX 3, EP_ 4, GP_ 5, SSU 6, POA 7, KOM 8. All
            ' nine keys must exist in band 1.
            pos = 0
            BandPOs.Columns("DOZ").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("LVM").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("DIM").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("TEX").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("EP_").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("GP_").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("SSU").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("POA").Header.VisiblePosition = pos : pos += 1
            BandPOs.Columns("KOM").Header.VisiblePosition = pos : pos += 1

        Catch ex As Exception
            ' Captures the current call stack and passes it, the exception and an empty info text
            ' to GL.Fehlermeldung. The exception does not propagate to the grid's event caller.
            Dim StackTrace = New System.Diagnostics.StackTrace()
            Dim ex1 As Exception = ex
            Dim Info As String = ""
            Dim F As New GL.Fehlermeldung(StackTrace, ex1, False, Info)
            ' Leaving here skips the translation call below, so a partly configured grid is never
            ' translated.
            Exit Sub
        End Try

        ' Runs only after both bands are fully configured, so it sees the final captions and
        ' tooltips set above.
        GL.iBSTranslate.iBSTranslateGrid(BIANZ)

    End Sub


End Class
