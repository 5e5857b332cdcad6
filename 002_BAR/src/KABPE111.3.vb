' Sets up the PAANZ grid whenever its layout is initialised. It places every column in one hidden
' group on a single level and turns the NEPA, FIKA, ZULA and TEXA flags into checkboxes. It then
' walks every column, locking cells, styling the seven known keys and hiding all other columns,
' and fixes their left-to-right order. ZEBRA_EIN decides whether colours come from
' BAR_Subs.iBSuGrid_InitFarben or are set per column, and it adds active-row colours. Any error
' reports through GL.Fehlermeldung and leaves the handler, so a saved layout, translation and Show
' only run after a clean setup.
Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on each InitializeLayout of PAANZ, so rebinding the grid repeats the whole setup,
    ''' including the row count shown in the number header.
    ''' </summary>
    Private Sub PAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PAANZ.InitializeLayout

        ' Next free header position, counted up from 0 while the visible order is fixed.
        Dim x As Integer

        '⇓⇓ GridDesign

        If ZEBRA_EIN = True Then
            ' In zebra mode the helper gets the grid and the four POANZ colours, and the
            ' per-column colours further down are skipped.
            BAR_Subs.iBSuGrid_InitFarben(PAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra mode the grid gets solid cell and row borders and vertically centred
            ' text, and each known column sets its own colours in the loop.
            PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid           '2022-02-09
            PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid           '2022-02-09
            PAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        '⇑⇑

        Try
            ' Only the top band is shaped here; the later colour loop covers every band.
            With e.Layout.Bands(0)
                .LevelCount = 1
                ' Groups are cleared before "T1" is added, so running the handler again never
                ' yields a second group of the same name.
                .Groups.Clear()
                ' Group headers are hidden, so "T1" only holds the columns together and never
                ' shows a caption.
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True                                                   'nicht gruppieren lassen!
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows fill the space below the data, so a short list still shows full
                ' height.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Each lookup by key throws if the data source lacks the column, which lands in
                ' the Catch and skips the rest of the setup, including Show.
                .Columns("NEPA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("NEPA").Group = .Groups("T1")
                .Columns("NEPA").Level = 0

                .Columns("FIKA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("FIKA").Group = .Groups("T1")
                .Columns("FIKA").Level = 0

                .Columns("ZULA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("ZULA").Group = .Groups("T1")
                .Columns("ZULA").Level = 0

                .Columns("TEXA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("TEXA").Group = .Groups("T1")
                .Columns("TEXA").Level = 0

                ' Row selectors show the row index and carry the docs_32 image in their header.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                '⇓⇓GridDesign
                PAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                '⇑⇑

                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' All columns, checkbox ones too, are disabled, so the grid shows data but no
                    ' cell can be activated or edited.
                    Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' Group and Level 0 are set again here for every column, so all of them stay
                    ' on the one row line of "T1".
                    Spalte.Group = .Groups("T1")

                    ' The key is matched in lower case, so "NUMMER" and "nummer" both reach the
                    ' same branch.
                    Select Case Spalte.Key.ToLower
                        Case "nummer"
                            ' The caption carries the row count of dtKABPOA at this moment, for
                            ' example 12 rows give "Nr. [12]". It is not refreshed when rows
                            ' change later.
                            Spalte.Header.Caption = "Nr. [" & CStr(dtKABPOA.Rows.Count) & "]"
                            Spalte.Width = 50
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                ' OZANZ colours only apply without zebra mode; in zebra mode the
                                ' colours come from the helper called above.
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False            '2023-12-22 
                            Spalte.Level = 0
                            ' Each named branch ends by jumping to IhrTag1, which sits after the
                            ' hiding steps of Case Else, so named columns stay visible.
                            GoTo IhrTag1

                        Case "kurz"
                            Spalte.Header.Caption = "Kürzel"
                            Spalte.Width = 50
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False            '2023-12-22 
                            Spalte.Level = 0
                            GoTo IhrTag1

                        Case "bezeichnung"
                            Spalte.Header.Caption = "Bezeichnung"
                            Spalte.Width = 180
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False            '2023-12-22 
                            Spalte.Level = 0
                            GoTo IhrTag1

                        Case "nepa"
                            Spalte.Header.Caption = "NEP"
                            Spalte.Header.ToolTipText = "NEP Positionsart"                               '2021-07-21
                            Spalte.Width = 30
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False            '2023-12-22 
                            Spalte.Level = 0
                            GoTo IhrTag1

                        Case "fika"
                            Spalte.Header.Caption = "Fikt."
                            Spalte.Header.ToolTipText = "Fiktivpositionsart"                             '2021-07-21
                            Spalte.Width = 30
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False            '2023-12-22 
                            Spalte.Level = 0
                            GoTo IhrTag1

                        Case "zula"
                            Spalte.Header.Caption = "Zul."
                            Spalte.Header.ToolTipText = "Zulagenpositionsart"                            '2021-07-21
                            Spalte.Width = 30
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False            '2023-12-22 
                            Spalte.Level = 0
                            GoTo IhrTag1

                        Case "texa"
                            Spalte.Header.Caption = "Text"
                            Spalte.Header.ToolTipText = "Textpositionsart"                               '2021-07-21
                            Spalte.Width = 30
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False           '2023-12-22 
                            Spalte.Level = 0
                            GoTo IhrTag1

                        ' Any column without its own branch is hidden and also kept out of the
                        ' column chooser, so the user cannot show it again.
                        Case Else
                            Spalte.Hidden = True
                            Spalte.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
IhrTag1:
                    End Select
                Next

                ' Fixes the order NUMMER, KURZ, BEZEICHNUNG, NEPA, FIKA, ZULA, TEXA at positions 0
                ' to 6, whatever order the data source delivers.
                x = 0

                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = x
                x = x + 1

                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = x
                x = x + 1

                e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = x
                x = x + 1

                e.Layout.Bands(0).Columns("NEPA").Header.VisiblePosition = x
                x = x + 1

                e.Layout.Bands(0).Columns("FIKA").Header.VisiblePosition = x
                x = x + 1

                e.Layout.Bands(0).Columns("ZULA").Header.VisiblePosition = x
                x = x + 1

                e.Layout.Bands(0).Columns("TEXA").Header.VisiblePosition = x
                x = x + 1

            End With

        Catch ex As Exception
            ' The error is reported and the handler ends here, so active-row colours, layout
            ' loading, translation and Show do not run.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        '2020-01-20 
        '⇓⇓GridColors
        If ZEBRA_EIN = True Then
            Try
                ' Active-row colours are set on each band's override, so they apply in every band,
                ' not only in band 0.
                For Each xBand As Infragistics.Win.UltraWinGrid.UltraGridBand In PAANZ.DisplayLayout.Bands
                    With xBand.Override

                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                Next
            Catch ex As Exception
                ' A failure here also ends the handler, so the grid is not shown.
                Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        '⇑⇑

        If PAANZ.iBSLayoutVerwalten = True Then PAANZ.iBSLayoutLaden()              '2021-11-18

        ' Translation runs after all captions and tooltips are set, so it works on their final
        ' text.
        GL.iBSTranslate.iBSTranslateGrid(PAANZ)

        ' The grid is shown only at the end, once every step above has succeeded.
        PAANZ.Show()

    End Sub

End Class
