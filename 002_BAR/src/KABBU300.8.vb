' Sets up the read-only display grid PRANZ and controls the progress bar UPB for the KABBU300
' form. When the grid raises InitializeLayout, the handler applies either zebra colouring or solid
' cell borders, puts every column into one group and shows nine known columns in a fixed order
' with captions, widths and alignment. All other columns are hidden. After that it restores a
' stored layout if layout handling is enabled, then translates the grid. L_PB_ANZ either hides the
' bar or resets, shows and sizes it for a run of V_MAX steps.
Imports CYLARIA.ENTW.iBS

Imports CYLARIA.ENTW.GL
Imports iBSF = CYLARIA.ENTW.iBS
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.CodeDom.Compiler
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.BSGL
Imports combit.ListLabel27

Imports System.Windows.Forms.ListView
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Win

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Anzeige-Grid"
    ''' <summary>
    ''' Runs when the grid's data source builds its layout. The status text and Refresh calls put a
    ''' message on screen while the column setup runs, and the same text is cleared at the end. If
    ''' either Try block fails, the error is reported and the method returns at once. In that case
    ''' the status text is not cleared, no stored layout is loaded and the grid is not translated.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout
        Me.iBS_SetStatusText("Aufbereiten Anzeige...")
        Me.Refresh()
        ' With zebra mode the shared colour helper supplies the row colours. Without it, solid
        ' borders and vertically centred text are used instead, and each visible column gets its
        ' own fore and back colour further down.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(Me.PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            Me.PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is set up here. LevelCount 1 together with a single cleared and re-added
            ' group "T1" keeps every column on one row under one hidden group header.
            Dim Band0 As UltraGridBand = e.Layout.Bands(0)
            Band0.LevelCount = 1
            Band0.Groups.Clear()
            Band0.GroupHeadersVisible = False
            Band0.Groups.Add("T1")
            Band0.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Empty rows fill the space below the last data row. Row selectors are switched off,
            ' so the header image and silver back colour below only show up if a stored layout
            ' turns the selectors back on.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32 ' leeres Anlegen-Button
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Up to 1000 rows can be selected at once, and a click selects a cell rather than
            ' starting to edit it.
            e.Layout.Override.MaxSelectedRows = 1000
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect

            Me.PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue '? sollte gehen, geht nicht
            Me.PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness '? geht

            Me.PRANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight '? geht nicht AktiveZelle wird nur  'hellblau anstelle von blau angezeigt SELECTION funktioniert OK

            Me.PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue '? geht nicht
            Me.PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue '? geht nicht Achtung! - die Zelle unterhalb der aktiv. Zelle wird nicht markiert

            ' Sets a fixed height of 25 for every row. A stored layout loaded later may override
            ' this.
            Me.PRANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' Every column is disabled and placed in group T1 before the key switch, so hidden
            ' columns also end up in the group and cannot be edited. Matching is done on the
            ' lower-cased key, so "RENR" and "renr" fall into the same case.
            For Each Col As UltraGridColumn In Band0.Columns
                Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled 'Keine Bearbeitung möglich
                Col.Group = Band0.Groups("T1")
                Select Case Col.Key.ToLower
                    Case "renr"
                        ' The first column's header carries the handover number, the booking month
                        ' and today's date. The date is turned into text with the current
                        ' culture's short format, so the header reads, for example, "Üb.-Nr.=12
                        ' Buchungsmonat=03 vom: " followed by the date. The header is rebuilt each
                        ' time the layout is initialised.
                        Col.Header.Caption = "Üb.-Nr.=" & Uebergabe_Nr & " Buchungsmonat=" & Uebergabe_Monat & " vom: " & Date.Today
                        Col.Width = 90
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Per-column colours are set only when zebra mode is off, so that they do
                        ' not cover up the alternating row colours.
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "rdat"
                        Col.Header.Caption = "Rechnung Vom"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "ag01"
                        Col.Header.Caption = "Auftraggeber"
                        Col.Width = 150
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "kdnr"
                        Col.Header.Caption = "Debitor"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "te01"
                        Col.Header.Caption = "Betreff"
                        Col.Width = 150
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "konr"
                        Col.Header.Caption = "Kostenstelle"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0
                    Case "sako"
                        Col.Header.Caption = "Sachkonto"
                        Col.Width = 80
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    ' Amounts are right-aligned while their header is centred. This is the only
                    ' column besides BKR_ whose header is not left-aligned.
                    Case "rsum"
                        Col.Header.Caption = "Summe €"
                        Col.Width = 100
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    ' The BKR_ key includes the trailing underscore, so a column named just "BKR"
                    ' would fall through to Case Else and be hidden.
                    Case "bkr_"
                        Col.Header.Caption = "BKR"
                        Col.Width = 40
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    ' Any column without its own case stays in the data source but is hidden. It
                    ' is also removed from the column chooser, so the user cannot bring it back.
                    Case Else
                        Col.Hidden = True
                        Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True '? Nicht anzeigen in Spaltenauswahl/SpaltenAuswahlliste
                End Select
            Next
            ' Gives the nine shown columns the visible positions 0 to 8 in this order, from RENR
            ' at 0 to BKR_ at 8. Each lookup is by key, so if a data source lacks one of these
            ' columns, the lookup throws and the Catch block ends the method.
            Dim SP As Integer = 0
            e.Layout.Bands(0).Columns("RENR").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("RDAT").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("AG01").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("KDNR").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("TE01").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("KONR").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("SAKO").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("RSUM").Header.VisiblePosition = SP : SP += 1
            e.Layout.Bands(0).Columns("BKR_").Header.VisiblePosition = SP : SP += 1

        Catch ex As Exception
            Dim FILE_ As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active row gets its own colours on every band, not just band 0. This
        ' keeps the current row visible against the alternating background.
        If ZEBRA_EIN Then
            Try
                For Each Band As UltraGridBand In Me.PRANZ.DisplayLayout.Bands
                    With Band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim FILE_ As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If


        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' The stored layout is loaded only after all settings above are in place. Translation
        ' comes last, so it works on the captions that are finally in effect.
        If PRANZ.iBSLayoutVerwalten Then PRANZ.iBSLayoutLaden()

        iBSTranslate.iBSTranslateGrid(Me.PRANZ)

    End Sub
#End Region


#Region "Progress-Balken"
    ''' <summary>
    ''' Controls the progress bar. An ART of "AUS" only hides the bar. Any other value, including a
    ''' different spelling or case, shows and resets it. V_MAX becomes the Maximum, so a caller
    ''' stepping once per record passes the record count, e.g. 250 steps for 250 rows.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer) 'Progressbar_Anzeige

        If ART = "AUS" Then
            Me.UPB.Hide()
            Exit Sub
        End If

        ' Value is set back to 0 before the new Maximum is applied. This keeps the current value
        ' inside the range when the new maximum is smaller than the previous run's value.
        Me.UPB.Value = 0
        Me.UPB.Show()
        Me.UPB.Maximum = V_MAX

        ' UPB_WiN chooses between the themed default fill and a flat fill. The flat fill uses the
        ' configured fore and back colours through UseAlphaLevel.
        If UPB_WiN = True Then
            Me.UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            Me.UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel 'BASIC
            Me.UPB.FillAppearance.ForeColor = UPB_FARBE_V
            Me.UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        ' A step of one means each step call moves the bar one unit, so V_MAX calls fill it
        ' completely.
        Me.UPB.Step = 1

    End Sub
#End Region

End Class
