' Formats the OPANZ grid when its layout is initialised, exports three of its columns to Excel as
' text, and handles focus and keys for the CB_RKZ checkbox. The grid handler reads shared form
' state: the tsm_09 to tsm_12 menu checks set the font size, and ZEBRA_EIN decides whether colours
' go on each column or on the active row. It also totals RSUM into a net figure shown in a column
' header. The CB_RKZ handlers share ebene and AKT_FELD with the rest of the form. Enter sets the
' status text and highlight, and Leave clears them.
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.DB
Imports CYLARIA.ENTW.iBS.Modules
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha_ZUGFeRD.Dokument

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Rebuilds the layout every time the grid raises InitializeLayout, so it has to cope with
    ''' settings left by an earlier pass, such as an existing summary.
    ''' </summary>
    Private Sub OPANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OPANZ.InitializeLayout
        Try

            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            band = e.Layout.Bands(0)
            ' Puts everything on one level in the single group "T1" with group headers hidden, so
            ' the columns look like a plain flat header row.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            ' With external sorting, clicking a header only raises sort events and the grid does
            ' not reorder rows by itself.
            band.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Extended
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.MaxSelectedRows = 1000
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            OPANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OPANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            OPANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            OPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            OPANZ.DisplayLayout.Override.DefaultRowHeight = rkanz_zh
            ' The first checked menu item wins, in order 9, 10, 11, 12 points; if none of them is
            ' checked the font size falls back to 8.
            If tsm_09.Checked = True Then
                OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            OPANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            OPANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
            OPANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Equals
            ' Net total for the TE01 header: each row's gross RSUM is divided by 1.19 and summed;
            ' for example, rows of 119.00 and 238.00 give 100 + 200 = 300.00. If the grid has no
            ' rows at this point, the header shows 0.00.
            Dim NSum As Decimal
            NSum = 0
            For i As Integer = 0 To OPANZ.Rows.Count - 1
                NSum = NSum + iBSDec(OPANZ.Rows(i).Cells("RSUM").Value) / 1.19
            Next

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

            ' Every column starts read-only and joins group T1; the Select then styles the five
            ' known keys and hides all the others.
            For Each col In band.Columns
                'alle schreibschutzen ...
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                col.Group = band.Groups("T1")
                Select Case col.Key.ToLower()
                    Case "renr"
                        col.Header.Caption = TLAktuell
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.Header.ToolTipText = "Anzahl der offenen Posten."
                        col.Width = 80
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        ' With zebra mode on, the per-column colours are skipped and the
                        ' active-row colours set after the Try are used instead.
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "te01"
                        ' Header text is built when the layout runs, so the date and the net sum
                        ' stay fixed until the layout is initialised again. Separators in the
                        ' number format follow the current culture.
                        col.Header.Caption = "Aktueller Stand vom: " & Date.Today & " (Netto: " & NSum.ToString("###,###,##0.00") & " €)"
                        col.Width = 250
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Header.Appearance.Image = My.Resources.docs_32
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' TE01 is the only column switched back to editable after the loop made
                        ' every column NoEdit.
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                    Case "rsum"
                        col.Header.Caption = "Rechnung " & Kürzel_WE
                        col.Header.ToolTipText = "Summe der Rechnung (Brutto)."
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "rdat"
                        col.Header.Caption = "vom"
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                    Case "tage"
                        col.Header.Caption = "Δ"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Differenz in Tagen = Zahlungsdatum/Tagesdatum - Rechnungsdatum"
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    ' Any column without one of the five keys is hidden and also removed from the
                    ' column chooser, so users cannot show it again.
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next col
            'Spalten
            Dim spalte As Integer = 0
            ' Sets the display order RENR, TE01, RSUM, RDAT, TAGE as positions 0 to 4. Indexing by
            ' key throws if a column is missing, which sends control to the Catch.
            e.Layout.Bands(0).Columns("RENR").Header.VisiblePosition = spalte
            spalte = spalte + 1
            e.Layout.Bands(0).Columns("TE01").Header.VisiblePosition = spalte
            spalte = spalte + 1
            e.Layout.Bands(0).Columns("RSUM").Header.VisiblePosition = spalte
            spalte = spalte + 1
            e.Layout.Bands(0).Columns("RDAT").Header.VisiblePosition = spalte
            spalte = spalte + 1
            e.Layout.Bands(0).Columns("TAGE").Header.VisiblePosition = spalte
            spalte = spalte + 1
            'Summenrad
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom

            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterSpacingBefore = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H
            Dim wss As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            ' The RSUM sum is added only when the band has no summaries yet, so running the layout
            ' again does not create a second footer total.
            If band.Summaries.Count = 0 Then
                wss = band.Summaries.Add(SummaryType.Sum, (e.Layout.Bands(0).Columns("RSUM")))
                wss.DisplayFormat = ("{0:###,###,##0.00}")
                wss.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                wss.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                wss.Tag = ""
                wss.Appearance.BackColor = FARBE_WIF_H
                wss.Appearance.BorderColor = FARBE_WIF_V
                wss.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            Else
                wss = band.Summaries(0)
            End If
        Catch ex As Exception
            ' Any failure in the layout is passed to GL.Fehlermeldung with the current stack
            ' trace, and Exit Sub then also skips the zebra block below.
            Dim SFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        End Try
        ' In zebra mode the active row of every band gets the AKT_ZEILE colours, which replace the
        ' per-column colours that were left out above.
        If ZEBRA_EIN = True Then
            Try
                For Each b As Infragistics.Win.UltraWinGrid.UltraGridBand In OPANZ.DisplayLayout.Bands
                    With b.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim SFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gives RENR, RSUM and TAGE the Excel text format "@", so Excel keeps the exported values as
    ''' text and does not reinterpret them as numbers or dates; other columns keep the default
    ''' format.
    ''' </summary>
    Private Sub xlsAusgabe_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "RENR" Then
                e.ExcelFormatStr = "@"
            ElseIf e.Column.Key.ToUpper = "RSUM" Then
                e.ExcelFormatStr = "@"
            ElseIf e.Column.Key.ToUpper = "TAGE" Then
                e.ExcelFormatStr = "@"
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Reacts only when ebene is 1 or 2. Coming from level 1, it first moves to level 2 and calls
    ''' L_SCHALTEN, then records the active field, shows the status hint and highlights the
    ''' checkbox.
    ''' </summary>
    Private Sub CB_RKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_RKZ.Enter
        If ebene <= 2 Then
            If ebene = 1 Then
                ebene = 2
                L_SCHALTEN()
            End If
            AKT_FELD = "CB_RKZ"
            iBS_SetStatusText("Aktiviert: Die Abschlags- oder Normalrechnung wird 'drucktechnisch' so behandelt wie eine Schlußrechnung!")
            ' The refresh forces the new status text to paint before the background colour
            ' changes.
            Me.Refresh()
            CB_RKZ.BackColor = FARBE_AKT_H
        End If
    End Sub

    ''' <summary>
    ''' Arrow Up goes back to DD_ART, while Down and Enter both move on to ART_TEXT. F16 triggers
    ''' the F7 button's click, and the other listed keys are deliberately left empty, so they do
    ''' nothing.
    ''' </summary>
    Private Sub CB_RKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_RKZ.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DD_ART.Focus()
            Case Windows.Forms.Keys.Down
                ART_TEXT.Focus()
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                ART_TEXT.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Undoes what Enter set: it clears the status text and repaints the form.
    ''' </summary>
    Private Sub CB_RKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_RKZ.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        ' Restores an opaque light grey (RGB 240, 240, 240) in place of the FARBE_AKT_H highlight
        ' set on Enter.
        CB_RKZ.BackColor = Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

End Class
