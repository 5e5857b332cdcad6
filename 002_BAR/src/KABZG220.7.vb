' Sets up the cost-type grid ZFANZ when its layout is initialised. It chooses zebra or
' solid-border styling, builds a single-row group layout on band 0, and gives each known column a
' caption, width, edit mode, number format and input mask, while every other column is hidden. The
' columns are then put in a fixed left-to-right order, zebra mode sets the active-row colours, and
' a guarded loop touches the ART cell of each row. Each stage has its own Try block, and an error
' there is reported through GL.Fehlermeldung and ends the handler, so later stages are skipped,
' including the saved-layout load and iBSTranslateGrid. ZEBRA_EIN is read at the start, again for
' every column and again for the active-row colours, so it decides the overall colour scheme and
' whether per-column colours are applied.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win

Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region " Ultragrid ZFANZ (Kostenarten) "

    '--------------------------------------------------------------------------------
    Private Sub ZFANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
                                      Handles ZFANZ.InitializeLayout

        ' Zebra Color Multicolumn vor / Zeile für aktuelle Zeile
        ' -------------------------------------------------------
        If ZEBRA_EIN Then
            ' In zebra mode iBSuGrid_InitFarben sets the alternating colours from the POANZ colour
            ' pairs. The per-column colour assignments further down are then skipped so they do
            ' not paint over the stripes.
            iBSuGrid_InitFarben(ZFANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra striping, solid cell and row borders separate the rows instead, and
            ' cell text is centred vertically.
            ZFANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            ZFANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            ZFANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If


        Try
            ' All column settings below apply to band 0 only.
            With e.Layout.Bands(0)

                ' One level and one group with a hidden header make all columns share a single
                ' row, so the grid reads as a plain list. Every column is placed in group T1 at
                ' level 0 further down.
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' Hiding the group-by box keeps users from dragging column headers into it to
                ' group the rows.
                e.Layout.GroupByBox.Hidden = True


                ' With ResizeAllColumns the widths set per column act roughly as proportions of
                ' the grid width. The visible widths add up to 15 + 60 + 9 × 20 + 10 = 265, so
                ' Bezeichnung gets about 60/265 (near a quarter) and each 20-wide column about 7.5
                ' percent.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Empty rows are drawn below the data, so the grid area stays filled even when
                ' only a few cost types are listed.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' A click selects a single cell rather than the whole row.
                e.Layout.Override.CellClickAction = CellClickAction.CellSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex

                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' At most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

                ' The active-cell border and the selection overlay border both take
                ' BAR_Global.ActiveCellBorderThickness, so changing that value changes both frames
                ' together.
                e.Layout.Override.ActiveCellBorderThickness = BAR.BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' The selection overlay covers selected cells in the system highlight colour,
                ' framed in dark blue with the same thickness as the active cell.
                ZFANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ZFANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR.BAR_Global.ActiveCellBorderThickness
                ZFANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

                ' Hot tracking shows the cell under the mouse pointer in light blue with dark blue
                ' text.
                ZFANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ZFANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Each column first gets the defaults Disabled and group T1. The Select Case then
                ' overrides the activation for the keys it knows, and any unknown column stays
                ' disabled and is hidden.
                For Each OneColumn As UltraGridColumn In .Columns
                    OneColumn.CellActivation = Activation.Disabled
                    OneColumn.Group = .Groups("T1")

                    ' The key is lower-cased before matching, so a column is recognised however
                    ' the data source capitalises its name.
                    Select Case OneColumn.Key.ToLower
                        Case "nummer"
                            OneColumn.Header.Caption = "KA"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Left
                            OneColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 15
                            ' ActivateOnly lets the cell become active so its text can be selected
                            ' or copied, but it cannot be edited. With TabStop off, the Tab key
                            ' also passes over this column.
                            OneColumn.CellActivation = Activation.ActivateOnly
                            OneColumn.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                            OneColumn.TabStop = False
                        Case "kbez"
                            OneColumn.Header.Caption = "Bezeichnung"
                            OneColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Left
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            ' At width 60 the description is the widest column, four times the
                            ' width of the number column.
                            OneColumn.Width = 60
                            OneColumn.CellActivation = Activation.ActivateOnly
                            OneColumn.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                            OneColumn.TabStop = False
                        ' kfak, zfak, bgk, agk, wug and bfak are factors shown with six decimals,
                        ' while mla, mlz and mlb are euro amounts shown with two. All nine are
                        ' editable.
                        Case "kfak"
                            OneColumn.Header.Caption = "K-Fakt."
                            OneColumn.Header.ToolTipText = "Korrekturfaktor für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            ' N6 shows six decimals with the number separators of the current
                            ' culture, so a factor of 1.05 appears as 1.050000 in an English
                            ' culture and as 1,050000 in a German one.
                            OneColumn.Format = "N6"
                            ' The mask accepts an optional minus sign, up to nine digits before
                            ' the decimal separator in groups of three, and six digits after it,
                            ' matching the N6 display.
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        ' mla and mlb carry the same caption "ML €"; only their tooltips tell them
                        ' apart, as net and gross average wage.
                        Case "mla"
                            OneColumn.Header.Caption = "ML €"
                            OneColumn.Header.ToolTipText = "Kalkulatorischer Nettomittellohn für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            ' N2 together with the mask -nnn,nnn,nnn.nn allows amounts up to
                            ' 999,999,999.99 with two decimals. For example, 1234.5 shows as
                            ' 1,234.50 in an English culture.
                            OneColumn.Format = "N2"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        Case "zfak"
                            OneColumn.Header.Caption = "Z-Fakt."
                            OneColumn.Header.ToolTipText = "Zuschlagsfaktor für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N6"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        Case "mlz"
                            OneColumn.Header.Caption = "MLxZ. €"
                            OneColumn.Header.ToolTipText = "Nettomittellohn x Zuschlagsfaktor für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N2"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        Case "bgk"
                            OneColumn.Header.Caption = "BGK"
                            OneColumn.Header.ToolTipText = "Faktor BGK für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N6"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        Case "agk"
                            OneColumn.Header.Caption = "AGK"
                            OneColumn.Header.ToolTipText = "Faktor AGK für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N6"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        Case "wug"
                            OneColumn.Header.Caption = "W+G"
                            OneColumn.Header.ToolTipText = "Faktor W+G für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N6"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                        ' bfak and mlb stay editable but use the FARBE_WIF colours instead of the
                        ' TLANZ colours in non-zebra mode. They are also left out of the Tab
                        ' order, which sets them apart from the other factor and amount columns.
                        Case "bfak"
                            OneColumn.Header.Caption = "Gesamt"
                            OneColumn.Header.ToolTipText = "Bruttogesa,tfaktor für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N6"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = FARBE_WIF_V
                                OneColumn.CellAppearance.BackColor = FARBE_WIF_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                            OneColumn.TabStop = False
                        Case "mlb"
                            OneColumn.Header.Caption = "ML €"
                            OneColumn.Header.ToolTipText = "Kalkulatorischer Bruttomittellohn für diese Kostenart"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Center
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 20
                            OneColumn.CellActivation = Activation.AllowEdit
                            OneColumn.CellAppearance.TextHAlign = HAlign.Right
                            OneColumn.Format = "N2"
                            OneColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = FARBE_WIF_V
                                OneColumn.CellAppearance.BackColor = FARBE_WIF_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                            OneColumn.TabStop = False
                        ' ka_sum is read-only like nummer and kbez: it is ActivateOnly, has no Tab
                        ' stop and is the narrowest visible column at width 10.
                        Case "ka_sum"
                            OneColumn.Header.Caption = "HKA"
                            OneColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            OneColumn.Header.Appearance.TextHAlign = HAlign.Left
                            OneColumn.Header.Appearance.BackColor = HeaderFarbe
                            OneColumn.Width = 10
                            OneColumn.CellActivation = Activation.ActivateOnly
                            OneColumn.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                OneColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                OneColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            OneColumn.AllowRowFiltering = DefaultableBoolean.False
                            OneColumn.Level = 0
                            OneColumn.TabStop = False
                        ' Every column not listed above, ART among them, is hidden and also
                        ' excluded from the column chooser, so users cannot bring it back through
                        ' that dialog.
                        Case Else
                            OneColumn.Hidden = True
                            OneColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Visible positions 0 to 11 are given in this order, putting NUMMER at the far
                ' left and KA_SUM at the far right whatever order the data source supplies. If
                ' looking up one of these keys throws, the catch below reports it and ends the
                ' handler before the later stages run.
                Dim i As Integer = 0
                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("KFAK").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("MLA").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("ZFAK").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("MLZ").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("BGK").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("AGK").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("WUG").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("BFAK").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("MLB").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = i : i += 1

            End With
        Catch ex As Exception
            ' The error is reported with the current stack trace, and the handler returns.
            ' Active-row colours, the ART loop, the saved layout and the translation are then not
            ' applied.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        'zebra_farben einzeiliges grid
        If ZEBRA_EIN Then
            Try
                ' In zebra mode the active row is marked with the AKT_ZEILE colour pair in every
                ' band of the grid, not only in band 0.
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In ZFANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        Try
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.ZFANZ.Rows
                'spaltenUE-Zeilen nicht aktivierbar machen
                Try
                    ' A row whose ART value is not "S" gets TabStop Default on its ART cell, so
                    ' that cell follows the column's setting. Rows with "S" keep whatever setting
                    ' they already have.
                    If row.Cells("ART").Value <> "S" Then
                        row.Cells("ART").TabStop = DefaultableBoolean.Default
                    End If
                Catch ex As Exception
                    ' A failure here, for instance when a row has no ART cell or its value cannot
                    ' be compared with "S", ends the loop without any message. The handler then
                    ' continues with its remaining steps.
                    Exit For
                End Try
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Set after the loops, this gives the active cell an azure background in both zebra and
        ' non-zebra mode.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' gezeichnete Spaltenlayout laden
        '--------------------------------
        If ZFANZ.iBSLayoutVerwalten Then ZFANZ.iBSLayoutLaden()

        ' iBSTranslateGrid runs last, after the captions, tooltips and any saved layout have been
        ' applied, so it receives the grid in its final state.
        GL.iBSTranslate.iBSTranslateGrid(ZFANZ)

    End Sub

#End Region

End Class
