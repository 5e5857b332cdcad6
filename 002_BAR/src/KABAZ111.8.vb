' Sets up the FBANZ grid each time its InitializeLayout event fires, showing a progress text while
' it works. It applies either alternating row colours through iBSuGrid_InitFarben or solid
' borders, then sets the font size from the checked tsm_ menu item and the row height from
' azanz_zh. Nine known columns of band 0 get captions, widths, alignment and formats, and every
' other column is hidden. The visible columns are put in a fixed order, and sum footers are added
' for the three amount columns. After that, zebra mode colours the active row, a stored layout may
' be loaded, the grid is translated and then shown; an exception in either Try block ends the
' handler before those last steps.
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports BAR_Global

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Variablen"

#End Region
#Region "Events"

    'FBANZ
    Private Sub FBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FBANZ.InitializeLayout

        ' Refresh repaints the form straight away, so the status text is visible while the rest of
        ' this handler runs.
        Me.iBS_SetStatusText("Aufbereiten ...")
        Me.Refresh()

        ' ''Zebrierung
        If ZEBRA_EIN Then
            ' In zebra mode the cell colours come from iBSuGrid_InitFarben, which is why each
            ' column below sets its own colours only when ZEBRA_EIN is off.
            iBSuGrid_InitFarben(FBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FBANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            FBANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            FBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Dim EC_IDPO_LAY As UltraGridBand

        ' Everything from band setup to the summaries sits in one Try, so a failure at any step,
        ' for example a column key missing from the bound data, skips all the steps after it.
        Try
            'Die Banden initialisieren.
            EC_IDPO_LAY = e.Layout.Bands(0)

            'Tiefe der Aktuellen Bindung
            EC_IDPO_LAY.LevelCount = 1

            'Gruppen löschen und deaktivieren
            EC_IDPO_LAY.Groups.Clear()
            ' The old groups are cleared first, so a repeated InitializeLayout starts from an
            ' empty collection before the single hidden-header group T1 is added; every column is
            ' put into T1 in the loop below.
            EC_IDPO_LAY.GroupHeadersVisible = False
            EC_IDPO_LAY.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            ' With ResizeAllColumns the grid scales all columns to fill its width, so the widths
            ' set below act as proportions: an amount column at 100 ends up about twice as wide as
            ' Konto-Nr. at 50.
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            FBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            FBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue


            ' Row height comes from the shared azanz_zh value rather than from the font size
            ' chosen below.
            FBANZ.DisplayLayout.Override.DefaultRowHeight = azanz_zh

            ' The first checked item wins, in the order 9, 10, 11, 12; if tsm_10 and tsm_12 are
            ' both checked the size is 10, and if none is checked it falls back to 8 points.
            If Me.tsm_09.Checked Then
                FBANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf Me.tsm_10.Checked Then
                FBANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf Me.tsm_11.Checked Then
                FBANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf Me.tsm_12.Checked Then
                FBANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                FBANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' Die Spaltenüberschriften festlegen
            ' ==================================
            Dim UGC As UltraGridColumn
            ' Every column is made read-only and placed in group T1 before the Select decides
            ' whether it is shown.
            For Each UGC In EC_IDPO_LAY.Columns
                '
                UGC.CellActivation = Activation.NoEdit
                UGC.Group = EC_IDPO_LAY.Groups("T1")

                ' Keys are compared in lower case, so a column named KTO in the data source
                ' matches "kto".
                Select Case UGC.Key.ToLower
                    '
                    Case "kto"
                        UGC.Header.Caption = "Konto-Nr."
                        UGC.Width = 50
                        UGC.Header.Appearance.TextHAlign = HAlign.Left

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Left
                        ' The same colour, filter and level settings repeat for every shown
                        ' column; change them in each Case together to keep the columns alike.
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        ' Filtering is turned off per column, and Level 0 puts every column on the
                        ' single row level set by LevelCount = 1.
                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "kostenstelle"
                        UGC.Header.Caption = "Kostenstelle"
                        UGC.Width = 50
                        UGC.Header.Appearance.TextHAlign = HAlign.Left

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "gewerk"
                        UGC.Header.Caption = "Gewerk"
                        UGC.Width = 50
                        UGC.Header.Appearance.TextHAlign = HAlign.Left

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "anz_nr"
                        UGC.Header.Caption = "Anz-Nr."
                        UGC.Width = 50
                        UGC.Header.Appearance.TextHAlign = HAlign.Left

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "anf_nr"
                        UGC.Header.Caption = "Anf-Nr."
                        UGC.Width = 50
                        UGC.Header.Appearance.TextHAlign = HAlign.Left

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "anf"
                        UGC.Header.Caption = "Forderung €"
                        UGC.Width = 100
                        UGC.Header.Appearance.TextHAlign = HAlign.Center

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Right
                        ' The format has three sections, for positive, negative and zero values.
                        ' 1234567.5 shows as 1,234,567.50 and -12.3 as -12.30, using the current
                        ' culture's separators. Zero matches the "#" section and shows as an empty
                        ' cell.
                        UGC.Format = "###,###,##0.00;-###,###,##0.00;#"
                        UGC.MaskInput = "-nnn,nnn,nnn.nn"
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "anz"
                        UGC.Header.Caption = "Anzahlung €"
                        UGC.Width = 100
                        UGC.Header.Appearance.TextHAlign = HAlign.Center

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Right
                        UGC.Format = "###,###,##0.00;-###,###,##0.00;#"
                        UGC.MaskInput = "-nnn,nnn,nnn.nn"
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "sko"
                        UGC.Header.Caption = "Skonto €"
                        UGC.Width = 100
                        UGC.Header.Appearance.TextHAlign = HAlign.Center

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Right
                        UGC.Format = "###,###,##0.00;-###,###,##0.00;#"
                        UGC.MaskInput = "-nnn,nnn,nnn.nn"
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case "kz_s_h"
                        UGC.Header.Caption = "S/H"
                        ' The S/H flag column is narrow and centred because it holds a short
                        ' marker rather than an amount.
                        UGC.Width = 20
                        UGC.Header.Appearance.TextHAlign = HAlign.Center

                        UGC.Header.Appearance.BackColor = HeaderFarbe

                        UGC.CellAppearance.TextHAlign = HAlign.Center
                        If Not ZEBRA_EIN Then
                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        UGC.AllowRowFiltering = DefaultableBoolean.False
                        UGC.Level = 0
                        '
                    Case Else
                        ' Columns not named above are hidden and also left out of the column
                        ' chooser, so the user cannot bring them back from there.
                        UGC.Hidden = True
                        UGC.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                        '
                End Select

            Next

            'Sichtbarkeit der Spalten festlegen
            '==================================
            Dim COL_POS As Integer = 0

            ' Positions are handed out from a running counter, giving the order KTO, KOSTENSTELLE,
            ' GEWERK, ANZ_NR, ANF_NR, ANF, ANZ, KZ_S_H, SKO. The S/H column therefore sits before
            ' Skonto. Each key must exist in band 0, or the Catch below ends the handler before
            ' the summaries are added.
            e.Layout.Bands(0).Columns.Item("KTO").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("KOSTENSTELLE").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("GEWERK").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("ANZ_NR").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("ANF_NR").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("ANF").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("ANZ").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("KZ_S_H").Header.VisiblePosition = COL_POS
            COL_POS += 1

            e.Layout.Bands(0).Columns.Item("SKO").Header.VisiblePosition = COL_POS
            COL_POS += 1

            'Summenfelder festlegen
            '==================================
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            ' Summaries appear in a footer at the bottom of the grid with no caption and no
            ' spacing after it, framed in the FARBE_WIF colours.
            e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0

            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            '
            Dim SUM_1 As SummarySettings = Nothing
            ' Summaries are added only while the band has none, so a later InitializeLayout does
            ' not add a second set of footer sums. A new band gets one Sum each for ANF, ANZ and
            ' SKO.
            Dim SUM_2 As SummarySettings = Nothing
            Dim SUM_3 As SummarySettings = Nothing
            '
            'HE-Zeilen:
            If EC_IDPO_LAY.Summaries.Count = 0 Then
                '
                SUM_1 = EC_IDPO_LAY.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ANF"))
                ' Unlike the cell format, this footer format has one section with "0" digits, so a
                ' zero total still prints: sums of 100.00 and 250.50 show 350.50, and an empty
                ' grid shows 0.00.
                SUM_1.DisplayFormat = "{0:###,###,##0.00}"
                SUM_1.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                SUM_1.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                SUM_1.Tag = "Summe"
                SUM_1.Appearance.BackColor = Color.LightYellow
                SUM_1.Appearance.BorderColor = FARBE_WIF_V
                SUM_1.Appearance.FontData.Bold = DefaultableBoolean.True
                '
                SUM_2 = EC_IDPO_LAY.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ANZ"))
                SUM_2.DisplayFormat = "{0:###,###,##0.00}"
                SUM_2.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                SUM_2.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                SUM_2.Tag = "Summe"
                SUM_2.Appearance.BackColor = Color.LightYellow
                SUM_2.Appearance.BorderColor = FARBE_WIF_V
                SUM_2.Appearance.FontData.Bold = DefaultableBoolean.True

                SUM_3 = EC_IDPO_LAY.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SKO"))
                SUM_3.DisplayFormat = "{0:###,###,##0.00}"
                SUM_3.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                SUM_3.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                SUM_3.Tag = "Summe"
                SUM_3.Appearance.BackColor = Color.LightYellow
                SUM_3.Appearance.BorderColor = FARBE_WIF_V
                SUM_3.Appearance.FontData.Bold = DefaultableBoolean.True
                '
            Else
                '
                SUM_1 = EC_IDPO_LAY.Summaries(0)
                SUM_2 = EC_IDPO_LAY.Summaries(0)
                SUM_3 = EC_IDPO_LAY.Summaries(0)
                '
            End If

        Catch ex As Exception
            ' The exception and the current stack trace go to Fehlermeldung. Exit Sub then skips
            ' the active-row colours, layout loading, translation and Show.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' In zebra mode every band, not just band 0, gets the active-row colours AKT_ZEILE_V and
        ' AKT_ZEILE_H.
        If ZEBRA_EIN Then
            Try
                For Each BD As Infragistics.Win.UltraWinGrid.UltraGridBand In FBANZ.DisplayLayout.Bands
                    With BD.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A stored layout is loaded only when layout management is enabled for the grid; it runs
        ' after all the defaults above have been set.
        If FBANZ.iBSLayoutVerwalten Then FBANZ.iBSLayoutLaden()

        ' Translation runs after the captions and any loaded layout are in place, just before the
        ' grid is shown.
        GL.iBSTranslate.iBSTranslateGrid(FBANZ)

        ' The grid becomes visible only on this path; any earlier Exit Sub leaves Show uncalled.
        FBANZ.Show()

    End Sub

#End Region

End Class
