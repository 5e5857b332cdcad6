' Sets up the DRANZ grid's two bands when the grid raises InitializeLayout. The top band shows
' cost-type rows with cost, BGK and Umlage columns. The child band shows Anzahl, Bezeichnung,
' Ansatz and Umlage rows. In each band, columns are styled by key, unlisted keys are hidden, the
' listed ones get a fixed order, and Sum summaries are added to the footer only when the band has
' none. Colors come from the TLANZ_, EKANZ_, POANZ_ and FARBE_WIF_ values and HeaderFarbe, with
' ZEBRA_EIN choosing between per-column colors and BAR_Subs.iBSuGrid_InitFarben. A saved layout is
' loaded and the grid translated only if all of this finishes without an exception.
Partial Friend Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private, Modullevel"

#End Region

#Region "Events"

  ' Damit nach dem initialisieren die Datei geladen wird.
  Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

    ' Everything up to the end of the band 1 block runs inside this Try. If a listed column key
    ' such as "KOS" is absent, or the grid has no second band, the exception stops the setup
    ' partway. Settings already made stay in place, but the stored layout and the translation
    ' below are then skipped.
    Try
      ' Globale Defines für die Grids
      Dim tmp_bgrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
      ' DirectCast throws if the sender is not an iBSuGrid, and the Catch below then ends the
      ' handler before any band is touched.
      tmp_bgrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

      ' The dotted members inside this With refer to the top band only. The e.Layout assignments
      ' act on the whole layout passed in with the event, so they also reach the child band
      ' configured further down.
      With tmp_bgrid.DisplayLayout.Bands(0)
        .ColHeadersVisible = True
        .Layout.Appearance.ForeColor = TLANZ_FARBE_V
        .Layout.Appearance.BackColor = TLANZ_FARBE_H
        ' With empty rows shown and ScrollToFill, the grid area below the last data row is filled
        ' with blank rows rather than left empty.
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = False
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        ' Filtering, adding and deleting rows are all switched off at layout level, which together
        ' with the cell activations below makes the grid display-only.
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        ' A click on any cell selects its whole row. Together with the Single row and cell
        ' selection types set below, only one row is selected at a time and columns cannot be
        ' selected.
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        ' With CheckOnExpand, a top-band row's expansion indicator does not need its child rows
        ' checked first; whether band 1 rows exist is checked when the row is expanded.
        e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
        e.Layout.GroupByBox.Hidden = True
        ' These assignments replace the Silver border colors set a few lines earlier, so rows and
        ' cells end up with the TLANZ_FARBE_H border color.
        e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
        e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
        e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
        e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        e.Layout.Override.MaxSelectedRows = 0
        e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Adjacent
        ' Column headers of the top band appear once per island of grouped rows.
        e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland
        ' These settings go through DRANZ directly instead of the cast sender, setting hot-track
        ' colors, row height and drop behavior grid-wide.
        DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
        DRANZ.AllowDrop = False
        DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh ' Defaultzeilenhöhe bei reader definiert 

        ' Fontgröße
        If tsm_09.Checked = True Then
          ' The menu items are tested from 9 to 12 and the first checked one wins. For example,
          ' with tsm_10 and tsm_12 both checked the cell font is 10 points.
          DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        ElseIf tsm_10.Checked = True Then
          DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf tsm_11.Checked = True Then
          DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf tsm_12.Checked = True Then
          DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        Else
          ' If none of the four size items is checked, cells fall back to 8 points.
          DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

        Dim spalten_pos As Integer = 0
        ' Each column is first set to Disabled. Only the keys listed in the Select below are
        ' raised to ActivateOnly, so any other column stays disabled as well as hidden.
        For Each tmp_col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
          tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
          ' The key is lower-cased before matching, so "KNR", "Knr" and "knr" all land in the same
          ' branch.
          Select Case tmp_col.Key.ToLower
            Case "knr"
              tmp_col.Header.Caption = "Kostenart"
              tmp_col.Width = 30
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              ' ActivateOnly lets the cell take focus without letting the user edit its value, and
              ' CellClickAction turns a click into a row selection.
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              ' With zebra mode off, every shown column gets the fixed EKANZ_FARBE_V1 and
              ' EKANZ_FARBE_H1 colors. With it on, this is skipped and coloring is left to
              ' BAR_Subs.iBSuGrid_InitFarben, which is called in the band 1 block.
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            Case "bez"
              ' The header joins the project value with the current date and time, converted to
              ' text by the & operator. The time shown is fixed when the layout is initialized and
              ' does not change until the next InitializeLayout.
              tmp_col.Header.Caption = A_PROJEKT.Value & " [" & Date.Now() & "]"
              tmp_col.Width = 100
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            Case "kos"
              tmp_col.Header.Caption = "Kosten €"
              tmp_col.Header.ToolTipText = "Nettokosten x Zuschlagsfaktor"
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.Width = 60
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
              ' N2 shows two decimals with group separators. The input mask only matters for
              ' editing, which ActivateOnly already prevents.
              tmp_col.Format = "N2"
              tmp_col.MaskInput = "-nnn,nnn,nnn.nn"
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
              ' Rowwerte
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              ' Level 0 keeps the column on the first line of a row, which matters if the band
              ' ever shows more than one level.
              tmp_col.Level = 0
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            ' BGP, BGB, UMP and UMB repeat the KOS setup exactly; only the caption differs, so a
            ' change to the numeric style has to be made in all five branches.
            Case "bgp"
              tmp_col.Header.Caption = "BGK %"
              tmp_col.Header.ToolTipText = ""
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.Width = 60
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
              tmp_col.Format = "N2"
              tmp_col.MaskInput = "-nnn,nnn,nnn.nn"
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
              ' Rowwerte
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.Level = 0
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Case "bgb"
              tmp_col.Header.Caption = "BGK €"
              tmp_col.Header.ToolTipText = ""
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.Width = 60
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
              tmp_col.Format = "N2"
              tmp_col.MaskInput = "-nnn,nnn,nnn.nn"
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
              ' Rowwerte
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.Level = 0
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Case "ump"
              tmp_col.Header.Caption = "Umlage %"
              tmp_col.Header.ToolTipText = ""
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.Width = 60
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
              tmp_col.Format = "N2"
              tmp_col.MaskInput = "-nnn,nnn,nnn.nn"
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
              ' Rowwerte
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.Level = 0
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Case "umb"
              tmp_col.Header.Caption = "Umlage €"
              tmp_col.Header.ToolTipText = ""
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.Width = 60
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
              tmp_col.Format = "N2"
              tmp_col.MaskInput = "-nnn,nnn,nnn.nn"
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
              ' Rowwerte
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.Level = 0
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Case Else
              ' Any column not listed above, for example a key or ID field in the data source, is
              ' hidden, so new data-source columns stay invisible until a branch is added.
              tmp_col.Hidden = True
          End Select
        Next

        spalten_pos = 0
        ' Shown order after this block: KNR 0, BEZ 1, KOS 2, BGP 3, BGB 4, UMP 5, UMB 6.
        ' Columns("...") throws if a key is missing, which ends the handler through the Catch.
        .Columns("KNR").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("BEZ").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("KOS").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("BGP").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("BGB").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("UMP").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("UMB").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1

        ' The summary rows appear at the bottom without a caption and with no gap after the
        ' footer. The same values are assigned again in the band 1 block.
        e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
        e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.SummaryFooterSpacingAfter = 0
        e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
        e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

        ' Summen
        Dim al_summaries_PEINZ As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
        Dim al_summaries_BGB As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
        Dim al_summaries_UMP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
        Dim al_summaries_UMB As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

        ' Summaries are created only on the first initialization of the band. A later
        ' InitializeLayout finds Count greater than 0 and does not add another set of sum rows.
        If .Summaries.Count = 0 Then
          al_summaries_PEINZ = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("KOS"))
          ' The pattern gives at least one integer digit, two decimals and group separators from
          ' the current culture. For example, 1234567.5 shows as 1,234,567.50 in English and
          ' 1.234.567,50 in German settings.
          al_summaries_PEINZ.DisplayFormat = "{0:###,###,##0.00}"
          al_summaries_PEINZ.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          al_summaries_PEINZ.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
          ' The text is stored only in Tag. The footer caption is hidden above, so it is not drawn
          ' by these settings.
          al_summaries_PEINZ.Tag = "Gesamtnettokosten €"
          al_summaries_PEINZ.Appearance.BackColor = FARBE_WIF_H
          al_summaries_PEINZ.Appearance.BorderColor = FARBE_WIF_V

          al_summaries_BGB = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("BGB"))
          al_summaries_BGB.DisplayFormat = "{0:###,###,##0.00}"
          al_summaries_BGB.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          al_summaries_BGB.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
          al_summaries_BGB.Tag = "Summe BGK €"
          al_summaries_BGB.Appearance.BackColor = FARBE_WIF_H
          al_summaries_BGB.Appearance.BorderColor = FARBE_WIF_V

          ' The UMP column holds percentages, yet it is totaled with the same Sum type and format
          ' as the euro columns.
          al_summaries_UMP = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("UMP"))
          al_summaries_UMP.DisplayFormat = "{0:###,###,##0.00}"
          al_summaries_UMP.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          al_summaries_UMP.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
          al_summaries_UMP.Tag = "Umlage in %"
          al_summaries_UMP.Appearance.BackColor = FARBE_WIF_H
          al_summaries_UMP.Appearance.BorderColor = FARBE_WIF_V

          al_summaries_UMB = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("UMB"))
          al_summaries_UMB.DisplayFormat = "{0:###,###,##0.00}"
          al_summaries_UMB.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          al_summaries_UMB.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
          al_summaries_UMB.Tag = "Umlage in €"
          al_summaries_UMB.Appearance.BackColor = FARBE_WIF_H
          al_summaries_UMB.Appearance.BorderColor = FARBE_WIF_V
        Else
          ' When summaries already exist, all four variables point at the first summary and no
          ' settings are changed, so existing footers keep their earlier look.
          al_summaries_PEINZ = .Summaries(0)
          al_summaries_BGB = .Summaries(0)
          al_summaries_UMP = .Summaries(0)
          al_summaries_UMB = .Summaries(0)
        End If
      End With

      ' Band 1 is the child band under each top-band row. Its column keys ANZ, BEZ, FAK and ERG
      ' are set up in the same pattern as the top band's columns.
      With tmp_bgrid.DisplayLayout.Bands(1)
        .ColHeadersVisible = True
        .Layout.Appearance.ForeColor = EKANZ_FARBE_V2
        .Layout.Appearance.BackColor = EKANZ_FARBE_H2
        ' This repeats the layout-wide auto-fit already set in the band 0 block, so every column
        ' is still resized to fill the width.
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ' The color helper receives the whole grid, not just this band, so in zebra mode its
        ' colors can apply to both bands.
        If ZEBRA_EIN = True Then
          BAR_Subs.iBSuGrid_InitFarben(tmp_bgrid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
          ' Without zebra mode, the grid gets solid cell and row borders with vertically centered
          ' text, and band 1 keeps its EKANZ_FARBE_V2 and EKANZ_FARBE_H2 layout colors.
          tmp_bgrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
          tmp_bgrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
          tmp_bgrid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim spalten_pos As Integer = 0
        For Each tmp_col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
          ' As in the top band, everything starts Disabled, and only the four listed keys become
          ' ActivateOnly.
          tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
          Select Case tmp_col.Key.ToLower
            Case "anz"
              tmp_col.Header.Caption = "Anzahl"
              tmp_col.Width = 60
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            ' This BEZ belongs to band 1 and is unrelated to the top band's BEZ. Its caption is a
            ' fixed word, and it is 200 wide instead of 100.
            Case "bez"
              tmp_col.Header.Caption = "Bezeichnung"
              tmp_col.Width = 200
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            ' FAK is aligned left like text, with no Format or mask, so its values appear as the
            ' data source delivers them.
            Case "fak"
              tmp_col.Header.Caption = "Ansatz"
              tmp_col.Width = 60
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            ' ERG is styled like the top band's euro columns, but at width 80. It shares the
            ' caption "Umlage €" with the top band's UMB column.
            Case "erg"
              tmp_col.Header.Caption = "Umlage €"
              tmp_col.Header.ToolTipText = ""
              tmp_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
              tmp_col.Header.Appearance.BackColor = HeaderFarbe
              tmp_col.Width = 80
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
              tmp_col.Format = "N2"
              tmp_col.MaskInput = "-nnn,nnn,nnn.nn"
              tmp_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
              tmp_col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
              tmp_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
              ' Rowwerte
              If ZEBRA_EIN = False Then
                tmp_col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                tmp_col.CellAppearance.BackColor = EKANZ_FARBE_H1
              End If
              tmp_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
              tmp_col.Level = 0
              tmp_col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Case Else
              tmp_col.Hidden = True
          End Select
        Next

        spalten_pos = 0
        ' Child band order: ANZ 0, BEZ 1, FAK 2, ERG 3. A missing key throws and ends the handler
        ' through the Catch.
        .Columns("ANZ").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("BEZ").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("FAK").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1
        .Columns("ERG").Header.VisiblePosition = spalten_pos
        spalten_pos = spalten_pos + 1

        e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
        e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.SummaryFooterSpacingAfter = 0
        e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
        e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

        ' Summen
        Dim al_summaries_ERG As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

        ' One sum over ERG is added to the first initialization of band 1. Because display is at
        ' the bottom, each expanded group of child rows gets its own total.
        If .Summaries.Count = 0 Then
          al_summaries_ERG = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(1).Columns("ERG"))
          al_summaries_ERG.DisplayFormat = "{0:###,###,##0.00}"
          al_summaries_ERG.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          al_summaries_ERG.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
          al_summaries_ERG.Tag = "Summe Umlagen €"
          al_summaries_ERG.Appearance.BackColor = FARBE_WIF_H
          al_summaries_ERG.Appearance.BorderColor = FARBE_WIF_V
        Else
          ' On a later initialization, the existing first summary of band 1 is reused and left
          ' unchanged.
          al_summaries_ERG = .Summaries(0)
        End If
      End With

    Catch ex As Exception
      ' The exception is swallowed without a message, and the method returns before the
      ' saved-layout and translation steps.
      Exit Sub
    End Try

    ' The saved layout is loaded only after all the defaults above are in place, so whatever it
    ' applies comes on top of them. Translation then runs on the captions set here, such as
    ' "Kostenart" or "Bezeichnung".
    If DRANZ.iBSLayoutVerwalten = True Then DRANZ.iBSLayoutLaden()

    ' Übersetzung
    GL.iBSTranslate.iBSTranslateGrid(DRANZ)
  End Sub

#End Region

End Class
