' Sets up a grid's layout for Excel output, gives the Excel exporter matching number formats, and
' handles menu and keyboard actions on a second grid, REANZ. EXAUS_InitializeLayout sets colours
' and a single header group. It keeps only six columns visible, and fixes their order and formats.
' It then bolds cells row by row from each row's GRU code. The exporter's InitializeColumn handler
' reuses the same format strings, so the sheet matches the grid. In REANZ, arrow keys are remapped
' and Enter opens a confirmation built in ASKText; when DollarStatus comes back as 1, L_LESE_RN
' restores data from the invoice in the active row.
Option Strict Off
Imports GL
Imports GL.iBSTranslate
Imports GL.UFController
Imports iBSWindowsControls2
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Excelausgabe"

    ''' <summary>
    ''' Runs when EXAUS initialises its layout. Colours are set first, then the band and group
    ''' setup, the columns, the column order and the per-row emphasis, and translation comes last.
    ''' Any exception in the Try block is reported, and the method returns before iBSTranslateGrid,
    ''' so a failed setup leaves the grid untranslated.
    ''' </summary>
    Private Sub EXAUS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EXAUS.InitializeLayout
        'Ergänzung 18.06.2019
        iBS_SetStatusText("Aufbereiten für Excelausgabe")
        ' Forces an immediate repaint so the status text shows before the layout work below
        ' starts.
        Me.Refresh()

        ' With ZEBRA_EIN the helper applies alternating colours, and the per-column colour
        ' assignments below are skipped so they don't override it. Without it, cells get solid
        ' borders and vertically centred text instead.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(Me.EXAUS,
                                POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            EXAUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            EXAUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            EXAUS.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Ergänzung 18.06.2019

            With e.Layout.Bands(0)
                ' A single level and a single group T1 hold every column, and each visible column
                ' is given Level 0, so the band shows one flat header row. Clearing first keeps
                ' the Add below from meeting an existing T1 if the layout is initialised again.
                .LevelCount = 1
                .Groups.Clear()
                ' Ergänzung 18.06.2019
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' With ExternalSortMulti a header click only sets sort indicators; the grid does
                ' not reorder rows itself.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Fills the space below the last data row with empty rows.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            ' Row selectors show the row index as a number, with an image in the selector header.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard


            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Limits selection to a single row at a time.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            ' The same ActiveCellBorderThickness is used for the selection overlay below, so both
            ' borders have the same width.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            EXAUS.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            EXAUS.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness

            EXAUS.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            EXAUS.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            EXAUS.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim _n As Integer
            ' Every column is made read-only and placed in group T1. The keys are compared in
            ' lower case, so the match ignores case. Only DOZ, LVM, ME_, BEZ, EP_ and GP_ get
            ' captions, widths and formats; all other columns, including GRU, are hidden and
            ' removed from the column chooser. GRU is still read in the row loop below.
            For Each ecol As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ecol.CellActivation = Activation.NoEdit
                ' Ergänzung 18.06.2019
                ecol.Group = e.Layout.Bands(0).Groups("T1")

                Select Case ecol.Key.ToLower()

                    Case "doz"
                        ecol.Header.Caption = "OZ"
                        ecol.Width = 120
                        ecol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ecol.Header.Appearance.BackColor = HeaderFarbe

                        ecol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Ergänzung 18.06.2019
                        ecol.CellActivation = Activation.NoEdit
                        If Not ZEBRA_EIN Then
                            ecol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ecol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ecol.AllowRowFiltering = DefaultableBoolean.False
                        ecol.TabStop = False
                        ecol.Level = 0
                    Case "lvm"

                        ecol.Header.Caption = "Menge"
                        ecol.Width = 80
                        ecol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ecol.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        ecol.Header.Appearance.BackColor = HeaderFarbe
                        ecol.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                        ecol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not ZEBRA_EIN Then
                            ecol.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ecol.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ecol.AllowRowFiltering = DefaultableBoolean.False
                        ecol.Level = 0
                        ecol.TabStop = False
                        ' Three decimals with thousands grouping: 1234.5 shows as 1,234.500 in a
                        ' culture that groups with commas. The exporter handler sets the same
                        ' string for LVM.
                        ecol.Format = "###,###,##0.000"

                    Case "me_"
                        ecol.Header.Caption = "ME"
                        ecol.Width = 30
                        ecol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ecol.Header.Appearance.BackColor = HeaderFarbe

                        ecol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            ecol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ecol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ecol.AllowRowFiltering = DefaultableBoolean.False
                        ecol.TabStop = False
                        ecol.Level = 0


                    Case "bez"
                        ecol.Header.Caption = "Kurztext"
                        ecol.Width = 250
                        ecol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ecol.Header.Appearance.BackColor = HeaderFarbe

                        ecol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ecol.CellMultiLine = DefaultableBoolean.False
                        If Not ZEBRA_EIN Then
                            ecol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ecol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ecol.AllowRowFiltering = DefaultableBoolean.False
                        ecol.TabStop = False
                        ecol.Level = 0

                    Case "ep_"
                        ecol.Header.Caption = "EP €"
                        ecol.Width = 80
                        ecol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ecol.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        ecol.Header.Appearance.BackColor = HeaderFarbe
                        ecol.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                        ecol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not ZEBRA_EIN Then
                            ecol.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ecol.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ecol.AllowRowFiltering = DefaultableBoolean.False
                        ecol.Level = 0
                        ecol.TabStop = False
                        ' Prices use two decimals, and the same string is set for EP_ and GP_ in
                        ' the exporter handler, so the display and the sheet agree.
                        ecol.Format = "###,###,##0.00"

                    Case "gp_"
                        ecol.Header.Caption = "GP €"
                        ecol.Width = 80
                        ecol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ecol.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        ecol.Header.Appearance.BackColor = HeaderFarbe
                        ecol.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                        ecol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not ZEBRA_EIN Then
                            ecol.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ecol.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ecol.AllowRowFiltering = DefaultableBoolean.False
                        ecol.Level = 0
                        ecol.TabStop = False
                        ecol.Format = "###,###,##0.00"

                    Case Else
                        ecol.Hidden = True
                        ecol.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True


                End Select
            Next

            ' _n counts up from 0, so the six columns get positions 0 to 5 in the order listed:
            ' DOZ, LVM, ME_, BEZ, EP_, GP_.
            _n = 0
            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = _n : _n = _n + 1
            e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = _n : _n = _n + 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = _n : _n = _n + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = _n : _n = _n + 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = _n : _n = _n + 1
            e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = _n : _n = _n + 1

            Dim _row As UltraGridRow
            ' The GRU cell, read as a string, decides which cells of the row are emphasised. Only
            ' exact matches of the listed codes change anything; rows with any other code keep
            ' normal text.
            For Each _row In EXAUS.Rows
                '21.03.2023 Bereich 1
                If iBSStr(_row.Cells("GRU").Value) = "110" Or
                   iBSStr(_row.Cells("GRU").Value) = "120" Or
                   iBSStr(_row.Cells("GRU").Value) = "130" Or
                   iBSStr(_row.Cells("GRU").Value) = "140" Or
                   iBSStr(_row.Cells("GRU").Value) = "150" Then
                    ' Codes 110 to 150 in steps of ten bold only the OZ and Kurztext cells; the
                    ' GP_ amount stays normal.
                    _row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(_row.Cells("GRU").Value) = "210" Or
                       iBSStr(_row.Cells("GRU").Value) = "220" Or
                       iBSStr(_row.Cells("GRU").Value) = "230" Or
                       iBSStr(_row.Cells("GRU").Value) = "240" Or
                       iBSStr(_row.Cells("GRU").Value) = "250" Then
                    ' Codes 210 to 250 also bold the GP_ amount. For example, a row with GRU "220"
                    ' gets DOZ, BEZ and GP_ in bold.
                    _row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(_row.Cells("GRU").Value) = "410" Then
                    ' Code 410 gets the same emphasis as the 210 to 250 group.
                    _row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(_row.Cells("GRU").Value) = "430" Then
                    ' Code 430 leaves DOZ normal and bolds only the text and the total.
                    _row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(_row.Cells("GRU").Value) = "580" Then
                    _row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    ' Code 580 is the only code that also underlines, on BEZ and GP_.
                    _row.Cells("BEZ").Appearance.FontData.Underline = DefaultableBoolean.True
                    _row.Cells("GP_").Appearance.FontData.Underline = DefaultableBoolean.True

                ElseIf iBSStr(_row.Cells("GRU").Value) = "629" Then
                    ' Code 629 is handled like 430.
                    _row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    _row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                End If

            Next

        Catch ex As Exception
            ' The error is reported, and returning here skips the translation call below.
            Dim _fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Reached only when the whole layout setup has succeeded.
        iBSTranslateGrid(EXAUS)
    End Sub


    ''' <summary>
    ''' Handles the Excel exporter, not EXAUS. It sets the Excel number format per column key,
    ''' compared in upper case: three decimals for LVM and two for EP_ and GP_, as in the grid
    ''' display. All other columns keep the exporter's default format.
    ''' </summary>
    Private Sub EXAUS_InitializeColumn(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "LVM" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EP_" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GP_" Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If
        Catch ex As Exception
            ' The error is reported and swallowed, so the handler returns normally.
            Dim _fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#Region "Konturmarkierungen"


    ''' <summary>
    ''' Moves focus into REANZ and activates and selects its first row. The check on row count keeps
    ''' Rows(0) from being used on an empty grid, and nothing happens while REANZ is hidden.
    ''' </summary>
    Private Sub tsm_REANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_REANZ.Click
        If REANZ.Visible And REANZ.Rows.Count > 0 Then
            REANZ.Focus()
            REANZ.Rows(0).Activated = True
            REANZ.Rows(0).Selected = True
        End If
    End Sub

#End Region

#Region "Tastaturumsetzung"

    Private Sub REANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles REANZ.KeyDown
        ' While StartMerker is set, the handler does nothing and the grid keeps its own key
        ' handling, because Handled stays unset.
        If StartMerker Then Exit Sub
        ' Up and Down move cell by cell, while Left and Right step whole rows. Setting Handled
        ' keeps the grid from also applying its own action for the same key.
        Select Case e.KeyValue

            Case Keys.Up
                REANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down
                REANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Right
                REANZ.PerformAction(UltraGridAction.NextRow, False, False)
                e.Handled = True

            Case Keys.Left
                REANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                e.Handled = True

            Case Keys.PageDown
                REANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp
                REANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Home
                REANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True

            Case Keys.End
                REANZ.PerformAction(UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True

            Case Keys.Enter
                ' Without an active row there is no invoice to restore, so Enter is ignored.
                If REANZ.ActiveRow Is Nothing Then Exit Sub
                ASKText = ""
                ' A KTR that is blank or "0" is left out of the question. With AZNR 4711, BNR 3
                ' and KTR "0" the text names '4711 · 3'; with KTR "12" it names '4711 · 3 · 12'.
                If iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim = "" Or iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim = "0" Then
                    PutItemID(ASKText, "T0", "Sollen die Vorlaufdaten aus der Rechnung '" & iBSStr(REANZ.ActiveRow.Cells("AZNR").Value).Trim & " · " & iBSStr(REANZ.ActiveRow.Cells("BNR").Value).Trim & "' wieder hergestellt werden?")
                Else
                    PutItemID(ASKText, "T0", "Sollen die Vorlaufdaten aus der Rechnung '" & iBSStr(REANZ.ActiveRow.Cells("AZNR").Value).Trim & " · " & iBSStr(REANZ.ActiveRow.Cells("BNR").Value).Trim & " · " & iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim & "' wieder hergestellt werden?")
                End If
                ' The dialog is described by keys in ASKText: T0 to T5 for text lines and B0 to B5
                ' for buttons. Only T0, B0 (OK), B1 (Abbruch) and BI have content, and the rest
                ' are set to empty.
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                ' Reset before ASK so that only a status set during this dialog counts; a leftover
                ' 1 from an earlier dialog cannot start the restore. Any other result leaves the
                ' grid unchanged.
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then
                    Try
                        ' AZNR is passed as an integer through iBSInt and KTR as a trimmed string,
                        ' so a blank or "0" KTR is passed on unchanged.
                        L_LESE_RN(iBSInt(REANZ.ActiveRow.Cells("AZNR").Value),
                                  iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim)

                    Catch ex As System.Exception
                        ' On failure the error is reported. With a collapsed row, the cursor then
                        ' moves to the next row and the cell below. With an expanded row, it only
                        ' steps back. The restore is not retried.
                        Dim _fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                        If REANZ.ActiveRow.Expanded Then
                            REANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                        Else
                            REANZ.PerformAction(UltraGridAction.NextRow, False, False)
                            REANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                        End If
                    End Try
                End If
        End Select

    End Sub

#End Region


End Class
