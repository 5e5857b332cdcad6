' Builds the column layout of the DRANZ grid each time it raises InitializeLayout, for a display
' of top-level rows (band 0) with a child band (band 1) beneath them. For each band it sets
' band-wide options, then walks every column: known keys get a caption, width, alignment, number
' format and the band's single group, and every other column is hidden. After each walk it fixes
' the display order of the known columns by key. Colours come from BAR_Global, and the ZEBRA_EIN
' flag chooses between fixed per-column colours and a call to BAR_Subs.iBSuGrid_InitFarben.
' Captions read A_PROJEKT, k1_bez to k9_bez, k1_mlb and k2_zuf to k9_zuf, so these must hold their
' values before the layout is initialized.
Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The handler gets the grid as sender and the layout being built in e. It writes settings
    ''' through hDRANZ, through e.Layout and, for a few, through the DRANZ field directly. All of
    ''' this sits in one Try block, so the first failing step keeps every earlier setting and
    ''' applies none of the later ones. When the block completes, the stored layout is reloaded if
    ''' DRANZ.iBSLayoutVerwalten is set, and then the grid is translated, so both run after
    ''' everything set here. Captions that include the current time or form values are only as fresh
    ''' as the last InitializeLayout pass.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        Try
            Dim hDRANZ As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' sender is assigned to the iBSuGrid variable by implicit conversion, so a sender of
            ' any other type throws here and goes straight to the Catch.
            hDRANZ = sender
            ' Inside this With, every member that starts with a dot refers to band 0, the
            ' top-level rows. The nested With Band further down switches to band 1 only until its
            ' End With.
            With hDRANZ.DisplayLayout.Bands(0)
                ' Column headers are shown bold and underlined, and the band's text and background
                ' colours are the TLANZ pair from BAR_Global.
                .ColHeadersVisible = True
                .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                .Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                .Layout.Appearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                .Layout.Appearance.BackColor = BAR_Global.TLANZ_FARBE_H
                ' The groups are cleared first, so a repeated layout pass starts with none, and
                ' adding the key T1 again cannot collide with a group left from an earlier pass.
                ' Every band-0 column that stays visible is placed in T1 below.
                .Groups.Clear()
                .Groups.Add("T1")
                ' There is only one group, so its header line is hidden and just the column
                ' headers appear above the rows.
                .GroupHeadersVisible = False
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' ScrollToFill stops vertical scrolling once the last row is in view, so no
                ' empty space below it can be scrolled into.
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                ' Headers are not fixed, and row filtering is switched off for the whole layout;
                ' each column also switches it off for itself below.
                e.Layout.UseFixedHeaders = False
                ' ResizeAllColumns makes the grid scale every column to fill the visible width, so
                ' the Width values set per column below act as relative sizes rather than exact
                ' pixels.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                ' These Silver border colours are assigned again further down with TLANZ_FARBE_H,
                ' and that later value is the one left in place when the handler ends.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
                ' Rows cannot be deleted from the grid.
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
                ' Cell text is centred vertically. The non-zebra branches after each column loop
                ' set the same alignment again.
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Clicking any cell selects its whole row instead of entering the cell. Every
                ' column repeats this setting below.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                ' At most one cell and one row can be selected at a time, and whole columns cannot
                ' be selected.
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                ' With CheckOnExpand, a band-0 row shows its expansion indicator until it is first
                ' expanded, and only then does the grid check whether it really has child rows.
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                ' The group-by box is hidden, so rows cannot be grouped by dragging a column
                ' header into it.
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 0
                ' Band 0 headers are placed once per island of rows rather than above every single
                ' row.
                e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' The cell under the mouse pointer is drawn dark blue on light blue. These
                ' settings go through the DRANZ field, which is the same grid that raised this
                ' event.
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Dropping dragged data onto the grid is switched off.
                DRANZ.AllowDrop = False

                Dim dummy As Integer
                Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim I As Integer

                'Band 1
                '======

                For Each dc As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' Every column is disabled before its key is checked, so columns that fall
                    ' through to Case Else end up both hidden and disabled. The cases below set
                    ' Disabled again for the columns they keep.
                    dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' Keys are compared in lower case, so a column keyed POS, Pos or pos all reach
                    ' the same case. The ordering code after the loop looks the same columns up by
                    ' their upper-case keys.
                    Select Case dc.Key.ToLower
                        Case "pos" 'Position

                            ' The caption joins the text of A_PROJEKT, the current date and time
                            ' as converted to text under the current culture, and
                            ' AppVar.BENUTZERNAME. For example, a value P7 gives "P7 [<date and
                            ' time>][<user name>]". The time is taken when this handler runs and
                            ' is not refreshed afterwards.
                            dc.Header.Caption = A_PROJEKT.Value & " [" & System.DateTime.Now & "]" & "[" & AppVar.BENUTZERNAME & "]"
                            ' This column is left-aligned in both header and cells. Its header
                            ' gets the shared HeaderFarbe background used by every shown column in
                            ' both bands.
                            dc.Width = 80
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                            ' When zebra colouring is off, each column gets the fixed TLANZ text
                            ' and background colours. When it is on, they are left unset here, and
                            ' the zebra branch after the loop calls BAR_Subs.iBSuGrid_InitFarben
                            ' instead.
                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' While the band has groups, only columns assigned to a group are laid
                            ' out, so each shown column must be put into T1. The hidden columns of
                            ' Case Else never get a group.
                            dc.Group = .Groups("T1")


                        ' The numeric columns lvm, pst, epk and gp_ share one pattern: a
                        ' right-aligned header and cells, width 80, sort indicator disabled,
                        ' format N2, level 0 in group T1, and an empty tooltip.
                        Case "lvm"

                            dc.Header.Caption = "LV Menge"
                            dc.Header.ToolTipText = ""
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.Width = 80
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            ' N2 shows two decimals with the culture's group separator, so 1234.5
                            ' appears as 1,234.50 under an English culture. The mask allows a
                            ' minus sign, nine integer digits and three decimals, but it only
                            ' applies when a cell enters edit mode, and the cells here are
                            ' disabled.
                            dc.Format = "N2"
                            dc.MaskInput = "-nnn,nnn,nnn.nnn"
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            ' Level 0 keeps the column on the first line of the group when the
                            ' group lays its columns out on more than one line.
                            dc.Level = 0
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Group = .Groups("T1")

                        ' The key dim also occurs in band 1, where it gets the same caption and
                        ' width but is activate-only instead of disabled.
                        Case "dim"

                            dc.Header.Caption = "ME"
                            dc.Width = 30
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            dc.Group = .Groups("T1")

                        ' kte is the widest band-0 column at 150, left-aligned like the other text
                        ' columns.
                        Case "kte"

                            dc.Header.Caption = "Kurztext"
                            dc.Width = 150
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            dc.Group = .Groups("T1")

                        ' pst repeats the lvm settings with its own caption.
                        Case "pst"

                            dc.Header.Caption = "Vorgabe h"
                            dc.Header.ToolTipText = ""
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.Width = 80
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Format = "N2"
                            dc.MaskInput = "-nnn,nnn,nnn.nnn"
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            dc.Level = 0
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Group = .Groups("T1")

                        ' epk repeats the lvm settings with its own caption, including the
                        ' three-decimal input mask behind the two-decimal display.
                        Case "epk"

                            dc.Header.Caption = "EP Kalk. €"
                            dc.Header.ToolTipText = ""
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            dc.Width = 80
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Format = "N2"
                            dc.MaskInput = "-nnn,nnn,nnn.nnn"
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            dc.Level = 0
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Group = .Groups("T1")

                        ' The key gp_ ends in an underscore, and the ordering code below looks it
                        ' up as GP_ to match.
                        Case "gp_"

                            dc.Header.Caption = "GP €"
                            dc.Header.ToolTipText = ""
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.Width = 80
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Format = "N2"
                            dc.MaskInput = "-nnn,nnn,nnn.nnn"
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            dc.Level = 0
                            dc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            dc.Group = .Groups("T1")

                        ' art is a left-aligned text column of width 120 and is the last one in
                        ' the display order.
                        Case "art"

                            dc.Header.Caption = "Positionsart"
                            dc.Width = 120
                            dc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            dc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            dc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            dc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If Not BAR_Global.ZEBRA_EIN Then
                                dc.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                dc.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                            dc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            dc.Group = .Groups("T1")
                        ' A column whose key matches none of the cases is hidden, so a new column
                        ' from the data source stays invisible until a case is added here and its
                        ' key is added to the ordering below.
                        Case Else
                            dc.Hidden = True
                    End Select

                Next


                ' The counter hands out consecutive positions: POS 0, LVM 1, DIM 2, KTE 3, PST 4,
                ' EPK 5, GP_ 6 and ART 7, whatever order the data source supplies the columns in.
                ' If any of these keys is missing from the band, the lookup throws and the handler
                ' ends in the Catch.
                dummy = 0
                .Columns("POS").Header.VisiblePosition = dummy : dummy += 1
                .Columns("LVM").Header.VisiblePosition = dummy : dummy += 1
                .Columns("DIM").Header.VisiblePosition = dummy : dummy += 1
                .Columns("KTE").Header.VisiblePosition = dummy : dummy += 1
                .Columns("PST").Header.VisiblePosition = dummy : dummy += 1
                .Columns("EPK").Header.VisiblePosition = dummy : dummy += 1
                .Columns("GP_").Header.VisiblePosition = dummy : dummy += 1
                .Columns("ART").Header.VisiblePosition = dummy : dummy += 1

                ' With zebra colouring on, the grid and four POANZ colours are passed to
                ' BAR_Subs.iBSuGrid_InitFarben. With it off, cell and row borders are drawn solid
                ' and cell text is centred vertically.
                If BAR_Global.ZEBRA_EIN Then
                    Call BAR_Subs.iBSuGrid_InitFarben(hDRANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
                Else
                    hDRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                    hDRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                    hDRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                End If


                'Band 2
                '======

                Band = hDRANZ.DisplayLayout.Bands(1)

                ' Band holds band 1, the child rows beneath each band-0 row. If the data source
                ' gives the layout no second band, the Bands(1) lookup above throws and the Catch
                ' ends the handler before anything in band 1 is set.
                With Band

                    ' As in band 0, the groups are cleared before T2 is added, so a repeated pass
                    ' does not find T2 already present. Every shown band-1 column is assigned to
                    ' T2.
                    .Groups.Clear()
                    .Groups.Add("T2")
                    .GroupHeadersVisible = False
                    ' The group header is hidden but keeps one header line, and column headers
                    ' stay visible for the child rows.
                    .GroupHeaderLines = 1
                    .ColHeadersVisible = True
                    ' The band-wide colours are the EKANZ V2/H2 pair, while the per-column colours
                    ' set when zebra is off use the V1/H1 pair.
                    .Layout.Appearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                    .Layout.Appearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                End With
                ' The fit style is set again after band 1 is configured, so all its columns are
                ' scaled to the visible width as well.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                ' The zebra choice is made again after band 1's group and colours are set, using
                ' the same POANZ colours and the same solid-border alternative as for band 0.
                If BAR_Global.ZEBRA_EIN Then
                    Call BAR_Subs.iBSuGrid_InitFarben(hDRANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
                Else
                    hDRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                    hDRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                    hDRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                End If

                e.Layout.EmptyRowSettings.ShowEmptyRows = False


                For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
                    ' Band-1 columns also start disabled. Every listed case below switches its
                    ' column to ActivateOnly, so those cells can take focus but cannot be edited,
                    ' while columns that fall to Case Else stay disabled and hidden.
                    Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' As in band 0, keys are matched in lower case, and the ordering code after
                    ' this loop looks them up by upper-case key.
                    Select Case Col.Key.ToLower
                        ' snr, bez, dim, raf and ral are left-aligned text columns with sorting
                        ' indicators disabled.
                        Case "snr"
                            Col.Header.Caption = "Stamm"
                            Col.Width = 40
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If
                            ' Row filtering and the sort indicator are switched off for each
                            ' band-1 column, matching the band-0 columns.
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")
                        Case "bez"
                            Col.Header.Caption = "Bezeichnung"
                            Col.Width = 100
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "dim"

                            Col.Header.Caption = "ME"
                            Col.Width = 30
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        ' std and ka1 are the only band-1 columns shown with four decimals (N4),
                        ' so 2.5 appears as 2.5000. Their masks allow four decimals, while the
                        ' other numeric band-1 columns use N2 with a two-decimal mask.
                        Case "std"

                            Col.Header.Caption = "Std h"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N4"
                            Col.MaskInput = "-nnn,nnn,nnn.nnnn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "kos"

                            ' Unlike the band-0 numeric columns, this mask allows exactly the two
                            ' decimals that N2 shows.
                            Col.Header.Caption = "Preis €"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        ' raf and ral are left-aligned and carry no number format, so their values
                        ' appear as the grid's default text for them.
                        Case "raf"

                            Col.Header.Caption = "Faktor"
                            Col.Width = 80
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "ral"

                            Col.Header.Caption = "Leistung"
                            Col.Width = 80
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "ka1"

                            ' k1_mlb is formatted with ##0.00, which always gives at least one
                            ' integer digit and exactly two decimals, without group separators. So
                            ' 7.5 gives "7.50" and 1234.5 gives "1234.50", and with k1_bez of X
                            ' the header reads "X [7.50 €]". The decimal separator follows the
                            ' current culture.
                            Col.Header.Caption = k1_bez & " [" & k1_mlb.ToString("##0.00") & " €]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N4"
                            Col.MaskInput = "-nnn,nnn,nnn.nnnn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "ka2"

                            ' k2_zuf is shown with six fixed decimals, so 1.05 appears as
                            ' "1.050000" and 0 as "0.000000". The columns ka3 to ka9 build their
                            ' captions the same way from their own k*_bez and k*_zuf fields.
                            Col.Header.Caption = k2_bez & " [" & k2_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        ' ka3 to ka9 differ from ka2 only in the field pair that supplies the
                        ' caption; width, N2 format, two-decimal mask and level are identical.
                        Case "ka3"

                            Col.Header.Caption = k3_bez & " [" & k3_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "ka4"

                            Col.Header.Caption = k4_bez & " [" & k4_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")

                        Case "ka5"

                            Col.Header.Caption = k5_bez & " [" & k5_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")


                        Case "ka6"

                            Col.Header.Caption = k6_bez & " [" & k6_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")


                        Case "ka7"

                            Col.Header.Caption = k7_bez & " [" & k7_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")
                        Case "ka8"

                            Col.Header.Caption = k8_bez & " [" & k8_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")
                        Case "ka9"

                            Col.Header.Caption = k9_bez & " [" & k9_zuf.ToString("0.000000") & "]"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            Col.Width = 80
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V1
                                Col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H1
                            End If

                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Col.Level = 0
                            Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            Col.Group = Band.Groups("T2")
                        ' Any band-1 column not listed is hidden, so showing a new child column
                        ' needs both a case here and a position below.
                        Case Else
                            Col.Hidden = True
                    End Select

                Next

                I = 0

                Band.Columns("SNR").Header.VisiblePosition = I : I += 1
                Band.Columns("BEZ").Header.VisiblePosition = I : I += 1
                Band.Columns("DIM").Header.VisiblePosition = I : I += 1
                Band.Columns("STD").Header.VisiblePosition = I : I += 1
                Band.Columns("KOS").Header.VisiblePosition = I : I += 1
                Band.Columns("RAF").Header.VisiblePosition = I : I += 1
                Band.Columns("RAL").Header.VisiblePosition = I : I += 1
                ' The nine KA columns follow directly after RAL, so KA1 takes position 7 and KA9
                ' takes position 15.
                Band.Columns("KA1").Header.VisiblePosition = I : I += 1
                Band.Columns("KA2").Header.VisiblePosition = I : I += 1
                Band.Columns("KA3").Header.VisiblePosition = I : I += 1
                Band.Columns("KA4").Header.VisiblePosition = I : I += 1
                Band.Columns("KA5").Header.VisiblePosition = I : I += 1
                Band.Columns("KA6").Header.VisiblePosition = I : I += 1
                Band.Columns("KA7").Header.VisiblePosition = I : I += 1
                Band.Columns("KA8").Header.VisiblePosition = I : I += 1
                Band.Columns("KA9").Header.VisiblePosition = I : I += 1
            End With

        Catch ex As Exception
            ' The exception and a stack trace of the current call are passed to GL.Fehlermeldung
            ' with False and an empty string. Exit Sub then skips the layout reload and the
            ' translation after the Try block, so after a failure the grid keeps only the settings
            ' applied before the failing step, and its captions stay untranslated.
            Dim ST As New StackTrace()
            Dim Meldung As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        '** iBS.Windows Standardlayout wieder laden
        If DRANZ.iBSLayoutVerwalten Then Call DRANZ.iBSLayoutLaden()

        '** Übersetzung vornehmen
        GL.iBSTranslate.iBSTranslateGrid(DRANZ)

    End Sub

End Class
