' Shapes the DRANZ grid for display and gives the Excel exporter matching number formats. When
' DRANZ lays out its data, the InitializeLayout handler chooses a colour scheme from ZEBRA_EIN. It
' then puts every column into one hidden group, sets caption, width, alignment, format and edit
' rights per column key, and hides all other columns. Next it fixes the column order and walks the
' rows to bold group rows and tint shortfall rows. The exporter's InitializeColumn handler repeats
' the grid's decimal formats for the seven numeric columns. The ZEBRA_EIN flag, the colour globals
' and the StartMerker flag all come from outside this class.
Imports CYLARIA.ENTW.iBS
Imports GL.iBSTranslate
Imports GL.GLModule
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Imports System.Data.SqlTypes
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' The status text is cleared at the end only if the Try block completes. On an exception
        ' the Catch leaves the sub early, so the text stays visible and iBSTranslateGrid is
        ' skipped.
        Me.iBS_SetStatusText("Aufbereiten für Excelausgabe")
        ' Refresh repaints the form at once, so the status text shows before the layout work below
        ' keeps the UI thread busy.
        Me.Refresh()
        ' ZEBRA_EIN picks one of two colour schemes. When True, colouring goes to
        ' iBSuGrid_InitFarben with the POANZ colour pairs. When False, solid borders are set here
        ' and each column gets its own fore and back colours in the Select Case below.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            Me.DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is configured; any child bands keep their default layout.
            With e.Layout.Bands(0)

                ' One level plus one group, T1, holding every column gives a single header row.
                ' The group's own header is hidden, so users never see the group. Clear runs first
                ' so that T1 is the only group when Add runs.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' With ExternalSortMulti, a header click sets sort indicators on one or more
                ' columns, but the grid leaves the reordering of rows to code outside it.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors are numbered by the row's visible index, so the numbers follow the
                ' order on screen rather than the data source.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Only one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                ' Aktive Zelle
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                ' The active cell border and the selection overlay below use the same
                ' ActiveCellBorderThickness, so the two outlines match.
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                Me.DRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.DRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.DRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                Me.DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                Me.DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                Dim i As Int32
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Every column first becomes read-only and joins group T1. The Select Case then
                ' overrides settings by lower-cased key, so the key's casing in the data source
                ' does not matter for this match.
                For Each col In .Columns
                    col.CellActivation = Activation.NoEdit
                    col.Group = .Groups.Item("T1")

                    Select Case col.Key.ToLower
                        ' DOZ stays read-only, cannot be filtered and is skipped by Tab. Like the
                        ' other text columns, it uses the TLANZ colours when zebra colouring is
                        ' off.
                        Case "doz"
                            col.Header.Caption = "OZ"
                            col.Width = 120
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellActivation = Activation.NoEdit
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.TabStop = False
                            col.Level = 0
                        ' BEZ, ME_ and ART are text columns that change CellActivation back to
                        ' AllowEdit, overriding the read-only default set above. BEZ is limited to
                        ' a single line.
                        Case "bez"
                            col.Header.Caption = "Kurztext"
                            col.Width = 250
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.TabStop = False
                            col.Level = 0
                            col.CellActivation = Activation.AllowEdit
                        Case "me_"
                            col.Header.Caption = "ME"
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.TabStop = False
                            col.Level = 0
                            col.CellActivation = Activation.AllowEdit
                        Case "art"
                            col.Header.Caption = "Art"
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.TabStop = False
                            col.Level = 0
                            col.CellActivation = Activation.AllowEdit
                        ' SOL and IST are quantities shown with three decimals and group
                        ' separators. For example, 1234.5 displays as 1,234.500 under a culture
                        ' using a comma as group separator, and as 1.234,500 under a German
                        ' culture. Both columns are editable.
                        Case "sol"
                            col.Header.Caption = "Soll"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False
                            col.Format = "###,###,##0.000"
                            col.CellActivation = Activation.AllowEdit
                        Case "ist"
                            col.Header.Caption = "Ist"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                            col.TabStop = False
                            col.Format = "###,###,##0.000"
                            col.CellActivation = Activation.AllowEdit
                        ' MDI, captioned as the difference Ist minus Soll, gets no AllowEdit, so
                        ' it stays read-only from the loop default. The same holds for GPS, GPI
                        ' and BDI. The shown code does not compute these values; they come from
                        ' the bound data.
                        Case "mdi"
                            col.Header.Caption = "Ist - Soll"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False
                            col.Format = "###,###,##0.000"
                        ' EP_ is an editable euro amount with two decimals. It is the only euro
                        ' column users can change here.
                        Case "ep_"
                            col.Header.Caption = "EP €"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False
                            col.Format = "###,###,##0.00"
                            col.CellActivation = Activation.AllowEdit
                        ' GPS, GPI and BDI are read-only euro totals with two decimals. Their
                        ' header tooltips match those of the quantity columns.
                        Case "gps"
                            col.Header.Caption = "Soll €"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False
                            col.Format = "###,###,##0.00"
                        Case "gpi"
                            col.Header.Caption = "Ist €"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False
                            col.Format = "###,###,##0.00"
                        Case "bdi"
                            col.Header.Caption = "Ist - Soll €"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False
                            col.Format = "###,###,##0.00"

                        ' Any column not listed above is hidden and left out of the column
                        ' chooser, so users cannot show it again. GRU is one of these, but the row
                        ' loop below still reads it.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Visible positions run 0 to 10 in the order listed, from DOZ at 0 to BDI at 10;
                ' the final value of i, 11, is not used. If any lookup in this block throws, the
                ' Catch below ends the handler.
                i = 0
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("SOL").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("IST").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("MDI").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("GPS").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("GPI").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("BDI").Header.VisiblePosition = i : i += 1

                ' This loop covers the top-level rows of DRANZ. It reads the hidden GRU column to
                ' decide emphasis and compares IST with SOL to decide the row colour.
                Dim Zeile As UltraGridRow
                For Each Zeile In Me.DRANZ.Rows
                    ' GRU, converted with iBSStr, is matched against twelve fixed codes. For
                    ' example, GRU 210 makes DOZ, BEZ and the three euro columns bold, while 211
                    ' leaves the row unchanged. Every comparison is evaluated, because Or does not
                    ' short-circuit.
                    If iBSStr(Zeile.Cells("GRU").Value) = "110" Or iBSStr(Zeile.Cells("GRU").Value) = "120" Or iBSStr(Zeile.Cells("GRU").Value) = "130" Or iBSStr(Zeile.Cells("GRU").Value) = "140" Or iBSStr(Zeile.Cells("GRU").Value) = "150" Or iBSStr(Zeile.Cells("GRU").Value) = "210" Or iBSStr(Zeile.Cells("GRU").Value) = "220" Or _
                       iBSStr(Zeile.Cells("GRU").Value) = "230" Or iBSStr(Zeile.Cells("GRU").Value) = "240" Or iBSStr(Zeile.Cells("GRU").Value) = "250" Or iBSStr(Zeile.Cells("GRU").Value) = "310" Or iBSStr(Zeile.Cells("GRU").Value) = "320" Then
                        Zeile.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Zeile.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                        Zeile.Cells("GPS").Appearance.FontData.Bold = DefaultableBoolean.True
                        Zeile.Cells("GPI").Appearance.FontData.Bold = DefaultableBoolean.True
                        Zeile.Cells("BDI").Appearance.FontData.Bold = DefaultableBoolean.True
                    End If
                    ' A row turns pink when its decimal IST value is below SOL. For example, IST 8
                    ' and SOL 10 turns the row pink, while IST 10 and SOL 10 does not. No colour
                    ' is set for other rows, so a row already pink stays pink if the layout runs
                    ' again.
                    If iBSDec(Zeile.Cells("IST").Value) < iBSDec(Zeile.Cells("SOL").Value) Then
                        Zeile.Appearance.BackColor = Color.Pink
                    End If
                Next
            End With
        Catch ex As Exception
            ' Any exception ends the handler silently. The status text stays set, and translation
            ' is skipped.
            Exit Sub
        End Try

        ' Translation runs only after the layout finished without an exception, so it receives the
        ' captions set above.
        iBSTranslateGrid(Me.DRANZ)
        Me.iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Despite its name, this handles the Excel exporter's InitializeColumn event. It gives the
    ''' exported SOL, IST and MDI cells three decimals and EP_, GPS, GPI and BDI two, matching the
    ''' grid's display formats. Keys are compared in upper case, and all other columns keep the
    ''' exporter's default format.
    ''' </summary>
    Private Sub DRANZ_InitializeColumn(sender As Object, e As InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn

        Try
            If e.Column.Key.ToUpper = "SOL" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "IST" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "MDI" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EP_" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GPS" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GPI" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "BDI" Then
                e.ExcelFormatStr = "###,###,##0.00"

            End If



        Catch ex As Exception
            ' Errors are handed, together with the current call stack, to GL.Fehlermeldung instead
            ' of being passed on to the exporter.
            Dim st As New StackTrace                          ' Aktuelle Aufrufliste (Stack)
            Dim errmld = New GL.Fehlermeldung(st, ex)
        End Try

    End Sub

    Private Sub DRANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles DRANZ.AfterCellActivate

        ' StartMerker is a flag set outside this class; while it is True, activating a cell in
        ' DRANZ leads to no further handling here.
        If StartMerker = True Then Exit Sub


    End Sub

End Class
