' Sets up the look of the KOANZ grid each time its layout is initialized, and reads a project's
' KUBEZ1 text from the KABPRO table over the form's ODBC connection. The layout handler first
' chooses zebra colouring or plain solid borders. It then puts every column of band 0 into one
' group whose header is hidden. Next it captions, sizes and colours the thirteen known keys, hides
' all the others, and fixes their order from left to right. Form-wide values (ZEBRA_EIN, the
' *_FARBE_* colours, KOANZ_HR/HG/HB) decide which appearance each column ends with, and an error
' in either routine goes to a new GL.Fehlermeldung and ends that routine early.
Option Explicit On
Option Strict On

Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Variable:"

#End Region

    ''' <summary>
    ''' Runs whenever the grid initializes its layout, so all of this setup is redone each time. The
    ''' status text is set and Refresh paints it before the long setup. It is cleared only on the
    ''' normal path, so an exception caught below leaves the message on screen.
    ''' </summary>
    Private Sub KOANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KOANZ.InitializeLayout
        Me.iBS_SetStatusText("Aufbereiten Kostenstellenanzeige...")
        Me.Refresh()

        'Zebrastreifen an/aus
        If ZEBRA_EIN Then
            ' In zebra mode the alternating colours come from iBSuGrid_InitFarben. Otherwise the
            ' grid gets solid cell and row borders with text centred vertically, and the
            ' per-column colours below apply only in that plain mode.
            iBSuGrid_InitFarben(KOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KOANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KOANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            KOANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            ' One level and a single group T1 with its header hidden: the loop puts each column
            ' into T1 at Level 0, so the columns sit in one row as if ungrouped. Groups.Clear runs
            ' first, so a repeated initialization never meets an existing T1.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Blank rows fill the space below the last data row, and the row selectors show each
            ' row's index.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' The user can select at most 100 rows at once.
            e.Layout.Override.MaxSelectedRows = 100
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
            KOANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            KOANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            KOANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            'Verhalten bei Hovern über Zeile festlegen
            KOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Row filtering is switched on for the whole grid here and switched off again for ep_,
            ' gp_ and ident in their cases below.
            KOANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            'Spalten aufbereiten...
            Dim column As UltraGridColumn
            ' Each column is made read-only and put into group T1 before its key is matched. The
            ' key is lower-cased first, so a key of PROJEKT or Projekt from the data source both
            ' land in the projekt case.
            For Each column In band.Columns
                column.CellActivation = Activation.NoEdit
                column.Group = band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "projekt"
                        column.Header.Caption = "Projekt"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ' This test runs after the plain-mode colours, so when KOANZ_HR, KOANZ_HG
                        ' and KOANZ_HB are not all zero, their colour replaces the back colour in
                        ' both modes. For example, 255,240,200 sums to 695 and gives an opaque
                        ' cell colour, while 0,0,0 sums to 0 and keeps the earlier colour.
                        ' Color.FromArgb throws for a component outside 0 to 255, and the catch
                        ' then ends the handler.
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    Case "kubez1"
                        ' The text columns kubez1, kommentar and bez use the OZANZ colours and
                        ' never get the KOANZ_HR/HG/HB override. They are 200 wide against 50 for
                        ' code columns, and with ResizeAllColumns these widths are scaled to fit
                        ' the grid.
                        column.Header.Caption = "Baumaßnahme"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.Level = 0

                    Case "kommentar"
                        ' The key kommentar is shown under the caption Lieferant. The Select and
                        ' the ordering block below both match on the key, not on the caption.
                        column.Header.Caption = "Lieferant"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.Level = 0

                    Case "arnr"
                        column.Header.Caption = "Artikel"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    Case "bez"
                        column.Header.Caption = "Artikelbezeichnung"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.Level = 0

                    Case "linr"
                        column.Header.Caption = "Lieferschein"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    Case "datum"
                        column.Header.Caption = "Li.-Datum"
                        column.Width = 80
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    Case "men"
                        column.Header.Caption = "Menge"
                        column.Width = 50
                        ' The numeric columns men, ep_, gp_, ident and ka centre their header and
                        ' right-align their cells, so the digits line up in a column.
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    Case "me"
                        column.Header.Caption = "ME"
                        column.Width = 40
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    Case "ep_"
                        column.Header.Caption = "EP €"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case "gp_"
                        column.Header.Caption = "GP €"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case "ident"
                        column.Header.Caption = "LNr"
                        column.Width = 20
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case "ka"
                        column.Header.Caption = "KA"
                        column.Width = 20
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        If KOANZ_HR + KOANZ_HG + KOANZ_HB > 0 Then
                            column.CellAppearance.BackColor = Color.FromArgb(255, KOANZ_HR, KOANZ_HG, KOANZ_HB)
                        End If
                        column.Level = 0

                    ' Any key not listed above is hidden and left out of the column chooser. A new
                    ' field in the data source therefore stays invisible until it gets a case
                    ' here.
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next column

            ' Positions 0 to 12 are given in the order below, which follows the Select cases. Each
            ' Columns lookup is by key, so if any of these 13 keys is missing from the band, the
            ' lookup throws. The catch then ends the handler before the active-row colours, layout
            ' loading and translation run.
            Dim spalte As Integer = 0
            e.Layout.Bands(0).Columns("PROJEKT").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("KOMMENTAR").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("ARNR").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("LINR").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("DATUM").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = spalte : spalte = spalte + 1
            e.Layout.Bands(0).Columns("KA").Header.VisiblePosition = spalte : spalte = spalte + 1

        Catch ex As Exception
            Dim objSTrace As New System.Diagnostics.StackTrace
            ' The exception and the current stack trace go to a new GL.Fehlermeldung. Exit Sub
            ' then skips everything after this Try, including clearing the status text.
            Dim objFehler As New GL.Fehlermeldung(objSTrace, ex, False, "")
            Exit Sub
        End Try

        'VAR: aktiven Zeile einfärben
        If ZEBRA_EIN Then
            Try
                Dim B As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' The active-row colours are set on every band of the grid, not only band 0, and
                ' only in zebra mode.
                For Each B In KOANZ.DisplayLayout.Bands
                    With B.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim objSTrace As New System.Diagnostics.StackTrace
                Dim objFehler As New GL.Fehlermeldung(objSTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        'BAR: Allgemeine Einstellungen für das LAYOUT 
        If KOANZ.iBSLayoutVerwalten Then KOANZ.iBSLayoutLaden()
        ' This is reached only when both Try blocks finished. Only then does the saved-layout step
        ' run after all the defaults above, the status message get cleared, and the grid get shown
        ' and translated.
        Me.iBS_SetStatusText("")
        Me.Refresh()

        KOANZ.Show()

        'jetzt übersetzen wir den Grid
        Call GL.iBSTranslate.iBSTranslateGrid(KOANZ)

    End Sub

    ''' <summary>
    ''' Returns through the ByRef _ktx the KUBEZ1 text of the project numbered _knr for firm
    ''' PR_FIRMA. _ktx is reset first, so an empty key, no matching row or a caught error all leave
    ''' it as an empty string.
    ''' </summary>
    Private Sub L_LESE_PR(ByVal _knr As String, ByRef _ktx As String)
        _ktx = ""
        If _knr = "" Then
            Return
        End If

        Dim odbcCOMMAND As New Odbc.OdbcCommand
        Try
            odbcCOMMAND.Parameters.Clear()
            odbcCOMMAND.Connection = Me.cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so FIRMA must be added before NUMMER. The
            ' names passed to Add are not used for the matching.
            odbcCOMMAND.CommandText = "SELECT KUBEZ1 FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            odbcCOMMAND.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            odbcCOMMAND.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _knr
            odbcCOMMAND.CommandType = CommandType.Text
            ' The command becomes the adapter's select command, and a new dtKABPRO replaces the
            ' previous table. Afterwards the table holds only the rows of this lookup.
            Me.daKABPRO.SelectCommand = odbcCOMMAND
            Me.dtKABPRO = New DataTable
            Me.daKABPRO.Fill(Me.dtKABPRO)
            If Me.dtKABPRO.Rows.Count = 0 Then
                Exit Sub
            End If
            ' Only the first row is read if several match. Trim removes padding, so a fixed-width
            ' value such as "Rohbau    " comes back as "Rohbau".
            _ktx = iBSStr(Me.dtKABPRO.Rows(0)("KUBEZ1")).Trim
        Catch ex As Exception
            Dim objSTrace As New System.Diagnostics.StackTrace
            Dim objFehler As New GL.Fehlermeldung(objSTrace, ex, False, "")
            Exit Sub
        Finally
            ' The Finally disposes the command on every path, including the early Exit Sub when no
            ' row is found and the exit from the catch.
            If Not odbcCOMMAND Is Nothing Then
                odbcCOMMAND.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The OK toolbar button does nothing itself beyond calling L_HOLE_PR.
    ''' </summary>
    Private Sub tsb_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_OK.Click
        Call L_HOLE_PR()
    End Sub
End Class
