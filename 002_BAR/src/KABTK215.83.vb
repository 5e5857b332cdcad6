' Sets up the FIANZ grid's look and behaviour each time it raises InitializeLayout. The top band
' gets a bold, underlined header and the form's TLANZ colours. A single hidden group "T1" is
' created. The grid is read-only, selects whole rows and allows no filtering. Four known columns
' get captions, widths and alignments; the "oz" column is hidden. Zebra colouring or plain solid
' borders follow, depending on the shared ZEBRA_EIN flag. Errors inside the setup are swallowed,
' so the saved-layout load and the translation at the end always run.
Imports c1 = combit.ListLabel27
Imports System.Data.OleDb
Imports CYLARIA.ENTW.iBS


Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub FIANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FIANZ.InitializeLayout
        Try
            Dim ugrid As iBSuGrid = Nothing
            ' CType throws if the sender is not an iBSuGrid; the empty Catch below then skips all
            ' remaining setup.
            ugrid = CType(sender, iBSuGrid)
            ' Only the top band is configured; any child bands keep their defaults.
            Dim iBand As Infragistics.Win.UltraWinGrid.UltraGridBand = ugrid.DisplayLayout.Bands(0)

            iBand.ColHeadersVisible = True
            iBand.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            iBand.Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True

            iBand.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            iBand.Layout.Appearance.BackColor = TLANZ_FARBE_H


            ' Clearing before adding keeps repeated InitializeLayout calls from piling up
            ' duplicate "T1" groups. Group headers are hidden, so the group only gathers the four
            ' visible columns into one block.
            iBand.Groups.Clear()
            iBand.Groups.Add("T1")
            iBand.GroupHeaderLines = 1
            iBand.GroupHeadersVisible = False

            ' Settings in this block apply to e.Layout, which is the layout of the same grid whose
            ' band was fetched above.
            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = False '----- Leerzeilen nicht anzeigen         Neu V7.0b
                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem 'Neu V7.5a
                .UseFixedHeaders = False
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver

                .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle  'Neu V7.0a
                ' Clicking any cell selects its row instead of entering the cell, which suits a
                ' grid whose cells are all disabled.
                .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                .GroupByBox.Hidden = True
                ' These assignments replace the Silver border colours set a few lines above,
                ' because the later assignment wins.
                .Override.RowAppearance.BorderColor = TLANZ_FARBE_H
                .Override.CellAppearance.BorderColor = TLANZ_FARBE_H
                .BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                ' Solid is the border style left in effect, since it is assigned after TwoColor.
                .BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                .Override.MaxSelectedRows = 0  'V7.5
                .Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland
                .EmptyRowSettings.ShowEmptyRows = False '----- Leerzeilen nicht anzeigen         Neu V7.0b
            End With
            FIANZ.AllowDrop = False
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn

            For Each c In iBand.Columns

                ' Every column is disabled first, so a column matching none of the cases below
                ' stays read-only and otherwise keeps its defaults.
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                ' The chosen case depends only on the column key, never on i1. Because of ToLower,
                ' a key such as "DOZ" matches "doz".
                For i1 As Integer = 0 To dtPOS.Columns.Count
                    Select Case c.Key.ToLower

                        Case "doz"
                            ' The "doz" column is shown under the caption "OZ", while the column
                            ' actually keyed "oz" is hidden further down.
                            c.Header.Caption = "OZ"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                            c.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            ' Explicit colours are only set when zebra colouring is off; with it
                            ' on, iBSuGrid_InitFarben below supplies the row colours.
                            If (ZEBRA_EIN = False) Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            c.Group = iBand.Groups("T1")

                        Case "tex"
                            c.Header.Caption = "Kurztext"
                            c.Width = 200
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                            c.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                            If (ZEBRA_EIN = False) Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            c.Group = iBand.Groups("T1")

                        Case "men"
                            c.Header.Caption = "LV Menge"
                            c.Width = 100
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' Quantity and unit columns centre their header text but keep their
                            ' cell text left-aligned.
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                            c.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If (ZEBRA_EIN = False) Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            c.Group = iBand.Groups("T1")

                        Case "me_"
                            c.Header.Caption = "ME"
                            c.Width = 40
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                            c.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If (ZEBRA_EIN = False) Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            c.Group = iBand.Groups("T1")

                        Case "oz"
                            ' Only this column is hidden; it gets no caption, width or group.
                            c.Hidden = True
                    End Select
                Next
            Next
            ' Visible order becomes DOZ 0, TEX 1, MEN 2, ME_ 3, leaving articlePos at 4. These
            ' lookups use the upper-case keys. A missing key throws, which skips the colour step
            ' below.
            Dim articlePos As Integer = 0
            iBand.Columns("DOZ").Header.VisiblePosition = articlePos
            articlePos += 1
            iBand.Columns("TEX").Header.VisiblePosition = articlePos
            articlePos += 1
            iBand.Columns("MEN").Header.VisiblePosition = articlePos
            articlePos += 1
            iBand.Columns("ME_").Header.VisiblePosition = articlePos
            articlePos += 1
            ' With zebra on, the grid takes the POANZ colour pairs V1/H1 and V3/H3. With it off,
            ' cells and rows just get solid borders and vertically centred text.
            If ZEBRA_EIN Then
                iBSuGrid_InitFarben(ugrid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                ugrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                ugrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                ugrid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

        Catch ex As Exception
        End Try
        ' This sits outside the Try, so it runs even when the setup above failed. When layout
        ' management is enabled, the stored layout is applied after, and can override, everything
        ' set above.
        If FIANZ.iBSLayoutVerwalten Then FIANZ.iBSLayoutLaden()
        ' Called last, so it works on the grid as it stands after any saved layout has been
        ' loaded.
        GL.iBSTranslate.iBSTranslateGrid(FIANZ)
    End Sub


End Class
