' Configures the two-level DRANZ grid each time it raises InitializeLayout, and picks one of three
' column sets by the text in DRANZ_AUSGABE. "GRU" shows a single BEZ column in both bands. "GEW"
' shows BEZ over a band of ident, phone, mail, remark and contact columns. Any other value shows
' the contact-style columns in band 0 and BEZ in band 1. Each branch sets grid-wide options
' through e.Layout, then walks each band's columns, hides every key it does not name, and puts the
' named ones into one group per band. Colours depend on ZEBRA_EIN and tsm_SW. Only a branch that
' finishes without an exception goes on to the optional layout load and the grid translation at
' the end.
Imports CYLARIA.ENTW.iBS.DataGridHelper

Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Shared
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report
Imports System.Drawing.Printing

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events"
    ''' <summary>
    ''' Runs whenever DRANZ raises InitializeLayout, for example after a data source is bound, so it
    ''' can run more than once on the same grid. For that reason every branch clears groups and
    ''' re-applies column settings instead of relying on earlier state.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' Running counter for Header.VisiblePosition. Each band's ordering block resets it to 0,
        ' so positions start at the left edge of that band.
        Dim i As Integer

        ' An exact match on "GRU" is tested first and "GEW" second. Every other value of
        ' DRANZ_AUSGABE falls through to the Else branch with its contact-first layout.
        If DRANZ_AUSGABE = "GRU" Then
            Try
                ' The sender is assigned to the custom grid type. If that conversion fails, the
                ' exception lands in this branch's Catch and the handler ends without the layout
                ' load or translation.
                Dim grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                grid = sender

                ' Band 0 holds the top-level rows. In this mode its only visible column is BEZ,
                ' captioned "Obergruppe".
                Dim bndGRU As UltraGridBand = grid.DisplayLayout.Bands(0)

                bndGRU.ColHeadersVisible = True
                bndGRU.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                bndGRU.Header.Appearance.FontData.Underline = DefaultableBoolean.True
                ' These band-level colours are the default look of band 0. With zebra off, the BEZ
                ' column below sets the same TLANZ pair on its cells directly.
                bndGRU.Layout.Appearance.ForeColor = TLANZ_FARBE_V
                bndGRU.Layout.Appearance.BackColor = TLANZ_FARBE_H

                ''Group löschen
                bndGRU.Groups.Clear()
                ' Clearing before adding means a repeated layout pass does not meet a group left
                ' over from an earlier pass. The single group keyed "T1" is then looked up by that
                ' key when BEZ is assigned to it.
                bndGRU.Groups.Add("T1")

                ' With group headers hidden, the group only bundles the column and adds no header
                ' row of its own above the column header.
                bndGRU.GroupHeadersVisible = False
                ' No filler rows are drawn below the last data row.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                ' ScrollToLastItem stops vertical scrolling once the last row is in view, instead
                ' of letting the rows scroll further up.
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False

                ' ResizeAllColumns fits the visible columns into the grid's width, so the Width
                ' values set per column below act as relative sizes rather than fixed pixel
                ' widths.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Row filtering is turned off for the whole layout. Each shown column below also
                ' turns it off on itself.
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                ' These Silver borders are set before the TLANZ_FARBE_H assignments further down
                ' in the same branch, so the later colour is the one left on cells and rows.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.Yes
                ' Deleting rows through the grid is switched off for every band.
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' A click on any cell selects its whole row. Together with SelectTypeRow Single
                ' below, at most one row is selected at a time.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                ' Row selectors are hidden, so no selector column or row numbers appear left of
                ' the rows.
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                ' The row selector header shows the filter_aus_16 image from the project
                ' resources.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.SelectTypeCell = SelectType.Single
                ' Columns cannot be selected as a whole, only single cells and single rows.
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                ' CheckOnExpand shows an expansion indicator on every row until the row is first
                ' expanded. A parent with no band 1 children loses the indicator after that first
                ' expansion.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                ' The group-by area above the grid is hidden, so users cannot drag headers there
                ' to group rows.
                e.Layout.GroupByBox.Hidden = True

                ' These run after the Silver lines above and give both row and cell borders the
                ' band 0 background colour TLANZ_FARBE_H.
                e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                ' Sets the layout-wide limit on how many rows may be selected to 0.
                e.Layout.Override.MaxSelectedRows = 0

                '+++ Iss#484
                e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
                '--------

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' Dropping onto DRANZ is switched off, and every branch repeats this.
                Me.DRANZ.AllowDrop = False

                ' Each column starts as Disabled. Only keys with their own Case get further
                ' settings, and the Case Else hides everything else. A new column in the data
                ' source therefore stays invisible until a Case names its key.
                For Each c As UltraGridColumn In bndGRU.Columns
                    c.CellActivation = Activation.Disabled
                    ' Keys are lowercased before matching, so "BEZ" and "bez" reach the same Case.
                    Select Case c.Key.ToLower()
                        Case "bez"
                            c.Header.Caption = "Obergruppe"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' Band 0's BEZ stays Disabled, so its cells cannot become the active
                            ' cell. Band 1's columns use ActivateOnly instead.
                            c.CellActivation = Activation.Disabled
                            c.CellClickAction = CellClickAction.RowSelect
                            ' With zebra off, the column carries fixed TLANZ colours on its cells.
                            ' With zebra on, colouring is left to iBSuGrid_InitFarben below.
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' This test comes after the zebra test, so a checked tsm_SW always
                            ' ends with black text on white, whichever zebra setting is active.
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            ' Puts BEZ into the band's only group by its key "T1", which exists
                            ' because of the Clear and Add above.
                            c.Group = bndGRU.Groups("T1")


                        Case Else
                            ' A hidden column keeps its data in the row; only its display is
                            ' switched off.
                            c.Hidden = True

                    End Select
                Next

                ' With only BEZ visible in band 0, it receives position 0 and the counter moves to
                ' 1.
                i = 0
                bndGRU.Columns("BEZ").Header.VisiblePosition = i : i += 1

                ''' <summary>
                ''' AUSGABE ZEBRA 
                ''' </summary>
                If ZEBRA_EIN = True Then
                    ' With zebra on, iBSuGrid_InitFarben receives the grid and four POANZ colours.
                    ' The same call is repeated after band 1 has been set up.
                    iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    ' Without zebra, cells and rows get solid borders and vertically centred text
                    ' through the grid-wide Override.
                    grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End If

                ' Bands(1) is the child band. If the bound data has no second level, this lookup
                ' fails and the Catch ends the handler before the layout load and the translation.
                Dim bndGRU1 As UltraGridBand = grid.DisplayLayout.Bands(1)

                ''Group löschen
                bndGRU1.Groups.Clear()
                ' Band 1 follows the same clear-and-add pattern as band 0, but with the key "T2".
                bndGRU1.Groups.Add("T2")
                bndGRU1.GroupHeadersVisible = False
                ' Group headers in band 1 are one line high, although they are hidden by the line
                ' before.
                bndGRU1.GroupHeaderLines = 1

                bndGRU1.ColHeadersVisible = True
                ' Band 1's default colours come from the EKANZ_FARBE_V2/H2 pair, which sets the
                ' lower level apart from band 0's TLANZ colours.
                bndGRU1.Layout.Appearance.ForeColor = EKANZ_FARBE_V2
                bndGRU1.Layout.Appearance.BackColor = EKANZ_FARBE_H2
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' This second zebra call uses the same arguments as the first and now runs after
                ' band 1's band-level colours are set.
                If ZEBRA_EIN = True Then
                    iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End If
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' This is the same walk as for band 0: every column starts Disabled, BEZ gets its
                ' own settings, and all other keys are hidden.
                For Each c As UltraGridColumn In bndGRU1.Columns
                    c.CellActivation = Activation.Disabled
                    Select Case c.Key.ToLower()
                        Case "bez"
                            ' In "GRU" mode the lower level's BEZ is captioned "Untergruppe
                            ' [Gewerk]", while band 0's BEZ is "Obergruppe".
                            c.Header.Caption = "Untergruppe [Gewerk]"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            ' ActivateOnly lets the cell become the active cell without being
                            ' editable, unlike the Disabled BEZ in band 0.
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                ' With zebra off, lower-level cells use the EKANZ_FARBE_V1/H1
                                ' pair, which differs from the V2/H2 pair set on the band above.
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            ' The sort indicator is disabled, so clicking this header does not
                            ' sort band 1 by BEZ.
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bndGRU1.Groups("T2")


                        Case Else
                            c.Hidden = True

                    End Select
                Next
                i = 0
                ' BEZ is the only visible column in band 1 and takes position 0.
                bndGRU1.Columns("BEZ").Header.VisiblePosition = i : i += 1

            Catch ex As Exception
                ' Any exception in the "GRU" branch ends the handler here, so neither the stored
                ' layout nor the translation is applied for that pass.
                Exit Sub
            End Try
        ElseIf DRANZ_AUSGABE = "GEW" Then
            Try
                Dim grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                grid = sender

                ' The band 0 setup below matches the "GRU" branch step for step, except for the
                ' caption of BEZ.
                Dim bnd As UltraGridBand = grid.DisplayLayout.Bands(0)

                bnd.ColHeadersVisible = True
                bnd.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                bnd.Header.Appearance.FontData.Underline = DefaultableBoolean.True
                bnd.Layout.Appearance.ForeColor = TLANZ_FARBE_V
                bnd.Layout.Appearance.BackColor = TLANZ_FARBE_H

                ''Group löschen
                bnd.Groups.Clear()
                ' A single group "T1" again holds the only visible band 0 column.
                bnd.Groups.Add("T1")

                bnd.GroupHeadersVisible = False
                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False

                ' Auto-fit applies here as well, so band 0's single 200-wide BEZ column fills the
                ' whole grid width.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.Yes
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                ' This branch uses the same filter_aus_16 image on the row selector header as the
                ' other two branches.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True

                ' As in the "GRU" branch, this comes after the Silver lines, so TLANZ_FARBE_H
                ' remains the border colour.
                e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.MaxSelectedRows = 0

                '+++ Iss#484
                e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
                '--------

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                Me.DRANZ.AllowDrop = False

                ' Every band 0 column starts Disabled, and only BEZ is kept visible.
                For Each c As UltraGridColumn In bnd.Columns
                    c.CellActivation = Activation.Disabled
                    Select Case c.Key.ToLower()
                        Case "bez"
                            ' "Tätigkeit/Gewerk" is the band 0 caption in this mode and the band 1
                            ' caption in the Else mode.
                            c.Header.Caption = "Tätigkeit/Gewerk"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.Disabled
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' A checked tsm_SW overrides the TLANZ colours set just above.
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            ' Puts BEZ into group "T1" of band 0.
                            c.Group = bnd.Groups("T1")


                        Case Else
                            c.Hidden = True

                    End Select
                Next

                i = 0
                ' BEZ takes position 0 in band 0.
                bnd.Columns("BEZ").Header.VisiblePosition = i : i += 1

                ''' <summary>
                ''' AUSGABE ZEBRA 
                ''' </summary>
                If ZEBRA_EIN = True Then
                    ' Zebra colouring is applied after band 0 is set up, and again after band 1.
                    iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End If

                ' Band 1 here carries the contact-style columns. If the data has no child level,
                ' the lookup fails and the Catch ends the handler.
                Dim bnd1 As UltraGridBand = grid.DisplayLayout.Bands(1)

                ''Group löschen
                bnd1.Groups.Clear()
                ' Group "T2" receives all ten visible band 1 columns below.
                bnd1.Groups.Add("T2")
                bnd1.GroupHeadersVisible = False
                bnd1.GroupHeaderLines = 1

                bnd1.ColHeadersVisible = True
                bnd1.Layout.Appearance.ForeColor = EKANZ_FARBE_V2
                ' The band default uses the EKANZ_FARBE_V2/H2 pair, as in the "GRU" branch.
                bnd1.Layout.Appearance.BackColor = EKANZ_FARBE_H2
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                If ZEBRA_EIN = True Then
                    iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End If
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' Ten keys are handled here. Each gets ActivateOnly, row selection on click, no
                ' filtering, no sort indicator and group "T2", and they differ only in caption and
                ' width.
                For Each c As UltraGridColumn In bnd1.Columns
                    c.CellActivation = Activation.Disabled
                    Select Case c.Key.ToLower()
                        ' IDT is captioned "Ident" and is the narrowest column at 40.
                        Case "idt"
                            'IDT
                            c.Header.Caption = "Ident"
                            c.Width = 40
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")
                        Case "bez"
                            ' In band 1 the BEZ column is captioned "Name", not "Tätigkeit/Gewerk"
                            ' as in band 0.
                            c.Header.Caption = "Name"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' TEL is shown as "Telefon" with width 100.
                        Case "tel"
                            c.Header.Caption = "Telefon"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' EM1 is shown as "eMail" with width 100.
                        Case "em1"
                            c.Header.Caption = "eMail"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' BEM gets width 200, the same as Name, which makes it the widest column
                        ' together with Name.
                        Case "bem"
                            c.Header.Caption = "Bemerkungen"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' MA1 through MA5 all share the caption "Ansprechpartner" and width 100,
                        ' so five columns with the same title appear side by side.
                        Case "ma1"
                            c.Header.Caption = "Ansprechpartner"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' Same settings as MA1.
                        Case "ma2"
                            c.Header.Caption = "Ansprechpartner"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' Same settings as MA1.
                        Case "ma3"
                            c.Header.Caption = "Ansprechpartner"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' Same settings as MA1.
                        Case "ma4"
                            c.Header.Caption = "Ansprechpartner"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' Same settings as MA1.
                        Case "ma5"
                            c.Header.Caption = "Ansprechpartner"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bnd1.Groups("T2")

                        ' Any other key in band 1 is hidden.
                        Case Else
                            c.Hidden = True

                    End Select
                Next
                ' The counter hands out IDT 0, BEZ 1, TEL 2, EM1 3, BEM 4 and MA1 5 through MA5 9.
                ' Auto-fit then scales the widths 40+200+100+100+200+5×100 = 1140 to the grid, so
                ' IDT keeps about 40/1140, near 3.5 percent of the row.
                i = 0
                bnd1.Columns("IDT").Header.VisiblePosition = i : i += 1
                bnd1.Columns("BEZ").Header.VisiblePosition = i : i += 1
                bnd1.Columns("TEL").Header.VisiblePosition = i : i += 1
                bnd1.Columns("EM1").Header.VisiblePosition = i : i += 1
                bnd1.Columns("BEM").Header.VisiblePosition = i : i += 1
                bnd1.Columns("MA1").Header.VisiblePosition = i : i += 1
                bnd1.Columns("MA2").Header.VisiblePosition = i : i += 1
                bnd1.Columns("MA3").Header.VisiblePosition = i : i += 1
                bnd1.Columns("MA4").Header.VisiblePosition = i : i += 1
                bnd1.Columns("MA5").Header.VisiblePosition = i : i += 1
            Catch ex As Exception
                ' An exception in the "GEW" branch ends the handler here, before the layout load
                ' and the translation.
                Exit Sub
            End Try

        Else
            ' In the Else mode the contact-style columns sit in band 0 and the "Tätigkeit/Gewerk"
            ' column in band 1, the reverse of the "GEW" arrangement.
            Try
                Dim grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                grid = sender

                ' In this branch the variable bndGRU1 refers to band 0, not to the child band as
                ' in the "GRU" branch.
                Dim bndGRU1 As UltraGridBand = grid.DisplayLayout.Bands(0)

                bndGRU1.ColHeadersVisible = True
                bndGRU1.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                bndGRU1.Header.Appearance.FontData.Underline = DefaultableBoolean.True
                bndGRU1.Layout.Appearance.ForeColor = TLANZ_FARBE_V
                bndGRU1.Layout.Appearance.BackColor = TLANZ_FARBE_H

                ''Group löschen
                bndGRU1.Groups.Clear()
                ' Group "T1" receives the four visible band 0 columns below.
                bndGRU1.Groups.Add("T1")

                bndGRU1.GroupHeadersVisible = False
                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False

                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.Yes
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                ' The row selector header gets the same image as in the other two branches.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True

                ' As in the other branches, TLANZ_FARBE_H replaces the Silver border colour set
                ' above.
                e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.MaxSelectedRows = 0

                '+++ Iss#484
                e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
                '--------

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                Me.DRANZ.AllowDrop = False

                ' Four keys stay visible in band 0: IDT, BEZ, TEL and EM1. Their widths add to
                ' 40+200+100+100 = 440, so after auto-fit IDT keeps about 9 percent of the row.
                For Each c As UltraGridColumn In bndGRU1.Columns
                    c.CellActivation = Activation.Disabled
                    Select Case c.Key.ToLower()
                        Case "idt"
                            'IDT
                            c.Header.Caption = "Ident"
                            c.Width = 40
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bndGRU1.Groups("T1")
                        Case "bez"
                            ' BEZ is captioned "Name" in this band, matching the "GEW" child band.
                            c.Header.Caption = "Name"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bndGRU1.Groups("T1")

                        Case "tel"
                            ' TEL is shown as "Telefon" with width 100.
                            c.Header.Caption = "Telefon"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bndGRU1.Groups("T1")

                        Case "em1"
                            ' EM1 is shown as "eMail" with width 100. BEM and MA1 to MA5 are not
                            ' listed here, so they are hidden by the Case Else.
                            c.Header.Caption = "eMail"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Activation.ActivateOnly
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = EKANZ_FARBE_V1
                                c.CellAppearance.BackColor = EKANZ_FARBE_H1
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.SortIndicator = SortIndicator.Disabled
                            c.Group = bndGRU1.Groups("T1")


                        Case Else
                            c.Hidden = True

                    End Select
                Next

                ' The counter restarts at 0 and advances once per assignment, so the five lines
                ' below hand out positions 0 through 4 in the order written.
                i = 0
                bndGRU1.Columns("BEZ").Header.VisiblePosition = i : i += 1
                bndGRU1.Columns("IDT").Header.VisiblePosition = i : i += 1
                bndGRU1.Columns("BEZ").Header.VisiblePosition = i : i += 1
                bndGRU1.Columns("TEL").Header.VisiblePosition = i : i += 1
                bndGRU1.Columns("EM1").Header.VisiblePosition = i : i += 1

                ''' <summary>
                ''' AUSGABE ZEBRA 
                ''' </summary>
                If ZEBRA_EIN = True Then
                    ' Zebra colouring is applied after band 0 is set up, and again after band 1.
                    iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End If

                ' Band 1 in this mode shows only BEZ. Unlike the child band of the other branches,
                ' it also gets bold, underlined headers and the TLANZ colours.
                Dim bndGRU2 As UltraGridBand = grid.DisplayLayout.Bands(1)
                bndGRU2.ColHeadersVisible = True
                bndGRU2.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                bndGRU2.Header.Appearance.FontData.Underline = DefaultableBoolean.True
                bndGRU2.Layout.Appearance.ForeColor = TLANZ_FARBE_V
                bndGRU2.Layout.Appearance.BackColor = TLANZ_FARBE_H

                ''Group löschen
                bndGRU2.Groups.Clear()
                ' Band 1 gets group "T2". No GroupHeaderLines value is set here, unlike the other
                ' branches' child band.
                bndGRU2.Groups.Add("T2")
                bndGRU2.GroupHeadersVisible = False
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                If ZEBRA_EIN = True Then
                    iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                    grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End If
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' Every band 1 column starts Disabled, and only BEZ is kept visible.
                For Each c As UltraGridColumn In bndGRU2.Columns
                    c.CellActivation = Activation.Disabled
                    Select Case c.Key.ToLower()

                        Case "bez"
                            ' The caption matches band 0 of the "GEW" mode, because the same
                            ' column now sits on the lower level.
                            c.Header.Caption = "Tätigkeit/Gewerk"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' BEZ stays Disabled here. This is the only child-band column across
                            ' the three branches that cannot become active.
                            c.CellActivation = Activation.Disabled
                            c.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                ' With zebra off, these cells use the TLANZ pair, matching the
                                ' band-level colours set above.
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            If tsm_SW.Checked Then
                                c.CellAppearance.ForeColor = Color.Black
                                c.CellAppearance.BackColor = Color.White
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Group = bndGRU2.Groups("T2")

                        Case Else
                            c.Hidden = True
                    End Select
                Next
                i = 0
                ' BEZ takes position 0 in band 1.
                bndGRU2.Columns("BEZ").Header.VisiblePosition = i : i += 1

            Catch ex As Exception
                ' An exception in the Else branch ends the handler here, before the layout load
                ' and the translation.
                Exit Sub
            End Try
        End If

        ' The optional layout load and the grid translation on the last line run only after a
        ' branch has completed without an exception. They act on the captions and settings
        ' assigned above, and the translation runs whether or not iBSLayoutVerwalten is set.
        If DRANZ.iBSLayoutVerwalten Then
            ' Layout laden
            Me.DRANZ.iBSLayoutLaden()
        End If
        ' Übersetzen 
        GL.iBSTranslate.iBSTranslateGrid(Me.DRANZ)
    End Sub
#End Region
End Class
