' Configures the display of grid ugAnzeige each time its layout is initialized, turning the
' columns of the first band into a fixed, filterable and sortable view that cannot be edited. The
' handler first sets layout-wide behaviour. It then applies colours and a filter row through
' shared helpers, and builds value lists from the ucboART and ucboRNG combos and from the form's
' uos controls so that coded columns show texts. Every column not named in the Select Case is
' hidden, and the named ones get captions, widths, formats and a fixed left-to-right order. A
' saved user layout, when layout management is on, and translation run last, so they act on top of
' these defaults.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' InitializeLayout fires when the grid builds its layout, typically when a data source is
    ''' bound, so every rebinding reapplies all the settings below from scratch.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        ' Relies on implicit conversion from Object; because the handler is wired only to
        ' ugAnzeige, sender is that grid, and a sender of another type would raise an
        ' InvalidCastException here.
        Dim ugGrid As iBSuGrid = sender
        ' Captions, widths, visibility and order below are set on the root band only, while the
        ' e.Layout.Override settings apply layout-wide.
        Dim Band As UltraGridBand = e.Layout.Bands(0)

        ' Fills the space below the last data row with empty placeholder rows, and
        ' ScrollToLastItem stops scrolling once the last row is in view, so no blank area opens up
        ' past the data.
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        ' With AutoFitStyle.None the columns keep the pixel widths assigned below instead of being
        ' squeezed to the grid width, so the grid scrolls horizontally once the visible columns
        ' are wider than the control.
        e.Layout.AutoFitStyle = AutoFitStyle.None
        ' Filter conditions apply across all rows of the band rather than per group of sibling
        ' rows.
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        ' A header click sorts by that column alone and replaces the initial SL_UST sort that is
        ' added further down.
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        ' Adding, deleting and updating are all switched off, so the grid is display-only;
        ' together with CellClickAction.RowSelect a click selects the whole row instead of
        ' entering a cell.
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False

        e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        ' Puts the column-chooser button into the row-selector header, and the resource image
        ' assigned next is shown on that button; columns hidden in the Case Else branch are kept
        ' out of that chooser.
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        ' At most one cell and one row can be selected at a time, and columns cannot be selected
        ' at all.
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        ' Replaces the Default header style assigned a few lines earlier; only this last
        ' assignment is in effect.
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        ' Initial sort is SL_UST ascending, because the second argument is the descending flag and
        ' is False.
        e.Layout.Bands(0).SortedColumns.Add("SL_UST", False)

        ' Füllt ugAnzeige Farben
        Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugGrid)
        ' Both helpers run before the per-column settings below, so wherever they set the same
        ' column properties, the values assigned in the Select Case are the ones that remain.
        UltraGridModule.iBSuGrid_InitializeFilterRow(ugGrid)

        ' Builds the ART value list from the ucboART combo's current rows: each item takes the ART
        ' cell's Value as data value and its Text as display text, both passed through iBSStr. If
        ' the combo has no rows at the moment the layout initializes, the list is empty and no ART
        ' code gets a display text.
        Dim vlArt As New ValueList
        For Each ugrGridRow As UltraGridRow In ucboART.Rows
            vlArt.ValueListItems.Add(iBSStr(ugrGridRow.Cells("ART").Value), iBSStr(ugrGridRow.Cells("ART").Text))
        Next

        ' Same construction for RNG from ucboRNG; the list is a snapshot of the combo's rows at
        ' this moment, so later changes to the combo only reach the grid when the layout is
        ' initialized again.
        Dim vlRng As New ValueList
        For Each ugrGridRow As UltraGridRow In ucboRNG.Rows
            vlRng.ValueListItems.Add(iBSStr(ugrGridRow.Cells("RNG").Value), iBSStr(ugrGridRow.Cells("RNG").Text))
        Next

        Dim vlJaNein As New ValueList
        vlJaNein.ValueListItems.Add(1, "ja")
        vlJaNein.ValueListItems.Add(0, "nein")
        vlJaNein.ValueListItems.Add(Nothing, "nein")

        ' Single-entry list for FUER_KASSENBUCH: only the value "J" is given the display text
        ' "ja".
        Dim vlJa As New ValueList
        vlJa.ValueListItems.Add("J", "ja")

        ' strColumnHidden holds the key of the column being configured; iCount later supplies the
        ' consecutive visible positions.
        Dim strColumnHidden As String
        Dim iCount As Integer
        ' Keys are compared in lower case, so the match does not depend on how the data source
        ' capitalises its column names.
        For Each ugsColumn As UltraGridColumn In Band.Columns
            strColumnHidden = ugsColumn.Key
            Select Case strColumnHidden.ToLower
                Case "sl_ust"
                    ugsColumn.Header.Caption = "Steuerschlüssel"
                    ' Widths are in pixels: 250 for the description, 80 for account columns and 60
                    ' for document type, rate and flag columns.
                    ugsColumn.Width = 50
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.ToolTipText = "Steuerschlüssel"
                Case "bez"
                    ugsColumn.Header.Caption = "Bezeichnung"
                    ugsColumn.Width = 250
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Left
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Left
                    ugsColumn.Header.ToolTipText = "Bezeichnung"
                Case "kto_steuer"
                    ugsColumn.Header.Caption = "Steuerkonto"
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center

                Case "bela_steuer"
                    ugsColumn.Header.Caption = "Bela Steuerkonto"
                    ugsColumn.Width = 60
                    ' Format "000" pads whole numbers to at least three digits, e.g. a stored 7
                    ' shows as 007 and 42 as 042, while a longer value such as 1234 is shown in
                    ' full.
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart Steuerkonto"
                ' The generic NUM1 to NUM6 columns get their meaning in this grid only through the
                ' captions and tooltips assigned here, so the caption is what tells the user what
                ' each one holds.
                Case "num1"
                    ugsColumn.Header.Caption = "Gegen-Bela Steuerkonto"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Gegenbelegart Steuerkonto"
                Case "kto_anz"
                    ugsColumn.Header.Caption = "Sk. Anzahlung"
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.ToolTipText = "Steuerkonto für Anzahlung"
                Case "bela_anz"
                    ugsColumn.Header.Caption = "Bela Anzahlung"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart Anzahlung"
                Case "kto_anf"
                    ugsColumn.Header.Caption = "Sk. Anforderung"
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.ToolTipText = "Steuerkonto für Anforderung"
                Case "bela_anf"
                    ugsColumn.Header.Caption = "Bela Anforderung"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart Anforderung"
                ' Account and document type columns come in pairs, a KTO_ or account column
                ' followed by its BELA_ or document type column, and the order set further down
                ' keeps each pair side by side.
                Case "kto_werw_eust"
                    ugsColumn.Header.Caption = "Sk. VSt. WErwSt/MwSt"
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.ToolTipText = "Steuerkonto für Vorsteuer aus WErwSt/MwSt"
                Case "bela_werw_eust"
                    ugsColumn.Header.Caption = "Bela VSt. WErwSt/MwSt"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart für Vorsteuer aus WErwSt/MwSt"
                Case "num4"
                    ugsColumn.Header.Caption = "Sk. VSt. WErwSt/MwSt Anf."
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.ToolTipText = "Steuerkonto für Vorsteuer aus WErwSt/MwSt für Anforderung"
                Case "num5"
                    ugsColumn.Header.Caption = "Bela VSt. WErwSt/MwSt Anf."
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart für Vorsteuer aus WErwSt/MwSt für Anfoderung"
                Case "kto_skonto"
                    ugsColumn.Header.Caption = "Skontokonto"
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                Case "bela_skonto"
                    ugsColumn.Header.Caption = "Bela Skontokonto"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart für Skontokonto"
                Case "kto_ab"
                    ugsColumn.Header.Caption = "Sk. Bauabzugsteuer"
                    ugsColumn.Width = 80
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Center
                    ugsColumn.Header.ToolTipText = "Steuerkonto für Bauabzugsteuer"
                Case "bela_ab"
                    ugsColumn.Header.Caption = "Bela Bauabzugsteuer"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "000"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Belegart für Steuerkonto für Bauabzugsteuer"
                Case "proz_ab"
                    ugsColumn.Header.Caption = "%-Satz Bauabzugsteuer"
                    ugsColumn.Width = 60
                    ' Format "N2" shows two decimal places with the current culture's separators,
                    ' e.g. 15 as 15.00 and 1234.5 as 1,234.50 under an English culture.
                    ugsColumn.Format = "N2"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Prozentsatz für Bauabzugsteuer"
                Case "satz"
                    ugsColumn.Header.Caption = "Steuersatz"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "N2"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Steuersatz"
                ' ART and RNG use the value lists built above, so a stored code is displayed with
                ' the Text of the combo row whose ART or RNG value equals it.
                Case "art"
                    ugsColumn.Header.Caption = "Steuerart"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = vlArt
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "rng"
                    ugsColumn.Header.Caption = "Steuerrechnung"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = vlRng
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                ' NUM2, KZ_SPERRE, NUM6 and NUM3 take the ValueList of the matching uos control on
                ' the form, so the grid shows the same texts for a value as that control does.
                Case "num2"
                    ugsColumn.Header.Caption = "Steuerschlüssel Deb./Kred"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = uosNUM2.ValueList
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_sperre"
                    ugsColumn.Header.Caption = "für Buchung gesperrt"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = uosKZ_SPERRE.ValueList
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.ToolTipText = "Steuerschlüssel für Buchung gesperrt"
                Case "num6"
                    ugsColumn.Header.Caption = "Anforderung"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = uosNUM6.ValueList
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "num3"
                    ugsColumn.Header.Caption = "Sperre für Vorsteuerkorrektur Bauträger"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = uosNUM3.ValueList
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_vor_bg"
                    ugsColumn.Header.Caption = "Voranmeldung Bemessungsgrundlage"
                    ugsColumn.Width = 60
                    ' Format "00" pads to at least two digits, e.g. 5 shows as 05 and 12 stays 12.
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_vor_bg_par17"
                    ugsColumn.Header.Caption = "BG-Mind. §17"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_vor_mwst"
                    ugsColumn.Header.Caption = "Voranmeldung MwSt"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_vor_vst"
                    ugsColumn.Header.Caption = "Voranmeldung VSt"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_vor_vst_par17"
                    ugsColumn.Header.Caption = "VA-Mind. VSt §17"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                ' KZ_VOR_ST and KZ_ERKL_ST reuse the uosNUM3 value list, so these two columns and
                ' NUM3 show identical texts for identical values.
                Case "kz_vor_st"
                    ugsColumn.Header.Caption = "in Voranmeldung nicht verarbeiten"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = uosNUM3.ValueList
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_erkl_bg"
                    ugsColumn.Header.Caption = "Erklärung Bemessungsgrundlage"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_erkl_mwst"
                    ugsColumn.Header.Caption = "Erklärung MwSt"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_erkl_vst"
                    ugsColumn.Header.Caption = "Erklärung VSt"
                    ugsColumn.Width = 60
                    ugsColumn.Format = "00"
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "kz_erkl_st"
                    ugsColumn.Header.Caption = "in Erklärung nicht verarbeiten"
                    ugsColumn.Width = 60
                    ugsColumn.ValueList = uosNUM3.ValueList
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case "fuer_kassenbuch"
                    ugsColumn.Header.Caption = "für Kassenbuch"
                    ugsColumn.Width = 60
                    ' Only the value "J" has a display text in vlJa.
                    ugsColumn.ValueList = vlJa
                    ugsColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugsColumn.Header.Appearance.TextHAlign = HAlign.Right
                ' Any column not named above is hidden and also kept out of the column chooser, so
                ' the user cannot show it again; a new column in the data source therefore stays
                ' invisible until it gets its own Case.
                Case Else
                    ugsColumn.Hidden = True
                    ugsColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
            End Select
        Next

        ' Fixes the left-to-right order: each named column gets the next position, from SL_UST at
        ' 0 through FUER_KASSENBUCH at 35, 36 columns in all, while hidden columns keep their own
        ' positions. Each lookup by key expects that column to exist in the band, so every key
        ' here must match a column of the bound data.
        iCount = 0
        Band.Columns("SL_UST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BEZ").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KTO_STEUER").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BELA_STEUER").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("NUM1").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KTO_ANZ").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BELA_ANZ").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KTO_ANF").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BELA_ANF").Header.VisiblePosition = iCount
        iCount += 1
        ' The VSt. WErwSt/MwSt pair is followed directly by NUM4 and NUM5, its counterparts for
        ' Anforderung, so the four related columns stand together.
        Band.Columns("KTO_WERW_EUST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BELA_WERW_EUST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("NUM4").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("NUM5").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KTO_SKONTO").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BELA_SKONTO").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KTO_AB").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("BELA_AB").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("PROZ_AB").Header.VisiblePosition = iCount
        iCount += 1
        ' Rate, type and flag columns follow the account blocks, starting with SATZ and the two
        ' value-list columns ART and RNG.
        Band.Columns("SATZ").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("ART").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("RNG").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("NUM2").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_SPERRE").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("NUM6").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("NUM3").Header.VisiblePosition = iCount
        iCount += 1
        ' The KZ_VOR_ block comes first, then the matching KZ_ERKL_ block in the same sequence
        ' (BG, MWST, VST, ST), so the two groups line up column by column.
        Band.Columns("KZ_VOR_BG").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_VOR_BG_PAR17").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_VOR_MWST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_VOR_VST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_VOR_VST_PAR17").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_VOR_ST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_ERKL_BG").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_ERKL_MWST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_ERKL_VST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("KZ_ERKL_ST").Header.VisiblePosition = iCount
        iCount += 1
        Band.Columns("FUER_KASSENBUCH").Header.VisiblePosition = iCount
        iCount += 1

        ' Layout laden
        If ugAnzeige.iBSLayoutVerwalten Then
            ' The saved layout is loaded only after all defaults are set, so whatever it stores
            ' takes precedence over the captions, widths and order assigned above; loading it
            ' earlier would let this code overwrite it.
            ugAnzeige.iBSLayoutLaden()
        End If

        'Übersetzung
        iBSTranslateGrid(ugGrid)


    End Sub

End Class
