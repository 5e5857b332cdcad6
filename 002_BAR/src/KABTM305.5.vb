' Sets up the OZANZ grid each time the grid raises InitializeLayout. The handler first picks a
' colour scheme from ZEBRA_EIN, then builds a single-level band with one hidden group. It walks
' the columns by key: ten known columns get captions, widths, alignment and edit rights, and every
' other column is hidden. It then fixes the column order and adds a footer sum over GPFN. It reads
' form-level state (ZEBRA_EIN, HITS, ozanz_zh, the tsm_ font menu items, the colour constants) but
' changes none of it. The handler ends by translating the grid, showing it in place of RTF_TEXT
' and, if enabled, loading a stored layout over these defaults.
Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        MyBase.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Repaints the form right away so the status text appears before the layout work below
        ' starts.
        Me.Refresh()
        'Zebra
        If ZEBRA_EIN Then
            ' With zebra on, the cell colours come from iBSuGrid_InitFarben and the per-column
            ' colour settings in the loop are skipped; with zebra off, every known column gets
            ' TLANZ_FARBE_V/H instead.
            Call iBSuGrid_InitFarben(Me.OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            Me.OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            'Band
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' Only one level is used, which is why every configured column is put on Level 0
            ' below.
            band.LevelCount = 1

            'Gruppen initialisieren
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            ' The group list is cleared before T1 is added, so a repeated initialization still
            ' leaves exactly one group named T1, and the loop can assign every column to it by
            ' key.
            band.Groups.Add("T1")
            ' A header click records a multi-column sort indicator, but the grid leaves the actual
            ' ordering of rows to code outside itself.
            band.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti

            'Gruppenbereich ausblenden
            e.Layout.GroupByBox.Hidden = True

            'Autofitstyle
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            'Leerzeilen anzeigen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            'RowHeader
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show the row index as their number, and the header image and silver
            ' background mark that column.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Drawing.Color.Silver

            'aktive Zelle
            e.Layout.Override.MaxSelectedRows = 1
            ' Only one row can be selected at a time; the active cell and the selection overlay
            ' share the same border thickness and dark blue colour, so both read as one highlight.
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
            Me.OZANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            Me.OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            Me.OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            'hot track cell
            Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            ' Hot tracking gives the cell under the mouse a light blue background independent of
            ' the zebra setting.
            Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            'Default row height
            Me.OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

            ' The font size comes from the first checked item in the order 9, 10, 11, 12; for
            ' example, with tsm_10 and tsm_12 both checked the size is 10, and with none checked
            ' it falls back to 8.
            If tsm_09.Checked Then
                Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            'Spalten 
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each col In band.Columns
                ' Every column starts disabled, and only the cases below that set another
                ' activation change that, so DIMA, KURZ, EPFA, GPFN and LTEX stay read-only.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = band.Groups("T1")
                ' Keys are compared in lower case, so a data source column named Droz or DROZ
                ' matches the same case.
                Select Case col.Key.ToLower
                    Case "droz"
                        ' The caption embeds the current HITS value, for example 42 gives "OZ
                        ' [42]"; it only changes when the layout is initialized again.
                        col.Header.Caption = "OZ [" & CStr(HITS) & "]"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0
                    Case "lvme"
                        col.Header.Caption = "LV Menge"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' LV Menge can be focused but not edited, unlike the disabled columns
                        ' around it.
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0

                    Case "dima"
                        col.Header.Caption = "ME"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0
                    Case "kurz"
                        col.Header.Caption = "Kurztext"
                        col.Width = 190
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Kurztext stays on a single line in each cell.
                        col.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0
                    Case "neu_"
                        col.Header.Caption = "Neue Menge"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' Neue Menge is one of the three editable columns, and it keeps its tab
                        ' stop, so Tab moves only between NEU_, BISH and GESN.
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "bish"
                        col.Header.Caption = "Bisher"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' Bisher is editable as well and also keeps its tab stop.
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "gesn"
                        col.Header.Caption = "Gesamt"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' Gesamt shows three decimals, and its input mask allows a sign with up to
                        ' nine integer digits and three decimals.
                        col.Format = "N3"
                        col.MaskInput = "-nnn,nnn,nnn.nnn"
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "epfa"
                        ' The caption marks the unit price in euro; this column gets no format or
                        ' mask of its own.
                        col.Header.Caption = "EP €"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0
                    Case "gpfn"
                        col.Header.Caption = "GP €"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' The line total shows two decimals and accepts a sign with up to nine
                        ' integer digits, the same column the footer sum adds up.
                        col.Format = "N2"
                        col.MaskInput = "-###,###,##0.00"
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0

                    Case "ltex"
                        col.Header.Caption = "Langtext"
                        ' Langtext gets the same width as Kurztext and is also read-only.
                        col.Width = 190
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.TabStop = False
                        col.Level = 0

                    Case Else
                        ' Any column without a case is hidden and left out of the column chooser,
                        ' so the user cannot bring it back through the chooser.
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next

            'Spalten Sequenz initialisieren
            Dim SP As Integer = 0

            ' The order is set explicitly from 0 to 9, from DROZ at 0 to LTEX at 9, whatever order
            ' the data source delivers. These lookups need all ten keys to exist in band 0.
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("NEU_").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("BISH").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("GESN").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("GPFN").Header.VisiblePosition = SP : SP = SP + 1
            e.Layout.Bands(0).Columns("LTEX").Header.VisiblePosition = SP : SP = SP + 1

            'Summary
            e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
            ' Sums appear in a footer at the bottom without a caption, using the WIF colours for
            ' border and background.
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            Dim sumx As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            ' The GPFN sum is only added while the band has no summaries, so a repeated
            ' InitializeLayout reuses the existing summary instead of stacking a second footer
            ' value.
            If band.Summaries.Count = 0 Then
                sumx = band.Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GPFN"))
                ' Under a culture with comma grouping and point decimals, a total of 1234567.5 is
                ' displayed as 1,234,567.50.
                sumx.DisplayFormat = "{0:###,###,##0.00}"
                sumx.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                sumx.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                sumx.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                sumx.Tag = ""
                sumx.Appearance.BackColor = FARBE_WIF_H
                sumx.Appearance.BorderColor = FARBE_WIF_V
            Else
                sumx = band.Summaries(0)
            End If

        Catch ex As Exception
            ' Any exception in the setup above is passed to GL.Fehlermeldung with the current
            ' stack trace, and the handler returns. The zebra row colours, the translation,
            ' showing the grid and the layout loading below are then all skipped.
            Dim f As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN Then
            Try
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' All bands are walked here, although only band 0 is configured above, so any
                ' further band also gets the active row colours.
                For Each band In Me.OZANZ.DisplayLayout.Bands
                    With band.Override
                        ' The active row colours are only applied with zebra on, on top of the
                        ' colours set by iBSuGrid_InitFarben.
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band
            Catch ex As Exception
                ' A failure here is handled like the one above and also skips the remaining steps.
                Dim f As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If

        'Übersetzung
        Call GL.iBSTranslate.iBSTranslateGrid(Me.OZANZ)

        Me.OZANZ.Show()
        ' The grid is made visible and RTF_TEXT hidden, so of these two controls only the grid is
        ' visible once setup has succeeded.
        Me.RTF_TEXT.Hide()

        ' The stored layout is loaded last, only when layout management is enabled on the grid, so
        ' anything it applies lands on top of the defaults set in this handler.
        If Me.OZANZ.iBSLayoutVerwalten = True Then Me.OZANZ.iBSLayoutLaden()
    End Sub

End Class
