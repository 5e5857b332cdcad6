' Configures the OZANZ grid of the KABUP113 form whenever its layout is initialized, in one of two
' modes selected by P_TREE. In tree mode the root band and every child band down to the deepest
' level marked by the G_OZST flags are reduced to one read-only "tx" column with hidden headers; a
' set G_OZST5 instead raises an ASK message saying that this depth is not supported. Otherwise the
' root band becomes a flat read-only position list with four fixed-order columns and optional
' zebra colouring. Both modes report progress in the status bar and end by calling
' iBSTranslateGrid and OZANZ.Show, unless an exception in a layout block was passed to
' GL.Fehlermeldung and the method returned early.
Imports CYLARIA.ENTW.iBS
Imports GL.UFModule
Imports GL.iBSTranslate
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinMaskedEdit
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Partial Friend Class KABUP113
    Inherits iBSForm

    ''' <summary>
    ''' Runs when OZANZ binds its data and builds its layout, before the rows are drawn. P_TREE
    ''' picks the tree or the position layout. Both paths meet at the translate-and-show step at the
    ''' end, which is reached only when no caught exception forced an early Exit Sub.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        If P_TREE Then
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            ' Refresh repaints the form immediately, so the status text is visible while the
            ' longer band setup runs.
            Me.Refresh()
            Try
                Dim OZANZ_GRID As iBSuGrid = Nothing
                ' If sender is not an iBSuGrid, CType throws; the catch below then reports the
                ' error and leaves before the grid is translated and shown.
                OZANZ_GRID = CType(sender, iBSuGrid)
                ' Band 0 is the root level of the tree; the child bands are configured further
                ' down in the G_OZST branch.
                Dim band As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(0)
                band.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                band.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band.Layout.Appearance.BackColor = OZANZ_FARBE_H
                ' Tree mode shows no filler rows below the last node, while position mode turns
                ' them on.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False                                    'Fixierung fixierter Spalten?
                ' ExtendLastColumn stretches the last visible column to the right edge of the
                ' grid; because only "tx" stays visible, that column takes the full width.
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False  'Filtervar. in Spaltenköpfe eingebaut
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button 'zeigt fixierten Header
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                ' AllowAddNew and AllowDelete are off, and every column is set to NoEdit below, so
                ' the tree is read-only and the user can only select and expand rows.
                e.Layout.Override.AllowAddNew = AllowAddNew.No                      'verhindert Anfügungszeile
                e.Layout.Override.AllowDelete = DefaultableBoolean.False            'verhindert Löschen von Zeilen
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' Together with SelectTypeRow Single and MaxSelectedRows = 1 further down, a click
                ' selects the whole row and at most one row is selected at a time.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect       'Markierung ganzer Zeile bei Einfachklick
                e.Layout.Override.RowSelectors = DefaultableBoolean.False           'Zeilenselektor sichtbar
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex   'Nummerierung der Zeilenselektoren
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single 'nur neue Zeile kann selektiert werden
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' CheckOnExpand shows the expansion indicator on each row until the row is first
                ' expanded; a row found to have no children then loses its indicator.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' After the successive assignments, including the Silver ones above, the row and
                ' cell border colours end up as OZANZ_FARBE_H, the same colour as the band
                ' background. The grid lines therefore blend into the background.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                'LVE-62: AppStyle ändert BorderStyle
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                ' After this method runs, Solid is the border style in effect, because this
                ' assignment follows the TwoColor one.
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                'acivecell
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                ' The active cell border uses the form's ActiveCellBorderThickness. The selection
                ' overlay below uses the same value, so the active cell and the selected row get
                ' outlines of equal width, both dark blue.
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                ' The selection overlay draws a frame and a highlight-coloured fill over the
                ' selected row. Without it, a single selected row would be hard to see against the
                ' uniform band colours.
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                ' Hot tracking colours the cell under the mouse pointer light blue with dark blue
                ' text, independently of the selection.
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every column of band 0 becomes non-editable. The key is compared in lower case,
                ' so "TX" and "tx" both match; every other column is hidden, which leaves only the
                ' node text.
                Dim osp As ColumnEnumerator = band.Columns.GetEnumerator
                While osp.MoveNext
                    With CType(osp.Current, UltraGridColumn)
                        .CellActivation = Activation.NoEdit
                        Select Case .Key.ToLower
                            Case "tx"
                                ' The caption is cleared in band 0 only. The child-band loops
                                ' below keep their captions, although their headers are hidden as
                                ' well.
                                .Header.Caption = ""
                                .CellAppearance.TextHAlign = HAlign.Left
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                                .AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                .Hidden = True
                        End Select
                    End With
                End While
                ' The flags are tested from G_OZST5 down, and the first one above zero wins, which
                ' sets how many child bands are configured. Example: G_OZST5 = 0, G_OZST4 = 0 and
                ' G_OZST3 = 2 configure bands 1 to 3 and leave band 4 untouched. Each Bands(n)
                ' access assumes the bound data nests at least that deep; a missing band throws
                ' into the catch below.
                If G_OZST5 > 0 Then
                    ' ASKText is emptied first, so entries from an earlier dialog cannot remain
                    ' among the keyed items set below.
                    ASKText = ""
                    ' PutItemID stores keyed entries in ASKText for ASK: T0 and T1 carry the two
                    ' message lines, and B0 carries the "OK" caption. The remaining T and B keys
                    ' are set explicitly to empty strings.
                    PutItemID(ASKText, "T0", "Stufenhierarchie 5 wird noch nicht unterstützt.")
                    PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater.")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ' In this case no child band gets any layout; only band 0 has been configured.
                    ' After ASK returns, the method still continues to the "Fertig" status, the
                    ' translation and Show.
                    ASK()
                ElseIf G_OZST4 > 0 Then
                    ' Each child band gets the same treatment as band 0: headers off, all columns
                    ' read-only, only "tx" visible and coloured like the root. The difference is
                    ' that the header caption is left as it is.
                    Dim band1 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp1 As ColumnEnumerator = band1.Columns.GetEnumerator
                    While osp1.MoveNext
                        With CType(osp1.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                    ' Band 2 is the second nesting level below the root, configured with identical
                    ' settings.
                    Dim band2 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp2 As ColumnEnumerator = band2.Columns.GetEnumerator
                    While osp2.MoveNext
                        With CType(osp2.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                    ' Band 3 is the third level below the root.
                    Dim band3 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp3 As ColumnEnumerator = band3.Columns.GetEnumerator
                    While osp3.MoveNext
                        With CType(osp3.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                    ' Band 4 is the deepest level in this branch. The bound data must therefore
                    ' supply five bands in total, with indices 0 to 4.
                    Dim band4 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp4 As ColumnEnumerator = band4.Columns.GetEnumerator
                    While osp4.MoveNext
                        With CType(osp4.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                ElseIf G_OZST3 > 0 Then
                    ' For G_OZST3, three child bands (1 to 3) are configured, so four bands must
                    ' exist in total.
                    Dim band1 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp1 As ColumnEnumerator = band1.Columns.GetEnumerator
                    While osp1.MoveNext
                        With CType(osp1.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                    ' This is the second child level of the G_OZST3 branch, with the same column
                    ' rules as band 1.
                    Dim band2 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp2 As ColumnEnumerator = band2.Columns.GetEnumerator
                    While osp2.MoveNext
                        With CType(osp2.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                    ' Band 3 is the last level configured when G_OZST3 is the deepest flag set.
                    Dim band3 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp3 As ColumnEnumerator = band3.Columns.GetEnumerator
                    While osp3.MoveNext
                        With CType(osp3.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                ElseIf G_OZST2 > 0 Then
                    ' For G_OZST2, only child bands 1 and 2 are configured.
                    Dim band1 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp1 As ColumnEnumerator = band1.Columns.GetEnumerator
                    While osp1.MoveNext
                        With CType(osp1.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                    ' Band 2 is the deepest level configured in the G_OZST2 branch.
                    Dim band2 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp2 As ColumnEnumerator = band2.Columns.GetEnumerator
                    While osp2.MoveNext
                        With CType(osp2.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                ElseIf G_OZST1 > 0 Then
                    ' For G_OZST1, only the first child band is configured.
                    Dim band1 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp1 As ColumnEnumerator = band1.Columns.GetEnumerator
                    While osp1.MoveNext
                        With CType(osp1.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                Else
                    ' Even when every G_OZST flag is zero or below, band 1 is still configured.
                    ' Tree mode therefore requires at least one child band; data with only a root
                    ' band throws here, and the error goes to the catch.
                    Dim band1 As UltraGridBand = OZANZ_GRID.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False     'Ansicht der Spaltenheader an/aus
                    Dim osp1 As ColumnEnumerator = band1.Columns.GetEnumerator
                    While osp1.MoveNext
                        With CType(osp1.Current, UltraGridColumn)
                            .CellActivation = Activation.NoEdit
                            Select Case .Key.ToLower
                                Case "tx"
                                    .CellAppearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.TextHAlign = HAlign.Left
                                    .Header.Appearance.BackColor = HeaderFarbe
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                    .AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    .Hidden = True
                            End Select
                        End With
                    End While
                End If
                ' This status text is reached only after every band in the chosen branch was
                ' configured without an exception.
                iBS_SetStatusText("Fertig...")
                Me.Refresh()
            Catch ex As Exception
                ' A stack trace and the exception are passed to GL.Fehlermeldung. Exit Sub then
                ' skips iBSTranslateGrid and OZANZ.Show at the end of the method.
                Dim trace As New System.Diagnostics.StackTrace
                Dim FM As New GL.Fehlermeldung(trace, ex)
                Exit Sub
            End Try
        Else
            ' This is position mode: a flat list in band 0 instead of the tree.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Me.Refresh()
            ' With ZEBRA_EIN set, iBSuGrid_InitFarben receives the grid and two colour pairs.
            ' Without it, cells and rows get solid borders and vertically centred text.
            If ZEBRA_EIN Then
                iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If
            ' spalte counts the visible column positions assigned after the column loop.
            Dim spalte As Integer

            ' neue Spaltenüberschriften
            Try
                ' Band 0 gets a single-level layout with exactly one group, "T1", whose header is
                ' hidden. Clearing Groups first ensures that the band holds only this group each
                ' time the layout is rebuilt.
                Dim band As UltraGridBand = e.Layout.Bands(0)
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns scales every visible column to fill the grid width, so the
                ' widths set below work as proportions. Example: 70, 190, 70 and 20 add up to 350,
                ' so the Kurztext column gets about 190/350, a little over half of the width.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Unlike the tree, the position list fills the unused area with empty filler rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                Dim osp1 As ColumnEnumerator = band.Columns.GetEnumerator
                While osp1.MoveNext
                    With CType(osp1.Current, UltraGridColumn)
                        .CellActivation = Activation.NoEdit
                        ' Every column, visible or hidden, is placed in group T1. Only the four
                        ' keys below keep a caption, a width and level 0; all others are hidden.
                        .Group = band.Groups("T1")
                        Select Case .Key.ToLower
                            Case "droz"
                                ' The header shows the HITS value in brackets; for example, HITS =
                                ' 12 gives the caption "Position [12]".
                                .Header.Caption = "Position [" & HITS & "]"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                ' Explicit colours are set only when zebra is off. In zebra mode,
                                ' colours on the column itself would otherwise cover the colouring
                                ' set up by iBSuGrid_InitFarben.
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                            Case "kurz"
                                .Header.Caption = "Kurztext"
                                .Width = 190
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                            Case "lvme"
                                ' The "LV Menge" column shows a quantity: its values are
                                ' right-aligned, and its header is centred.
                                .Header.Caption = "LV Menge"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                            Case "me__"
                                .Header.Caption = "ME"
                                ' ME__ is the narrowest column, about 20/350 of the width under
                                ' ResizeAllColumns.
                                .Width = 20
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                            Case Else
                                .Hidden = True
                        End Select
                    End With
                End While
                ' The visible order is fixed to DROZ, KURZ, LVME and ME__ at positions 0 to 3,
                ' whatever the column order of the data source; spalte ends at 4. A missing key
                ' throws into the catch below.
                spalte = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = spalte : spalte += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = spalte : spalte += 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = spalte : spalte += 1
                e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = spalte : spalte += 1
            Catch ex As Exception
                ' This path works like the tree-mode catch: the error is reported, and returning
                ' skips the translation and Show.
                Dim trace As New System.Diagnostics.StackTrace
                Dim FM As New GL.Fehlermeldung(trace, ex)
                Exit Sub
            End Try
            ' In zebra mode the active-row colours are set on every band of OZANZ, not only band
            ' 0. They mark the current row on top of the alternating colours.
            If ZEBRA_EIN Then
                Try
                    Dim bandenum As BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator
                    While bandenum.MoveNext
                        With CType(bandenum.Current, UltraGridBand)
                            ' Ozanz_Override refers to the band's own Override object, so the
                            ' assignments below change the band directly.
                            Dim Ozanz_Override As UltraGridOverride = .Override

                            Ozanz_Override.ActiveRowAppearance.ForeColor = AKT_ZEILE_V 'Farbe Text OZANZ Posanz Zebra akt. Zeile
                            Ozanz_Override.ActiveRowAppearance.BackColor = AKT_ZEILE_H   'Farbe Hintergrund OZANZ Posanz Zebra akt.Zeile

                            ' Setting the variable to Nothing drops only the local reference; the
                            ' colours already set on the band remain in place.
                            Ozanz_Override = Nothing
                        End With
                    End While
                Catch ex As Exception
                    ' A failure while colouring the bands is reported the same way and also skips
                    ' the final translation and Show.
                    Dim trace As New System.Diagnostics.StackTrace
                    Dim FM As New GL.Fehlermeldung(trace, ex)
                    Exit Sub
                End Try
            End If
        End If
        ' Both modes reach this only when none of their catch blocks returned early, so
        ' iBSTranslateGrid sees every caption and setting made above.
        iBSTranslateGrid(OZANZ)
        ' The grid is shown only after its layout, colours and translation are complete.
        OZANZ.Show()
    End Sub
End Class
