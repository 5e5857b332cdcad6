' Sets up the ZFANZ grid's look and behaviour when the grid lays out its data, through a single
' InitializeLayout handler in the KABUR255 form. The handler first picks one of two colour schemes
' from ZEBRA_EIN. It then configures band 0: a fixed column set with captions, widths, edit masks
' and tab stops, all other columns hidden, and a fixed visible order. After that it applies
' active-row colours, turns off the tab stop on some ART cells, loads a saved layout if the grid
' manages layouts, and translates the grid. Each of these steps runs only after the ones before
' it, so it can change what they set.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "ZFANZ Events"

    ''' <summary>
    ''' Runs when the grid builds its layout. If the column setup throws, the error is reported and
    ''' the handler returns early, so the active-row colours, the ART tab stops, layout loading and
    ''' translation are all skipped.
    ''' </summary>
    Private Sub ZFANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ZFANZ.InitializeLayout

        'Farbgestaltung des Grids ZFANZ
        If ZEBRA_EIN = True Then
            ' In zebra mode, iBSuGrid_InitFarben takes the grid colours from the POANZ_FARBE
            ' pairs. The per-column colour assignments further down check the same flag and run
            ' only in the other mode, so the two schemes never mix.
            iBSuGrid_InitFarben(ZFANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra colours, solid cell and row borders with vertically centred text keep
            ' the rows apart.
            ZFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            ZFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            ZFANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Any exception in this block ends the whole handler after it is reported in the Catch.
        Try
            'Gestaltung der Spalten und Header
            With e.Layout.Bands(0)
                ' One level, and every column goes into the single group T1 at level 0. Group
                ' headers are hidden, so the user sees a plain flat header row.
                .LevelCount = 1

                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True           'GroupBy-Box ausblenden
                ' ResizeAllColumns scales the widths set below roughly in proportion to the grid
                ' width. For example, the twelve visible widths add up to 15+60+9×20+10 = 265, so
                ' KBEZ gets about 60/265 ≈ 23% of the width.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns  'Spaltenverteilung bei Größenänderung

                ' Empty rows fill the grid area below the last data row.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True  'Leerzeilen nach unten ausfüllen

                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
                ' Row selectors are switched off here, so the selector number style, header image
                ' and colour below only appear if selectors are turned on again.
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Only one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                'ActiveCell- und Row-Styles
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                ' The same ActiveCellBorderThickness value is used for the active cell border and
                ' the selection overlay, so both borders look alike.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                'neue Farben für aktive Zelle des Grids ZFANZ
                ZFANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ZFANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                ZFANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                'Hottrack-Farben
                ZFANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ZFANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                'Erzeugen der Gruppen, Spalten und Header

                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Every column in band 0 starts disabled and is placed in group T1. The Select
                ' Case then overrides activation only for the known keys and hides everything
                ' else.
                For Each col In .Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    col.Group = .Groups("T1")


                    ' Keys are lower-cased before matching, so the Case labels must be written in
                    ' lower case.
                    Select Case col.Key.ToLower

                        Case "nummer"
                            col.Header.Caption = "KA"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.BackColor = HeaderFarbe

                            ' Widths are relative weights because of ResizeAllColumns, not fixed
                            ' pixel sizes.
                            col.Width = 15
                            ' ActivateOnly lets the user focus and select the number without
                            ' editing it.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            'Farben

                            If Not ZEBRA_EIN Then
                                ' Columns that can't be edited use the TLANZ colour pair. BFAK and
                                ' MLB use the FARBE_WIF pair instead.
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If


                            ' Row filtering is turned off for each visible column.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            ' With TabStop off, the Tab key skips this column. Tabbing stops only
                            ' at KFAK, MLA, ZFAK, MLZ, BGK, AGK and WUG.
                            col.TabStop = False

                        Case "kbez"
                            col.Header.Caption = "Bezeichnung"
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            ' The description column gets the largest weight because it holds free
                            ' text.
                            col.Width = 60
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left


                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If


                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "kfak"
                            col.Header.Caption = "K-Fakt."
                            col.Header.ToolTipText = "Korrekturfaktor für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            ' Factor columns can be edited in place.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' N6 shows six decimals, so a value of 1.25 is displayed as 1.250000
                            ' with the current culture's separators.
                            col.Format = "N6"
                            ' The mask accepts an optional minus sign, up to nine integer digits
                            ' in groups of three, and six decimals, matching the N6 display.
                            col.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "mla"
                            ' MLA and MLB share the caption "ML €". The header tooltips (net vs.
                            ' gross) tell them apart.
                            col.Header.Caption = "ML €"
                            col.Header.ToolTipText = "Kalkulatorischer Nettomittellohn für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' Money columns use two decimals, both for display (N2) and for input
                            ' (mask ending in .nn).
                            col.Format = "N2"
                            col.MaskInput = "-nnn,nnn,nnn.nn"

                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "zfak"
                            col.Header.Caption = "Z-Fakt."
                            col.Header.ToolTipText = "Zuschlagsfaktor für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N6"
                            col.MaskInput = "-nnn,nnn,nnn.nnnnnn"

                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        ' MLZ is editable in its own right. This handler does not recompute it
                        ' from MLA and ZFAK.
                        Case "mlz"
                            col.Header.Caption = "MLZ €"
                            col.Header.ToolTipText = "Nettomittellohn x Zuschlagsfaktorfür diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N2"
                            col.MaskInput = "-nnn,nnn,nnn.nn"

                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "bgk"
                            col.Header.Caption = "BGK"
                            col.Header.ToolTipText = "Faktor BGK für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N6"
                            col.MaskInput = "-nnn,nnn,nnn.nnnnnn"

                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "agk"
                            col.Header.Caption = "AGK"
                            col.Header.ToolTipText = "Faktor AGK für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N6"
                            col.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "wug"
                            col.Header.Caption = "W+G"
                            col.Header.ToolTipText = "Faktor W+G für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N6"
                            col.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        ' BFAK and MLB can be edited but have no tab stop, so they are reached
                        ' only by clicking.
                        Case "bfak"
                            col.Header.Caption = "Gesamt"
                            col.Header.ToolTipText = "Bruttogesamtfaktor für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N6"
                            col.MaskInput = "-nnn,nnn,nnn.nnnnnn"
                            'Farben

                            If Not ZEBRA_EIN Then
                                ' The gross columns use the FARBE_WIF colours so they stand apart
                                ' from the net and factor columns.
                                col.CellAppearance.ForeColor = FARBE_WIF_V
                                col.CellAppearance.BackColor = FARBE_WIF_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "mlb"
                            col.Header.Caption = "ML €"
                            col.Header.ToolTipText = "Kalkulatorischer Bruttomittellohn für diese Kostenart"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Format = "N2"
                            col.MaskInput = "-nnn,nnn,nnn.nn"
                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = FARBE_WIF_V
                                col.CellAppearance.BackColor = FARBE_WIF_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        ' KA_SUM has the smallest weight of all visible columns and is read-only.
                        Case "ka_sum"
                            col.Header.Caption = "HKA"
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 10
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left


                            'Farben

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If


                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        ' Unknown columns, including helper fields such as ART, stay disabled,
                        ' hidden and out of the column chooser, so the user can't show them again.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                Next


                ' Sets the on-screen order explicitly, whatever order the data source delivers the
                ' columns in. The keys are upper case here, unlike the lower-cased keys matched
                ' above.
                Dim pos As Integer = 0
                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("KFAK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("MLA").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("ZFAK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("MLZ").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("BGK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("AGK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("WUG").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("BFAK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("MLB").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = pos
                pos += 1
            End With
        Catch ex As Exception
            ' Reports the exception through GL.Fehlermeldung and stops, leaving the grid with
            ' whatever settings were applied before the failure.
            Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try


        'Farben für aktive Zeile setzen
        If ZEBRA_EIN Then
            ' Active-row colours are set only in zebra mode.
            Try
                'Farbgestaltung, wenn die aktive Zeile markiert ist
                For Each justdoit As Infragistics.Win.UltraWinGrid.UltraGridBand In ZFANZ.DisplayLayout.Bands
                    With justdoit.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        'Kostenart gegen underbuchen sperren, wenn es keine Mustertätigkeit ist.
        Try
            ' Goes through the rows already bound at layout time. If there are none, nothing
            ' changes here.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ZFANZ.Rows
                Try
                    ' For every row whose ART value differs from "S", the ART cell loses its tab
                    ' stop. Rows with "S" keep the column default.
                    If row.Cells("ART").Value <> "S" Then row.Cells("ART").TabStop = False
                Catch ex As Exception
                    ' The first row that raises an exception (for example, if the ART cell can't
                    ' be read) ends the loop silently. Later rows keep their tab-stop setting, and
                    ' no error is reported.
                    Exit For
                End Try
            Next
        Catch ex As Exception
            ' The outer handler catches failures while walking the Rows collection itself, reports
            ' them, and ends the handler.
            Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Set after the configuration above and before any saved layout is loaded, so this
        ' active-cell background applies unless that layout changes it.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' Loads a saved layout only when the grid manages layouts. It runs after all defaults, so
        ' whatever it sets replaces the values assigned above.
        If ZFANZ.iBSLayoutVerwalten = True Then
            ZFANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, so it works on the captions and tooltips set above and on any
        ' changes from a loaded layout.
        GL.iBSTranslate.iBSTranslateGrid(ZFANZ)

    End Sub

#End Region
End Class
