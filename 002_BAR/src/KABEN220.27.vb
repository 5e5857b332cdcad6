' Styles the TLANZ grid of the KABEN220 form whenever its layout is initialized, picking one of
' three column setups from the form's tlgru and tltre flags. With tlgru set, band 0 shows only a
' "bez" text without headers and band 1 lists positions with headers in a fixed column order,
' after which the handler returns early. With tltre set, up to four bands each show only a "tx"
' text, and tlst3, tlst2 and tlst1 decide how many child bands are styled. Otherwise band 0
' becomes a flat list with numbered row selectors, placed in one row-layout group. After the tltre
' and default setups, the active row is colored in every band, a saved layout may be loaded, and
' the grid is translated.
Imports Infragistics.Win

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The flags are read when the event fires, so changing tlgru, tltre or the tlst values later
    ''' has no effect until the layout is initialized again.
    ''' </summary>
    Private Sub TLANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TLANZ.InitializeLayout
        ' tlgru is tested first, so if tlgru and tltre are both True only this branch runs.
        If tlgru = True Then
            Try

                ' Assigning sender to an iBSuGrid converts it at run time; if the sender were
                ' another type, the conversion would throw and the Catch below would report it.
                Dim Grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                Grid = sender
                'Hauptband
                Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(0)
                ' Band 0 rows show their single text with no header line, in the OZANZ_FARBE_V/H
                ' colors that its only visible column also uses.
                Band.ColHeadersVisible = False

                Band.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                Band.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                ' Settings on e.Layout apply to every band, including band 1, unless a band or
                ' column setting below replaces them.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' This fit style does not stay in effect, because the tsm_GRID_FIX check further
                ' down always assigns AutoFitStyle again.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                ' Filtering is off for the whole grid here, and only the band 1 columns turn it
                ' back on one by one.
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Clicking any cell selects its whole row; SelectTypeRow Single then keeps the
                ' selection to one row at a time.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.Custom
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                ' These are the values that remain in effect: row and cell borders end as
                ' OZANZ_FARBE_H after passing through Silver and Transparent, and the grid border
                ' ends as Raised, because each later assignment replaces the earlier one.
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Raised
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.AllCells

                e.Layout.Override.RowSpacingAfter = -10
                ' Hover colors are set on TLANZ directly and only in this branch, so the tltre and
                ' default views get no hot-track colors from this handler.
                TLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                TLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Each band 0 column is disabled, and its key is lowered before matching, so "BEZ"
                ' and "bez" both hit the first case while any other key, for example "id", is
                ' hidden.
                For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
                    ' Disabled cells cannot be activated or edited; together with the RowSelect
                    ' click action, user clicks only ever select rows.
                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    Dim Key As String
                    Key = Column.Key.ToLower
                    Select Case Key
                        Case "bez"
                            ' The caption is emptied although the band's headers are hidden, so
                            ' nothing shows even if ColHeadersVisible is switched on later.
                            Column.Header.Caption = ""
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            Column.Hidden = True
                    End Select
                Next

                'Positionen
                Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(1)
                Band1.ColHeadersVisible = True

                ' With the menu item checked, columns keep the widths assigned below; otherwise
                ' ResizeAllColumns scales them to fill the grid, so 20, 60, 20, 30 and 30 act as
                ' proportions, for example "bez" receives 60 of 160 parts of the width.
                If tsm_GRID_FIX.Checked = True Then
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                End If
                ' Same matching rule as band 0: only tnr, bez, dim, std and kos stay visible, each
                ' with a caption, a width, the EKANZ_FARBE_V2/H2 colors and filtering allowed, and
                ' every other column is hidden.
                For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns
                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled


                    Dim Key As String
                    Key = Column.Key.ToLower
                    Select Case Key
                        Case "tnr"
                            Column.Header.Caption = "Nr."
                            Column.Width = 20
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            Column.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            Column.AllowRowFiltering = DefaultableBoolean.True
                        Case "bez"
                            Column.Header.Caption = "Bezeichnung"
                            Column.Width = 60
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            Column.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            Column.AllowRowFiltering = DefaultableBoolean.True
                        Case "dim"
                            Column.Header.Caption = "ME"
                            Column.Width = 20
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            Column.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            Column.AllowRowFiltering = DefaultableBoolean.True
                        ' The numeric columns "std" and "kos" right-align their cells and center
                        ' their headers, unlike the left-aligned text columns above.
                        Case "std"
                            Column.Header.Caption = "h"
                            Column.Width = 30
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            Column.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            Column.AllowRowFiltering = DefaultableBoolean.True
                        Case "kos"
                            Column.Header.Caption = "Preis €"
                            Column.Width = 30
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            Column.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            Column.AllowRowFiltering = DefaultableBoolean.True
                        Case Else
                            Column.Hidden = True

                    End Select
                Next
            Catch ex As Exception
                ' Any failure while styling is reported through GL.Fehlermeldung, and Exit Sub
                ' then skips the column order, Show and translation that follow.
                Dim Err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try


            'Hinzugefügt am 02.07.2019
            Dim m As Integer = 0

            'Positionen

            e.Layout.Bands(1).Columns("TNR").Header.VisiblePosition = m
            ' m grows by one after each assignment, so TNR gets position 0, BEZ 1, DIM 2, STD 3
            ' and KOS 4; moving a pair of lines reorders the columns without renumbering.
            m += 1

            e.Layout.Bands(1).Columns("BEZ").Header.VisiblePosition = m
            m += 1


            e.Layout.Bands(1).Columns("DIM").Header.VisiblePosition = m
            m += 1

            e.Layout.Bands(1).Columns("STD").Header.VisiblePosition = m
            m += 1

            e.Layout.Bands(1).Columns("KOS").Header.VisiblePosition = m
            m += 1


            ' The grid is shown and translated here, and Exit Sub returns before the shared part
            ' at the end, so in this mode the active-row colors are not set and iBSLayoutLaden is
            ' never called.
            TLANZ.Show()
            GL.iBSTranslate.iBSTranslateGrid(TLANZ)
            Exit Sub
        ElseIf tltre = True Then
            Try
                Dim Grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                Grid = sender
                'Hauptband
                Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(0)
                Band.ColHeadersVisible = False

                Band.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                Band.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' Unlike the tlgru branch, nothing later in this branch changes the fit style, so
                ' ExtendLastColumn stays in effect here.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.Custom
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent


                ' As in the tlgru branch, these later assignments are the border colors that take
                ' effect, replacing the Silver and Transparent values set above.
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Raised
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.AllCells

                e.Layout.Override.RowSpacingAfter = -10

                ' Band 0 keeps only "tx" visible; the key is lowered before matching, so any other
                ' column, whatever its case, is hidden.
                For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    Dim Key As String
                    Key = Column.Key.ToLower
                    Select Case Key
                        Case "tx"
                            Column.Header.Caption = ""
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            Column.Hidden = True
                    End Select
                Next
                ' tlst3 is tested first, so a positive tlst3 styles bands 1 to 3 regardless of
                ' tlst2 and tlst1; for example tlst3 = 0 and tlst2 = 5 styles bands 1 and 2. If
                ' none of the three is positive, only band 0 is styled.
                If tlst3 > 0 Then
                    ' Bands(1) to Bands(3) must all exist when tlst3 is positive; a missing band
                    ' makes the indexer throw, which the Catch reports before leaving the handler.
                    Dim Band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(1)
                    ' Each child band repeats the band 0 rule: headers off, cells disabled, only
                    ' "tx" visible in the OZANZ colors.
                    Band3.ColHeadersVisible = False
                    For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band3.Columns
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Dim Key As String
                        Key = Column.Key.ToLower
                        Select Case Key
                            Case "tx"
                                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                Column.Hidden = True
                        End Select
                    Next
                    Dim Band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(2)
                    Band4.ColHeadersVisible = False
                    For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band4.Columns
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Dim Key As String
                        Key = Column.Key.ToLower
                        Select Case Key
                            Case "tx"
                                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                Column.Hidden = True
                        End Select
                    Next
                    Dim Band5 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(3)
                    Band5.ColHeadersVisible = False
                    For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band5.Columns
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Dim Key As String
                        Key = Column.Key.ToLower
                        Select Case Key
                            Case "tx"
                                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                Column.Hidden = True
                        End Select
                    Next
                ElseIf tlst2 > 0 Then
                    Dim Band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(1)
                    Band3.ColHeadersVisible = False
                    For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band3.Columns
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Dim Key As String
                        Key = Column.Key.ToLower
                        Select Case Key
                            Case "tx"
                                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                Column.Hidden = True
                        End Select
                    Next
                    Dim Band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(2)
                    Band4.ColHeadersVisible = False
                    For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band4.Columns
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Dim Key As String
                        Key = Column.Key.ToLower
                        Select Case Key
                            Case "tx"
                                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                Column.Hidden = True
                        End Select
                    Next
                ElseIf tlst1 > 0 Then
                    ' Reached only when tlst3 and tlst2 are both not positive; just band 1 is
                    ' styled.
                    Dim Band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = Grid.DisplayLayout.Bands(1)
                    Band3.ColHeadersVisible = False
                    For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band3.Columns
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Dim Key As String
                        Key = Column.Key.ToLower
                        Select Case Key
                            Case "tx"
                                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                Column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                Column.Hidden = True

                        End Select
                    Next
                End If
            Catch ex As Exception
                ' Exit Sub on failure skips the active-row colors, layout loading and translation
                ' at the end of the handler.
                Dim Err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        Else
            Try
                ' Band 0 is rebuilt as a single row-layout group, starting from a cleared state
                ' each time the layout is initialized.
                Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                ' LevelCount 1 keeps every row on one line, matching the Level 0 given to the
                ' visible columns below.
                Band.LevelCount = 1
                ' Groups and group-by columns are cleared first, so adding "T1" on a repeated
                ' InitializeLayout does not meet a group that already exists with that key.
                Band.Groups.Clear()
                Band.ClearGroupByColumns()
                Band.GroupHeadersVisible = False

                ' Every column, hidden or not, is placed in this one group, and its group header
                ' stays invisible because GroupHeadersVisible is False.
                Band.Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' Same tsm_GRID_FIX rule as in the tlgru branch; with ResizeAllColumns the widths
                ' 50, 190, 30 and 50 act as proportions, so "bz" receives 190 of 320 parts.
                If tsm_GRID_FIX.Checked = True Then
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                End If

                ' Unlike the other two modes, blank rows fill the space below the data, and row
                ' selectors are shown and numbered by visible index, so the numbers follow the
                ' displayed order rather than the order of the data.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

                ' At most one row can be selected at a time in this list.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnScrollbarSeparator

                ' Only oz, bz, me and ek remain visible after the key is lowered; every other
                ' column is hidden but still belongs to group T1.
                For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Column.Group = Band.Groups("T1")

                    Dim Key As String
                    Key = Column.Key.ToLower
                    Select Case Key
                        Case "oz"
                            Column.Header.Caption = "Nummer"
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                        Case "bz"
                            Column.Header.Caption = "Bezeichnung"
                            Column.Width = 190
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                            Column.Level = 0
                        Case "me"
                            Column.Header.Caption = "ME"
                            Column.Width = 30
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                            Column.Level = 0
                        ' "ek" is the only column here whose header and cells are right-aligned,
                        ' so the amounts line up at their right edge.
                        Case "ek"
                            Column.Header.Caption = "Kosten €"
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0



                        Case Else
                            Column.Hidden = True
                    End Select
                Next

                'positionen
                Dim l As Integer = 0

                ' l counts up from 0, so OZ, BZ, ME and EK take visible positions 0 to 3 in that
                ' order; these lines are inside the Try, so a missing key is reported by the Catch
                ' below.
                e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = l
                l = l + 1

                e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = l
                l = l + 1

                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = l
                l = l + 1

                e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = l
                l = l + 1

            Catch ex As Exception
                ' On failure the handler leaves before the active-row colors, layout loading and
                ' translation.
                Dim Err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If



        ' Runs only after the tltre and default setups: each band of TLANZ gets the AKT_ZEILE_V/H
        ' colors for its active row, set per band so child bands in the tltre view are highlighted
        ' the same way as band 0.
        Try
            For Each b As Infragistics.Win.UltraWinGrid.UltraGridBand In TLANZ.DisplayLayout.Bands

                With b.Override
                    'ermöglichen aktuelle Zellengestaltung
                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            ' A failure while coloring stops the handler before layout loading and translation.
            Dim Err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try


        ' iBSLayoutLaden runs only when iBSLayoutVerwalten is True and after all the settings
        ' above, so anything it applies is applied on top of them.
        If TLANZ.iBSLayoutVerwalten = True Then
            TLANZ.iBSLayoutLaden()
        End If
        ' Translation runs last, after the captions set above and after any layout loading.
        GL.iBSTranslate.iBSTranslateGrid(TLANZ)
    End Sub


End Class
