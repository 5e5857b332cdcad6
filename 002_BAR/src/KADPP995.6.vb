' Sets up the PPANZ grid when it first lays out and exports the rows of dtPROTO to a text file
' that opens in Notepad. The layout handler builds one flat group, then picks the visible columns,
' captions and order from PrüfArt: "ADPROTO" shows MAR, BEN, DAT and KOM, "XRechnung" shows KOM
' and BEZ, and any other value shows MAR and BEZ. ZEBRA_EIN decides whether colours come from the
' zebra helper and active-row settings or from fixed per-column colours. After the layout is set
' in code, a saved user layout may be loaded and the grid is translated. The F11 handler needs
' dtPROTO to be filled and writes one numbered line per row from its BEZ field.
Imports GL

Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid binds its data source. Every step below sets a default that the saved
    ''' layout and the translation at the end of this method can still change.
    ''' </summary>
    Private Sub PPANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PPANZ.InitializeLayout
        ' With zebra mode, iBSuGrid_InitFarben sets the row colours. Without it, the grid gets
        ' solid cell and row borders and the columns get their own fixed colours further down.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(PPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' band is reused later as the loop variable over all bands, so after that loop it no
        ' longer points at band 0.
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Position As Integer

        ' Any exception in the column setup is reported through GL.Fehlermeldung and leaves the
        ' method, so active-row colours, the saved layout, the status text and the translation are
        ' all skipped.
        Try
            band = e.Layout.Bands(0)

            ' One level and one hidden group header: every column is put into group T1 at level 0,
            ' so the grid looks like a plain single-row table.
            With band
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            With e.Layout

                .GroupByBox.Hidden = True

                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows fill the free space below the data, so a short list still fills the
                ' grid area.
                .EmptyRowSettings.ShowEmptyRows = True

            End With

            ' MAR gets the checkbox style for every PrüfArt, even "XRechnung", where the Case Else
            ' below hides it.
            With band.Columns("MAR")
                .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Group = band.Groups("T1")
                .Level = 0
            End With

            With e.Layout.Override
                .RowSelectors = Infragistics.Win.DefaultableBoolean.False
                .RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .RowSelectorAppearance.BackColor = Color.Silver
                ' RowSelect with MaxSelectedRows 1 makes a click on any cell select the whole row,
                ' with at most one row selected at a time.
                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .MaxSelectedRows = 1
                .ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            End With

            With PPANZ
                .DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                .DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                .DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                .DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                .DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' Filtering is switched on for the whole grid here. The per-column
                ' AllowRowFiltering values below override it. With SuchzeileInGrid, a filter row
                ' appears that matches by StartsWith.
                .DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                If GL.iBSVariable.GLDLLVar.SuchzeileInGrid Then
                    .DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    .DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.StartsWith
                Else
                    .DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    .DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
                End If
            End With

            'sämtliche Spaltenanzahl bestimmen zum Füllen des Grids
            If PrüfArt = "ADPROTO" Then
                ' Each column is first made read-only and put into T1. Keys are compared in lower
                ' case, so a key such as "MAR" matches the case "mar".
                For Each col In band.Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Group = band.Groups("T1")
                    Select Case col.Key.ToLower
                        ' MAR is the only editable column. It is a 20-pixel checkbox whose header
                        ' shows just the trash image, with the tooltip explaining that it marks
                        ' rows to delete.
                        Case "mar"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.trash_16
                            col.Header.ToolTipText = "Markieren der zu löschenden Datensätze."
                            col.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20

                            'Löschspalte editierbar machen
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                            col.CellButtonAppearance.Image = My.Resources.trash_16
                            col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = Color.Black
                                col.CellAppearance.BackColor = Color.LightYellow
                            End If

                            ' Filtering on the mark column is turned off, so the filter row does
                            ' not offer a checkbox filter there.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "ben"
                            col.Header.Caption = "Benutzer"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case "dat"
                            col.Header.Caption = "Datum"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case "kom"
                            col.Header.Caption = "Anmerkung"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        ' Every column not named above is hidden and left out of the column
                        ' chooser, so the user cannot show it again.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next col

                ' The counter gives the visible order MAR 0, BEN 1, DAT 2, KOM 3.
                Position = 0

                'Position der Spalten sortieren
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = Position : Position += 1
                e.Layout.Bands(0).Columns("BEN").Header.VisiblePosition = Position : Position += 1
                e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = Position : Position += 1
                e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = Position : Position += 1

            ElseIf PrüfArt = "XRechnung" Then
                ' In this mode MAR falls into Case Else and is hidden. All remaining columns stay
                ' NoEdit, so nothing in the grid can be edited or marked.
                For Each col In band.Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Group = band.Groups("T1")

                    Select Case col.Key.ToLower

                        ' The same KOM key is captioned "Kommentar" here but "Anmerkung" in the
                        ' ADPROTO branch.
                        Case "kom"
                            col.Header.Caption = "Kommentar"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            If Not BAR_Global.ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case "bez"
                            col.Header.Caption = "Bezug"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            If Not BAR_Global.ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case Else

                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                Next col

                ' The visible order is KOM 0, then BEZ 1.
                Position = 0

                'Position der Spalten sortieren
                e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = Position : Position += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Position : Position += 1
            Else
                ' The default branch shows the mark column and BEZ. Unlike the other branches,
                ' filtering on BEZ is switched off here.
                For Each col In band.Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Group = band.Groups("T1")
                    Select Case col.Key.ToLower
                        Case "mar"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.trash_16
                            col.Header.ToolTipText = "Markieren der zu löschenden Datensätze."
                            col.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20

                            'Löschspalte editierbar machen
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                            col.CellButtonAppearance.Image = My.Resources.trash_16
                            col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = Color.Black
                                col.CellAppearance.BackColor = Color.LightYellow
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case Else

                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next col

                ' The visible order is MAR 0, then BEZ 1.
                Position = 0

                'Position der Spalten sortieren
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = Position : Position += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Position : Position += 1

            End If

        Catch ex As Exception
            ' Creating Fehlermeldung is the reporting step. Exit Sub then skips all remaining
            ' setup.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode, every band's active row gets the AKT_ZEILE colours. A failure here also
        ' ends the method before the layout is loaded.
        If ZEBRA_EIN Then
            Try
                For Each band In PPANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band

            Catch ex As Exception
                Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved user layout is loaded only after the code defaults are set, so widths, order
        ' or visibility stored by the user override the values set above.
        If PPANZ.iBSLayoutVerwalten Then
            PPANZ.iBSLayoutLaden()
        End If

        ' Clears the status text, repaints the form and shows the grid. Translation runs last, so
        ' it works on the captions set above and on any loaded layout.
        iBS_SetStatusText("")
        Refresh()
        PPANZ.Show()

        GL.iBSTranslate.iBSTranslateGrid(PPANZ)

    End Sub

    ''' <summary>
    ''' Writes the protocol table to a per-user text file and opens it in Notepad.
    ''' </summary>
    Private Sub F11_Click(sender As Object, e As System.EventArgs) Handles F11.Click
        ' With no rows, only a message is shown. ASKText is rebuilt from empty and filled through
        ' PutItemID with text items T0 to T5, buttons B0 to B5 and item BI; only T0, B0 ("OK") and
        ' BI get values. DollarStatus is reset to 0 before ASK is called.
        If dtPROTO.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Protkolldatei ist nicht vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' The file name holds the user name, so each user has one file in TMPDIR. CreateText
        ' overwrites the file from an earlier export.
        Dim myFileName As String = TMPDIR & "\Prüfprogramme_" & AppVar.BENUTZER & ".txt"
        Dim myStreamWriter As IO.StreamWriter = IO.File.CreateText(myFileName)
        ' The header line uses Date.Now in the current culture's default format and is followed by
        ' one empty line.
        myStreamWriter.Write("Protokoll Prüfprogramme: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

        ' x counts from 1 and is printed with five digits; for example, the third row starts with
        ' "00003 - " followed by its BEZ value.
        Dim x As Integer = 0
        For Each Zeile As DataRow In dtPROTO.Rows
            x += 1
            myStreamWriter.Write(x.ToString("00000") & " - " & Zeile.Item("BEZ") & vbCrLf)
        Next

        ' Closing flushes and releases the file before Notepad opens it, so Notepad sees the full
        ' content.
        myStreamWriter.Close()
        ' Starts Notepad with the file path as its argument and returns at once without waiting
        ' for Notepad to close.
        Process.Start("notepad.exe", myFileName)
    End Sub

End Class
