' Builds the display of the OZANZ position grid on the KABSK210 form whenever the grid raises
' InitializeLayout. The work runs in three stages. First it sets up band 0, which covers the
' single column group, the per-column captions, widths, formats and edit rights, the column order
' and a red footer sum over GEPN. Then it colors rows flagged by NEP_ and the last row of each
' DRST group. Finally it applies the managed layout and translation and shows the grid. Colors and
' switches come from BAR_Global, the font size from the tsm_09 to tsm_12 menu items, and the row
' height from ozanz_zh. An exception in the first two stages ends the handler before the later
' stages.
Imports System.Text.RegularExpressions
Imports System.Exception
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit

Imports iBSDbGL
Imports System.Drawing.Printing
Imports GL

'*****************************************************************************************************************************************************************
'*****************************************************************************************************************************************************************
'*****************************************************************************************************************************************************************
Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"
#End Region

#Region "InitializeLayout"
    '''''''''''''''' Aufbau Grid '''''''''''''''
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, _
            ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' The status text is set and the form repainted right away, so the message is visible
        ' while the rest of the layout is built.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Refresh()

        ' ZEBRA_EIN selects one of two coloring schemes. When it is set, iBSuGrid_InitFarben
        ' receives the four POANZ colors, the per-column TLANZ colors below are skipped, and
        ' active-row colors are set per band further down. When it is clear, solid cell and row
        ' borders are used and every configured column gets the TLANZ fore and back colors.
        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        '###################################################################
        '###################################################################

        Try
            With e.Layout.Bands(0)

                'LAYOUT der Grids definieren
                ' KEINE Gruppierung (Baumstruktur)
                .LevelCount = 1
                ' The groups are cleared before T1 is added, so a repeated InitializeLayout does
                ' not keep older groups and the assignment in the column loop finds exactly one
                ' group named T1.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' ExternalSortMulti lets header clicks show multi-column sort indicators without
                ' the grid reordering the rows itself. The DRST group coloring further down
                ' depends on the row order as delivered.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns stretches or shrinks all columns to fill the grid width, so the
                ' Width values set per column act as relative starting sizes rather than fixed
                ' pixels.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Row selectors are shown and numbered by row index, with a standard header style,
                ' a resource image in the selector header and a silver background.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                'Einzelauswahl aktivieren
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
                ' The active cell border and the selection overlay below use the same
                ' BAR_Global.ActiveCellBorderThickness, so a selected cell and the overlay look
                ' alike.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                Me.OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                Me.OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Me.OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                ' The first checked item among tsm_09 to tsm_12 sets the cell font size to 9, 10,
                ' 11 or 12 points. If none of them is checked, the size falls back to 8.
                If tsm_09.Checked = True Then
                    Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked = True Then
                    Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked = True Then
                    Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked = True Then
                    Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If


                Dim col_enum As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                Dim col As UltraWinGrid.UltraGridColumn

                ' Every column of band 0 is walked once. Each column is first made non-editable
                ' and put into group T1, and then the Select Case on its key overrides those
                ' defaults for the known columns.
                col_enum = .Columns.GetEnumerator
                Do While col_enum.MoveNext
                    col = col_enum.Current

                    ' Spalten-Layout definieren: nach bestimmenden Eigenschaften klassifizieren
                    ' Keine Gruppierung
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' Disabled, set just above, stays in force for DROZ, DRST, DIMA, KURZ, PART,
                    ' GEPN, GEST and LTEX. Only LVME (ActivateOnly), EPKA and EPFA (NoEdit) and
                    ' EPZI (AllowEdit) change it, so EPZI is the only column left editable.
                    col.Group = .Groups("T1")

                    With col
                        ' The key is lower-cased, so the matching does not depend on the casing of
                        ' the column names in the bound data.
                        Select Case .Key.ToLower()
                            Case "droz"
                                ' The header carries the current HITS value in brackets. For
                                ' example, with HITS = 42 the caption reads "OZ [42]".
                                .Header.Caption = "OZ" & " [" & HITS & "]"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                ' TabStop is switched off on most columns. EPZI, EPKA and EPFA
                                ' leave it at the grid default, so keyboard tabbing moves only
                                ' among those price columns.
                                .TabStop = False
                                ' Level 0 is the only row level available, because LevelCount is 1
                                ' for this band.
                                .Level = 0

                                ' TAG 20140718 Copy von der Leistung - Volltext - oSuchtext
                            Case "drst"
                                ' DRST gets an empty caption and is not placed in the
                                ' VisiblePosition list below. Its values are still read later to
                                ' find the group boundaries for the block coloring.
                                .Header.Caption = ""
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0

                            Case "lvme"
                                .Header.Caption = "LV Menge"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0
                            Case "dima"
                                .Header.Caption = "ME"
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0
                            Case "kurz"
                                .Header.Caption = "Kurztext"
                                .Width = 190
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0
                            Case "part"
                                .Header.Caption = "Art"
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0
                            Case "epzi"
                                ' EPZI is the single editable column and is shown in bold so it
                                ' stands out from the calculated prices next to it.
                                .Header.Caption = "Festpreis €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                ' N2 displays two decimals with group separators. The mask accepts
                                ' an optional minus sign, up to nine integer digits and two
                                ' decimals, so entries are limited to below one billion.
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                .CellActivation = Activation.AllowEdit
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "epka"
                                .Header.Caption = "EP Kalk. €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                .CellActivation = Activation.NoEdit
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "epfa"
                                .Header.Caption = "EP Fakt. €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                .CellActivation = Activation.NoEdit
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "gepn"
                                .Header.Caption = "GP €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0

                            Case "gest"
                                .Header.Caption = "Stufe €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0
                            Case "ltex"
                                .Header.Caption = "Langtext"
                                .Width = 190
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ' Zeilenfarben
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .TabStop = False
                                .Level = 0
                            Case Else
                                ' Columns not listed above are hidden and removed from the column
                                ' chooser. Their values stay in the rows, which is how the hidden
                                ' NEP_ flag is still read in the row loop further down.
                                .Hidden = True
                                .ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                        End Select

                    End With
                Loop
                'alle Spalten durchlaufen   

                'Sichtbarkeit ArtNr
                Dim pa_id As Integer = 0
                ' pa_id counts up from 0, giving DROZ 0, LVME 1, DIMA 2, KURZ 3, EPKA 4, EPFA 5,
                ' EPZI 6 and GEPN 7. If G_OZST1 is above zero, GEST becomes 8, LTEX 9 and PART 10.
                ' Otherwise LTEX is 8 and PART 9, and GEST keeps whatever position it had before.
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("EPKA").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("EPZI").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("GEPN").Header.VisiblePosition = pa_id : pa_id += 1
                If BAR_Global.G_OZST1 > 0 Then
                    e.Layout.Bands(0).Columns("GEST").Header.VisiblePosition = pa_id : pa_id += 1
                End If
                e.Layout.Bands(0).Columns("LTEX").Header.VisiblePosition = pa_id : pa_id += 1
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = pa_id : pa_id += 1

                ' Summaries are shown in a footer at the bottom without a caption. The footer
                ' border and background colors come from the BAR_Global WIF colors.
                e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                ' Abstand den Footer hinzugefügt 20.8.2019
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                ' Zeilenfarben: Dynamische Farblegung des Zeilen-/Feldhintergrundes
                e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H
                e.Layout.Override.SummaryFooterAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                Dim summ_gep As SummarySettings = Nothing

                ' The sum is added only when the band has no summary yet. A second
                ' InitializeLayout, for example after the data is rebound, therefore does not add
                ' a duplicate GEPN total.
                If .Summaries.Count() = 0 Then

                    ' TAG 20180309 Umsatt zum GEPN geändert
                    summ_gep = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GEPN"))
                    ' Summen-Datentyp zu Spalte anpassen
                    summ_gep.DisplayFormat = "{0:###,###,##0.00}"

                    ' Ausrichtung und Style des Summen-Feldes
                    summ_gep.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    summ_gep.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    summ_gep.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    summ_gep.Appearance.ForeColor = System.Drawing.Color.Red

                    ' verhindert, dass Summenüberschrift angezeigt wird
                    summ_gep.Tag = ""

                    ' Dynamische Farblegung des Zeilen-/Feldhintergrundes
                    summ_gep.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                    summ_gep.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                    summ_gep.Appearance.ForeColor = System.Drawing.Color.Red
                    summ_gep.Appearance.FontData.SizeInPoints = 10

                Else
                    ' When a summary already exists it is taken as is, and its formatting above is
                    ' not applied again.
                    summ_gep = .Summaries(0)
                End If

            End With
        Catch ex As Exception
            ' The exception and the current stack trace are handed to GL.Fehlermeldung. Exit Sub
            ' then skips the active-row colors, all row coloring, the layout loading, the
            ' translation and Show.
            Dim fm As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active-row fore and back colors are written to the override of every
        ' band, not only band 0. Any error here likewise ends the handler before the row coloring.
        If BAR_Global.ZEBRA_EIN Then
            Try
                Dim band_enum As Infragistics.Win.UltraWinGrid.BandEnumerator
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim ov As UltraGridOverride

                'Bands durchlaufen alle Bands
                band_enum = ozanz.DisplayLayout.Bands.GetEnumerator
                Do While band_enum.MoveNext
                    band = band_enum.Current

                    'Transfer Override
                    ov = band.Override

                    ' TAG 20150107 'selektierten Datensatz einfärben
                    ov.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    ov.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    ov = Nothing
                Loop
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try

        End If

        'Ozanz: Summenblock einfärben per 06.08.2006
        Dim Farbe, FarbeDRST As Color
        Dim DRSTtmp As String
        Dim i As Integer
        Dim DRST As String

        '''''''''''''''''''''''''''''''''''''''''''''''''
        ' Instant dieser Text im Grid übergeben
        Farbe = Color.MistyRose
        ' Each row whose NEP_ value converts to True through iBSBool gets a MistyRose background
        ' on all twelve data columns. Being set on the cell, this color takes precedence over the
        ' column and zebra colors set earlier.
        For Each row As UltraGridRow In OZANZ.Rows
            If iBSBool(row.Cells("NEP_").Value) Then

                row.Cells("DROZ").Appearance.BackColor = Farbe
                row.Cells("DRST").Appearance.BackColor = Farbe
                row.Cells("LVME").Appearance.BackColor = Farbe
                row.Cells("DIMA").Appearance.BackColor = Farbe
                row.Cells("KURZ").Appearance.BackColor = Farbe
                row.Cells("PART").Appearance.BackColor = Farbe
                row.Cells("EPZI").Appearance.BackColor = Farbe
                row.Cells("EPFA").Appearance.BackColor = Farbe
                row.Cells("EPKA").Appearance.BackColor = Farbe
                row.Cells("GEPN").Appearance.BackColor = Farbe
                row.Cells("GEST").Appearance.BackColor = Farbe
                row.Cells("LTEX").Appearance.BackColor = Farbe

            End If

        Next



        '###################################################################
        ' Einfärben der Summenblöcke
        FarbeDRST = Color.CadetBlue

        ' The guard keeps an empty grid out of the block coloring, since the final step would
        ' otherwise index row -1.
        If ozanz.Rows.Count > 0 Then
            DRST = iBSStr(ozanz.Rows(0).Cells("DRST").Value)

            ' Each row's DRST is compared with the value of the current group, and on a change the
            ' previous row, the last one of the finished group, gets CadetBlue in DROZ and GEST.
            ' For example, with DRST values A, A, B, B, B the change at i = 2 colors row 1, and
            ' the step after the loop colors row 4.
            For i = 0 To ozanz.Rows.Count - 1

                DRSTtmp = iBSStr(ozanz.Rows(i).Cells("DRST").Value)
                ' At i = 0 the values are always equal because DRST was read from row 0 itself, so
                ' the i - 1 access never reaches row -1.
                If DRSTtmp = DRST Then
                Else
                    'zeile wechsel
                    ozanz.Rows(i - 1).Cells("DROZ").Appearance.BackColor = FarbeDRST
                    ozanz.Rows(i - 1).Cells("GEST").Appearance.BackColor = FarbeDRST
                    DRST = iBSStr(ozanz.Rows(i).Cells("DRST").Value)
                End If

            Next i

            ' The loop colors a group only when the next group starts, so the last row of the grid
            ' is colored here to close the final group.
            ozanz.Rows(ozanz.Rows.Count - 1).Cells("DROZ").Appearance.BackColor = FarbeDRST
            ozanz.Rows(ozanz.Rows.Count - 1).Cells("GEST").Appearance.BackColor = FarbeDRST
        End If

        ''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''''''''''''''''''''''''''''''
        If OZANZ.iBSLayoutVerwalten Then
            ' This runs only when the grid's iBSLayoutVerwalten flag is set. Because it comes
            ' after the code-built layout and coloring, whatever it applies takes effect on top of
            ' the settings above.
            OZANZ.iBSLayoutLaden()
        End If
        ' iBSTranslateGrid runs after all captions are set, including the "OZ [HITS]" header, so
        ' it works on the final header texts before the grid is shown.
        iBSTranslateGrid(OZANZ)
        OZANZ.Show()

    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''

#End Region


End Class  ' KABSK210
'*****************************************************************************************************************************************************************
'*****************************************************************************************************************************************************************
'*****************************************************************************************************************************************************************
