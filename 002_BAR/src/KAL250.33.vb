' Sets up how grid DRANZ looks and how it is exported to Excel. The InitializeLayout handler runs
' when the grid builds its layout. It applies either zebra colours or solid borders, depending on
' ZEBRA_EIN. It then styles eight known columns, hides all the others, fixes their order, and
' bolds or underlines cells according to each row's GRU code. The exporter's InitializeColumn
' handler fires separately during an Excel export. It gives LVM, EP_ and GP_ the same number
' patterns the grid uses, so both handlers must be changed together when a column key or decimal
' count changes.
Imports System.Math
Imports System.String
Imports System.Double
Imports System.Array
Imports Infragistics.Win
Imports System.Drawing
Imports System.Drawing.Color
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports BAR.BAR_GLOBAL, BAR.BAR_SUBS
Imports Infragistics.Documents.Excel
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Formular Allgemein"

    Private Sub DRANZ_InitializeLayout(ByVal sender As Object,
                                       ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        Dim i As Integer
        iBS_SetStatusText("Aufbereiten für Excelausgabe")
        ' Repaints the form at once so the status text set above is visible before the column and
        ' row loops below have finished.
        Refresh()
        'Zebrastreifen?
        If ZEBRA_EIN = True Then
            ' With ZEBRA_EIN set, the four colour settings go to iBSuGrid_InitFarben. Otherwise
            ' cells get solid borders and middle alignment here, and the per-column colours inside
            ' the loop below are applied instead.
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        ' Any exception in this block leaves the handler immediately. The layout then stays partly
        ' applied and the translation call at the end is skipped; for example, a key missing from
        ' Columns(...) in the ordering or font code below ends up here.
        Try
            With e.Layout.Bands(0)
                ' LevelCount 1 together with Column.Level = 0 in the loop keeps every column on a
                ' single row line.
                .LevelCount = 1
                .Groups.Clear() 'Gruppierung löschen
                .GroupHeadersVisible = False 'Gruppierung im Grid ausblenden, aber in Excel angezeigt
                ' The single group T1 receives every column in the loop below, hidden ones
                ' included, so no column is left outside a group.
                .Groups.Add("T1")
                ' Header clicks set single or multi-column sort indicators, but in this external
                ' mode the grid does not reorder the rows itself.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
                e.Layout.GroupByBox.Hidden = True 'Kein Gruppierfeld
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                ' Row selectors number rows by visible index, so the numbering follows the current
                ' display order rather than the data source order.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                'Aktive Zelle
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                ' The same ActiveCellBorderThickness value is also used for the selection overlay
                ' border below, so the active cell frame and the selection frame have equal
                ' thickness.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                DRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                DRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                DRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                'Spalten bearbeiten
                For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' Every column starts read-only and in group T1. The Select then styles the
                    ' eight known keys, matched in lower case, and hides everything else.
                    Column.CellActivation = Activation.Disabled
                    Column.Group = .Groups("T1")
                    Select Case Column.Key.ToLower
                        Case "doz"
                            Column.Header.Caption = "OZ"
                            Column.Width = 120
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.Disabled
                            If ZEBRA_EIN = False Then
                                ' Text columns take the TLANZ colours and numeric columns the
                                ' OZANZ colours, but only when zebra striping is off, so that
                                ' these colours are not set alongside the zebra colours.
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.TabStop = False
                            Column.Level = 0
                        Case "lvm"
                            Column.Header.Caption = "LV Menge"
                            Column.Width = 80
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0
                            Column.TabStop = False
                            ' In .NET format strings the comma and period are placeholders, so the
                            ' separators shown come from the current culture. 1234.5 appears as
                            ' 1,234.500 under an English culture and as 1.234,500 under a German
                            ' one.
                            Column.Format = "###,###,##0.000"
                        Case "me_"
                            Column.Header.Caption = "ME"
                            Column.Width = 30
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.TabStop = False
                            Column.Level = 0
                        Case "bez"
                            Column.Header.Caption = "Kurztext"
                            Column.Width = 250
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellMultiLine = DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.TabStop = False
                            Column.Level = 0
                        Case "lt_"
                            Column.Header.Caption = "Langtext"
                            Column.Width = 250
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellMultiLine = DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.TabStop = False
                            Column.Level = 0
                        Case "art"
                            Column.Header.Caption = "Positionsart"
                            Column.Width = 100
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellMultiLine = DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.TabStop = False
                            Column.Level = 0
                        Case "ep_"
                            Column.Header.Caption = "EP €"
                            Column.Width = 80
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0
                            Column.TabStop = False
                            ' Two decimals for unit prices: 1234.5 appears as 1,234.50 under an
                            ' English culture. DRANZ_InitializeColumn must keep the matching
                            ' pattern for the Excel export.
                            Column.Format = "###,###,##0.00"
                        Case "gp_"
                            Column.Header.Caption = "GP €"
                            Column.Width = 80
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0
                            Column.TabStop = False
                            ' Same two-decimal pattern as EP_, so totals and unit prices line up
                            ' in width and precision.
                            Column.Format = "###,###,##0.00"
                        Case Else
                            ' Every other column, GRU included, is hidden and kept out of the
                            ' column chooser. GRU is still read by the font rules below, so it
                            ' must remain in the data even though it is never shown.
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
                ' Positions count up from 0, giving DOZ 0, LVM 1, ME_ 2, BEZ 3, LT_ 4, ART 5, EP_
                ' 6 and GP_ 7. To add a column, insert its line and an increment where it should
                ' appear, and the ones after it shift by one.
                i = 0
                'Spaltenreihenfolge im Grid
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("LT_").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = i
                i = i + 1
                'Für alle gruppierten Überschriften - Schriftformatierung
                For Each Row As UltraGridRow In DRANZ.Rows
                    ' GRU codes 110 to 150 bold DOZ and BEZ. Codes 210 to 250 and 410 also bold
                    ' GP_. Codes 430, 435 and 440 bold only BEZ and GP_, and 450 does the same
                    ' plus underline. Any other code leaves the row's fonts untouched.
                    If iBSStr(Row.Cells("GRU").Value) = "110" Or iBSStr(Row.Cells("GRU").Value) = "120" Or iBSStr(Row.Cells("GRU").Value) = "130" Or iBSStr(Row.Cells("GRU").Value) = "140" Or iBSStr(Row.Cells("GRU").Value) = "150" Then
                        Row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    ElseIf iBSStr(Row.Cells("GRU").Value) = "210" Or iBSStr(Row.Cells("GRU").Value) = "220" Or iBSStr(Row.Cells("GRU").Value) = "230" Or iBSStr(Row.Cells("GRU").Value) = "240" Or iBSStr(Row.Cells("GRU").Value) = "250" Then
                        Row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    ElseIf iBSStr(Row.Cells("GRU").Value) = "410" Then
                        Row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    ElseIf iBSStr(Row.Cells("GRU").Value) = "430" Then
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    ElseIf iBSStr(Row.Cells("GRU").Value) = "435" Then
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    ElseIf iBSStr(Row.Cells("GRU").Value) = "440" Then
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    ElseIf iBSStr(Row.Cells("GRU").Value) = "450" Then
                        Row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                        ' 450 is the only code that underlines, and only the BEZ and GP_ cells.
                        Row.Cells("BEZ").Appearance.FontData.Underline = DefaultableBoolean.True
                        Row.Cells("GP_").Appearance.FontData.Underline = DefaultableBoolean.True
                    End If
                Next
            End With
        Catch ex As Exception
            Exit Sub
        End Try
        ' Reached only when the Try block above finished without an exception. The fully styled
        ' grid is then handed to iBSTranslateGrid.
        GL.iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub

    ''' <summary>
    ''' The exporter takes its number formats from here rather than from Column.Format. These
    ''' strings use a comma for thousands and a period for decimals, like the grid formats. Keep
    ''' the decimal places in step with the grid: three for LVM, two for EP_ and GP_.
    ''' </summary>
    Private Sub DRANZ_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            ' Fires for each column the exporter writes. Keys are compared in upper case, so lvm
            ' and LVM both match, and columns other than these three get no format string from
            ' this handler.
            If e.Column.Key.ToUpper = "LVM" Then
                ' Three decimals, as in the grid, so a quantity of 2.5 is exported with the
                ' pattern that shows 2.500 rather than being cut to two places.
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EP_" Then
                ' EP_ and GP_ share the two-decimal pattern given to Column.Format in
                ' DRANZ_InitializeLayout.
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GP_" Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If
        Catch ex As Exception
            ' Errors are not rethrown. A GL.Fehlermeldung is built from a stack trace with file
            ' information and the caught exception, and the handler then returns normally.
            Dim myST As New System.Diagnostics.StackTrace(True)
            Dim neueoMeldung As New GL.Fehlermeldung(myST, ex)
        End Try
    End Sub

#End Region


End Class
