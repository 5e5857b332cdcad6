' Configures the position grid OZANZ when its layout is initialized: it styles the grid, chooses
' the cell font size, and sets up and orders nine named columns. All other columns are hidden, and
' only the "Ansatz" column can be edited. It adds a fixed sum of the GP column at the top of the
' grid. In zebra mode it applies alternating colours and active-row colours; otherwise it applies
' per-column colours. If the main setup throws, the error is passed to GL.Fehlermeldung and the
' handler exits before translation and Show.
Imports GL.Fehlermeldung
Imports GL.iBSTranslate
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Positionsanzeige Grid initialisieren
    ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' The status text is set first and Refresh forces a repaint, so the message appears before
        ' the layout work blocks the UI thread. The same pattern is used again before the summary
        ' setup.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Refresh()

        ' Zebra-Farbstreifen?
        If ZEBRA_EIN = True Then
            ' Zebra mode hands the alternating row colours to iBSuGrid_InitFarben. For that
            ' reason, the per-column ForeColor and BackColor below are only set when ZEBRA_EIN is
            ' False; otherwise they would override the stripes.
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra stripes, solid cell and row borders and vertically centred text
            ' separate the rows instead.
            OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Running counter for the column order, declared outside the Try. It starts at 0 for the
        ' first column and is incremented after each assignment.
        Dim s As Integer

        Try

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++
            '++++++++++++++++  Allg. Layout Optionen   ++++++++++++
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++

            With e.Layout.Bands(0)
                ' One level and a single hidden group "T1" give a flat one-line layout. Groups are
                ' cleared first so that re-running this handler does not pile up extra groups.
                ' Every column is then assigned to "T1" in the loop.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                ' With ExternalSortMulti, clicking a header shows sort indicators on one or more
                ' columns, but the grid leaves the actual row ordering to application code.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti


                '##############################################################
                '           GRUND-Layout - Datenband (Band 0)
                '##############################################################
                ' Positionsanzeige-Detailbereich gruppieren - einzelner Datenbereich
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns scales all visible columns to fill the grid width. The Width
                ' values below therefore act as relative proportions rather than fixed pixels.
                ' Empty rows fill any space below the last data row.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Row selectors without numbers act as the click target for selecting rows. Up to
                ' 9999 rows may be selected at once.
                e.Layout.Override.MaxSelectedRows = 9999

                e.Layout.Override.ShowInkButton = ShowInkButton.Never

                ' The active row and cell appearances are reset before the blue border and header
                ' highlights are applied, so no earlier styling carries over. In zebra mode the
                ' active-row colours are set again after this Try block.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Zeilenhöhen - 27=22, 12=18
                OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                ' The first checked size item wins, tested in the order 9, 10, 11, 12 points. For
                ' example, if both tsm_10 and tsm_12 are checked, the result is 10. If none is
                ' checked, the size falls back to 8.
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


                ' Spalten formatieren und positionieren

                For Each c As UltraGridColumn In .Columns
                    ' Every column starts out Disabled, and each visible case below then loosens
                    ' that where needed. DROZ keeps Disabled, most visible columns become
                    ' ActivateOnly (selectable but not editable), and FAK_ alone becomes
                    ' AllowEdit.
                    c.CellActivation = Activation.Disabled

                    c.Group = .Groups("T1")

                    With c

                        ' Keys are lower-cased before matching, so the match does not depend on
                        ' the spelling case of the data source. Any column not listed falls to
                        ' Case Else and is hidden.
                        Select Case .Key.ToLower()

                            '########## 1. Gruppe #########
                            Case "droz"
                                ' The HITS value is inserted into the caption once, at layout
                                ' time. For example, HITS = 42 gives "Position [42]". A later
                                ' change to HITS only shows up after the layout is initialized
                                ' again.
                                .Header.Caption = "Position [" & HITS & "]"
                                .Width = 80
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .TabStop = False

                            Case "lvme"
                                .Header.Caption = "LV Menge"
                                .Header.ToolTipText = "Menge laut Leistungsverzeichnis dieser Position"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Activation.ActivateOnly
                                .TabStop = False

                            Case "me__"
                                .Header.Caption = "ME"
                                .Header.ToolTipText = "Mengeneinheit"
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Activation.ActivateOnly
                                .TabStop = False

                            Case "kurz"
                                .Header.Caption = "Kurztext"
                                .Width = 160
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Activation.ActivateOnly
                                .TabStop = False

                            Case "ep__"
                                .Header.Caption = "EP €"
                                .Header.ToolTipText = "Kalkulierter EP dieser Position"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Activation.ActivateOnly
                                .TabStop = False

                            Case "gp__"
                                .Header.Caption = "GP €"
                                .Header.ToolTipText = "Gesamtsumme dieser Position"
                                .Width = 80
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Activation.ActivateOnly
                                ' GP__ is the only column here explicitly given TabStop True. FAK_
                                ' leaves TabStop at its default, and all other columns are set to
                                ' False.
                                .TabStop = True

                            Case "fak_"
                                .Header.Caption = "Ansatz"
                                .Header.ToolTipText = "Rechenansatz für den Abgabebetrag"
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Width = 110
                                .SortIndicator = SortIndicator.Descending
                                ' The only editable column. Input is limited to 255 characters,
                                ' and a descending sort indicator is shown on its header when the
                                ' grid loads.
                                .CellActivation = Activation.AllowEdit
                                .CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 255

                            Case "gpab"
                                .Header.Caption = "Gibt ab €"
                                .Header.ToolTipText = "Abgabebetrag auf diese Position"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                ' N2 shows two decimals with group separators; for example, 1234.5
                                ' is shown as 1,234.50 under an English-style culture. The mask
                                ' permits a minus sign, up to nine integer digits and two
                                ' decimals.
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                .CellActivation = Activation.ActivateOnly
                                .TabStop = False

                            Case "neu_"
                                .Header.Caption = "EP Neu €"
                                ' The tooltip states how the new unit price relates to the other
                                ' columns. For example, GP 1000, Gibt ab 200 and LV Menge 50 give
                                ' (1000 - 200) / 50 = 16.00. The column itself only displays its
                                ' bound value.
                                .Header.ToolTipText = "Neuer EP für diese Position [=(GP - GP ab)/LV-Menge]"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                .CellActivation = Activation.ActivateOnly
                                .TabStop = False

                            ' Hidden columns stay in the band and remain reachable by key, but are
                            ' not shown.
                            Case Else
                                .Hidden = True

                        End Select

                    End With

                Next

                ' Visible positions run from 0 to 8 in the order Position, LV Menge, ME, Kurztext,
                ' EP, GP, Ansatz, Gibt ab, EP Neu. The Select Case above tolerates absent keys,
                ' but these lookups expect all nine columns to be present in band 0.
                s = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("FAK_").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("GPAB").Header.VisiblePosition = s
                s += 1
                e.Layout.Bands(0).Columns("NEU_").Header.VisiblePosition = s
                s += 1


                '################################################################
                iBS_SetStatusText("Zeilensummierung aktiv...")
                Refresh()

                'Summierung
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.TopFixed
                ' The sum row is fixed at the top, so it stays visible while scrolling. The footer
                ' caption is hidden, and no spacing is added after the footer.
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim Summary As SummarySettings = Nothing

                ' A sum is added only when the band has no summaries yet. If InitializeLayout runs
                ' again, the existing first summary is reused instead of a second sum of GP__
                ' being added.
                If .Summaries.Count = 0 Then

                    Summary = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP__"))

                    ' For example, a total of 1234567.8 is shown as 1,234,567.80. The text
                    ' "Gesamtsumme €" is stored only in Tag, which the grid does not draw.
                    Summary.DisplayFormat = "{0:###,###,##0.00}"
                    Summary.Appearance.TextHAlign = HAlign.Right
                    Summary.Appearance.TextVAlign = VAlign.Middle
                    Summary.Tag = "Gesamtsumme €"
                    Summary.Appearance.BackColor = FARBE_WIF_H
                    Summary.Appearance.BorderColor = FARBE_WIF_V

                Else
                    Summary = .Summaries(0)

                End If

            End With

        Catch ex As Exception
            ' The error is handed to GL.Fehlermeldung, and Exit Sub skips the zebra colouring, the
            ' translation and OZANZ.Show for this pass.
            Dim neuex As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        End Try

        ' Active-row colours are applied per band only in zebra mode. There they take the place of
        ' the appearance that was reset earlier. The non-zebra path keeps the reset active-row
        ' appearance together with the blue active-cell border.
        If ZEBRA_EIN = True Then

            Try

                For Each b_01 As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With b_01

                        With .Override

                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                        End With 'Band - Override

                    End With  ' Band

                Next

            Catch ex As Exception
                Dim neuex As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try

        End If

        'U - Spaltenüberschriften ersetzen  -----------------------------------------
        iBSTranslateGrid(OZANZ) ' sonst wird das Grid nach der Übersetzung nicht angezeigt

        ' Show runs only after a successful setup and after translation. Both catch blocks exit
        ' before reaching this line.
        OZANZ.Show()

    End Sub

End Class
