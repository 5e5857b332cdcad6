' Configures the DRANZ grid each time its layout initializes and sets number formats for the
' grid's Excel exporter. The layout handler first posts a status text, then picks one of two
' colour schemes from ZEBRA_EIN. It then puts every column of band 0 into a single group, keeps
' nine known columns visible with fixed captions and formats, hides the rest, and bolds rows
' according to their GRU code. CB_STD decides whether the two hour columns appear. The exporter's
' InitializeColumn handler gives the five numeric columns the same decimal counts in Excel that
' the grid shows on screen.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Excel
Imports Infragistics.Documents.Excel
Imports GL
Imports GL.GLModule
Imports GL.iBSTranslate

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        ' The status text is set first, and Refresh repaints the form at once, so the message
        ' shows while the layout work below runs on the UI thread.
        iBS_SetStatusText("Aufbereiten für Excelausgabe")
        Me.Refresh()

        ' With ZEBRA_EIN on, colouring is left to iBSuGrid_InitFarben, and every per-column colour
        ' assignment below is skipped by its "If Not ZEBRA_EIN" guard. With it off, solid cell and
        ' row borders are drawn and each column sets its own fore and back colours, so the two
        ' schemes never mix.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(Me.DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            Me.DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is configured. Clearing the groups before adding "T1" leaves exactly one
            ' group, even when the layout initializes again, and the column loop places every
            ' column into it at level 0.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' With an external sort mode, header clicks set the sort indicators (several
                ' columns at once with Multi), while the actual row order is left to code outside
                ' the grid.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
            End With
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns stretches the columns to fill the grid, so the widths set below act
            ' as proportions. Without hours the visible widths add up to 120+80+30+250+50+80+80 =
            ' 690, so DOZ gets 120/690 of the space; with CB_STD checked the total is 850.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show each row's index, and the header carries the docs_32 image.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            ' The same ActiveCellBorderThickness value is used for the selection overlay border
            ' below, so the active cell and the selection frame look alike.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            Me.DRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            Me.DRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            Me.DRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            Me.DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Every column is first made read-only and put into group T1. The Select then styles
            ' the nine known keys, matched in lower case, and hides every other column, GRU
            ' included. Hidden columns keep their values, so the row loop can still read GRU.
            For Each Col As UltraGridColumn In e.Layout.Bands(0).Columns
                Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Col.Group = e.Layout.Bands(0).Groups("T1")
                Select Case Col.Key.ToLower
                    ' Text columns (DOZ, ME_, BEZ, ART) use the TLANZ colour pair and numeric
                    ' columns use the OZANZ pair, but only when zebra colouring is off.
                    Case "doz"
                        Col.Header.Caption = "OZ"
                        Col.Width = 120
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.TabStop = False
                        Col.Level = 0
                    ' Numeric columns are right-aligned, have a non-bold header, and get a tooltip
                    ' about showing or hiding columns with a right click.
                    Case "lvm"
                        Col.Header.Caption = "LV Menge"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        Col.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.Level = 0
                        Col.TabStop = False
                        ' In a .NET custom format, ',' and '.' are replaced by the current
                        ' culture's group and decimal marks, and "##0" forces at least one integer
                        ' digit. So 1234.5 shows as 1,234.500 (1.234,500 under a German culture),
                        ' and 0.5 shows as 0.500.
                        Col.Format = "###,###,##0.000"
                    Case "me_"
                        Col.Header.Caption = "ME"
                        Col.Width = 30
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.TabStop = False
                        Col.Level = 0


                    ' BEZ is the widest column (250 of the width total), and CellMultiLine False
                    ' keeps each short text on one line.
                    Case "bez"
                        Col.Header.Caption = "Kurztext"
                        Col.Width = 250
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        Col.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.TabStop = False
                        Col.Level = 0


                    ' ART gets the same text-column treatment as BEZ, but it is only 50 wide.
                    Case "art"
                        Col.Header.Caption = "Pos.-Art"
                        Col.Width = 50
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        Col.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.TabStop = False
                        Col.Level = 0
                    Case "ep_"
                        ' Prices get two decimals, so 1234.5 shows as 1,234.50 in the grid.
                        Col.Header.Caption = "EP €"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        Col.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.Level = 0
                        Col.TabStop = False
                        Col.Format = "###,###,##0.00"
                    Case "gp_"
                        Col.Header.Caption = "GP €"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        Col.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.Level = 0
                        Col.TabStop = False
                        Col.Format = "###,###,##0.00"

                    ' The hour columns depend on CB_STD as it stands when the layout initializes,
                    ' because this handler reads the checkbox only here. When it is unchecked, the
                    ' columns are hidden and removed from the column chooser, so the user cannot
                    ' show them until the layout is initialized again with the box checked.
                    Case "eh_"
                        If CB_STD.Checked Then
                            Col.Header.Caption = "h"
                            Col.Width = 80
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If Not ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.Level = 0
                            Col.TabStop = False
                            Col.Format = "###,###,##0.000"
                        Else
                            Col.Hidden = True
                            Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                        End If
                    ' GH_ follows exactly the same CB_STD rule as EH_, so the two hour columns are
                    ' always shown or hidden together.
                    Case "gh_"
                        If CB_STD.Checked Then
                            Col.Header.Caption = "Σ h"
                            Col.Width = 80
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If Not ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.Level = 0
                            Col.TabStop = False
                            Col.Format = "###,###,##0.000"
                        Else
                            Col.Hidden = True
                            Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                        End If

                    ' Any key not listed above, such as GRU, is hidden and kept out of the column
                    ' chooser. A new data-source column therefore stays invisible until it gets
                    ' its own Case.
                    Case Else
                        Col.Hidden = True
                        Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' The positions run 0 to 8 in this order, and EH_ and GH_ take 7 and 8 even when
            ' hidden. If any of these keys is missing from the data source, the lookup throws, and
            ' the catch block ends the handler before translation.
            Dim vp As Integer = 0
            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("EH_").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("GH_").Header.VisiblePosition = vp : vp += 1
            ' Each row's GRU text, compared by exact string equality, decides the highlighting.
            ' Codes 110–150 bold DOZ and BEZ. Codes 210–250 also bold GP_ and GH_. Code 410 bolds
            ' DOZ, BEZ and GP_. Codes 430, 435 and 440 bold BEZ and GP_. Code 450 does the same
            ' and also underlines them. Any other code stays plain.
            For Each U_Row As UltraGridRow In Me.DRANZ.Rows
                ' VB's Or does not short-circuit, so all five comparisons, each with its own
                ' iBSStr call, run for every row that reaches this test.
                If iBSStr(U_Row.Cells("GRU").Value) = "110" _
                        Or iBSStr(U_Row.Cells("GRU").Value) = "120" _
                        Or iBSStr(U_Row.Cells("GRU").Value) = "130" _
                        Or iBSStr(U_Row.Cells("GRU").Value) = "140" _
                        Or iBSStr(U_Row.Cells("GRU").Value) = "150" Then
                    ' Cell appearances are set only on rows that exist now; rows added after
                    ' layout initialization get no highlighting from this loop.
                    U_Row.Cells("DOZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(U_Row.Cells("GRU").Value) = "210" _
                    Or iBSStr(U_Row.Cells("GRU").Value) = "220" _
                    Or iBSStr(U_Row.Cells("GRU").Value) = "230" _
                    Or iBSStr(U_Row.Cells("GRU").Value) = "240" _
                    Or iBSStr(U_Row.Cells("GRU").Value) = "250" Then
                    U_Row.Cells("DOZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    ' GH_ is made bold even when the column is hidden, so the bolding shows as
                    ' soon as CB_STD brings the column back at the next layout initialization.
                    U_Row.Cells("GH_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(U_Row.Cells("GRU").Value) = "410" Then
                    U_Row.Cells("DOZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(U_Row.Cells("GRU").Value) = "430" Then
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(U_Row.Cells("GRU").Value) = "435" Then
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(U_Row.Cells("GRU").Value) = "440" Then
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(U_Row.Cells("GRU").Value) = "450" Then
                    U_Row.Cells("BEZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    ' Code 450 is the only one that adds underlining, on BEZ and GP_, on top of
                    ' the bold those cells share with 430–440.
                    U_Row.Cells("BEZ").Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                    U_Row.Cells("GP_").Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                End If
            Next

        Catch ex As Exception
            ' Any failure while building the layout leaves it half applied and skips translation;
            ' the error is reported. Only a complete pass reaches iBSTranslateGrid.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        iBSTranslateGrid(Me.DRANZ)

    End Sub
    ''' <summary>
    ''' The exporter raises this event once per exported column. Keys are compared in upper case,
    ''' and only LVM, EP_, GP_, EH_ and GH_ get a format string; every other column keeps the
    ''' exporter's default. The decimal counts match the grid's Col.Format for the same columns.
    ''' </summary>
    Private Sub DRANZ_InitializeColumn(sender As Object, e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "LVM" Then
                ' Excel export formats are set apart from the grid's Col.Format. These strings use
                ' ',' for grouping and '.' for the decimal mark. Quantities and hours get three
                ' decimals and prices get two.
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EP_" Then
                ' EP_ and GP_ are prices and get two decimals, the same as in the grid.
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GP_" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "EH_" Then
                ' EH_ and GH_ are only formatted if the exporter raises this event for them.
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "GH_" Then
                e.ExcelFormatStr = "###,###,##0.000"
            End If
        Catch ex As Exception
            ' The exception is reported here rather than passed on to the exporter, so that column
            ' simply ends up without the format string that was meant for it.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

End Class
