' Sets up the two-band TLEKT grid each time its layout is initialised. It applies grid-wide
' behaviour first, then styles band 0 (Teilleistungen) and band 1 (Ekalkulation) column by column,
' then gives each band a fixed left-to-right order. Colours and the zebra switch come from
' BAR_Global. Header visibility of each band follows the check state of tsm_UETL and tsm_UEEKT at
' the moment the handler runs. Every column starts disabled: a known key gets its caption, width
' and colours, and any other key is hidden. Only after every step succeeds is the grid translated,
' shown and docked in place of OZANZ. An exception is reported through GL.Fehlermeldung and the
' grid is not shown.
Imports Microsoft.VisualBasic
Imports System
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports VS = Visual_Styles_Public

Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports BAR.BAR_Subs
Imports BAR.Sub_Dritte
Imports BAR.BAR_Global


Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Form- and Func Sub´s"
    ''' <summary>
    ''' Runs on the grid's InitializeLayout event, so the whole setup is applied again whenever the
    ''' grid builds its layout. It expects the sender to be an iBSuGrid with at least two bands,
    ''' whose columns carry the keys named in the Select Case blocks and the VisiblePosition lists
    ''' below.
    ''' </summary>
    Private Sub TLEKT_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
    Handles TLEKT.InitializeLayout
        ' All setup sits in one Try block. A failure at any step keeps the settings already made,
        ' skips the rest and also skips the translate, show and dock steps after End Try.
        Try
            Dim ug_Grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' DirectCast throws if the sender is not an iBSuGrid; the Catch below turns that into
            ' an error report instead of letting the exception leave the event handler.
            ug_Grid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            ' Band 0 is the top level of the hierarchy; its colours, headers and columns are all
            ' set before band 1 is touched.
            Dim Teilleistungen As Infragistics.Win.UltraWinGrid.UltraGridBand = ug_Grid.DisplayLayout.Bands(0)
            ' Band-0 column headers appear only while tsm_UETL is checked. The check state is read
            ' only here, so a later toggle changes the headers only once this handler runs again.
            If tsm_UETL.Checked = True Then Teilleistungen.ColHeadersVisible = True Else Teilleistungen.ColHeadersVisible = False
            ' The band's own appearance uses the TLANZ colour pair, the same pair that each
            ' visible band-0 column applies to its cells below.
            Teilleistungen.Layout.Appearance.ForeColor = BAR_Global.TLANZ_FARBE_V
            Teilleistungen.Layout.Appearance.BackColor = BAR_Global.TLANZ_FARBE_H
            ' Grid-wide defaults: empty rows fill the space below the data, and scrolling stops
            ' once the last row is in view instead of scrolling it off the top.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            ' ResizeAllColumns stretches or shrinks the visible columns to fill the grid width, so
            ' the Width values below act as proportions rather than fixed pixel sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            ' Rows can't be added, deleted or filtered. Together with the read-only column
            ' settings below, only the MAR column accepts input anywhere in the grid.
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False

            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            ' By default a click selects the whole row; the visible columns below override this
            ' per column with EditAndSelectText.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            ' At most one cell and one row can be selected at a time, and whole columns can't be
            ' selected.
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            ' With CheckOnExpand, each row shows an expansion indicator until it is expanded.
            ' Afterwards the indicator stays only if child rows were found, so a band-0 row
            ' without band-1 children loses it once opened.
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            ' Row and cell borders take TLANZ_FARBE_H, the same colour used as the cell background
            ' of every visible band-0 column.
            e.Layout.Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 99
            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

            ' Band-0 headers stay fixed at the top of the grid instead of being placed with the
            ' rows.
            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
            ' Hot-track colours and drop support are set on TLEKT directly rather than through
            ' e.Layout or ug_Grid; they affect TLEKT whichever grid raised the event.
            TLEKT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            TLEKT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            TLEKT.AllowDrop = True
            Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            Dim UltraCol As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim i As Integer
            ' Walks every column of band 0. Each column is first disabled, so any key that falls
            ' through to Case Else ends up both hidden and non-interactive.
            ColEnum = Teilleistungen.Columns.GetEnumerator
            Do While ColEnum.MoveNext
                UltraCol = ColEnum.Current
                UltraCol.CellActivation = Activation.Disabled
                ' Keys are lower-cased before matching, so a column keyed MAR, Mar or mar lands in
                ' the same branch.
                Select Case UltraCol.Key.ToLower
                    ' MAR is the only band-0 column set to AllowEdit, so it is the one place where
                    ' a user can change a value. Its header shows an icon instead of text.
                    ' FullEditorDisplay draws the cell's editor even while the cell is not active.
                    Case "mar"
                        UltraCol.Header.Caption = ""
                        UltraCol.Header.Appearance.Image = My.Resources.opts_16
                        UltraCol.Header.Appearance.ImageHAlign = HAlign.Center
                        UltraCol.Header.ToolTipText = "Zum Markieren: Leertaste oder Mausklick."
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Center
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        UltraCol.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FullEditorDisplay
                        UltraCol.Width = 20
                        UltraCol.CellActivation = Activation.AllowEdit
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        ' Band-0 cells get the TLANZ colours whether or not zebra mode is on; band
                        ' 1 below gets fixed cell colours only when it is off.
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' Level 0 places the column on the first line of a row when the band shows
                        ' more than one level.
                        UltraCol.Level = 0
                        ' TabStop keeps MAR in the tab order, so keyboard users can reach the one
                        ' editable column.
                        UltraCol.TabStop = True
                    Case "tnr"
                        UltraCol.Header.Caption = "Nr"
                        UltraCol.Width = 30
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ' ActivateOnly lets a cell take focus and have its text selected and
                        ' copied, but not changed. EditAndSelectText makes a click enter the cell
                        ' and select its text, overriding the grid-wide RowSelect for this column.
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Nummer der Teilleistung"
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' SortIndicator Disabled turns off sorting by header click for this
                        ' column; the same setting is applied to every visible band-0 column.
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "snr"
                        UltraCol.Header.Caption = "Stamm"
                        UltraCol.Width = 60
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "bez"
                        UltraCol.Header.Caption = "Bezeichnung"
                        ' Under ResizeAllColumns the widths are shares. The visible band-0 columns
                        ' add up to 20+30+60+200+40+100+100+80+80 = 710 units, so BEZ gets
                        ' 200/710, a little over a quarter of the grid width.
                        UltraCol.Width = 200
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "me_"
                        UltraCol.Header.Caption = "ME"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "raf"
                        UltraCol.Header.Caption = "Faktor"
                        UltraCol.Width = 100
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Rechenansatz Faktor"
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "ral"
                        UltraCol.Header.Caption = "Leistung"
                        UltraCol.Width = 100
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Rechenansatz Leistung"
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "std"
                        UltraCol.Header.Caption = "h"
                        UltraCol.Header.ToolTipText = "Stunden aller TL"
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.Width = 80
                        UltraCol.SortIndicator = SortIndicator.Disabled
                        ' N4 shows four decimals with group separators of the current culture, for
                        ' example 1234.5 as 1,234.5000 under en-US. The mask allows an optional
                        ' minus sign, up to nine integer digits and four decimals.
                        UltraCol.Format = "N4"
                        UltraCol.MaskInput = "-nnn,nnn,nnn.nnnn"
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.Level = 0
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    Case "tep"
                        UltraCol.Header.Caption = "Preis €"
                        UltraCol.Header.ToolTipText = "Preise der TL"
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.Width = 80
                        UltraCol.SortIndicator = SortIndicator.Disabled
                        ' Prices use two decimals: 1234.5 appears as 1,234.50 under en-US or
                        ' 1.234,50 under de-DE. The mask allows up to nine integer digits plus two
                        ' decimals.
                        UltraCol.Format = "N2"
                        UltraCol.MaskInput = "-nnn,nnn,nnn.nn"
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                        UltraCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        UltraCol.Level = 0
                        UltraCol.SortIndicator = SortIndicator.Disabled
                    ' Any band-0 column not named above is hidden, so a newly added data column
                    ' stays invisible until it gets its own Case here.
                    Case Else
                        UltraCol.Hidden = True
                End Select
            Loop
            ' Visible positions come from a running counter, so TNR lands at 0, MAR at 1 and TEP
            ' at 8, and inserting a line shifts every later column one place right. Columns(key)
            ' throws if the band has no such key, which ends the setup in the Catch with band 0
            ' only partly ordered.
            i = 0
            Teilleistungen.Columns("TNR").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("MAR").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("SNR").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("BEZ").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("ME_").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("RAF").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("RAL").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("STD").Header.VisiblePosition = i : i = i + 1
            Teilleistungen.Columns("TEP").Header.VisiblePosition = i : i = i + 1
            ' Band 1 holds the child rows. If the grid has only one band, Bands(1) throws and the
            ' handler stops with band 0 already fully set up.
            Dim Ekalkulation As Infragistics.Win.UltraWinGrid.UltraGridBand = ug_Grid.DisplayLayout.Bands(1)
            ' Band-1 headers follow tsm_UEEKT the same way band-0 headers follow tsm_UETL.
            If tsm_UEEKT.Checked = True Then Ekalkulation.ColHeadersVisible = True Else Ekalkulation.ColHeadersVisible = False
            ' The band layout takes the EKANZ V2/H2 pair, while band-1 cells use the V1/H1 pair
            ' below, and only when zebra mode is off.
            Ekalkulation.Layout.Appearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
            Ekalkulation.Layout.Appearance.BackColor = BAR_Global.EKANZ_FARBE_H2
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            ' With ZEBRA_EIN set, the grid and the POANZ colour pairs 1 and 3 are passed to
            ' iBSuGrid_InitFarben. Otherwise cells and rows only get solid borders and vertically
            ' centred text here.
            If BAR_Global.ZEBRA_EIN Then
                iBSuGrid_InitFarben(ug_Grid, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
            Else
                ug_Grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                ug_Grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                ug_Grid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If
            ' Band 1 follows the same pattern as band 0: everything starts disabled, known keys
            ' become read-only and visible, and the rest is hidden.
            ColEnum = Ekalkulation.Columns.GetEnumerator
            Do While ColEnum.MoveNext
                UltraCol = ColEnum.Current
                UltraCol.CellActivation = Activation.Disabled
                Select Case UltraCol.Key.ToLower
                    ' Like every band-1 column, ENR becomes ActivateOnly, so band 1 has no
                    ' editable cell at all.
                    Case "enr"
                        UltraCol.Header.Caption = "Nr"
                        UltraCol.Width = 30
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        ' Fixed cell colours are set only when zebra mode is off, so in zebra mode
                        ' band-1 cells get no column-level colour of their own.
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "art"
                        UltraCol.Header.Caption = "Art"
                        UltraCol.Width = 20
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "snr"
                        UltraCol.Header.Caption = "Stamm"
                        UltraCol.Width = 30
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "bez"
                        UltraCol.Header.Caption = "Bezeichnung"
                        ' The visible band-1 columns add up to 615 width units, so BEZ at 100 gets
                        ' roughly a sixth of the grid width, against more than a quarter for BEZ
                        ' in band 0.
                        UltraCol.Width = 100
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    ' ME_ and KA_ get no caption here, so their headers keep the caption the
                    ' columns were created with unless the translation step changes it.
                    Case "me_"
                        UltraCol.Width = 25
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "ka_"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    ' STD and KOS in this band are right-aligned but have no Format or MaskInput,
                    ' so they display in their data type's default format, unlike the N4 and N2
                    ' columns of band 0.
                    Case "std"
                        UltraCol.Header.Caption = "Ansatz h"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "kos"
                        UltraCol.Header.Caption = "Ansatz €"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "kof"
                        UltraCol.Header.Caption = "Kor.Fa."
                        UltraCol.Width = 30
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Korrekturfaktor oder Literanzahl bei Geräten"
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "raf"
                        UltraCol.Header.Caption = "Faktor"
                        UltraCol.Width = 50
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "ral"
                        UltraCol.Header.Caption = "Leistung"
                        UltraCol.Width = 50
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "stx"
                        UltraCol.Header.Caption = "Std x"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Stundenansatz x (Faktor / Leistung)"
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "kox"
                        UltraCol.Header.Caption = "Kosten x"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Kostenansatz x (Faktor / Leistung)"
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "zfa"
                        UltraCol.Header.Caption = "Zuschlag"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        UltraCol.Header.ToolTipText = "Zuschlagsfaktor oder Kalkulatorischer ML"
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    ' EP_ also has no Format, so unlike TEP in band 0 its price is not fixed to
                    ' two decimals.
                    Case "ep_"
                        UltraCol.Header.Caption = "Preis €"
                        UltraCol.Width = 40
                        UltraCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        UltraCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        UltraCol.CellActivation = Activation.ActivateOnly
                        UltraCol.CellClickAction = CellClickAction.EditAndSelectText
                        If BAR_Global.ZEBRA_EIN = False Then
                            UltraCol.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            UltraCol.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        UltraCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    ' Any band-1 column not listed above is hidden, the same as in band 0.
                    Case Else
                        UltraCol.Hidden = True
                End Select
            Loop
            ' Band-1 order runs from ENR at 0 to EP_ at 14, fifteen columns in all, with KOF
            ' placed after KOS and before RAF and RAL. A missing key throws here just as it does
            ' for band 0.
            i = 0
            Ekalkulation.Columns("ENR").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("ART").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("SNR").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("BEZ").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("ME_").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("KA_").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("STD").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("KOS").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("KOF").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("RAF").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("RAL").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("STX").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("KOX").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("ZFA").Header.VisiblePosition = i : i = i + 1
            Ekalkulation.Columns("EP_").Header.VisiblePosition = i : i = i + 1
        Catch ex As Exception
            ' The error report is built from a new StackTrace and the caught exception. Exit Sub
            ' then skips translation, showing and docking, so TLEKT is neither shown nor docked
            ' and OZANZ is not hidden.
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' Translation runs only after every caption and tooltip has been assigned; a caption set
        ' after this call would replace the translated text.
        GL.iBSTranslate.iBSTranslateGrid(TLEKT)
        ' The grid takes over from OZANZ: TLEKT is shown and docked to fill its container, and
        ' OZANZ is hidden.
        TLEKT.Show()
        OZANZ.Hide()
        TLEKT.Dock = DockStyle.Fill
    End Sub
#End Region

End Class
