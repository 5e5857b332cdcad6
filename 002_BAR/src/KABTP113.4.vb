' Sets up the OZANZ position grid each time its layout is initialized. Depending on ZEBRA_EIN,
' colouring comes either from iBSuGrid_InitFarben or from solid borders plus per-column TLANZ
' colours. Band 0 becomes a single group on one level, and every known column key gets its
' caption, width, alignment, editability and order; all other columns are hidden. A sum over GEPN
' is added to the footer. Rows are then tinted by their NEP_ flag, and the last row of each run of
' equal DRST values is marked. An exception in either Try block reports through GL.Fehlermeldung
' and leaves the handler, which skips everything after that block, including the final Show.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Initialisiert das Grid
    ''' </summary>
    ''' <param name="sender">Grid</param>
    ''' <param name="e">Layout</param>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' sFarbe is the tint for rows whose NEP_ is "T", ALastColor marks the last row of a DRST
        ' run, and sLastDRST holds the DRST value of the run being scanned.
        Dim sFarbe As Color
        Dim sLastDRST As String
        Dim ALastColor As Color

        ' Refresh repaints the form at once, so the status text is visible before the layout work
        ' runs on the same thread.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Refresh()

        ' With zebra colours on, colouring is left to iBSuGrid_InitFarben with the POANZ colour
        ' constants. Otherwise this branch sets solid borders and centred text, and each column
        ' gets TLANZ colours in the Select Case below.
        If ZEBRA_EIN = True Then
            Call iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Every column is later put into group "T1" on level 0, so the band shows as one line
            ' of cells. Groups are cleared first so that a second initialization does not meet an
            ' already existing "T1" group. ExternalSortMulti lets header clicks set sort
            ' indicators on several columns without the grid reordering the rows itself.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the space below the data, and each row selector shows the row index.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            ' The same ActiveCellBorderThickness value is used for the active cell and for the
            ' selection overlay border, so both frames have the same width.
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

            ' The font size comes from the first checked item in the order tsm_09, tsm_10, tsm_11,
            ' tsm_12. For example, if tsm_10 and tsm_12 are both checked, cells use 10 pt. If none
            ' is checked, cells use 8 pt.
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


            ' Each column is first made NoEdit and put into group "T1", and the Select Case then
            ' overrides this per key. Keys are compared in lower case, so "DROZ" matches "droz".
            Dim enumColumns As ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()
            While enumColumns.MoveNext()
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = enumColumns.Current

                col.CellActivation = Activation.NoEdit

                col.Group = e.Layout.Bands(0).Groups("T1")


                With col
                    Select Case .Key.ToLower
                        Case "droz"
                            ' HITS is shown in the header, so a value of 42 gives the caption "OZ
                            ' [42]".
                            .Header.Caption = "OZ [" & HITS & "]"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellActivation = Activation.NoEdit
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "drst"
                            ' DRST stays visible with an empty caption. It is not among the
                            ' columns given a VisiblePosition below, so the grid decides where it
                            ' appears.
                            .Header.Caption = ""

                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellActivation = Activation.NoEdit
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "lvme"
                            .Header.Caption = "LV Menge"
                            .Width = 60
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' ActivateOnly lets the quantity cell be focused and its text
                            ' selected, but not edited.
                            .CellActivation = Activation.ActivateOnly
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "dima"
                            .Header.Caption = "ME"
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "kurz"
                            .Header.Caption = "Kurztext"
                            .Width = 190
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "part"
                            .Header.Caption = "Art"
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "epzi"
                            ' EPZI is the only column set to AllowEdit, and it keeps its tab stop.
                            ' N2 shows two decimals. The mask accepts an optional minus sign, up
                            ' to nine integer digits with group separators, and two decimal
                            ' places.
                            .Header.Caption = "Festpreis €"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .CellAppearance.FontData.Bold = DefaultableBoolean.True
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            .CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                        Case "epka"
                            .Header.Caption = "EP Kalk. €"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            ' Disabled cells cannot be activated at all, unlike the NoEdit and
                            ' ActivateOnly columns.
                            .CellActivation = Activation.Disabled
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                        Case "epfa"
                            .Header.Caption = "EP Fakt. €"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            .CellActivation = Activation.Disabled
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                        ' GEPN is also the column summed in the footer below.
                        Case "gepn"
                            .Header.Caption = "GP €"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0
                        Case "gest"
                            .Header.Caption = "Stufe €"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0

                        Case "ltex"
                            .Header.Caption = "Langtext"
                            .Width = 190

                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .TabStop = False
                            .Level = 0

                        ' Every column without a case here is hidden and left out of the column
                        ' chooser, so the user cannot show it again. This includes NEP_, which is
                        ' still read below for row tinting.
                        Case Else
                            'nicht angezeigte Spalten
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                End With

            End While



            ' Positions are handed out one after another. With G_OZST1 > 0, GEST gets position 8,
            ' LTEX 9 and PART 10; otherwise LTEX gets 8 and PART 9, and GEST keeps whatever
            ' position the grid gives it. A key missing from the data source makes Columns(...)
            ' throw, which lands in the Catch and skips the rest of the handler.
            Dim index As Integer = 0

            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("EPKA").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("EPZI").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("GEPN").Header.VisiblePosition = index
            index += 1

            ' GEST is configured and shown in every case; this check only decides whether it is
            ' placed between GEPN and LTEX.
            If G_OZST1 > 0 Then
                e.Layout.Bands(0).Columns("GEST").Header.VisiblePosition = index
                index += 1
            End If

            e.Layout.Bands(0).Columns("LTEX").Header.VisiblePosition = index
            index += 1

            e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = index
            index += 1

            ' The sum is shown in a bold footer at the bottom of the band, with no caption and no
            ' space after it.
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            e.Layout.Override.SummaryFooterAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            Dim newSummary As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            ' The summary is added only when the band has none, so re-initializing the layout does
            ' not create a second GEPN sum; otherwise the first existing summary is taken over.
            If e.Layout.Bands(0).Summaries.Count = 0 Then
                newSummary = e.Layout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GEPN"))
                ' The format gives at least one integer digit and always two decimals, so 0 shows
                ' as 0.00. Separators follow the current culture; for example, 1234.5 appears as
                ' 1,234.50 under en-US conventions.
                newSummary.DisplayFormat = "{0:###,###,##0.00}"
                newSummary.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                newSummary.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                newSummary.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                newSummary.Appearance.ForeColor = Color.Red
                newSummary.Tag = ""

                newSummary.Appearance.BackColor = FARBE_WIF_H
                newSummary.Appearance.BorderColor = FARBE_WIF_V
                newSummary.Appearance.ForeColor = Color.Red
                newSummary.Appearance.FontData.SizeInPoints = 10
            Else
                newSummary = e.Layout.Bands(0).Summaries(0)
            End If

        Catch ex As Exception
            ' The stack trace and exception go to GL.Fehlermeldung. Exit Sub then skips the
            ' active-row colours, the row tinting, the layout loading, the translation and Show.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active row colours are set for every band, not only band 0.
        If ZEBRA_EIN = True Then
            Dim band As UltraGridBand
            Dim oveRide As UltraGridOverride

            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    oveRide = band.Override
                    oveRide.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    oveRide.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                Next

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End If

        'DRST Einfärben Anfang

        sFarbe = Color.MistyRose
        Dim row As UltraGridRow
        ' A row counts as flagged when GL.iBSStr of its NEP_ value equals "T". All twelve listed
        ' cells then get MistyRose, which as a cell appearance overrides the column colours set
        ' above. This loop is outside any Try, so a missing cell key here is not caught by this
        ' handler.
        For Each row In OZANZ.Rows
            If GL.iBSStr(row.Cells("NEP_").Value) = "T" Then
                row.Cells("DROZ").Appearance.BackColor = sFarbe
                row.Cells("DRST").Appearance.BackColor = sFarbe
                row.Cells("LVME").Appearance.BackColor = sFarbe
                row.Cells("DIMA").Appearance.BackColor = sFarbe
                row.Cells("KURZ").Appearance.BackColor = sFarbe
                row.Cells("PART").Appearance.BackColor = sFarbe
                row.Cells("EPZI").Appearance.BackColor = sFarbe
                row.Cells("EPFA").Appearance.BackColor = sFarbe
                row.Cells("EPKA").Appearance.BackColor = sFarbe
                row.Cells("GEPN").Appearance.BackColor = sFarbe
                row.Cells("GEST").Appearance.BackColor = sFarbe
                row.Cells("LTEX").Appearance.BackColor = sFarbe
            End If

        Next
        ' Runs of equal DRST values are found by comparing each row with the value of the current
        ' run. When the value changes at row i, row i - 1 closed the run and gets CadetBlue in
        ' DROZ and GEST, replacing any MistyRose there. Because sLastDRST starts with row 0's
        ' value, row 0 never triggers a change, so i - 1 is never negative. For example, DRST
        ' values A, A, B, B, B mark rows 1 and 4.
        ALastColor = Color.CadetBlue
        If OZANZ.Rows.Count > 0 Then
            sLastDRST = GL.iBSStr(OZANZ.Rows(0).Cells("DRST").Value)
            For i = 0 To OZANZ.Rows.Count - 1 Step 1
                If GL.iBSStr(OZANZ.Rows(i).Cells("DRST").Value) <> sLastDRST Then
                    OZANZ.Rows(i - 1).Cells("DROZ").Appearance.BackColor = ALastColor
                    OZANZ.Rows(i - 1).Cells("GEST").Appearance.BackColor = ALastColor

                    sLastDRST = GL.iBSStr(OZANZ.Rows(i).Cells("DRST").Value)
                End If
            Next
            ' The last row always closes the final run, so it is marked here. The Count > 0 check
            ' keeps this index from being -1 on an empty grid.
            OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("DROZ").Appearance.BackColor = ALastColor
            OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("GEST").Appearance.BackColor = ALastColor
        End If
        'DRST Einfärben Ende
        If OZANZ.iBSLayoutVerwalten = True Then
            OZANZ.iBSLayoutLaden()
        End If

        ' Translation runs after the captions are set, so it receives the German captions assigned
        ' above.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)

        ' The grid is shown only when neither Catch has left the handler early.
        OZANZ.Show()

    End Sub

End Class
