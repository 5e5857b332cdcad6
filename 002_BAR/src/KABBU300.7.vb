Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on the grid's InitializeLayout event, so it may run again whenever the grid is rebound;
    ''' every step sets values outright rather than adding to them, except the group list, which is
    ''' cleared before it is rebuilt.
    ''' </summary>
    Private Sub RKANZ_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RKANZ.InitializeLayout

        ' The message stays visible if an exception ends the handler early, because the status
        ' line is only cleared near the end.
        iBS_SetStatusText("Aufbereiten Anzeige...")
        ' Refresh repaints the form at once, so the status message is shown before the grid work
        ' below begins.
        Me.Refresh()

        ' The colour mode chosen here is checked again per column and after the column loop, so
        ' zebra and plain mode must stay consistent in all three places.
        If BAR_Global.ZEBRA_EIN = True Then

            ' --[Zebrastreifen]----------------------------------------------------
            Call iBSuGrid_InitFarben(RKANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

            ' ---------------------------------------------------------------------
        Else
            ' In plain mode the grid gets solid cell and row borders with vertically centred text;
            ' the per-column colours in the loop below complete this mode.
            With RKANZ.DisplayLayout.Override
                .BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                .BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End With
        End If


        Try

            ' Grid-Indexe, Sortierschlüssel etc.
            With e.Layout.Bands(0)
                ' Band 0 gets one level and exactly one group, T1, which every column joins in the
                ' loop; clearing first keeps a repeated initialization from finding an old group
                ' list, and the group header is hidden so only column headers show.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' With ExternalSortSingle a header click sets the sort indicator on one column,
                ' but the grid does not reorder the rows itself.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortSingle
            End With

            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns stretches columns to fill the grid, so the widths set below act as
            ' proportions: the twelve visible widths add up to 615, so AG01 at 100 gets roughly 16
            ' percent of the width and DRUK at 20 about 3 percent.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the space below the last data row, so a short or empty list still
            ' shows a full grid.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show the row index, and the selector header shows an image instead of
            ' text.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Up to 1000 rows can be selected at once.
            e.Layout.Override.MaxSelectedRows = 1000

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            ' The same thickness value is used for the selection overlay border below, so the
            ' active cell and the selection outline match.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            RKANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            RKANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            RKANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
            RKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            RKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            RKANZ.DisplayLayout.Override.DefaultRowHeight = 25
            ' Filtering is switched on for the band, but every column in the loop turns it off
            ' again except RDAT, so only the date column offers a filter.
            RKANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            ' aktuelle Displayliste
            For Each SPALTE As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every column starts read-only; only DRUK is set back to AllowEdit below, which
                ' makes the booking checkbox the only editable cell.
                SPALTE.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                ' All columns, including the hidden ones, join group T1.
                SPALTE.Group = e.Layout.Bands(0).Groups.Item("T1")

                ' Keys are compared in lower case, so the match does not depend on the casing of
                ' the source column names.
                Select Case SPALTE.Key.ToLower
                    Case "druk"
                        ' DRUK has no caption text, only an icon, and its tooltip explains that a
                        ' ticked row will be booked.
                        SPALTE.Header.Caption = ""
                        SPALTE.Header.Appearance.Image = My.Resources.opts_16
                        SPALTE.Header.ToolTipText = "Aktiviert: Diese Rechnung wird gebucht."
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        SPALTE.Width = 20
                        SPALTE.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        ' In plain mode DRUK uses the TLANZ colours while all other visible
                        ' columns use the OZANZ colours, which sets the checkbox column apart; in
                        ' zebra mode cell colours are left to the stripe setup.
                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = TLANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0
                        ' DRUK is given a tab stop.
                        SPALTE.TabStop = True

                    Case "renr"
                        ' The caption is "►" followed by the text of TLAktuell, evaluated each
                        ' time the layout is initialized.
                        SPALTE.Header.Caption = "►" & TLAktuell
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "ag01"
                        SPALTE.Header.Caption = "Auftraggeber"
                        SPALTE.Width = 100
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "kdnr"
                        SPALTE.Header.Caption = "Debitor"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "te01"
                        SPALTE.Header.Caption = "Betreff"
                        SPALTE.Width = 100
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "konr"
                        SPALTE.Header.Caption = "Kostenstelle"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "sako"
                        SPALTE.Header.Caption = "Sachkonto"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "rsum"
                        SPALTE.Header.Caption = "Summe €"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        ' The sum header stays left-aligned while its amounts are right-aligned.
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "rdat"
                        SPALTE.Header.Caption = "Vom"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        ' This is the only column that keeps row filtering on, which works with
                        ' the band-wide setting made earlier.
                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        SPALTE.Level = 0

                    Case "kz__"
                        SPALTE.Header.Caption = "KZ"
                        SPALTE.Width = 20
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "jahr"
                        SPALTE.Header.Caption = "Jahr"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "bkr_"
                        SPALTE.Header.Caption = "BKR"
                        SPALTE.Width = 25
                        SPALTE.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If BAR_Global.ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    ' Any column not listed above is hidden and also kept out of the column
                    ' chooser, so the user cannot show it again from the grid.
                    Case Else
                        SPALTE.Hidden = True
                        SPALTE.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next

            ' Reihenfolge der Spalten festlegen.
            Dim pos As Integer = 0
            ' Visible positions run from 0 for DRUK to 11 for BKR_ in the order of these lines;
            ' each lookup names one of the twelve columns styled in the loop, so adding a visible
            ' column means adding a case above and a line here.
            e.Layout.Bands(0).Columns("DRUK").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("RENR").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("AG01").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("KDNR").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("TE01").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("KONR").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("SAKO").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("RSUM").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("RDAT").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("KZ__").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("JAHR").Header.VisiblePosition = pos : pos = pos + 1
            e.Layout.Bands(0).Columns("BKR_").Header.VisiblePosition = pos : pos = pos + 1

        Catch ex As Exception
            ' The exception and the current stack trace are handed to GL.Fehlermeldung, and Exit
            ' Sub skips the zebra colours, the status reset, the layout load and the translation.
            Dim MeinFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' --[Zebrastreifen]----------------------------------------------------
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                ' Unlike the settings above, which touch band 0 only, this loop sets active-row
                ' colours on every band of the layout.
                Dim BIEnumerator As Infragistics.Win.UltraWinGrid.BandEnumerator = RKANZ.DisplayLayout.Bands.GetEnumerator()
                While BIEnumerator.MoveNext()
                    With BIEnumerator.Current
                        With .Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    End With
                End While
            Catch ex As Exception
                ' A failure here ends the handler the same way as the first Catch, leaving the
                ' status text in place and skipping the layout load and translation.
                Dim MeinFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' ---------------------------------------------------------------------

        iBS_SetStatusText("")
        ' The repaint follows the cleared status text. Next, a stored layout is loaded only when
        ' iBSLayoutVerwalten is True, and only after all the defaults above are set. Translating
        ' the grid comes last, after the captions have been assigned.
        Me.Refresh()

        ' Layout laden  --------------------------------------------------------
        If RKANZ.iBSLayoutVerwalten = True Then RKANZ.iBSLayoutLaden()

        ' Sprachunterstützung  -------------------------------------------------

        GL.iBSTranslate.iBSTranslateGrid(RKANZ)

    End Sub

End Class
