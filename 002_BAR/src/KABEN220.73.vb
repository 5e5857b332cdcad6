' Sets up the DRANZ grid each time it lays itself out. The handler first applies layout-wide
' settings for selection, scrolling, borders and hot tracking. It then works through bands 0, 1
' and 2 in turn: each gets one column group, and every known column key gets a caption, width,
' alignment, number format and fixed screen position, while all other columns are hidden. Colours
' come from per-column TLANZ and EKANZ settings, or from BAR_Subs.iBSuGrid_InitFarben when
' BAR_Global.ZEBRA_EIN is set. Band 2 receives footer sums over EST and EEP, added only on the
' first pass. Only a pass that finishes without an exception then loads any saved user layout and
' translates the grid.
Imports AppVar = iBS.Values.GeneralValues

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs on every InitializeLayout of DRANZ and sets up all three bands: work items in band 0,
    ''' components in band 1, cost types in band 2. Any exception in the Try block is passed to
    ''' GL.Fehlermeldung and the method returns at once. The bands set up after the failing step,
    ''' the saved-layout load and the grid translation are then skipped.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' i1, i2 and i3 count screen positions for bands 0, 1 and 2. Each is set to 0 before its
        ' band's ordering block and raised by one after every assignment. The first column listed
        ' gets position 0, the second position 1, and so on.
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer

        ' Nothing done inside this Try is undone when a later step throws. For example, if the
        ' Bands(2) lookup fails, the band 0 and band 1 settings already made stay on the grid, and
        ' only the remaining setup is left out.
        Try
            '*** im ersten InitializeLayout die Farben für die Bänder einstellen ***

            Dim GridTemp1 As CYLARIA.ENTW.iBS.iBSUGrid = Nothing

            ' The conversion from Object only works if sender really is an iBSUGrid. Otherwise it
            ' throws, and the Catch below handles it like any other layout failure.
            GridTemp1 = sender

            ' Bands(0), Bands(1) and Bands(2) must all exist in the bound data. An index that is
            ' missing throws, and every step after it is skipped.
            Dim ub1 As Infragistics.Win.UltraWinGrid.UltraGridBand = GridTemp1.DisplayLayout.Bands(0)
            ' Column headers are switched on explicitly for each band, here and again for bands 1
            ' and 2 below. Group headers are switched off, so only the column captions show above
            ' the rows.
            ub1.ColHeadersVisible = True
            ub1.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            ub1.Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
            ub1.Layout.Appearance.ForeColor = BAR_Global.TLANZ_FARBE_V
            ' Throughout this method, the colour ending in _V goes to ForeColor and the one ending
            ' in _H to BackColor. These band-wide values cover the band area. The per-column cell
            ' colours set in the loop are added on top only when ZEBRA_EIN is off.
            ub1.Layout.Appearance.BackColor = BAR_Global.TLANZ_FARBE_H

            '*****Dadurch wird das Komma in den Überschriften unterdrückt*****
            ub1.Groups.Clear()
            ' Clearing first means a repeated layout pass does not add a second group with the key
            ' T1. Every visible column of band 0 is assigned to this group in the loop below.
            ub1.Groups.Add("T1")
            ' The group T1 only collects the visible columns of band 0. Its header is hidden on
            ' the next line, so the single group header line reserved here is not drawn.
            ub1.GroupHeaderLines = 1
            ub1.GroupHeadersVisible = False

            ' Without this setting, the space under the last data row would be filled with blank
            ' rows.
            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False


            ' Autofitstyle initialisieren
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Row filtering is turned off for the whole layout here and again on every visible
            ' column. No filter controls are offered in any header of any band.
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            '*** Eingaben im Grid unterdrücken, nur AddNewRow (Eingabe im ersten Band) erlaubt
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            ' AllowDelete is set only at layout level, and no band override in this method changes
            ' it, so rows of all three bands cannot be deleted through the grid. AllowAddNew on
            ' the line above is layout-wide as well.
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

            ' Cell text is centred vertically for all bands. The branches taken when ZEBRA_EIN is
            ' off set the same alignment once more on GridTemp1's override.
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            ' A click on any cell selects its whole row instead of entering the cell. Every
            ' visible column below sets RowSelect on its own CellClickAction as well, so the
            ' behaviour holds per column even if this layout-wide value is changed.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False          'Rowselector unterdrücken
            ' Row selectors are switched off on the line above. This number style, the header
            ' style and the filter image on the next two lines therefore stay out of sight as long
            ' as RowSelectors remains False.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16

            ' At most one cell and one row can be selected at a time. Whole columns cannot be
            ' selected by clicking their headers.
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            ' CheckOnExpand shows the expansion indicator on every row. Whether the row has child
            ' rows is checked only when it is expanded, so rows with no components do not have to
            ' be probed in advance.
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
            ' Hiding the group-by box removes the area where column headers are dropped to group
            ' the rows by that column.
            e.Layout.GroupByBox.Hidden = True

            'Rahmenfarbe des Zellbereiches des AddNew-Bandes (totale Unsichtbarkeit erzielen)
            e.Layout.Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H

            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.WindowsVista
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

            'alle bearbeiteten Zellen müssen 1x selektiert werden dürfen
            e.Layout.Override.MaxSelectedRows = 0
            ' Band 0 keeps its column headers at the top. Band 1 below repeats its headers at each
            ' break instead, so each group of component rows gets its own header line.
            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            '*** Bugfix 12229 Grid-Drag&Drop unterdrücken, dadurch kann die Größe des Grids im Toolbereich nicht geändert werden ***
            DRANZ.AllowDrop = False

            '*** Hot Tracking auf aktiver Zelle einstellen der Farben ***
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            ' Together with the dark blue foreground on the line above, the cell under the mouse
            ' pointer is drawn dark blue on light blue. The setting sits on the layout-wide
            ' override, so it applies in all three bands.
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            '****************************************************
            '*** Eigenschaften des ersten Bandes
            '****************************************************

            '*** REF 2487 Spaltenreihenfolge festsetzen
            For Each ugc1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In ub1.Columns
                ' Each column starts disabled. Any column without its own Case below falls into
                ' Case Else and is hidden, so a new data field stays invisible until it gets a
                ' Case here.
                ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                ' Keys are compared in lower case, so the case of the data field names does not
                ' matter in this Select.
                Select Case ugc1.Key.ToLower
                    ' POS is the only column in this method whose caption is built at run time.
                    ' Every other caption is fixed text, and this header carries the project, time
                    ' and user rather than a column name.
                    Case Is = "pos" '*** Pos
                        ' The caption holds the project, the date and time of this layout pass and
                        ' the user name. It does not change until InitializeLayout runs again.
                        ' Date.Now is turned into text with the current culture's format.
                        ugc1.Header.Caption = A_PROJEKT.Value & " [" & Date.Now & "]" & "[" & AppVariable.BENUTZERNAME & "]"
                        ' Widths in this method are starting sizes. With AutoFitStyle set to
                        ' ResizeAllColumns they are scaled to the grid width, so they act as
                        ' ratios between the visible columns of a band.
                        ugc1.Width = 80
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Every visible column in all three bands gets HeaderFarbe as its header
                        ' background, whether or not ZEBRA_EIN is set. Only the cell colours
                        ' depend on that switch.
                        ugc1.Header.Appearance.BackColor = BAR.BAR_Global.HeaderFarbe
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ' The column's own colours are set only when ZEBRA_EIN is off. When it is
                        ' on, colours are left to BAR_Subs.iBSuGrid_InitFarben further down.
                        If BAR_Global.ZEBRA_EIN = False Then
                            ' These cell colours are the same TLANZ pair as the band 0 layout.
                            ' With ZEBRA_EIN off, band 0 cells therefore match the band
                            ' background.
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' The group is looked up by its key, T1, which exists because it was added
                        ' just above the loop. Every visible column of band 0 ends its Case with
                        ' this assignment.
                        ugc1.Group = ub1.Groups("T1")

                    Case Is = "lvm" '*** LVM-Menge
                        ' The numeric columns set their header tooltip text to an empty string.
                        ' The text columns such as POS, DIM and KTE leave it unchanged.
                        ugc1.Header.Caption = "LV Menge"
                        ugc1.Header.ToolTipText = ""
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.Width = 80
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ' The display shows two decimals and the mask takes up to three. For
                        ' example, 1234.567 shows as 1,234.57 with an English culture, and the
                        ' separators follow the current culture.
                        ugc1.Format = "N2"
                        ugc1.MaskInput = "-nnn,nnn,nnn.nnn"
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' Level 0 keeps the column on the first line of its group. Only the
                        ' right-aligned numeric columns set Level; the text columns leave it
                        ' alone.
                        ugc1.Level = 0
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Group = ub1.Groups("T1")

                    Case Is = "dim" '*** DIM
                        ' DIM is captioned ME in all three bands. At width 30 it is the narrowest
                        ' visible column, a fifth of the 150 given to KTE.
                        ugc1.Header.Caption = "ME"
                        ugc1.Width = 30
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc1.Group = ub1.Groups("T1")

                    Case Is = "kte" '*** KTE
                        ' KTE has the largest band 0 width. The visible band 0 widths add up to
                        ' 80+80+30+150+80+90+90+120 = 720, so after auto-fit KTE takes 150/720,
                        ' about 21 percent of the row.
                        ugc1.Header.Caption = "Kurztext"
                        ugc1.Width = 150
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc1.Group = ub1.Groups("T1")


                    Case Is = "pst" '*** Vorgabestunden (fremdgeschrieben)
                        ' PST, EPK and GP_ share one setup: right-aligned text, N2 format, a
                        ' three-decimal input mask and the sort indicator off. Only the caption
                        ' and the width differ, 80 for PST and 90 for the two euro columns.
                        ugc1.Header.Caption = "Vorgabe h"
                        ugc1.Header.ToolTipText = ""
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.Width = 80
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Format = "N2"
                        ugc1.MaskInput = "-nnn,nnn,nnn.nnn"
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc1.Level = 0
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Group = ub1.Groups("T1")

                    Case Is = "epk" '*** EP Kalk.
                        ' The euro sign appears only in the caption. The N2 format writes the
                        ' number without a currency symbol, so 12.5 shows as 12.50 with an English
                        ' culture.
                        ugc1.Header.Caption = "EP Kalk. €"
                        ugc1.Header.ToolTipText = ""
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.Width = 90
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Format = "N2"
                        ugc1.MaskInput = "-nnn,nnn,nnn.nnn"
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc1.Level = 0
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Group = ub1.Groups("T1")

                    Case Is = "gp_" '*** GP
                        ugc1.Header.Caption = "GP €"
                        ugc1.Header.ToolTipText = ""
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.Width = 90
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Format = "N2"
                        ugc1.MaskInput = "-nnn,nnn,nnn.nnn"
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc1.Level = 0
                        ugc1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc1.Group = ub1.Groups("T1")

                    Case Is = "art" '*** Positionsart
                        ' ART is the last band 0 column on screen. Like POS, DIM and KTE, it has
                        ' no Format and no Level setting.
                        ugc1.Header.Caption = "Positionsart"
                        ugc1.Width = 120
                        ugc1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ugc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc1.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            ugc1.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ugc1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc1.Group = ub1.Groups("T1")

                    Case Else
                        ' A hidden column keeps the Disabled activation set at the start of the
                        ' loop. It gets no caption, width or group.
                        ugc1.Hidden = True
                End Select
            Next

            i1 = 0
            ' The order of these assignments is the order of the columns on screen. Each key must
            ' exist in band 0. A renamed or missing column throws here and ends the layout through
            ' the Catch.
            ub1.Columns("POS").Header.VisiblePosition = i1
            ' The resulting band 0 order is POS 0, LVM 1, DIM 2, KTE 3, PST 4, EPK 5, GP_ 6, ART
            ' 7, and i1 ends at 8.
            i1 = i1 + 1
            ub1.Columns("LVM").Header.VisiblePosition = i1
            i1 = i1 + 1
            ub1.Columns("DIM").Header.VisiblePosition = i1
            i1 = i1 + 1
            ub1.Columns("KTE").Header.VisiblePosition = i1
            i1 = i1 + 1
            ub1.Columns("PST").Header.VisiblePosition = i1
            i1 = i1 + 1
            ub1.Columns("EPK").Header.VisiblePosition = i1
            i1 = i1 + 1
            ub1.Columns("GP_").Header.VisiblePosition = i1
            i1 = i1 + 1
            ub1.Columns("ART").Header.VisiblePosition = i1
            i1 = i1 + 1


            '****************************************************
            '*** Eigenschaften des zweiten Bandes
            '****************************************************

            Dim ub2 As Infragistics.Win.UltraWinGrid.UltraGridBand = GridTemp1.DisplayLayout.Bands(1)
            ' Band 1 repeats the band 0 pattern. It clears its groups, adds one group T2 for all
            ' visible columns and keeps group headers hidden.
            ub2.Groups.Clear()
            ub2.Groups.Add("T2")
            ub2.GroupHeadersVisible = False
            ub2.GroupHeaderLines = 1
            ' With RepeatOnBreak, the headers of band 1 are drawn again above each set of child
            ' rows. Without it, the component columns would have no visible headers under most
            ' work items.
            e.Layout.Bands(1).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.RepeatOnBreak

            ' The band 1 layout takes its colours from EKANZ_FARBE_V2/H2. With ZEBRA_EIN off, its
            ' cells take EKANZ_FARBE_V1/H1, so cell colours and the band area around them come
            ' from separate settings.
            ub2.ColHeadersVisible = True
            ub2.Layout.Appearance.ForeColor = BAR.BAR_Global.EKANZ_FARBE_V2
            ub2.Layout.Appearance.BackColor = BAR.BAR_Global.EKANZ_FARBE_H2
            ' The auto-fit style is assigned again with the same value. For band 1 the visible
            ' widths add up to 40+100+30+90+90+80+80 = 510. STD and KOS each get 90/510 of the
            ' available width, close to 18 percent.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Bei Zebra- oder Txt-Vorlagen die Farben einsetzen

            If BAR_Global.ZEBRA_EIN Then
                ' With ZEBRA_EIN on, colours for the whole grid come from this call with the POANZ
                ' colour set, not from the per-column settings. Otherwise only the cell and row
                ' borders are made solid.
                BAR_Subs.iBSuGrid_InitFarben(GridTemp1, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
            Else
                ' ansonsten alle Linien einfärben
                GridTemp1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                ' The solid cell and row borders are set on the layout-wide override. They
                ' therefore apply to every band, not only to band 1.
                GridTemp1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                GridTemp1.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

            e.Layout.EmptyRowSettings.ShowEmptyRows = False
            '*** REF 2487 Spaltenreihenfolge festsetzen
            For Each ugc2 As Infragistics.Win.UltraWinGrid.UltraGridColumn In ub2.Columns
                ' Disabled is only the starting value. Every Case in bands 1 and 2 switches its
                ' column to ActivateOnly, so only the hidden columns stay Disabled.
                ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Select Case ugc2.Key.ToLower
                    Case Is = "snr" '*** Stammart
                        ' SNR comes first in the display order of both bands 1 and 2. It is kept
                        ' at width 40 in this band.
                        ugc2.Header.Caption = "Stamm"
                        ugc2.Width = 40
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ' Bands 1 and 2 use ActivateOnly instead of Disabled as in band 0. Cells
                        ' can become active but still cannot be edited.
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ' Band 1 and band 2 cells take their colours from the
                            ' EKANZ_FARBE_V1/H1 settings, not from the TLANZ settings used for
                            ' band 0 cells.
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    Case Is = "bez" 'Bezeichnung
                        ' The BEZ caption names the band it belongs to: TL Bezeichnung here and
                        ' EKT Bezeichnung in band 2.
                        ugc2.Header.Caption = "TL Bezeichnung"
                        ugc2.Width = 100
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    Case Is = "dim" '*** DIM
                        ugc2.Header.Caption = "ME"
                        ugc2.Width = 30
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    Case Is = "std" 'Std h
                        ugc2.Header.Caption = "Std h"
                        ugc2.Header.ToolTipText = ""
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc2.Width = 90
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ' Hours show four decimals, and the mask allows four too. For example,
                        ' 1.23456 shows as 1.2346.
                        ugc2.Format = "N4"
                        ugc2.MaskInput = "-nnn,nnn,nnn.nnnn"
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.Level = 0
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    Case Is = "kos" 'Kostensatz €
                        ' KOS is captioned Preis € in band 1 and Ansatz € in band 2. Both use the
                        ' same N2 format and the two-decimal mask.
                        ugc2.Header.Caption = "Preis €"
                        ugc2.Header.ToolTipText = ""
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc2.Width = 90
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ' Prices show two decimals, and the mask allows only two, unlike the band
                        ' 0 money columns.
                        ugc2.Format = "N2"
                        ugc2.MaskInput = "-nnn,nnn,nnn.nn"
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.Level = 0
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    ' RAF and RAL have no Format and are left-aligned, so their values appear as
                    ' the data delivers them.
                    Case Is = "raf"
                        ugc2.Header.Caption = "Faktor"
                        ugc2.Width = 80
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    Case Is = "ral"
                        ugc2.Header.Caption = "Leistung"
                        ugc2.Width = 80
                        ugc2.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc2.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc2.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc2.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc2.Group = ub2.Groups("T2")

                    Case Else
                        ' Any band 1 column not named in a Case above is hidden, as in band 0.
                        ugc2.Hidden = True
                End Select
            Next

            i2 = 0
            ' Display order for band 1. The same rule applies: every key listed must exist, or the
            ' layout ends in the Catch.
            ub2.Columns("SNR").Header.VisiblePosition = i2
            ' The resulting band 1 order is SNR 0, BEZ 1, DIM 2, STD 3, KOS 4, RAF 5, RAL 6, and
            ' i2 ends at 7.
            i2 = i2 + 1
            ub2.Columns("BEZ").Header.VisiblePosition = i2
            i2 = i2 + 1
            ub2.Columns("DIM").Header.VisiblePosition = i2
            i2 = i2 + 1
            ub2.Columns("STD").Header.VisiblePosition = i2
            i2 = i2 + 1
            ub2.Columns("KOS").Header.VisiblePosition = i2
            i2 = i2 + 1
            ub2.Columns("RAF").Header.VisiblePosition = i2
            i2 = i2 + 1
            ub2.Columns("RAL").Header.VisiblePosition = i2
            i2 = i2 + 1


            '****************************************************
            '*** Eigenschaften des dritten Bandes
            '*** EKT + EEP (Memos) + EST/EEP (Sum-Zeile bei Vorlage ZEBRA)
            '****************************************************

            Dim ub3 As Infragistics.Win.UltraWinGrid.UltraGridBand = GridTemp1.DisplayLayout.Bands(2)
            ' Band 2 follows the same group pattern as the two bands above, with one group T3 that
            ' every visible column joins.
            ub3.Groups.Clear()
            ub3.Groups.Add("T3")
            ub3.GroupHeadersVisible = False
            ub3.GroupHeaderLines = 1

            ' Band 2 uses the same EKANZ_FARBE_V2/H2 layout colours as band 1, so both lower bands
            ' share their area colours.
            ub3.ColHeadersVisible = True
            ub3.Layout.Appearance.ForeColor = BAR.BAR_Global.EKANZ_FARBE_V2
            ub3.Layout.Appearance.BackColor = BAR.BAR_Global.EKANZ_FARBE_H2
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Bei Zebra- oder Txt-Vorlagen die Farben einsetzen

            If BAR_Global.ZEBRA_EIN Then
                ' This is the same call with the same four POANZ colours as in the band 1 section.
                ' With ZEBRA_EIN on, the band 2 columns get no per-column colours in the loop
                ' below.
                BAR_Subs.iBSuGrid_InitFarben(GridTemp1, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
            Else
                ' ansonsten alle Linien einfärben
                GridTemp1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                GridTemp1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                GridTemp1.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            '*** REF 2487 Spaltenreihenfolge festsetzen
            For Each ugc3 As Infragistics.Win.UltraWinGrid.UltraGridColumn In ub3.Columns
                ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                ' Band 2 handles eleven column keys. Besides the seven used in band 1 it adds KA_,
                ' KOF, EST and EEP.
                Select Case ugc3.Key.ToLower
                    ' In band 2 the Stamm column is 50 wide, compared with 40 in band 1.
                    Case Is = "snr"
                        ugc3.Header.Caption = "Stamm"
                        ugc3.Width = 50
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    Case Is = "bez"
                        ugc3.Header.Caption = "EKT Bezeichnung"
                        ugc3.Width = 100
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    Case Is = "dim"
                        ugc3.Header.Caption = "ME"
                        ugc3.Width = 30
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    Case Is = "ka_"
                        ' KA_ is a text column, left-aligned and with no Format. It appears
                        ' between DIM and STD.
                        ugc3.Header.Caption = "Kostenart"
                        ugc3.Width = 90
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    Case Is = "std" 'Std h
                        ' The band 2 STD column uses the same setup as STD in band 1: N4 format, a
                        ' four-decimal mask, right alignment and width 90.
                        ugc3.Header.Caption = "Std h"
                        ugc3.Header.ToolTipText = ""
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.Width = 90
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Format = "N4"
                        ugc3.MaskInput = "-nnn,nnn,nnn.nnnn"
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.Level = 0
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    Case Is = "kos" 'Ansatz €
                        ugc3.Header.Caption = "Ansatz €"
                        ugc3.Header.ToolTipText = ""
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.Width = 90
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Format = "N2"
                        ugc3.MaskInput = "-nnn,nnn,nnn.nn"
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.Level = 0
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")


                    Case Is = "raf"
                        ugc3.Header.Caption = "Faktor"
                        ugc3.Width = 80
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")
                    ' KOF uses the same setup as RAF and differs only in its caption. Both stay
                    ' left-aligned, at width 80 and with no Format.
                    Case Is = "kof"
                        ugc3.Header.Caption = "Ko.-Faktor"
                        ugc3.Width = 80
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")


                    Case Is = "ral"
                        ugc3.Header.Caption = "Leistung"
                        ugc3.Width = 80
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    ' EST has the same caption as STD. It is the column that the footer sum at the
                    ' end of this method adds up.
                    Case Is = "est"
                        ugc3.Header.Caption = "Std h"
                        ugc3.Header.ToolTipText = ""
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.Width = 90
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Format = "N4"
                        ugc3.MaskInput = "-nnn,nnn,nnn.nnnn"
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.Level = 0
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    ' EEP has the same caption as KOS in band 1. It is the column for the second
                    ' footer sum.
                    Case Is = "eep"
                        ugc3.Header.Caption = "Preis €"
                        ugc3.Header.ToolTipText = ""
                        ugc3.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ugc3.Width = 90
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Format = "N2"
                        ugc3.MaskInput = "-nnn,nnn,nnn.nn"
                        ugc3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ugc3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ugc3.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            ugc3.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                            ugc3.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                        End If
                        ugc3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc3.Level = 0
                        ugc3.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        ugc3.Group = ub3.Groups("T3")

                    Case Else

                        ' Columns without a Case are hidden, as in the other two bands.
                        ugc3.Hidden = True
                End Select
            Next

            i3 = 0
            ' Display order for band 2. The two hours columns STD and EST have the same caption,
            ' so the user tells them apart only by position. EST and EEP come last, next to their
            ' footer sums.
            ub3.Columns("SNR").Header.VisiblePosition = i3
            ' The resulting band 2 order is SNR 0, BEZ 1, DIM 2, KA_ 3, STD 4, KOS 5, RAF 6, KOF
            ' 7, RAL 8, EST 9, EEP 10, and i3 ends at 11.
            i3 = i3 + 1
            ub3.Columns("BEZ").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("DIM").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("KA_").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("STD").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("KOS").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("RAF").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("KOF").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("RAL").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("EST").Header.VisiblePosition = i3
            i3 = i3 + 1
            ub3.Columns("EEP").Header.VisiblePosition = i3
            i3 = i3 + 1

            ' Bei Dropdown wird zusätzlich noch eine Summenzeile je Band eingesetzt
            ' (nur bei EKT-Bändern, da dann hier eine Angabe erfolgt.
            ' Bei ZEBRA wurde ein Feld EST/EEP im Formular geschaffen, welches je Zeile berechnet wird
            e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
            ' No caption is drawn in the summary footer, so it shows only the sum values.
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            ' With zero spacing, the row after the footer follows it directly with no gap.
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            ' FARBE_WIF_V is used here as the footer border colour and FARBE_WIF_H as its
            ' background. The two summaries below give their own cells the same FARBE_WIF_H, so
            ' the footer and the sum cells match.
            e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H

            ' Both variables start as Nothing and are set in either branch of the If below.
            Dim sumsa1 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            Dim sumsa2 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing


            ' InitializeLayout can run more than once for the same grid. This guard keeps each
            ' later pass from adding another pair of EST/EEP sums to the footer of band 2.
            If ub3.Summaries.Count = 0 Then

                ' Both sums belong to band 2, so a footer appears only under cost-type rows. The
                ' settings at the top of this block place it at the bottom with no caption.
                sumsa1 = ub3.Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(2).Columns("EST"))
                ' sumsa1, added on the line above, sums EST over the band 2 rows. For example,
                ' three rows with 1.5, 2.25 and 0.25 hours give 4.
                sumsa1.DisplayFormat = ""
                ' The sum is drawn left-aligned and centred vertically, while the EST cells above
                ' it are right-aligned.
                sumsa1.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                sumsa1.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                sumsa1.Tag = " "

                ' The sum cell background uses the same FARBE_WIF_H as the footer, so the sum
                ' blends into the footer.
                sumsa1.Appearance.BackColor = BAR_Global.FARBE_WIF_H

                ' The second sum runs over EEP in band 2. For example, EEP values of 10.00, 20.50
                ' and 5.25 sum to 35.75.
                sumsa2 = ub3.Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(2).Columns("EEP"))
                sumsa2.DisplayFormat = ""
                sumsa2.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                sumsa2.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                sumsa2.Tag = ""

                sumsa2.Appearance.BackColor = BAR_Global.FARBE_WIF_H

            Else
                ' On a later pass the summaries already exist, so the variables are taken from the
                ' existing collection and no new entries are added.
                sumsa1 = ub3.Summaries(0)
                sumsa2 = ub3.Summaries(0)
            End If

        Catch ex As Exception
            ' GL.Fehlermeldung receives a new stack trace taken in this handler, the exception,
            ' False and an empty string. The instance is not kept after it is created.
            Dim ein As GL.Fehlermeldung

            ein = New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Return
        End Try

        ' These two steps run after every setting above, so whatever the saved layout and the
        ' translation apply comes last. The translation has to stay after the captions are
        ' assigned, or it would work on the grid's own captions and these would then replace it.
        If DRANZ.iBSLayoutVerwalten Then
            ' iBSLayoutLaden runs only when DRANZ.iBSLayoutVerwalten is True. Otherwise the grid
            ' keeps exactly the settings made in this method, and only the translation follows.
            DRANZ.iBSLayoutLaden()
        End If

        'Formulare übersetzen
        GL.iBSTranslate.iBSTranslateGrid(DRANZ)

    End Sub


End Class
