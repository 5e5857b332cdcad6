' Sets up the look and behaviour of the OZANZ position grid whenever the grid raises
' InitializeLayout. It first chooses between zebra colouring and solid cell borders. It then
' configures band 0: one group and level, row selectors, selection and hot-track colours, and a
' font size taken from the tsm_09 to tsm_12 menu items. Each known column key gets a caption,
' width, alignment and activation, and any other column is hidden. Fixed visible positions and two
' footer sums on GPKA and GPUM follow, and in zebra mode the active-row colours are applied last.
' The grid is translated and shown only if both Try blocks finish without an exception.
Imports GL

Partial Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'dranz_zh = Höhe der Zeile in der Positionsanzeige'

#Region "OZANZ"
    ''' <summary>
    ''' Every column is addressed by key, so band 0 must contain MARK, DROZ, LVME, ME__, KURZ, EPZI,
    ''' EPKA, GPKA and GPUM. A missing key throws inside the Try below, and the method then exits
    ''' before translation and Show.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        'Positionsanzeige'

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh repaints the form synchronously so the status text is visible while the rest of
        ' the layout work runs.
        Refresh()

        'Zebrafarben oder Rahmen'
        If ZEBRA_EIN = True Then
            ' In zebra mode the colours come from iBSuGrid_InitFarben, and every per-column colour
            ' assignment further down is skipped, since each one is guarded by ZEBRA_EIN = False.
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra, solid cell and row borders separate the rows, and the per-column
            ' foreground and background colours set in the loop take effect.
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            ' Only band 0 is configured here; all its columns are placed in the single group T1 at
            ' level 0, and the group header is hidden so only column headers appear.
            With e.Layout.Bands(0)

                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' With ExternalSortMulti, header clicks set sort indicators on one or more
                ' columns, but the grid itself does not reorder the rows.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
                e.Layout.GroupByBox.Hidden = True 'Gruppierung weg'
                ' ResizeAllColumns stretches or shrinks the columns to fill the grid width, so the
                ' Width values set below act as relative proportions rather than fixed pixel
                ' sizes.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 9999
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
                ' Resetting the active row and cell appearances clears earlier styling; only zebra
                ' mode gives the active row colours again, at the end of the method.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                ' The same ActiveCellBorderThickness value is also used for the selection overlay
                ' below, so the active cell border and the selection border are drawn equally
                ' thick.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                OZANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh
                ' The first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12 decides the
                ' size; for example, with tsm_10 and tsm_12 both checked the font is 10 points,
                ' and with none checked it falls back to 8.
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

                'Markierung'
                .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MARK").Group = .Groups("T1")
                .Columns("MARK").Level = 0

                ' Each column starts out Disabled and in group T1, and the cases below override
                ' that. Keys are lowercased before matching, so a column keyed "MARK" hits Case
                ' "mark". Any key not listed stays Disabled and is hidden.
                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns 'Spaltenbreiten'
                    With Spalte

                        .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        .Group = e.Layout.Bands(0).Groups("T1")

                        Select Case .Key.ToLower
                            Case "mark"
                                .Header.Caption = ""
                                .Header.Appearance.Image = My.Resources.go_32
                                .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Aktiviert: Diese markierte Position zur Umlage zugeordnet."
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                .Width = 20
                                ' MARK is the only column set to AllowEdit, so its checkbox is the
                                ' only cell the user can change. It is coloured with the TLANZ
                                ' colours, while the other visible columns use the OZANZ ones.
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = TLANZ_FARBE_V
                                    .CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .TabStop = True

                            Case "droz"
                                ' HITS is concatenated into the caption once, when the layout is
                                ' initialised; later changes to HITS do not show up until the
                                ' layout runs again.
                                .Header.Caption = "Position [" & HITS & "]"
                                .Width = 80
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                ' DROZ receives no CellActivation of its own, so it keeps the
                                ' Disabled setting from the start of the loop.
                                .TabStop = False

                            Case "lvme"
                                .Header.Caption = "LV Menge"
                                .Header.ToolTipText = "Menge laut Leistungsverzeichnis dieser Position"
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                ' ActivateOnly lets the cell become active and be selected or
                                ' copied, but its value cannot be edited.
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                .TabStop = False

                            Case "me__"
                                .Header.Caption = "ME"
                                .Header.ToolTipText = "Mengeneinheit"
                                .Width = 50
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                .TabStop = False

                            Case "kurz"
                                .Header.Caption = "Kurztext"
                                .Width = 160
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                .TabStop = False

                            Case "epzi"
                                .Header.Caption = "Festpreis €"
                                .Header.ToolTipText = "Festpreis/Ziel-EP dieser Position"
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                .TabStop = False

                            Case "epka"
                                .Header.Caption = "Kalkuliert €"
                                .Header.ToolTipText = "Kalkulierter EP dieser Position"
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                .TabStop = False

                            Case "gpka"
                                .Header.Caption = "x LV €"
                                .Header.ToolTipText = "Gesamtsumme dieser Position"
                                .Width = 80
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                .TabStop = False

                            Case "gpum"
                                .Header.Caption = "Umlage €"
                                .Header.ToolTipText = "Umlage auf diese Position"
                                .Width = 80
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                ' GPUM is the only column given an explicit Format and MaskInput.
                                ' N2 shows two decimals with group separators according to the
                                ' current culture, e.g. 1234.5 appears as 1.234,50 under German
                                ' settings.
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                ' MARK and GPUM are the only columns with TabStop True, so tabbing
                                ' moves between these two and skips the others.
                                .TabStop = True

                            Case Else
                                ' Columns of the data source not named above are hidden, but their
                                ' data remains in the rows.
                                .Hidden = True
                        End Select
                    End With
                Next

                'Noch dazu: Sichtbarkeitsposition erhöhen'

                Dim sichtb_pos As Integer = 0

                e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("EPZI").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("EPKA").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("GPKA").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1
                e.Layout.Bands(0).Columns("GPUM").Header.VisiblePosition = sichtb_pos : sichtb_pos = sichtb_pos + 1

                'Zeilensummierung'

                iBS_SetStatusText("Zeilensummierung aktiv...")
                ' A second Refresh makes the changed status text visible before the summaries are
                ' built.
                Refresh()

                ' Sums are shown in a footer at the bottom of the band, without the default footer
                ' caption and with no extra space after it.
                e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim ss As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim su As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

                ' Summaries are added only when the band has none yet, so a repeated
                ' InitializeLayout on the same layout does not duplicate them. The first pass adds
                ' two summaries; a later pass finds a count of 2 and goes to the Else branch.
                If .Summaries.Count = 0 Then

                    ss = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GPKA"))
                    ' The format always shows two decimals and at least one integer digit, e.g. 0
                    ' as 0.00 and 1234567.891 as 1,234,567.89; the actual separators follow the
                    ' current culture.
                    ss.DisplayFormat = "{0:###,###,##0.00}"
                    ss.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    ss.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    ' The Tag only stores a label text on the summary; the grid does not display
                    ' it by itself.
                    ss.Tag = "Gesamtsumme €"
                    ss.Appearance.BackColor = FARBE_WIF_H
                    ss.Appearance.BorderColor = FARBE_WIF_V

                    ' The second sum totals the GPUM column and uses the same format and colours
                    ' as the GPKA sum.
                    su = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GPUM"))
                    su.DisplayFormat = "{0:###,###,##0.00}"
                    su.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    su.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    su.Tag = "Umlagebetrag €"
                    su.Appearance.BackColor = FARBE_WIF_H
                    su.Appearance.BorderColor = FARBE_WIF_V

                Else
                    ss = .Summaries(0)
                    su = .Summaries(0)

                End If

            End With
        Catch ex As Exception
            ' On any exception in the layout block, a Fehlermeldung is built from a new StackTrace
            ' and the exception. The method then returns, so the active-row colours, translation
            ' and Show are all skipped.
            Dim ein As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        End Try

        ' In zebra mode the active row gets the AKT_ZEILE colours on every band, although only
        ' band 0 was configured above. Without zebra the active row keeps the appearance reset
        ' earlier.
        If ZEBRA_EIN = True Then
            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                ' A failure here also ends the method before translation and Show, just like a
                ' failure in the layout block.
                Dim ein As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        'Spracheinstellung anpassen'
        iBSTranslate.iBSTranslateGrid(OZANZ)

        ' This line is reached only if both Try blocks completed, so the grid is shown after its
        ' layout and translated texts are in place.
        OZANZ.Show()


    End Sub
#End Region

End Class
