' Sets up the grid FBANZ on form KAL350 and lets the Space key toggle the MARK__ checkbox of the
' active row in FBANZ and FFANZ. When FBANZ lays out, band 0 is flattened into one group with
' hidden headers. Only seven known columns stay visible, in a fixed order, and all but MARK__ are
' read-only. Two sums, over ANZ_EU and SKO_EU, sit in a fixed area at the top and are created only
' when the band has no summaries yet. Colours follow the shared ZEBRA_EIN switch, then a stored
' layout may be loaded and the grid texts are translated.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Space flips the MARK__ checkbox of the active row, so rows can be marked from the keyboard
    ''' without the mouse.
    ''' </summary>
    Private Sub FBANZ_KeyDown(ByVal sender As System.Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) Handles FBANZ.KeyDown

        Dim key As Integer = e.KeyValue
        Select Case key
            Case Keys.Space

                ' With no active row, such as an empty grid, there is nothing to toggle and the
                ' key is left to the grid.
                If FBANZ.ActiveRow Is Nothing Then Exit Sub
                ' Any value other than True, including False, becomes True; only True becomes
                ' False.
                If FBANZ.ActiveRow.Cells("MARK__").Value = True Then
                    FBANZ.ActiveRow.Cells("MARK__").Value = False
                Else
                    FBANZ.ActiveRow.Cells("MARK__").Value = True
                End If
                ' Leaves edit mode, which may have started on the editable MARK__ cell, without
                ' Shift or Ctrl, so the new value is committed to the row.
                FBANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                ' Marks the key as handled, so the grid does not also process this Space press on
                ' top of the toggle done here.
                e.Handled = True

        End Select

    End Sub
    ''' <summary>
    ''' Runs when FBANZ builds its layout. Column lookups by key throw if a column is absent, and
    ''' the Catch then reports the error and leaves the method early.
    ''' </summary>
    Private Sub FBANZ_InitializeLayout(ByVal sender As System.Object, _
                                       ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FBANZ.InitializeLayout

        '----  Farben einstellen
        If ZEBRA_EIN Then
            ' In zebra mode the shared helper sets the alternating colours; otherwise plain solid
            ' borders and vertically centred text are used.
            iBSuGrid_InitFarben(FBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FBANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            FBANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            FBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        End If

        '----   Ende: Zeilen-Zebra
        Try
            ' Only band 0 is configured here; deeper bands are cut off by LevelCount 1.
            With e.Layout.Bands(0)
                '----  Nur 1 Ebene anzeigen
                .LevelCount = 1

                '--- Gruppierungen aus dem Layout nehmen
                .Groups.Clear()
                ' Groups are cleared before T1 is added, so running this handler again still
                ' leaves exactly one group.
                .GroupHeadersVisible = False
                '---- Gruppierung auf dem Bildschirm aus
                .Groups.Add("T1") 'allererste Ebene für Überschriften 
                e.Layout.GroupByBox.Hidden = True

                '----  Spaltenauto-gr., damit zumindest die spalten sichtbar werden
                '   -----  Spaltenauto-gr., damit zumindest die spalten sichtbar werden
                e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                'Ansicht vorbereiten
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = ShowInkButton.Always

                    FBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    FBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    '--- Gruppierung initialisieren
                    .Columns("MARK__").Style = UltraWinGrid.ColumnStyle.CheckBox
                    .Columns("MARK__").Group = .Groups("T1")
                    .Columns("MARK__").Level = 0

                    Dim obj As UltraWinGrid.UltraGridColumn
                    For Each obj In .Columns
                        ' Every column starts read-only; only the MARK__ case below switches
                        ' itself back to AllowEdit.
                        obj.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        obj.Group = .Groups("T1")
                        ' Keys are compared in lower case, so the match does not depend on how the
                        ' data source spells the column names.
                        Select Case obj.Key.ToLower
                            Case "mark__"
                                '-----  Überschriften ohne Verlinkung
                            obj.Header.Caption = ""
                            obj.Header.Appearance.Image = My.Resources.opts_16
                            obj.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                                obj.Header.Appearance.BackColor = HeaderFarbe
                            obj.Header.ToolTipText = "Es werden nur markierte Zahlungen berücksichtigt!"
                            obj.Header.Appearance.TextHAlign = HAlign.Center
                            obj.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            obj.Width = 20
                            ' This overrides the NoEdit set at the start of the loop, making
                            ' MARK__ the only editable column.
                            obj.CellActivation = UltraWinGrid.Activation.AllowEdit
                            obj.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                obj.CellAppearance.ForeColor = TLANZ_FARBE_V
                                obj.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            obj.AllowRowFiltering = DefaultableBoolean.False
                            obj.Level = 0
                            ' TabStop keeps MARK__ reachable with the Tab key.
                            obj.TabStop = True

                        Case "anf_nr"
                            obj.Header.Caption = "Anf-Nr."
                            obj.Width = 35
                            obj.Header.Appearance.TextHAlign = HAlign.Left
                            obj.Header.Appearance.BackColor = HeaderFarbe
                            obj.Header.ToolTipText = ""
                            obj.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                obj.CellAppearance.ForeColor = OZANZ_FARBE_V
                                obj.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            obj.AllowRowFiltering = DefaultableBoolean.False
                            obj.Level = 0
                        Case "anz_nr"
                            obj.Header.Caption = "Anz-Nr."
                            obj.Width = 35
                            obj.Header.Appearance.TextHAlign = HAlign.Left
                            obj.Header.Appearance.BackColor = HeaderFarbe
                            obj.Header.ToolTipText = ""
                            obj.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                obj.CellAppearance.ForeColor = OZANZ_FARBE_V
                                obj.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            obj.AllowRowFiltering = DefaultableBoolean.False
                            obj.Level = 0

                        Case "gew_nr"
                            obj.Header.Caption = "Gew."
                            obj.Width = 35
                            obj.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            obj.Header.Appearance.BackColor = HeaderFarbe
                            obj.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            obj.Header.ToolTipText = ""
                            If ZEBRA_EIN = False Then
                                obj.CellAppearance.ForeColor = OZANZ_FARBE_V
                                obj.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            obj.AllowRowFiltering = DefaultableBoolean.False
                            obj.Level = 0
                        Case "anz_eu"
                            obj.Header.Caption = "Erh.Zahlung €"
                            obj.Width = 100
                            obj.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            obj.Header.Appearance.BackColor = HeaderFarbe
                            obj.Header.ToolTipText = ""
                            obj.CellAppearance.TextHAlign = HAlign.Right
                            ' The three format sections cover positive, negative and zero values.
                            ' For example, 1234.5 shows as 1,234.50, -2 as -2.00, and 0 as blank,
                            ' because a lone # prints nothing for zero. Separators follow the
                            ' current culture.
                            obj.Format = "###,###,##0.00;-###,###,##0.00;#"
                            ' The input mask allows a sign, up to nine integer digits and two
                            ' decimals.
                            obj.MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                obj.CellAppearance.ForeColor = OZANZ_FARBE_V
                                obj.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            obj.AllowRowFiltering = DefaultableBoolean.False
                            obj.Level = 0
                    Case "sko_eu"
                        obj.Header.Caption = "Skonto €"
                        obj.Width = 100
                        obj.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        obj.Header.Appearance.BackColor = HeaderFarbe
                        obj.Header.ToolTipText = ""
                        obj.CellAppearance.TextHAlign = HAlign.Right
                        obj.Format = "###,###,##0.00;-###,###,##0.00;#"
                        obj.MaskInput = "-nnn,nnn,nnn.nn"
                        If ZEBRA_EIN = False Then
                            obj.CellAppearance.ForeColor = OZANZ_FARBE_V
                            obj.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        obj.AllowRowFiltering = DefaultableBoolean.False
                        obj.Level = 0
                    Case "bel_da"
                            obj.Header.Caption = "Vom"
                            obj.Width = 80
                            obj.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            obj.Header.Appearance.BackColor = HeaderFarbe
                            obj.Header.ToolTipText = ""
                            obj.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                obj.CellAppearance.ForeColor = OZANZ_FARBE_V
                                obj.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            obj.AllowRowFiltering = DefaultableBoolean.False
                            obj.Level = 0
                        Case Else
                            ' Any column not listed above is hidden and kept out of the column
                            ' chooser, so users cannot show it again.
                            obj.Hidden = True
                        obj.ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True

                        End Select

                Next

                '========================================================================
                'Spaltenreihenfolge bestimmen
                Dim SpAnzeige As Integer = 0

                ' The counter gives positions 0 to 6 in the order MARK__, ANF_NR, ANZ_NR, GEW_NR,
                ' ANZ_EU, BEL_DA, SKO_EU. Note that BEL_DA comes before SKO_EU, unlike the order
                ' of the cases above.
                e.Layout.Bands(0).Columns("MARK__").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1
                e.Layout.Bands(0).Columns("ANF_NR").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1
                e.Layout.Bands(0).Columns("ANZ_NR").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1
                e.Layout.Bands(0).Columns("GEW_NR").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1
                e.Layout.Bands(0).Columns("ANZ_EU").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1
                e.Layout.Bands(0).Columns("BEL_DA").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1
                e.Layout.Bands(0).Columns("SKO_EU").Header.VisiblePosition = SpAnzeige
                SpAnzeige += 1

                '-------  Summen einblenden
                e.Layout.Override.SummaryDisplayArea = UltraWinGrid.SummaryDisplayAreas.TopFixed
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0

                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                '--- Summenfelder einrichten, wenn noch nicht vorhanden
                '-----  Summen 
                Dim sumsumValue As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim sumsum2Value As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

                ' Summaries are only added when none exist, so a repeated layout pass does not add
                ' duplicate sum rows.
                If .Summaries.Count = 0 Then
                    sumsumValue = .Summaries.Add(UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("ANZ_EU"))
                    ' Unlike the column format, this has no zero section, so a zero sum shows as
                    ' 0.00, not blank.
                    sumsumValue.DisplayFormat = "{0:###,###,##0.00}"
                    sumsumValue.Appearance.TextHAlign = HAlign.Right
                    sumsumValue.Appearance.TextVAlign = VAlign.Middle
                    sumsumValue.Tag = "Summe"
                    sumsumValue.Appearance.BackColor = Color.LightYellow
                    sumsumValue.Appearance.BorderColor = FARBE_WIF_V
                    sumsumValue.Appearance.FontData.Bold = DefaultableBoolean.True

                    sumsum2Value = .Summaries.Add(UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("SKO_EU"))
                    sumsum2Value.DisplayFormat = "{0:###,###,##0.00}"
                    sumsum2Value.Appearance.TextHAlign = HAlign.Right
                    sumsum2Value.Appearance.TextVAlign = VAlign.Middle
                    sumsum2Value.Tag = "Summe"
                    sumsum2Value.Appearance.BackColor = Color.LightYellow
                    sumsum2Value.Appearance.BorderColor = FARBE_WIF_V
                    sumsum2Value.Appearance.FontData.Bold = DefaultableBoolean.True
                Else
                    sumsumValue = .Summaries(0)
                    sumsum2Value = .Summaries(0)
                End If
            End With

        Catch ex As Exception
            ' Errors are passed to Fehlermeldung together with the current stack trace. Exit Sub
            ' then also skips the active-row colours, layout loading and translation below.
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        If ZEBRA_EIN Then
            Try

                ' Every band gets the active-row colours, not just band 0.
                For Each band As UltraWinGrid.UltraGridBand In FBANZ.DisplayLayout.Bands

                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With

                Next
            Catch ex As Exception
                Dim st As New StackTrace
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End If
        ' Loading happens after all the defaults above, so whatever the stored layout sets is
        ' applied last.
        If FBANZ.iBSLayoutVerwalten Then
            FBANZ.iBSLayoutLaden()
        End If
        '========================================================================
        iBSTranslate.iBSTranslateGrid(FBANZ)
    End Sub
    ''' <summary>
    ''' Same Space toggle as in FBANZ_KeyDown, applied to the MARK__ column of FFANZ. That grid must
    ''' therefore have a MARK__ column, or the Cells lookup throws.
    ''' </summary>
    Private Sub FFANZ_KeyDown(ByVal sender As System.Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) Handles FFANZ.KeyDown

        Dim key As Integer = e.KeyValue
        Select Case key
            Case Keys.Space

                ' Without an active row the key press is ignored here.
                If FFANZ.ActiveRow Is Nothing Then Exit Sub
                If FFANZ.ActiveRow.Cells("MARK__").Value = True Then
                    FFANZ.ActiveRow.Cells("MARK__").Value = False
                Else
                    FFANZ.ActiveRow.Cells("MARK__").Value = True
                End If
                ' Ends editing so the toggled value is committed before the key is marked as
                ' handled.
                FFANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                e.Handled = True

        End Select

    End Sub

End Class
