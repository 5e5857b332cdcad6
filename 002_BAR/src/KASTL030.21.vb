' Configures the MAANZ grid each time its InitializeLayout event fires, choosing one of three
' setups from form-level flags: magru is tested first, then matre, and otherwise a fixed
' four-column table is built. The first two setups show a single text column per band with column
' headers hidden. The fallback builds one row-layout group with captioned columns in a fixed
' order. After the branch, every band gets the active-row colors, iBSLayoutLaden is called when
' iBSLayoutVerwalten is true, and the grid is translated. Any exception in a configuration block
' ends the handler, so those closing steps then do not run.
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinGrid

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Minialog anzeigen "
    '=================================================================================
    Private Sub MAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout

        '----------------------------- Minilog Artikelübersicht --------------------------------
        If magru = True Then
            ' Setup for the magru case: band 0 and band 1 each show only their 'bez' column. Any
            ' exception inside ends the whole handler, including the Show call after this block.
            Try

                ' The local MAANZ hides the form's MAANZ only inside this Try block. Because the
                ' handler only handles MAANZ.InitializeLayout, sender is that same grid, cast so
                ' its iBS members are reachable.
                Dim MAANZ As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                MAANZ = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Minilog Artikelgruppe Konfigurieren, Spalten formatieren
                Dim band As UltraGridBand = MAANZ.DisplayLayout.Bands(0)
                ' With ColHeadersVisible off, rows show without a header row. Band 1 gets the same
                ' setting further down.
                band.ColHeadersVisible = False
                ' Band-level colors come from OZANZ_FARBE_V and OZANZ_FARBE_H, the same pair later
                ' set per cell on the one visible column.
                band.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' Layout-wide settings follow. Through e.Layout they reach every band of this grid
                ' unless a band overrides them.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                ' HeaderStyle is set here and again a few lines down, and only the later XPThemed
                ' value stays in effect.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Windows
                e.Layout.Override.SelectTypeCell = SelectType.Extended
                e.Layout.Override.SelectTypeCol = SelectType.Extended
                e.Layout.Override.SelectTypeRow = SelectType.Extended
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' In this block RowAppearance.BorderColor is assigned three times (Silver,
                ' Transparent, OZANZ_FARBE_H) and CellAppearance.BorderColor twice. The last
                ' assignment of each is the one the grid keeps, so a border color change belongs
                ' on the OZANZ_FARBE_H lines.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                ' Of the two BorderStyle assignments, 4 is the value left in place.
                e.Layout.BorderStyle = 14
                e.Layout.BorderStyle = 4
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.OnlyInColumns ' Navigation in Vertikaler Richtung nur innerhalb einer Spalte
                e.Layout.Override.RowSpacingAfter = -10 'Negativer Wert, weil so die RowLayoutColumnInfo funktioniert
                ' Hot tracking draws the cell under the mouse in dark blue on light blue.
                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every column of band 0 is made NoEdit, so a cell can be activated but not edited
                ' despite EditAndSelectText. A column stays visible only if its lowercased key is
                ' 'bez', so a key written Bez or BEZ also matches. That column loses its caption
                ' and takes the band colors, and all other columns are hidden.
                For Each band1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                    band1.CellActivation = Activation.NoEdit
                    Select Case band1.Key.ToLower
                        Case "bez"
                            band1.Header.Caption = ""
                            band1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            band1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            band1.Header.Appearance.BackColor = HeaderFarbe
                            band1.CellAppearance.ForeColor = OZANZ_FARBE_V
                            band1.CellAppearance.BackColor = OZANZ_FARBE_H
                            band1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            band1.Hidden = True
                    End Select
                Next
                ' Bands(1) is the first child band, and this setup needs it to exist. With a flat
                ' data source the index throws, the catch runs, and neither Show nor the later
                ' steps happen. The child band repeats the bez-only rule but keeps its caption.
                Dim band3 As UltraGridBand = MAANZ.DisplayLayout.Bands(1)
                band3.ColHeadersVisible = False
                For Each band4 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band3.Columns
                    band4.CellActivation = Activation.NoEdit
                    Select Case band4.Key.ToLower
                        Case "bez"
                            band4.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            band4.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            band4.Header.Appearance.BackColor = HeaderFarbe
                            band4.CellAppearance.ForeColor = OZANZ_FARBE_V
                            band4.CellAppearance.BackColor = OZANZ_FARBE_H
                            band4.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            band4.Hidden = True
                    End Select
                Next

            Catch ex As Exception
                ' A stack trace with file information is captured and passed, together with the
                ' exception, to GL.Fehlermeldung. Exit Sub then skips Show, the active-row colors,
                ' layout loading and translation.
                Dim st As New Diagnostics.StackTrace(True)
                Dim ErrorMess As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
            ' Show is called only in the magru setup, and only when the whole block above finished
            ' without an exception.
            MAANZ.Show()


            '------------------------------------- Minilog Rechte ----------------------------------
        ElseIf matre = True Then

            ' Setup for the matre case. The visible column in each styled band is 'tx' instead of
            ' 'bez', and how many child bands get styled depends on mast3, mast2 and mast1.
            Try
                ' Uses the same local-over-form-field pattern as the magru block, with sender cast
                ' to the iBS grid type.
                Dim MAANZ As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                MAANZ = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                Dim band As UltraGridBand = MAANZ.DisplayLayout.Bands(0)
                band.ColHeadersVisible = False
                band.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' These layout settings repeat the magru block line for line, including the
                ' repeated HeaderStyle, BorderColor and BorderStyle assignments whose last value
                ' wins.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Windows
                e.Layout.Override.SelectTypeCell = SelectType.Extended
                e.Layout.Override.SelectTypeCol = SelectType.Extended
                e.Layout.Override.SelectTypeRow = SelectType.Extended
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.BorderStyle = 14
                e.Layout.BorderStyle = 4
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.OnlyInColumns ' Navigation in Vertikaler Richtung nur innerhalb einer Spalte
                e.Layout.Override.RowSpacingAfter = -10 'Negativer Wert, weil so die RowLayoutColumnInfo funktioniert

                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Band 0 keeps only its 'tx' column, which gets an empty caption, is read-only and
                ' is colored like the band. Every other column is hidden.
                For Each band1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                    band1.CellActivation = Activation.NoEdit
                    Select Case band1.Key.ToLower
                        Case "tx"
                            band1.Header.Caption = ""
                            band1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            band1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            band1.Header.Appearance.BackColor = HeaderFarbe
                            band1.CellAppearance.ForeColor = OZANZ_FARBE_V
                            band1.CellAppearance.BackColor = OZANZ_FARBE_H
                            band1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            band1.Hidden = True
                    End Select
                Next

                ' The depth that gets styled follows the first counter above zero, checked in the
                ' order mast3, mast2, mast1. mast3 > 0 styles bands 1 to 3, mast2 > 0 styles bands
                ' 1 and 2, and mast1 > 0 styles band 1 only. If none is above zero, child bands
                ' keep their default column settings. Example: mast3 = 0, mast2 = 4, mast1 = 7
                ' styles bands 1 and 2 only. Each indexed band must exist, or the lookup throws
                ' into the catch.
                If mast3 > 0 Then
                    Dim band3 As UltraGridBand = MAANZ.DisplayLayout.Bands(1)
                    band3.ColHeadersVisible = False
                    For Each band4 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band3.Columns
                        band4.CellActivation = Activation.NoEdit
                        Select Case band4.Key.ToLower
                            Case "tx"
                                band4.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band4.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band4.Header.Appearance.BackColor = HeaderFarbe
                                band4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                band4.CellAppearance.BackColor = OZANZ_FARBE_H
                                band4.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                band4.Hidden = True
                        End Select
                    Next

                    ' Band 2 gets the same tx-only, read-only, header-less treatment as band 1.
                    Dim band5 As UltraGridBand = MAANZ.DisplayLayout.Bands(2)
                    band5.ColHeadersVisible = False
                    For Each band6 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band5.Columns
                        band6.CellActivation = Activation.NoEdit
                        Select Case band6.Key.ToLower
                            Case "tx"
                                band6.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band6.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band6.Header.Appearance.BackColor = HeaderFarbe
                                band6.CellAppearance.ForeColor = OZANZ_FARBE_V
                                band6.CellAppearance.BackColor = OZANZ_FARBE_H
                                band6.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                band6.Hidden = True
                        End Select
                    Next

                    ' Band 3 is the deepest level this handler styles. Deeper bands receive only
                    ' the active-row colors that are set after the branches.
                    Dim band7 As UltraGridBand = MAANZ.DisplayLayout.Bands(3)
                    band7.ColHeadersVisible = False
                    For Each band8 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band7.Columns
                        band8.CellActivation = Activation.NoEdit
                        Select Case band8.Key.ToLower
                            Case "tx"
                                band8.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band8.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band8.Header.Appearance.BackColor = HeaderFarbe
                                band8.CellAppearance.ForeColor = OZANZ_FARBE_V
                                band8.CellAppearance.BackColor = OZANZ_FARBE_H
                                band8.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                band8.Hidden = True
                        End Select
                    Next

                ElseIf mast2 > 0 Then
                    ' Same band 1 and band 2 setup as in the mast3 case, without band 3.
                    Dim band3 As UltraGridBand = MAANZ.DisplayLayout.Bands(1)
                    band3.ColHeadersVisible = False
                    For Each band4 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band3.Columns
                        band4.CellActivation = Activation.NoEdit
                        Select Case band4.Key.ToLower
                            Case "tx"
                                band4.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band4.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band4.Header.Appearance.BackColor = HeaderFarbe
                                band4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                band4.CellAppearance.BackColor = OZANZ_FARBE_H
                                band4.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                band4.Hidden = True
                        End Select
                    Next

                    Dim band5 As UltraGridBand = MAANZ.DisplayLayout.Bands(2)
                    band5.ColHeadersVisible = False
                    For Each band6 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band5.Columns
                        band6.CellActivation = Activation.NoEdit
                        Select Case band6.Key.ToLower
                            Case "tx"
                                band6.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band6.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band6.Header.Appearance.BackColor = HeaderFarbe
                                band6.CellAppearance.ForeColor = OZANZ_FARBE_V
                                band6.CellAppearance.BackColor = OZANZ_FARBE_H
                                band6.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                band6.Hidden = True
                        End Select
                    Next

                ElseIf mast1 > 0 Then
                    ' Reached only when mast3 and mast2 are not above zero. Only band 1 is styled
                    ' here.
                    Dim band3 As UltraGridBand = MAANZ.DisplayLayout.Bands(1)
                    band3.ColHeadersVisible = False
                    For Each band4 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band3.Columns
                        band4.CellActivation = Activation.NoEdit
                        Select Case band4.Key.ToLower
                            Case "tx"
                                band4.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band4.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                band4.Header.Appearance.BackColor = HeaderFarbe
                                band4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                band4.CellAppearance.BackColor = OZANZ_FARBE_H
                                band4.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                band4.Hidden = True
                        End Select
                    Next
                End If

            Catch ex As Exception : Dim st As New Diagnostics.StackTrace(True) : Dim ErrorMess As New GL.Fehlermeldung(st, ex, False, "") : Exit Sub : End Try

            '-------------------------------------------- Minilogs ohne Datagrid (Kopfdaten) ----------------------------------------------------------------------
        Else

            ' Fallback when neither magru nor matre is true. Band 0 becomes a single-level row
            ' layout with one group, and four columns stay visible with fixed captions and widths.
            Try

                ' Band 0 is taken from e.Layout here. No local MAANZ is declared in this branch,
                ' so the hot-track lines below refer to the form's MAANZ directly.
                Dim band As UltraGridBand = e.Layout.Bands(0)

                ' LevelCount = 1 keeps each row on one line, and the Level = 0 assignments on
                ' columns below place them on that single level.
                band.LevelCount = 1
                ' Groups and group-by columns are cleared before T1 is added. A repeated layout
                ' initialization therefore starts from an empty group list and ends with just the
                ' one T1 group.
                band.Groups.Clear()
                band.ClearGroupByColumns()
                band.GroupHeadersVisible = False
                ' T1 has to exist before the column loop, which looks it up by key for every
                ' column.
                band.Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' ResizeAllColumns scales the columns to fill the grid, so the widths set below
                ' act as proportions. For example, 50 + 190 + 30 + 50 = 320, which gives the bz
                ' column about 190/320, roughly 59 percent, of the width.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
                ' Unlike the other two setups, row selectors are shown here, numbered by visible
                ' index, with the docs_32 image in their header.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.WithColumnChooserAndRowSelectorImage
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Selection is limited to a single row in this view.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnMouseEnterEditableRow

                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim pos As Integer

                ' Every column, hidden or not, is set read-only and placed in T1. Only the keys
                ' oz, bz, me and ek (compared lowercased) stay visible, captioned Nummer,
                ' Bezeichnung, ME and Einkauf €.
                For Each column As UltraGridColumn In band.Columns
                    column.CellActivation = Activation.NoEdit
                    column.Group = band.Groups("T1")

                    Select Case column.Key.ToLower
                        Case "oz"
                            column.Header.Caption = "Nummer"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case "bz"
                            column.Header.Caption = "Bezeichnung"
                            column.Width = 190
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' Level 0 is the only row level while LevelCount is 1.
                            column.Level = 0
                            column.Level = 0
                        Case "me"
                            column.Header.Caption = "ME"
                            column.Width = 30
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.Level = 0
                        ' The ek column is right-aligned in both header and cells, unlike the
                        ' centered oz and me columns.
                        Case "ek"
                            column.Header.Caption = "Einkauf €"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case Else
                            column.Hidden = True
                    End Select

                Next

                ' VisiblePosition fixes the column order whatever the source order is: pos runs 0,
                ' 1, 2, 3 for OZ, BZ, ME, EK and ends at 4. Each Columns(key) lookup throws if
                ' that column is missing, which ends the handler through the catch.
                pos = 0
                e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = pos : pos += 1

            Catch ex As Exception : Dim st As New Diagnostics.StackTrace(True) : Dim ErrorMess As New GL.Fehlermeldung(st, ex, False, "") : Exit Sub : End Try
        End If

        'Band übergreifend

        Try

            ' Runs after whichever branch finished without an exception. It covers every band of
            ' the form's grid, including bands no branch styled, and gives active rows the
            ' AKT_ZEILE_V and AKT_ZEILE_H colors.
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In MAANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next

        Catch ex As Exception : Dim st As New Diagnostics.StackTrace(True) : Dim ErrorMess As New GL.Fehlermeldung(st, ex, False, "") : Exit Sub : End Try

        ' Layout laden
        If MAANZ.iBSLayoutVerwalten Then
            ' Called only when iBSLayoutVerwalten is true, and after every setting above, so
            ' whatever it applies comes last. The translation call that follows runs either way.
            MAANZ.iBSLayoutLaden()
        End If

        'UEBERSETZUNG
        GL.iBSTranslate.iBSTranslateGrid(MAANZ)

    End Sub

#End Region

End Class
