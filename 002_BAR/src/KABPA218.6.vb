' Sets up the EKANZ grid whenever its layout is initialised. The grid has a top-level band of rows
' with description, number, quantity, unit, purchase price, total and a print flag, and a child
' band of detail rows under each. The handler works in order: grid-wide behaviour and font size
' from the tsm_ menu checks, then column captions, widths, colours and activation for band 0,
' their display order, and a single sum summary over SKO. It then repeats the column setup for
' band 1 and tints child rows that have a NEP value. Only if all of that succeeds does it load a
' stored layout, translate the captions and show the grid.
Imports CYLARIA.FBS.Sonstiges.GL

Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Handles InitializeLayout for EKANZ. The outer Try covers everything except the last three
    ''' steps, and its Catch ends with Exit Sub. A failure anywhere in the setup therefore reports
    ''' the error and leaves the stored layout, translation and Show below unreached.
    ''' </summary>
    Private Sub EKANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EKANZ.InitializeLayout
        Try

            ' The sender is cast instead of using EKANZ directly. A sender of any other type
            ' throws here and lands in the outer Catch.
            Dim UGRID As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            UGRID = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            ' Band 0 is the top-level band. The first column loop, the display order and the
            ' summary all apply to it.
            Dim BANZ As Infragistics.Win.UltraWinGrid.UltraGridBand = UGRID.DisplayLayout.Bands(0)
            BANZ.ColHeadersVisible = True
            '----------------------------------------------------------------------------------------------------------------------------------
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            ' The row selector header uses the fixed-size column chooser button style and shows
            ' the filter_aus_16 image from the project resources.
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.WindowsVista
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 999
            e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Adjacent
            ' Column headers of band 0 stay fixed at the top while rows scroll.
            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
            ' The band takes the TLANZ colour pair. Most columns below override it with the OZANZ
            ' pair, and when ZEBRA_EIN is on, iBSuGrid_InitFarben further down applies its own
            ' colours to the grid.
            BANZ.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            BANZ.Layout.Appearance.BackColor = TLANZ_FARBE_H
            EKANZ.AllowDrop = False
            ' The active cell border and the selection overlay both use ActiveCellBorderThickness,
            ' so both outlines have the same width.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            EKANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            EKANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            EKANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            EKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            EKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Row height comes from ekanz_zh, which is held outside this method.
            EKANZ.DisplayLayout.Override.DefaultRowHeight = ekanz_zh
            ' Font size follows the first checked size entry, tested in the order 9, 10, 11, 12;
            ' with none checked the grid uses 8 point. For example, tsm_10 and tsm_12 both checked
            ' gives 10.
            If tsm_09.Checked = True Then
                EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            ' Makes DRU a checkbox column in group T1 at level 0. The empty Catch means a missing
            ' group or column is ignored and setup continues.
            Try
                BANZ.Columns("DRU").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                BANZ.Columns("DRU").Group = BANZ.Groups("T1")
                BANZ.Columns("DRU").Level = 0
            Catch ex As Exception
            End Try
            '----------------------------------------------------------------------------------------------------------------------------------------------------
            Dim CAKT As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Every column is first set to Disabled, and the known keys then relax that. Keys are
            ' compared in lower case, so VOK and vok reach the same branch. A column with no
            ' branch falls to Case Else and is hidden, so a new data column appears only once a
            ' branch is added here.
            For Each CAKT In BANZ.Columns
                CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Select Case CAKT.Key.ToLower
                    Case "vok"
                        CAKT.Header.Caption = "Vok"
                        CAKT.Header.ToolTipText = "Anzahl der Vorkommen im Projekt"
                        CAKT.Width = 20
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = False
                    Case "bez"
                        CAKT.Header.Caption = "Bezeichnung"
                        CAKT.Width = 150
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        ' BEZ is editable, so a click selects the cell instead of the row, and
                        ' tabbing stops on it.
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        CAKT.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CAKT.TabStop = True

                    Case "snr"
                        CAKT.Header.Caption = "Nummer"
                        CAKT.Width = 40
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.TabStop = False
                    ' SNR and KA_ get no CellActivation override, so they keep the Disabled state
                    ' set at the top of the loop.
                    Case "ka_"
                        CAKT.Header.Caption = "KA"
                        CAKT.Width = 40
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.TabStop = False
                    Case "men"
                        ' Only the caption depends on tsm_MH_LV: checked shows LV, unchecked shows
                        ' VA. The column key and its values stay the same.
                        If tsm_MH_LV.Checked = True Then
                            CAKT.Header.Caption = "Gesamtmenge LV"
                        Else
                            CAKT.Header.Caption = "Gesamtmenge VA"
                        End If
                        CAKT.Header.ToolTipText = "Gesamtmenge im Projekt"
                        CAKT.Width = 50
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = False
                    Case "me_"
                        CAKT.Header.Caption = "ME"
                        CAKT.Width = 25
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = False
                    Case "eko"
                        CAKT.Header.Caption = "EK €"
                        CAKT.Header.ToolTipText = "Einkaufspreis"
                        CAKT.Width = 50
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        ' EKO is the editable price column. It uses the TLANZ colours and bold
                        ' text, while the neighbouring columns use the OZANZ pair.
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        CAKT.CellAppearance.ForeColor = TLANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = TLANZ_FARBE_H
                        CAKT.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = True
                    Case "sko"
                        CAKT.Header.Caption = "Gesamtpreis €"
                        CAKT.Header.ToolTipText = "Gesamtpreis"
                        CAKT.Width = 50
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = False
                    Case "alt"
                        CAKT.Header.Caption = "EK € [Alt]"
                        CAKT.Header.ToolTipText = "Alter Einkaufspreis"
                        CAKT.Width = 50
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        ' ALT and ORG can be activated but not edited, yet keep TabStop on, so
                        ' tabbing still stops on them.
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = True
                    Case "org"
                        CAKT.Header.Caption = "Stamm €"
                        CAKT.Header.ToolTipText = "Preis aus dem Artikelstamm"
                        CAKT.Width = 50
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        CAKT.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKT.CellAppearance.ForeColor = OZANZ_FARBE_V
                        CAKT.CellAppearance.BackColor = OZANZ_FARBE_H
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.TabStop = True
                    ' DRU has an image header and no caption text. Its tooltip describes marking
                    ' or unmarking all rows for printing.
                    Case "dru"
                        CAKT.Header.Caption = ""
                        CAKT.Header.Appearance.Image = My.Resources.print_16
                        CAKT.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        CAKT.Header.Appearance.BackColor = HeaderFarbe
                        CAKT.Header.ToolTipText = "Markieren | Demarkieren aller Sätze zum Drucken."
                        CAKT.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        CAKT.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        CAKT.Width = 20
                        CAKT.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CAKT.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' The column colours are set only when zebra striping is off, so they do
                        ' not cover the alternating colours from iBSuGrid_InitFarben.
                        If ZEBRA_EIN = False Then
                            CAKT.CellAppearance.ForeColor = TLANZ_FARBE_V
                            CAKT.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        CAKT.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CAKT.Level = 0
                        CAKT.TabStop = True
                    Case Else
                        CAKT.Hidden = True
                End Select
            Next CAKT

            '----------------------------------------------------------------------------------------------------------------------------------------------------
            'alle abziehen, die hier als erstes aufgezählt werden sollen
            Dim AP As Integer = 0
            ' Fixes display positions 0 to 10 for the eleven shown columns, from VOK to DRU. AP is
            ' incremented after each one, so adding a column means inserting one more pair of
            ' lines. A key that does not exist throws into the outer Catch and skips everything
            ' after it, including Show.
            BANZ.Columns("VOK").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("BEZ").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("SNR").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("KA_").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("MEN").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("ME_").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("EKO").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("SKO").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("ALT").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("ORG").Header.VisiblePosition = AP
            AP += 1
            BANZ.Columns("DRU").Header.VisiblePosition = AP
            AP += 1


            ' Summaries appear in a fixed area at the top with no caption, using the WIF colour
            ' pair from BAR_Global.
            Try
                e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.TopFixed
                e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H
                Dim SM As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                ' The sum is added only when the band has no summaries yet, so a repeated
                ' InitializeLayout cannot stack a second sum over SKO. The format gives two
                ' decimals with thousands grouping in the current culture's separators, e.g.
                ' 1234567.5 shows as 1,234,567.50 and 0.5 as 0.50.
                If BANZ.Summaries.Count = 0 Then
                    SM = BANZ.Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("SKO"))
                    SM.DisplayFormat = "{0:###,###,##0.00}"
                    SM.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    SM.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    SM.Tag = "Summe"
                    SM.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                    SM.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                    SM.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                Else
                    SM = BANZ.Summaries(0)
                End If
            Catch ex As Exception
                ' Summary errors are reported but, unlike the outer Catch, do not stop the rest of
                ' the setup.
                Dim x As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
            '****************************************************************************************
            Dim UEKA As Infragistics.Win.UltraWinGrid.UltraGridBand = UGRID.DisplayLayout.Bands(1)
            ' Headers of the child band are shown only while tsm_UEEKT is checked.
            If tsm_UEEKT.Checked = True Then
                UEKA.ColHeadersVisible = True
            Else
                UEKA.ColHeadersVisible = False
            End If
            UEKA.Layout.Appearance.ForeColor = EKANZ_FARBE_V2
            UEKA.Layout.Appearance.BackColor = EKANZ_FARBE_H2
            ' Replaces the AutoFitStyle None set near the top, so in the end all columns are
            ' resized to fill the grid width.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' With ZEBRA_EIN on, iBSuGrid_InitFarben gets the POANZ colour pairs for the whole
            ' grid. Otherwise only solid cell and row borders and middle alignment are set, and
            ' the per-column colours in both loops take effect.
            If ZEBRA_EIN = True Then
                iBSuGrid_InitFarben(UGRID, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                UGRID.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                UGRID.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                UGRID.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

            Dim CAKU As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Same pattern for the child band: every column starts as Disabled, DOZ, LVM, ME_, KTX
            ' and FAK become ActivateOnly, and any other key is hidden.
            For Each CAKU In UEKA.Columns
                CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Select Case CAKU.Key.ToLower
                    Case "doz"
                        CAKU.Header.Caption = "OZ"
                        CAKU.Width = 40
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKU.Header.Appearance.BackColor = HeaderFarbe
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "lvm"
                        CAKU.Header.Caption = "LV Menge"
                        CAKU.Width = 40
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.BackColor = HeaderFarbe
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "me_"
                        CAKU.Header.Caption = "ME"
                        CAKU.Width = 25
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKU.Header.Appearance.BackColor = HeaderFarbe
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "ktx"
                        CAKU.Header.Caption = "Bezeichnung"
                        CAKU.Width = 200
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CAKU.Header.Appearance.BackColor = HeaderFarbe
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "fak"
                        CAKU.Header.Caption = "Faktor"
                        CAKU.Width = 30
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.BackColor = HeaderFarbe
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        CAKU.Header.ToolTipText = "Berechneter Faktor"
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    ' KOS and NEP are the only editable child columns. Clicking them selects the
                    ' cell, not the row.
                    Case "kos"
                        CAKU.Header.Caption = "Ansatz"
                        CAKU.Width = 30
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.BackColor = HeaderFarbe
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        CAKU.Header.ToolTipText = ""
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "nep"
                        ' NEP gets a coral header. Child rows holding a value in this column are
                        ' tinted in the loop below.
                        CAKU.Header.Caption = "***NEP"
                        CAKU.Width = 20
                        CAKU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CAKU.Header.Appearance.BackColor = Color.Coral
                        CAKU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CAKU.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        CAKU.Header.ToolTipText = ""
                        If ZEBRA_EIN = False Then
                            CAKU.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            CAKU.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        CAKU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case Else
                        CAKU.Hidden = True
                End Select
            Next CAKU
            ' Display positions 0 to 5 for DOZ through KOS. NEP gets no fixed position here.
            Dim AP1 As Integer = 0
            UEKA.Columns("DOZ").Header.VisiblePosition = AP1
            AP1 += 1
            UEKA.Columns("LVM").Header.VisiblePosition = AP1
            AP1 += 1
            UEKA.Columns("ME_").Header.VisiblePosition = AP1
            AP1 += 1
            UEKA.Columns("KTX").Header.VisiblePosition = AP1
            AP1 += 1
            UEKA.Columns("FAK").Header.VisiblePosition = AP1
            AP1 += 1
            UEKA.Columns("KOS").Header.VisiblePosition = AP1
            AP1 += 1
            Try
                ' Walks the rows present at this point: each top-level row with children, each of
                ' its child bands and each child row. A child row whose NEP text is non-blank
                ' after Trim gets a light pink cell background; for example " x " tints the row
                ' and "   " does not. The empty Catch stops a missing NEP column from halting the
                ' rest.
                For Each EKR As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
                    If EKR.HasChild = True Then
                        Dim ekcb As Infragistics.Win.UltraWinGrid.UltraGridChildBand
                        For Each ekcb In EKR.ChildBands
                            For Each rck As Infragistics.Win.UltraWinGrid.UltraGridRow In ekcb.Rows
                                If iBSStr(rck.Cells("NEP").Value).Trim <> "" Then
                                    rck.CellAppearance.BackColor = Color.LightPink
                                End If
                            Next rck
                        Next ekcb
                    End If
                Next EKR
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Reports the error and returns, so the stored layout, translation and Show below are
            ' not reached.
            Dim x As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' A stored layout is loaded only when the grid manages its layout. It runs after every
        ' setting above, so whatever it restores is applied last.
        If EKANZ.iBSLayoutVerwalten = True Then
            EKANZ.iBSLayoutLaden()
        End If
        ' The captions set above go through the grid translation before the grid is shown.
        iBSTranslate.iBSTranslateGrid(EKANZ)
        EKANZ.Show()
    End Sub

End Class
