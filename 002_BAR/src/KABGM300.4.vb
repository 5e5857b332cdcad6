' Sets up the OZANZ grid each time it raises InitializeLayout: colours, selection, row selectors,
' font size, column captions, widths and order, and a GPFN total in the footer. Shared form state
' drives the result. ZEBRA_EIN chooses between striped colouring from iBSuGrid_InitFarben and
' fixed per-column colours, the tsm_ menu items pick the font size, and HITS, ozanz_zh and
' ActiveCellBorderThickness feed into captions and sizes. Any exception in the main block is
' passed to GL.Fehlermeldung and ends the handler early. When iBSLayoutVerwalten is True,
' iBSLayoutLaden is called last, so whatever it applies comes after every setting made here.
Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever OZANZ binds a data source and lays out its bands, so every step below must
    ''' give the same result when repeated on an already configured grid.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh forces an immediate repaint, so the status text is visible before the layout
        ' work starts.
        Me.Refresh()

        ' With zebra colouring on, colours come from iBSuGrid_InitFarben, and the per-column
        ' colour blocks below are skipped so the two schemes never mix; with it off, plain cell
        ' borders and vertical centring are set instead.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' One level and one group T1 with hidden group headers; the column loop puts every
            ' column into T1, and clearing first rebuilds the group on each run instead of adding
            ' a second T1.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' SortMulti lets the user sort by several columns at once.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            End With
            'Keine Groupby-Box anzeigen
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns fits all columns to the grid width, so the per-column widths set
            ' below act as relative sizes rather than fixed pixels.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            'leere Zeile hinzufügen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True


            'Row-Selektor einschalten
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show the row index, and the header button opens the column chooser;
            ' hidden columns are kept out of that chooser further down.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.XPThemed
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            'Nur einzelne Zeilen
            e.Layout.Override.MaxSelectedRows = 1
            ' The ink button is always shown.
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            ' The same ActiveCellBorderThickness value sets both the active cell border and the
            ' selection overlay border, which keeps the two frames the same width.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' ozanz_zh supplies the default row height for every row.
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

            ' The first checked menu item wins, in the order 9, 10, 11, 12 points; if none is
            ' checked the size is 8. For example, with tsm_10 and tsm_12 both checked, the size is
            ' 10.
            If tsm_09.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            With e.Layout.Bands(0)
                For Each COL As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' Every column defaults to activate-only and the single group T1. Cases below
                    ' override this where editing differs: only Fakturmenge allows edits.
                    COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                    COL.Group = .Groups("T1")

                    ' Keys are compared in lower case against the eight known columns; each gets
                    ' caption, width, alignment and filtering, and every other column is hidden.
                    Select Case COL.Key.ToLower
                        Case "droz"
                            ' The caption carries the HITS value in brackets, so a HITS of 25
                            ' gives "OZ [25]".
                            COL.Header.Caption = "OZ [" & HITS & "]"
                            COL.Width = 70
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            ' Fixed TLANZ colours are applied only when zebra colouring is off,
                            ' because in zebra mode the stripe colours must stay visible.
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            ' All visible columns except SFME are set to TabStop False, so Tab
                            ' moves between Fakturmenge cells.
                            COL.TabStop = False
                            COL.Level = 0
                        Case "lvme"
                            COL.Header.Caption = "LV Menge"
                            COL.Width = 60
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.TabStop = False
                            COL.Level = 0
                        Case "dima"
                            COL.Header.Caption = "ME"
                            COL.Width = 50
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.TabStop = False
                            COL.Level = 0
                        Case "kurz"
                            COL.Header.Caption = "Kurztext"
                            COL.Width = 190
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' Kurztext cells stay single-line; Langtext sets no such limit.
                            COL.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.TabStop = False
                            COL.Level = 0
                        Case "sfme"
                            ' SFME is the only column switched to AllowEdit, and it is bold to
                            ' mark it as the value the user enters.
                            COL.Header.Caption = "Fakturmenge"
                            COL.Width = 70
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            COL.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.Level = 0
                        Case "epfa"
                            COL.Header.Caption = "EP €"
                            COL.Width = 70
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.TabStop = False
                            COL.Level = 0
                        Case "gpfn"
                            COL.Header.Caption = "GP €"
                            COL.Width = 70
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' N2 shows two decimals with group separators, so 1234.5 appears as
                            ' 1,234.50 under an English culture.
                            COL.Format = "N2"
                            COL.MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.TabStop = False
                            COL.Level = 0
                        Case "ltex"
                            COL.Header.Caption = "Langtext"
                            COL.Width = 190
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            COL.TabStop = False
                            COL.Level = 0
                        ' Columns outside the eight known keys are hidden and kept out of the
                        ' column chooser, so the user cannot bring them back through the
                        ' row-selector button.
                        Case Else
                            COL.Hidden = True
                            COL.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Positions 0 to 7 are assigned in the order OZ, LV Menge, ME, Kurztext,
                ' Fakturmenge, EP, GP, Langtext. Each key must exist in the band; an exception
                ' here is caught below and ends the handler before the summary, translation and
                ' Show steps.
                Dim COL_POS As Integer = 0

                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("SFME").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("GPFN").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
                e.Layout.Bands(0).Columns("LTEX").Header.VisiblePosition = COL_POS
                COL_POS = COL_POS + 1
            End With
            With e.Layout
                'Summen
                .Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
                .Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                .Override.SummaryFooterSpacingAfter = 0
                .Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                .Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim oSumme As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                ' The GPFN sum is added only when the band has no summaries yet, so repeated
                ' InitializeLayout calls reuse summary 0 rather than stacking duplicate totals.
                If e.Layout.Bands(0).Summaries.Count = 0 Then
                    oSumme = e.Layout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, _
                                                             e.Layout.Bands(0).Columns("GPFN"))
                    ' Formats the total with group separators and two decimals, so 1234567.5 shows
                    ' as 1,234,567.50 and 0.5 as 0.50 under an English culture.
                    oSumme.DisplayFormat = "{0:###,###,##0.00}"
                    oSumme.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    oSumme.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    oSumme.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    oSumme.Tag = ""
                    oSumme.Appearance.BackColor = FARBE_WIF_H
                    oSumme.Appearance.BorderColor = FARBE_WIF_V
                Else
                    oSumme = e.Layout.Bands(0).Summaries(0)
                End If
            End With

        Catch ex As Exception
            ' The exception and current stack trace go to GL.Fehlermeldung; Exit Sub then skips
            ' the active-row colours, translation, Show and layout loading.
            Dim TMP As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' Active-row colours are set on every band only in zebra mode, matching the colour split
        ' made at the top.
        If ZEBRA_EIN = True Then
            Try
                For Each myBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With myBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim TMP As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End If

        ' Runs after all captions are set, so it works on the final header texts, including the OZ
        ' caption with its HITS count.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)

        ' The grid is shown, and iBSLayoutLaden is called only when iBSLayoutVerwalten is True and
        ' only as the very last step, so its changes override the defaults above.
        OZANZ.Show()
        If OZANZ.iBSLayoutVerwalten = True Then
            OZANZ.iBSLayoutLaden()
        End If
    End Sub

End Class
