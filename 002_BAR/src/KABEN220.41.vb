' Sets up the MAANZ grid each time its layout is initialized, and picks one of three setups from
' the form's flags. When magru is set, the top band shows a single headerless bez column and the
' child band lists TNR, BEZ, PRE, DIM and VOM in a fixed order. When matre is set instead, each
' band down to the depth given by mast3, mast2 or mast1 shows only its tx column. Otherwise a
' single flat band shows OZ, BZ, ME and EK inside one column group. Every setup makes all cells
' read-only and hides any column it does not name. Afterwards the saved layout is loaded if the
' grid manages one and the grid is translated; only the matre and flat setups also recolor the
' active row in every band.
Imports System.Drawing.Printing
Imports GL
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm



    ''' <summary>
    ''' The Handles clause binds this only to MAANZ.InitializeLayout, so sender is that grid. magru
    ''' is tested before matre, so when both are set the magru setup is the one applied.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout

        ' Running visible position used to place columns from left to right. It starts again at 0
        ' in each branch that orders columns.
        Dim ipos As Integer

        ' Two-level setup. Band 0 rows act as headerless caption rows that show only bez, and band
        ' 1 holds the detail columns. An exception anywhere in this Try ends the handler before
        ' the column order, Show, layout load and translation below.
        If magru Then
            Try

                ' The cast throws if sender is not an iBSuGrid, and the Catch below then takes
                ' over.
                Dim uG0 As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                uG0 = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                With uG0.DisplayLayout.Bands(0)

                    ' Lines that start with e.Layout change the whole layout even though they sit
                    ' inside the band 0 With block. Only the lines that begin with a bare dot
                    ' apply to band 0 alone.
                    e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                    ' With column headers off, band 0 shows its rows as plain text lines above
                    ' their child rows.
                    .ColHeadersVisible = False
                    .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = OZANZ_FARBE_H
                    e.Layout.EmptyRowSettings.ShowEmptyRows = False

                    e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                    e.Layout.UseFixedHeaders = False
                    ' This value is provisional: the band 1 block below assigns AutoFitStyle again
                    ' on the same layout, and that later value is the one left in place.
                    e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

                    e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                    e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                    e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                    e.Layout.Override.AllowAddNew = AllowAddNew.No
                    e.Layout.Override.AllowDelete = DefaultableBoolean.False
                    e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

                    e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                    e.Layout.Override.RowSelectors = DefaultableBoolean.False
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                    e.Layout.Override.HeaderStyle = HeaderStyle.Default
                    e.Layout.Override.SelectTypeCell = SelectType.Single
                    e.Layout.Override.SelectTypeCol = SelectType.None
                    e.Layout.Override.SelectTypeRow = SelectType.Single
                    ' HeaderStyle is assigned twice in this block. Standard comes later, so it is
                    ' the value that remains.
                    e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                    e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Never
                    e.Layout.GroupByBox.Hidden = True
                    ' The row border color is assigned Silver, then Transparent, then
                    ' OZANZ_FARBE_H. The layout border style is assigned WindowsVista, then Solid.
                    ' In each case only the last assignment stays in effect.
                    e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                    e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    e.Layout.BorderStyle = UIElementBorderStyle.WindowsVista
                    e.Layout.BorderStyle = UIElementBorderStyle.Solid
                    e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.GoToFirst

                    e.Layout.Override.RowSpacingAfter = -10
                    ' Hot-track colors are set through MAANZ.DisplayLayout rather than e.Layout.
                    ' The matre and flat setups set the same values.
                    MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' Every band 0 column becomes read-only. The key is lower-cased before
                    ' matching, so BEZ, Bez and bez all reach the bez case, and any other key is
                    ' hidden.
                    For Each column As UltraGridColumn In CType(.Columns, ColumnsCollection)
                        column.CellActivation = Activation.NoEdit
                        Select Case column.Key.ToLower
                            Case "bez"
                                ' The caption stays empty because band 0 headers are turned off.
                                ' This column turns filtering back on for itself, while the
                                ' layout-wide default above leaves it off.
                                column.Header.Caption = ""
                                column.CellAppearance.TextHAlign = HAlign.Left
                                column.Header.Appearance.TextHAlign = HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                                column.AllowRowFiltering = DefaultableBoolean.True
                            Case Else
                                column.Hidden = True
                        End Select

                    Next


                    ' Bands(1) exists only when the bound data has a child level. If it has none,
                    ' the index throws and the Catch ends the handler.
                    With uG0.DisplayLayout.Bands(1)

                        .ColHeadersVisible = True

                        ' The tsm_GRID_FIX menu check chooses between keeping the column widths
                        ' set below (None) and scaling every column to the grid width
                        ' (ResizeAllColumns). Either value replaces the ExtendLastColumn set
                        ' earlier.
                        If tsm_GRID_FIX.Checked Then
                            e.Layout.AutoFitStyle = AutoFitStyle.None

                        Else
                            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                        End If

                        ' Same pattern as band 0. Each column is read-only, each known key gets a
                        ' caption, width, alignment and the EKANZ colors with filtering on, and
                        ' any other key is hidden.
                        For Each column As UltraGridColumn In CType(.Columns, ColumnsCollection)
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                ' The starting widths of 20, 60, 30, 20 and 20 give Bezeichnung
                                ' the widest column and Nr., ME and Vom the narrowest.
                                Case "tnr"
                                    column.Header.Caption = "Nr."
                                    column.Width = 20
                                    column.CellAppearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe
                                    column.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                    column.CellAppearance.BackColor = EKANZ_FARBE_H2
                                    column.AllowRowFiltering = DefaultableBoolean.True
                                Case "bez"
                                    column.Header.Caption = "Bezeichnung"
                                    column.Width = 60
                                    column.CellAppearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe
                                    column.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                    column.CellAppearance.BackColor = EKANZ_FARBE_H2
                                    column.AllowRowFiltering = DefaultableBoolean.True
                                Case "pre"
                                    ' Price cells are right-aligned so the digits line up, while
                                    ' their header is centered.
                                    column.Header.Caption = "Preis €"
                                    column.Width = 30
                                    column.CellAppearance.TextHAlign = HAlign.Right
                                    column.Header.Appearance.TextHAlign = HAlign.Center
                                    column.Header.Appearance.BackColor = HeaderFarbe
                                    column.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                    column.CellAppearance.BackColor = EKANZ_FARBE_H2
                                    column.AllowRowFiltering = DefaultableBoolean.True
                                Case "dim"
                                    column.Header.Caption = "ME"
                                    column.Width = 20
                                    column.CellAppearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe
                                    column.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                    column.CellAppearance.BackColor = EKANZ_FARBE_H2
                                    column.AllowRowFiltering = DefaultableBoolean.True
                                Case "vom"
                                    column.Header.Caption = "Vom"
                                    column.Width = 20
                                    ' Vom cells are centered, but the header stays left-aligned
                                    ' like the others.
                                    column.CellAppearance.TextHAlign = HAlign.Center
                                    column.Header.Appearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe
                                    column.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                    column.CellAppearance.BackColor = EKANZ_FARBE_H2
                                    column.AllowRowFiltering = DefaultableBoolean.True
                                Case Else
                                    column.Hidden = True
                            End Select

                        Next

                    End With
                End With

            Catch ex As Exception

                ' The exception is passed to Fehlermeldung together with the current stack trace.
                ' The handler then returns at once, so this run skips the column order, Show,
                ' layout load and translation.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub

            End Try

            ' The column order is set outside the Try, so every key looked up here must be present
            ' in band 1. The positions come out as TNR 0, BEZ 1, PRE 2, DIM 3 and VOM 4. The last
            ' increment leaves ipos at 5, and that value is not read again.
            ipos = 0
            e.Layout.Bands(1).Columns("TNR").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(1).Columns("BEZ").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(1).Columns("PRE").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(1).Columns("DIM").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(1).Columns("VOM").Header.VisiblePosition = ipos
            ipos = ipos + 1

            ' The grid is made visible here, before its saved layout is loaded. This branch sets
            ' no active-row colors, because the loop that does so lies in the Else part.
            MAANZ.Show()
            ' The saved layout is loaded only when iBSLayoutVerwalten is true, and only after all
            ' the defaults above have been applied.
            If MAANZ.iBSLayoutVerwalten Then MAANZ.iBSLayoutLaden()

            ' Translation runs last, after the captions set above and any loaded layout.
            iBSTranslate.iBSTranslateGrid(MAANZ)

        Else

            ' Tree setup. Every band configured here shows only a headerless tx column, so the
            ' levels appear as nested text rows.
            If matre = True Then

                Try

                    Dim uG0 As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                    uG0 = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                    ' Band 0 gets the same styling as the magru setup, except that its only
                    ' visible column is tx and filtering stays off for that column too.
                    With uG0.DisplayLayout.Bands(0)

                        .ColHeadersVisible = False
                        .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                        .Layout.Appearance.BackColor = OZANZ_FARBE_H
                        e.Layout.EmptyRowSettings.ShowEmptyRows = False

                        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                        e.Layout.UseFixedHeaders = False
                        ' This setup never reads tsm_GRID_FIX, so ExtendLastColumn stays in force
                        ' for it.
                        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

                        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                        e.Layout.Override.AllowAddNew = AllowAddNew.No
                        e.Layout.Override.AllowDelete = DefaultableBoolean.False
                        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

                        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                        e.Layout.Override.RowSelectors = DefaultableBoolean.False
                        e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                        e.Layout.Override.HeaderStyle = HeaderStyle.Default

                        e.Layout.Override.SelectTypeCell = SelectType.Single
                        e.Layout.Override.SelectTypeCol = SelectType.None
                        e.Layout.Override.SelectTypeRow = SelectType.Single
                        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                        e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Never
                        e.Layout.GroupByBox.Hidden = True
                        e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                        e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                        e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                        e.Layout.BorderStyle = UIElementBorderStyle.WindowsVista
                        e.Layout.BorderStyle = UIElementBorderStyle.Solid
                        e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.GoToFirst

                        e.Layout.Override.RowSpacingAfter = -10
                        MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                        MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                        ' Matching is case-insensitive, as in the other blocks, and every column
                        ' except tx is hidden.
                        For Each column As UltraGridColumn In CType(.Columns, ColumnsCollection)
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.Header.Caption = ""
                                    column.CellAppearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.TextHAlign = HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next

                        ' mast3, mast2 and mast1 are tested in that order, and only the first
                        ' positive one applies. mast3 styles bands 1 to 3, mast2 styles bands 1
                        ' and 2, and mast1 styles band 1 only. For example, with mast3 = 0, mast2
                        ' = 4 and mast1 = 7, two child bands are styled. If none is positive, the
                        ' child bands keep their defaults. Each band indexed must exist, or the
                        ' index throws into the Catch.
                        If mast3 > 0 Then

                            With uG0.DisplayLayout.Bands(1)

                                ' Child bands hide their headers as well, so their tx column gets
                                ' no caption; only its alignment and colors are set.
                                .ColHeadersVisible = False

                                Dim column1 As UltraGridColumn
                                For Each column1 In CType(.Columns, ColumnsCollection)
                                    column1.CellActivation = Activation.NoEdit
                                    Select Case column1.Key.ToLower
                                        Case "tx"
                                            column1.CellAppearance.TextHAlign = HAlign.Left
                                            column1.Header.Appearance.TextHAlign = HAlign.Left
                                            column1.Header.Appearance.BackColor = HeaderFarbe
                                            column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                            column1.AllowRowFiltering = DefaultableBoolean.False
                                        Case Else
                                            column1.Hidden = True
                                    End Select
                                Next


                            End With

                            ' Third level, set up the same way as band 1.
                            With uG0.DisplayLayout.Bands(2)

                                .ColHeadersVisible = False

                                Dim column2 As UltraGridColumn
                                For Each column2 In CType(.Columns, ColumnsCollection)
                                    column2.CellActivation = Activation.NoEdit
                                    Select Case column2.Key.ToLower
                                        Case "tx"
                                            column2.CellAppearance.TextHAlign = HAlign.Left
                                            column2.Header.Appearance.TextHAlign = HAlign.Left
                                            column2.Header.Appearance.BackColor = HeaderFarbe
                                            column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                            column2.AllowRowFiltering = DefaultableBoolean.False
                                        Case Else
                                            column2.Hidden = True
                                    End Select
                                Next


                            End With

                            ' Fourth level, reached only when mast3 is positive.
                            With uG0.DisplayLayout.Bands(3)

                                .ColHeadersVisible = False

                                Dim column3 As UltraGridColumn
                                For Each column3 In CType(.Columns, ColumnsCollection)
                                    column3.CellActivation = Activation.NoEdit
                                    Select Case column3.Key.ToLower
                                        Case "tx"
                                            column3.CellAppearance.TextHAlign = HAlign.Left
                                            column3.Header.Appearance.TextHAlign = HAlign.Left
                                            column3.Header.Appearance.BackColor = HeaderFarbe
                                            column3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            column3.CellAppearance.BackColor = OZANZ_FARBE_H
                                            column3.AllowRowFiltering = DefaultableBoolean.False
                                        Case Else
                                            column3.Hidden = True
                                    End Select
                                Next


                            End With

                        ElseIf mast2 > 0 Then


                            ' Two-level depth: bands 1 and 2 get the same tx-only setup as above,
                            ' and any deeper band is left as it is.
                            With uG0.DisplayLayout.Bands(1)

                                .ColHeadersVisible = False


                                Dim column1 As UltraGridColumn
                                For Each column1 In CType(.Columns, ColumnsCollection)
                                    column1.CellActivation = Activation.NoEdit
                                    Select Case column1.Key.ToLower
                                        Case "tx"
                                            column1.CellAppearance.TextHAlign = HAlign.Left
                                            column1.Header.Appearance.TextHAlign = HAlign.Left
                                            column1.Header.Appearance.BackColor = HeaderFarbe
                                            column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                            column1.AllowRowFiltering = DefaultableBoolean.False
                                        Case Else
                                            column1.Hidden = True
                                    End Select
                                Next


                            End With

                            ' The second child band completes the two-level case.
                            With uG0.DisplayLayout.Bands(2)

                                .ColHeadersVisible = False


                                Dim column2 As UltraGridColumn
                                For Each column2 In CType(.Columns, ColumnsCollection)
                                    column2.CellActivation = Activation.NoEdit
                                    Select Case column2.Key.ToLower
                                        Case "tx"
                                            column2.CellAppearance.TextHAlign = HAlign.Left
                                            column2.Header.Appearance.TextHAlign = HAlign.Left
                                            column2.Header.Appearance.BackColor = HeaderFarbe
                                            column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                            column2.AllowRowFiltering = DefaultableBoolean.False
                                        Case Else
                                            column2.Hidden = True
                                    End Select
                                Next


                            End With

                        ElseIf mast1 > 0 Then


                            ' One-level depth: only band 1 gets the tx-only setup.
                            With uG0.DisplayLayout.Bands(1)

                                .ColHeadersVisible = False

                                Dim column1 As UltraGridColumn
                                For Each column1 In CType(.Columns, ColumnsCollection)
                                    column1.CellActivation = Activation.NoEdit
                                    Select Case column1.Key.ToLower
                                        Case "tx"
                                            column1.CellAppearance.TextHAlign = HAlign.Left
                                            column1.Header.Appearance.TextHAlign = HAlign.Left
                                            column1.Header.Appearance.BackColor = HeaderFarbe
                                            column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                            column1.AllowRowFiltering = DefaultableBoolean.False
                                        Case Else
                                            column1.Hidden = True
                                    End Select
                                Next


                            End With


                        End If

                    End With

                Catch ex As Exception

                    ' As in the magru branch, the exception is reported with the stack trace and
                    ' the handler returns. That skips the active-row colors, the layout load and
                    ' the translation.
                    Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
                    Exit Sub

                End Try

            Else

            ' Flat setup. A single band whose columns all sit in group T1 on one level.
            Try

                With e.Layout.Bands(0)

                    ' LevelCount 1 keeps every column of the group on a single row line.
                    .LevelCount = 1

                    ' Groups and group-by columns are cleared first, so each run of this handler
                    ' starts with no groups before T1 is added.
                    .Groups.Clear()
                    .ClearGroupByColumns()


                    ' Group headers are hidden, so T1 only holds the columns together and draws no
                    ' caption of its own.
                    .GroupHeadersVisible = False
                    .Groups.Add("T1")

                    e.Layout.GroupByBox.Hidden = True

                    ' Same width choice as in the magru setup: None keeps the widths set below,
                    ' and ResizeAllColumns fits all columns to the grid.
                    If tsm_GRID_FIX.Checked Then
                        e.Layout.AutoFitStyle = AutoFitStyle.None

                    Else
                        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                    End If
                    ' Empty rows are shown in this setup only; the other two setups turn them off.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                    ' Row selectors are on here, without numbers and with a silver background.
                    ' MaxSelectedRows limits the selection to one row at a time.
                    e.Layout.Override.RowSelectors = DefaultableBoolean.True
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    e.Layout.Override.MaxSelectedRows = 1
                    e.Layout.Override.ShowInkButton = ShowInkButton.Always
                    MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    Dim column As UltraGridColumn

                    ' Every column, hidden or not, joins group T1 before its key is checked. Only
                    ' OZ, BZ, ME and EK stay visible.
                    For Each column In CType(.Columns, ColumnsCollection)
                        column.CellActivation = Activation.NoEdit
                        column.Group = .Groups("T1")
                        Select Case column.Key.ToLower
                            Case "oz"
                                column.Header.Caption = "Nummer"
                                column.Width = 50
                                column.Header.Appearance.TextHAlign = HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.TextHAlign = HAlign.Left
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                                column.AllowRowFiltering = DefaultableBoolean.False
                            Case "bz"
                                column.Header.Caption = "Bezeichnung"
                                column.Width = 190
                                column.Header.Appearance.TextHAlign = HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.TextHAlign = HAlign.Left
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                                column.AllowRowFiltering = DefaultableBoolean.False
                                ' Level 0 is the only level that LevelCount 1 allows. The second,
                                ' identical assignment changes nothing.
                                column.Level = 0
                                column.Level = 0

                            Case "me"
                                column.Header.Caption = "ME"
                                column.Width = 30
                                column.Header.Appearance.TextHAlign = HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.TextHAlign = HAlign.Left
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                                column.AllowRowFiltering = DefaultableBoolean.False
                                column.Level = 0
                                column.Level = 0

                            Case "ek"
                                ' Purchase prices are right-aligned in both the header and the
                                ' cells, unlike the text columns.
                                column.Header.Caption = "Einkauf €"
                                column.Width = 50
                                column.Header.Appearance.TextHAlign = HAlign.Right
                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.TextHAlign = HAlign.Right
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                                column.AllowRowFiltering = DefaultableBoolean.False
                                column.Level = 0

                            Case Else
                                column.Hidden = True
                        End Select
                    Next
                End With

                ' The positions come out as OZ 0, BZ 1, ME 2 and EK 3. These lookups are inside
                ' the Try, so a missing key is reported and ends the handler.
                ipos = 0
                e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = ipos
                ipos = ipos + 1

            Catch ex As Exception

                ' Reporting and leaving here also skips the active-row colors, the layout load and
                ' the translation.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub

            End Try

            End If

            ' Reached after the matre setup or the flat setup. Every band of MAANZ, including
            ' child bands, gets the same active-row foreground and background colors.
            Try

                Dim band As UltraGridBand

                For Each band In MAANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                ' A failure while coloring also returns early, so neither the layout load nor the
                ' translation runs.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            End Try


            ' The saved layout is loaded only when the grid manages one, after all styling of the
            ' chosen setup.
            If MAANZ.iBSLayoutVerwalten Then MAANZ.iBSLayoutLaden()
            ' Translation comes last, so it also covers the captions set above and anything the
            ' loaded layout applied.
            iBSTranslate.iBSTranslateGrid(MAANZ)
        End If


    End Sub
End Class
