' Reads a semicolon-separated text file into a string table and shows it read-only in the EXANZ
' grid in a fixed sheet shape: a title row, three labelled heading rows, a bold centred row, and
' number rows whose T11 is worked out from T04 and T10. It can export the grid to an .xls file
' that is then opened in Excel. Load calls L_START, which opens two ODBC connections, restores
' this user's window and option settings from the KAVOR table through L_HOLE_VG, then fills and
' binds the data in L_LESE_SE. Binding raises the grid's layout event, where all formatting
' happens. StartMerker keeps the column and font handlers quiet until the first Paint. F7 or
' Escape closes the form, F8 exports and closes, and every close runs KAX266_FormClosed, which
' writes the settings back through L_SETZE_VG and closes the connections.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Friend Class KAX266

    ''' <summary>
    ''' Window caption set in L_START; tsm_INFO_Click also appends it to the info directory to form
    ''' PROGRAMM_INFO, so changing it changes that path as well.
    ''' </summary>
    Dim Me_Text As String = "266 Formblatt 223 [EFB 2][Excel][10.04.2018]"
    ''' <summary>
    ''' Supplies the company, user, both connection strings, the layout flag and the menu object
    ''' used at start and on close.
    ''' </summary>
    Dim AppVar As New AppVariable    '2008 globale Variable
    Dim AppFarbe As New AppFarben     'Farben

    ''' <summary>
    ''' Opened in L_START from AppVar.cnnStrgDBIBS and closed in KAX266_FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection         ' eigene Connection für iBS Abfragen
    ''' <summary>
    ''' The KAVOR queries in L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click run on this connection, so it
    ''' must be open before L_HOLE_VG; L_START opens it first.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection         ' eigene Connection für iBS Abfragen

    ''' <summary>
    ''' Window position from the saved settings; an x_pos of 0 means the form opens centred.
    ''' tsm_NORM_Click resets both values to 0.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    ''' <summary>
    ''' Shared by L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click. Each refills them with its own SELECT
    ''' before use, and the first two attach insert, update and delete commands built from that
    ''' SELECT.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    ''' <summary>
    ''' True until the first Paint. While it is set, AfterColPosChanged and
    ''' tsm_SCHRIST_CheckedChanged return at once, so values set during L_START, such as
    ''' tsm_SCHRIST.Checked in L_HOLE_VG, do not run their handlers' work.
    ''' </summary>
    Dim StartMerker As Boolean = True 'Beim Start keine Reaktion auf Events

    ''' <summary>
    ''' Grid data source filled by L_LESE_SE: LNR plus the text columns T01 to T12, all strings.
    ''' Cell values set in EXANZ_InitializeLayout are written into these rows through the binding.
    ''' </summary>
    Dim dtEX As New DataTable


    ''' <summary>
    ''' Runs whenever EXANZ gets a data source, from L_LESE_SE and again from tsm_ZEINUM_Click. It
    ''' first builds a read-only, single-group layout with T01 to T11 visible. It then walks every
    ''' row and reshapes it by its LNR number. Finally it loads the saved layout, translates the
    ''' grid and shows it.
    ''' </summary>
    Private Sub EXANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EXANZ.InitializeLayout   'Ausgabefenster OHNE Bearbeitung
        Dim ColumnHeadercount As Integer

        ' With striping on, the colours come from iBSuGrid_InitFarben and the per-column colours
        ' below are skipped; with striping off, each visible column gets OZANZ_FARBE_V and
        ' OZANZ_FARBE_H instead.
        If ZEBRA_EIN Then iBSuGrid_InitFarben(EXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)

        Try

            With e.Layout.Bands(0)
                .LevelCount = 1

                .Groups.Clear()     'lösche alle Gruppen
                .GroupHeadersVisible = False        'nichts machen
                ' Every column is put into this one group T1 further down; group headers stay
                ' hidden, so the group only affects arrangement.
                .Groups.Add("T1")       'Grp1 ist der Kennzeichnungs-Name der Gruppe ....
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' The check is read at layout time, so L_HOLE_VG must restore tsm_ZEINUM before
                ' the data is bound, and tsm_ZEINUM_Click rebinds the grid to apply a change.
                If tsm_ZEINUM.Checked Then
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                Else
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                End If
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 0
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                For Each Column As UltraGridColumn In .Columns

                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit         'keine Zeilenveränderung im Ausgabefenster möglich

                    Column.Group = .Groups("T1")
                    ' The key is lowercased, so T01 and t01 match alike. T01 to T10 get the
                    ' captions 01 to 10, and EXANZ_AfterColPosChanged recognises T04 to T10 by
                    ' these captions, so the two must stay in step.
                    Select Case Column.Key.ToLower
                        Case "t01"
                            Column.Header.Caption = "01"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t02"
                            Column.Header.Caption = "02"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t03"
                            Column.Header.Caption = "03"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t04"
                            Column.Header.Caption = "04"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t05"
                            Column.Header.Caption = "05"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t06"
                            Column.Header.Caption = "06"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t07"
                            Column.Header.Caption = "07"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t08"
                            Column.Header.Caption = "08"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t09"
                            Column.Header.Caption = "09"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "t10"
                            Column.Header.Caption = "10"
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' T11 has an empty caption, so a change to its width is never spread by
                        ' EXANZ_AfterColPosChanged.
                        Case "t11"
                            Column.Header.Caption = ""
                            Column.Header.Band.HeaderVisible = False
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Center
                            Column.Header.ToolTipText = ""
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' The remaining dtEX columns, LNR and T12, are hidden and kept out of the
                        ' column chooser; their cells stay readable and writable for the row pass
                        ' below.
                        Case Else
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select
                Next Column

                ' Visible positions 0 to 10 follow the order T01 to T11, so the screen order does
                ' not depend on the data table's column order. A missing column throws here, and
                ' the Catch below ends the method.
                ColumnHeadercount = 0
                'NULL-TER
                e.Layout.Bands(0).Columns("T01").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T02").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T03").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T04").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T05").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T06").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T07").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T08").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T09").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T10").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1
                e.Layout.Bands(0).Columns("T11").Header.VisiblePosition = ColumnHeadercount
                ColumnHeadercount = ColumnHeadercount + 1


            End With

        Catch ex As Exception
            ' After any layout error, the row pass, the layout loading and Show below are all
            ' skipped.
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try


        'Jetzt alle Zeilen kontrollieren
        For i As Integer = 0 To EXANZ.Rows.Count - 1
            ' Row pass keyed by LNR, which L_LESE_SE wrote as two-digit text ("01", "02" ...) and
            ' iBSInt turns into 1, 2 and so on. Row 1 gets the fixed title, rows 2 to 4 get a
            ' label, row 5 is made bold and centred, and every other row is formatted as numbers.
            If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 1 Then
                EXANZ.Rows(i).Cells("T01").Value = "Formblatt 223 (EFB 2)"
                EXANZ.Rows(i).Cells("T02").Value = "2008"
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Value = ""
                EXANZ.Rows(i).Cells("T04").Value = ""
            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 2 Then
                ' Rows 2 to 4 keep only one value from the file. It moves from T01 to T02 in bold,
                ' and T01 takes the fixed label. Example: a line read as "Bridge A" in row 3
                ' becomes T01 "Bauherr", T02 "Bridge A".
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T01").Value
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T01").Value = "Projekt"
            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 3 Then
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T01").Value
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T01").Value = "Bauherr"
            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 4 Then
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T01").Value
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T01").Value = "Firma"
            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 5 Then
                ' T12 is hidden but is still styled. T04 to T11 are centred, while T01 to T03 keep
                ' the column's left alignment.
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T05").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T06").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T07").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T08").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T09").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T10").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T11").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T12").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T07").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T08").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T09").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T10").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T11").Appearance.TextHAlign = HAlign.Center

            Else
                ' Each numeric cell is rewritten as formatted text: T04 with 3 decimals, T05 with
                ' 4 and T06 to T10 with 2. T05 to T10 are then blanked when their value is zero,
                ' but T04 is not. Example: a T05 of "0" becomes "0.0000" (with the current
                ' culture's separators) and then "".
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T04").Value).ToString("###,###,##0.000")
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T05").Value = iBSDec(EXANZ.Rows(i).Cells("T05").Value).ToString("###,###,##0.0000")
                If iBSDec(EXANZ.Rows(i).Cells("T05").Value) = 0 Then EXANZ.Rows(i).Cells("T05").Value = ""
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T06").Value = iBSDec(EXANZ.Rows(i).Cells("T06").Value).ToString("###,###,##0.00")
                If iBSDec(EXANZ.Rows(i).Cells("T06").Value) = 0 Then EXANZ.Rows(i).Cells("T06").Value = ""
                EXANZ.Rows(i).Cells("T07").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T07").Value = iBSDec(EXANZ.Rows(i).Cells("T07").Value).ToString("###,###,##0.00")
                If iBSDec(EXANZ.Rows(i).Cells("T07").Value) = 0 Then EXANZ.Rows(i).Cells("T07").Value = ""
                EXANZ.Rows(i).Cells("T08").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T08").Value = iBSDec(EXANZ.Rows(i).Cells("T08").Value).ToString("###,###,##0.00")
                If iBSDec(EXANZ.Rows(i).Cells("T08").Value) = 0 Then EXANZ.Rows(i).Cells("T08").Value = ""
                EXANZ.Rows(i).Cells("T09").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T09").Value = iBSDec(EXANZ.Rows(i).Cells("T09").Value).ToString("###,###,##0.00")
                If iBSDec(EXANZ.Rows(i).Cells("T09").Value) = 0 Then EXANZ.Rows(i).Cells("T09").Value = ""
                EXANZ.Rows(i).Cells("T10").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T10").Value = iBSDec(EXANZ.Rows(i).Cells("T10").Value).ToString("###,###,##0.00")
                If iBSDec(EXANZ.Rows(i).Cells("T10").Value) = 0 Then EXANZ.Rows(i).Cells("T10").Value = ""
                EXANZ.Rows(i).Cells("T11").Appearance.TextHAlign = HAlign.Right
                ' T11 overwrites the file's value with the product of T04 and T10, read back from
                ' the cells just rewritten and rounded to 2 places with halves away from zero.
                ' Example: T04 12.5 and T10 3.333 become 12.500 and 3.33. If iBSDec reads those
                ' texts back, T11 is 12.5 × 3.33 = 41.625, shown as 41.63.
                EXANZ.Rows(i).Cells("T11").Value = Math.Round(iBSDec(EXANZ.Rows(i).Cells("T04").Value) * iBSDec(EXANZ.Rows(i).Cells("T10").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                If iBSDec(EXANZ.Rows(i).Cells("T11").Value) = 0 Then EXANZ.Rows(i).Cells("T11").Value = ""
            End If
        Next i

        ' A saved layout is applied after the coded layout above, so it wins wherever the two
        ' differ. The grid is translated after that and then shown.
        If EXANZ.iBSLayoutVerwalten Then EXANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(EXANZ)
        EXANZ.Show()

    End Sub



    ''' <summary>
    ''' During the Export call in F8_Click, T04 and T05 get number formats for their Excel cells;
    ''' other columns keep the exporter's defaults. Errors are handed to GL.Fehlermeldung and the
    ''' handler returns normally.
    ''' </summary>
    Private Sub xlsAusgabe_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "T04" Then
                e.ExcelFormatStr = "###,###,##0.000"
                e.Column.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.True
            ElseIf e.Column.Key.ToUpper = "T05" Then
                e.ExcelFormatStr = "###,###,##0.00"
                e.Column.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.True
            End If
        Catch ex As Exception
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' After the user moves or sizes a column, the width of the first affected column among T04 to
    ''' T10 is copied to the other six, so the value columns stay equally wide. Columns are
    ''' recognised by caption, so T01 to T03 and T11 leave the widths alone. Example: widening the
    ''' column captioned 07 to 80 sets T04 to T06 and T08 to T10 to 80.
    ''' </summary>
    Private Sub EXANZ_AfterColPosChanged(sender As Object, e As AfterColPosChangedEventArgs) Handles EXANZ.AfterColPosChanged

        ' Changes made while the form is still starting up are not spread to the other columns.
        If StartMerker = True Then Exit Sub

        ' IndexOf tests containment, and only the first header in e.ColumnHeaders is checked; each
        ' branch uses that column's width as the source.
        If e.ColumnHeaders(0).Caption.IndexOf("04") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T05").Width = EXANZ.DisplayLayout.Bands(0).Columns("T04").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T06").Width = EXANZ.DisplayLayout.Bands(0).Columns("T04").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T07").Width = EXANZ.DisplayLayout.Bands(0).Columns("T04").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T08").Width = EXANZ.DisplayLayout.Bands(0).Columns("T04").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T09").Width = EXANZ.DisplayLayout.Bands(0).Columns("T04").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T10").Width = EXANZ.DisplayLayout.Bands(0).Columns("T04").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("05") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T04").Width = EXANZ.DisplayLayout.Bands(0).Columns("T05").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T06").Width = EXANZ.DisplayLayout.Bands(0).Columns("T05").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T07").Width = EXANZ.DisplayLayout.Bands(0).Columns("T05").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T08").Width = EXANZ.DisplayLayout.Bands(0).Columns("T05").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T09").Width = EXANZ.DisplayLayout.Bands(0).Columns("T05").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T10").Width = EXANZ.DisplayLayout.Bands(0).Columns("T05").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("06") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T04").Width = EXANZ.DisplayLayout.Bands(0).Columns("T06").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T05").Width = EXANZ.DisplayLayout.Bands(0).Columns("T06").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T07").Width = EXANZ.DisplayLayout.Bands(0).Columns("T06").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T08").Width = EXANZ.DisplayLayout.Bands(0).Columns("T06").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T09").Width = EXANZ.DisplayLayout.Bands(0).Columns("T06").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T10").Width = EXANZ.DisplayLayout.Bands(0).Columns("T06").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("07") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T04").Width = EXANZ.DisplayLayout.Bands(0).Columns("T07").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T05").Width = EXANZ.DisplayLayout.Bands(0).Columns("T07").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T06").Width = EXANZ.DisplayLayout.Bands(0).Columns("T07").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T08").Width = EXANZ.DisplayLayout.Bands(0).Columns("T07").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T09").Width = EXANZ.DisplayLayout.Bands(0).Columns("T07").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T10").Width = EXANZ.DisplayLayout.Bands(0).Columns("T07").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("08") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T04").Width = EXANZ.DisplayLayout.Bands(0).Columns("T08").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T05").Width = EXANZ.DisplayLayout.Bands(0).Columns("T08").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T06").Width = EXANZ.DisplayLayout.Bands(0).Columns("T08").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T07").Width = EXANZ.DisplayLayout.Bands(0).Columns("T08").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T09").Width = EXANZ.DisplayLayout.Bands(0).Columns("T08").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T10").Width = EXANZ.DisplayLayout.Bands(0).Columns("T08").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("09") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T04").Width = EXANZ.DisplayLayout.Bands(0).Columns("T09").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T05").Width = EXANZ.DisplayLayout.Bands(0).Columns("T09").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T06").Width = EXANZ.DisplayLayout.Bands(0).Columns("T09").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T07").Width = EXANZ.DisplayLayout.Bands(0).Columns("T09").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T08").Width = EXANZ.DisplayLayout.Bands(0).Columns("T09").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T10").Width = EXANZ.DisplayLayout.Bands(0).Columns("T09").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("10") >= 0 Then
            EXANZ.DisplayLayout.Bands(0).Columns("T04").Width = EXANZ.DisplayLayout.Bands(0).Columns("T10").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T05").Width = EXANZ.DisplayLayout.Bands(0).Columns("T10").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T06").Width = EXANZ.DisplayLayout.Bands(0).Columns("T10").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T07").Width = EXANZ.DisplayLayout.Bands(0).Columns("T10").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T08").Width = EXANZ.DisplayLayout.Bands(0).Columns("T10").Width
            EXANZ.DisplayLayout.Bands(0).Columns("T09").Width = EXANZ.DisplayLayout.Bands(0).Columns("T10").Width
        End If


    End Sub

    ''' <summary>
    ''' Reads the text file named by BAR_Global.VerbindungsOffizier into dtEX, one row per counted
    ''' line, and binds the result to EXANZ. Within a line, empty fields are skipped, and the
    ''' remaining values, with double quotes removed, fill T01, T02 and so on in order.
    ''' </summary>
    Private Sub L_LESE_SE()
        Dim lineVerbinung As String = ""
        Dim T01 As String = ""
        Dim T02 As String = ""
        Dim T03 As String = ""
        Dim T04 As String = ""
        Dim T05 As String = ""
        Dim T06 As String = ""
        Dim T07 As String = ""
        Dim T08 As String = ""
        Dim T09 As String = ""
        Dim T10 As String = ""
        Dim T11 As String = ""
        Dim T12 As String = ""
        Dim T13 As String = ""

        Dim Bereich() As String


        ' The columns are rebuilt on each call. LNR holds the line counter as two-digit text,
        ' which the grid's row pass turns back into a number.
        dtEX.Columns.Clear()
        dtEX.Columns.Add("LNR", GetType(String))          'Laufende Nummer      
        dtEX.Columns.Add("T01", GetType(String))
        dtEX.Columns.Add("T02", GetType(String))
        dtEX.Columns.Add("T03", GetType(String))
        dtEX.Columns.Add("T04", GetType(String))
        dtEX.Columns.Add("T05", GetType(String))
        dtEX.Columns.Add("T06", GetType(String))
        dtEX.Columns.Add("T07", GetType(String))
        dtEX.Columns.Add("T08", GetType(String))
        dtEX.Columns.Add("T09", GetType(String))
        dtEX.Columns.Add("T10", GetType(String))
        dtEX.Columns.Add("T11", GetType(String))
        dtEX.Columns.Add("T12", GetType(String))


        Dim INT As Integer = 0
        ' Counts only lines longer than 2 characters, so short or blank lines get neither a row
        ' nor a number.
        Dim Zeile As Integer = 0

        ' Set once the third line has been joined onto the second, so that joining happens only
        ' once per file.
        Dim Ungleich As Boolean = False
        Try

            ' If the file cannot be opened or read, the error goes to GL.Fehlermeldung, and dtEX
            ' keeps whatever rows were added before; it is still bound below.
            Using inputfile As System.IO.TextReader = New IO.StreamReader(BAR_Global.VerbindungsOffizier)
                lineVerbinung = inputfile.ReadLine

                While lineVerbinung IsNot Nothing

                    If lineVerbinung.Length > 2 Then
                        Zeile = Zeile + 1


                        ' The split is on ';' alone, so a ';' inside quotes also starts a new
                        ' field; quotes are stripped from each field afterwards.
                        Bereich = lineVerbinung.Split(";")
                        T01 = ""
                        T02 = ""
                        T03 = ""
                        T04 = ""
                        T05 = ""
                        T06 = ""
                        T07 = ""
                        T08 = ""
                        T09 = ""
                        T10 = ""
                        T11 = ""
                        T12 = ""
                        T13 = ""

                        INT = 0

                        ' All fields of the line are read. A row reaches dtEX only through the
                        ' Catch below, which runs when INT passes the last field of the split.
                        For INT = 0 To Bereich.Length
                            Try

                                ' Empty fields are skipped, so values pack to the left: "A;;B"
                                ' gives T01 "A" and T02 "B". The test runs before quotes are
                                ' removed, so a field of only quotes becomes an empty string in a
                                ' slot that stays free, and the next value overwrites it.
                                If Bereich(INT) = "" Then
                                Else
                                    Bereich(INT) = Bereich(INT).Replace(Chr(34), "")
                                    ' Each value goes into the first empty slot. Values after the
                                    ' twelfth all land in T13, which is not added to dtEX.
                                    If T01 = "" Then
                                        T01 = Bereich(INT)
                                    ElseIf T02 = "" Then
                                        T02 = Bereich(INT)

                                    ElseIf T03 = "" Then
                                        T03 = Bereich(INT)
                                    ElseIf T04 = "" Then
                                        T04 = Bereich(INT)
                                    ElseIf T05 = "" Then
                                        T05 = Bereich(INT)
                                    ElseIf T06 = "" Then
                                        T06 = Bereich(INT)
                                    ElseIf T07 = "" Then
                                        T07 = Bereich(INT)

                                    ElseIf T08 = "" Then
                                        T08 = Bereich(INT)
                                    ElseIf T09 = "" Then
                                        T09 = Bereich(INT)
                                    ElseIf T10 = "" Then
                                        T10 = Bereich(INT)
                                    ElseIf T11 = "" Then
                                        T11 = Bereich(INT)
                                    ElseIf T12 = "" Then
                                        T12 = Bereich(INT)
                                    Else
                                        T13 = Bereich(INT)

                                    End If
                                End If

                            Catch ex As Exception
                                ' Example with lines L1 to L4, all longer than 2 characters: L1
                                ' and L2 become rows 01 and 02. For L3, Zeile is 3, so its T01 is
                                ' appended with a space to row index 1 (row 02), its other fields
                                ' are dropped, and Zeile drops back to 2. L4 then counts as 3
                                ' again and, with Ungleich set, is added as row 03.
                                If Zeile = 3 And Ungleich = False Then
                                    'Da gibt es 2 Zeilen,die dazu gehören
                                    dtEX.Rows(Zeile - 2).Item("T01") = dtEX.Rows(Zeile - 2).Item("T01") & " " & T01
                                    Zeile = Zeile - 1
                                    Ungleich = True


                                Else

                                    ' LNR is Zeile with at least two digits: 7 gives "07" and 123
                                    ' gives "123". It is followed by T01 to T12.
                                    dtEX.Rows.Add(Zeile.ToString("00"), T01, T02, T03, T04, T05, T06, T07, T08, T09, T10, T11, T12)
                                End If

                                Exit For
                            End Try

                        Next

                    End If
                    lineVerbinung = inputfile.ReadLine

                End While

            End Using

        Catch ex As Exception
            Dim q As New GL.Fehlermeldung(New StackTrace(), ex, False, "")

        End Try

        ' Binding raises EXANZ_InitializeLayout, which formats and shows the grid; L_HOLE_VG must
        ' have run first, so that tsm_ZEINUM and the grid's iBS properties are in place.
        EXANZ.DataSource = dtEX



    End Sub

    ''' <summary>
    ''' Restores this form's per-user settings from the KAVOR row keyed by form name and user,
    ''' creating that row with X_POS and Y_POS set to 0 when it is missing. It also sets the grid's
    ''' iBS layout properties. The settings live in the DRVOR text, which is read and written only
    ''' through GetItemID and PutItemID.
    ''' </summary>
    Private Sub L_HOLE_VG()
        EXANZ.iBSFirma = AppVar.FIRMA
        EXANZ.iBSProgramm = Me.Name
        EXANZ.iBSBenutzer = AppVar.BENUTZER
        ' These are set here, before L_LESE_SE binds the data and the layout pass calls
        ' iBSLayoutLaden.
        EXANZ.iBSLayoutName = "STANDARD"
        EXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdKAVOR As New Odbc.OdbcCommand         'Objekt wird über runnter geschaltet
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS           '2 Connections zulässig!

            ' The '?' markers are positional and are bound in order: form name first, then user.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete commands from this SELECT;
            ' daKAVOR.Update below needs them to save a new row.
            Dim custCB As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)    'DseDAFOR mit dem Commando initialisieren
            daKAVOR.InsertCommand = custCB.GetInsertCommand(True)                   'Aktualisieren denn richtiges Datenadapterobjekt zuweisungen
            daKAVOR.UpdateCommand = custCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custCB.GetDeleteCommand(True)


            Dim S_DRVOR1 As String = ""
            ' On the first start for this form and user, a row is written at once, so L_SETZE_VG,
            ' which reads Rows(0) without a count check, finds one on close.
            If dtKAVOR.Rows.Count = 0 Then
                With dtKAVOR
                    Dim nrow As DataRow = .NewRow
                    PutItemID(S_DRVOR1, "X_POS", "0")
                    PutItemID(S_DRVOR1, "Y_POS", "0")
                    nrow("DRVOR") = S_DRVOR1
                    nrow("PROGRAMM") = Me.Name
                    nrow("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(nrow)          'neue Datenzeile anfügen
                    daKAVOR.Update(dtKAVOR)

                End With

            Else
                S_DRVOR1 = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Flags are stored as "T" or "F"; a missing entry and any value other than "T" both
            ' mean unchecked. Setting tsm_SCHRIST here does not run its CheckedChanged work,
            ' because StartMerker is still True, so L_SCHRIST is called directly.
            If iBSStr(GetItemID(S_DRVOR1, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(S_DRVOR1, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            If iBSStr(GetItemID(S_DRVOR1, "tsm_ZEINUM")) = "" Then
                tsm_ZEINUM.Checked = False
            Else
                If iBSStr(GetItemID(S_DRVOR1, "tsm_ZEINUM")) = "T" Then
                    tsm_ZEINUM.Checked = True
                Else
                    tsm_ZEINUM.Checked = False
                End If
            End If


            x_pos = iBSInt(GetItemID(S_DRVOR1, "X_POS"))
            y_pos = iBSInt(GetItemID(S_DRVOR1, "Y_POS"))
            Dim breite As Integer
            Dim hoehe As Integer

            ' ZENTRIERT "T" checks tsm_CENTER and forces the position to 0/0. An X of 0, stored or
            ' forced, opens the form centred and ignores Y; otherwise the stored X and Y become
            ' the desktop position at the current size.
            If iBSStr(GetItemID(S_DRVOR1, "ZENTRIERT")) = "T" Then
                'zentrieren
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            ' Each screen is tested against its own width and height, not the combined desktop,
            ' and the first screen the position exceeds marks it invalid. Example: with screens
            ' 1920 and 1280 wide and x_pos 1500, the first test passes and the second fails, so
            ' the window is reset.
            Dim myscreens As Screen() = Screen.AllScreens
            Dim ok As Boolean = True


            Dim screenNamen As String = ""

            For Each s As Screen In myscreens
                screenNamen = screenNamen & s.DeviceName
                breite = s.Bounds.Width
                hoehe = s.Bounds.Height
                If x_pos > breite Then
                    ok = False
                    Exit For
                ElseIf y_pos > hoehe Then
                    ok = False
                    Exit For

                End If
            Next
            ' An invalid position is replaced through tsm_NORM. StartMerker is set back to True
            ' afterwards, so the start-up gate stays closed until the first Paint.
            If Not ok Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            Dim HtmlLinks As Integer = 0
            Try
                HtmlLinks = iBSInt(GetItemID(S_DRVOR1, "SPLITTER_VER"))
                If HtmlLinks = 0 Then HtmlLinks = 860
            Catch
                HtmlLinks = 400
            End Try

        Catch ex As Exception
            ' Any database error is handed to GL.Fehlermeldung and the remaining settings are not
            ' applied; the command is disposed in Finally either way.
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If (cmdKAVOR IsNot Nothing) Then
                cmdKAVOR.Dispose()

            End If
        End Try


    End Sub




    ''' <summary>
    ''' Writes the window position (unless minimized) and the centre, bold-font and row-number
    ''' options into DRVOR, then saves the KAVOR row. It refills daKAVOR with its own SELECT and
    ''' builder, so rows left in dtKAVOR by tsm_INFO_Click do not matter. It expects the row that
    ''' L_HOLE_VG created; without one, Rows(0) throws into the Catch and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR As New Odbc.OdbcCommand         'Objekt wird über runnter geschaltet
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS           '2 Connections zulässig!

            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim custCB As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)    'DseDAFOR mit dem Commando initialisieren
            daKAVOR.InsertCommand = custCB.GetInsertCommand(True)                   'Aktualisieren denn richtiges Datenadapterobjekt zuweisungen
            daKAVOR.UpdateCommand = custCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custCB.GetDeleteCommand(True)


            Dim S_DRVOR1 As String = ""
            S_DRVOR1 = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)


                ' The form's location is stored; a window left at X 0 reopens centred. A minimized
                ' form keeps the previously stored position.
                If Me.WindowState <> FormWindowState.Minimized Then
                    PutItemID(S_DRVOR1, "X_POS", Me.Location.X)
                    PutItemID(S_DRVOR1, "Y_POS", Me.Location.Y)
                End If

                ' Options are stored as "T" or "F", which is the form L_HOLE_VG reads back.
                If tsm_CENTER.Checked Then
                    PutItemID(S_DRVOR1, "ZENTRIERT", "T")
                Else
                    PutItemID(S_DRVOR1, "ZENTRIERT", "F")
                End If
                If tsm_SCHRIST.Checked Then
                    PutItemID(S_DRVOR1, "tsm_SCHRIST", "T")
                Else
                    PutItemID(S_DRVOR1, "tsm_SCHRIST", "F")
                End If
                If tsm_ZEINUM.Checked Then
                    PutItemID(S_DRVOR1, "tsm_ZEINUM", "T")
                Else
                    PutItemID(S_DRVOR1, "tsm_ZEINUM", "F")
                End If



                ' PROGRAMM and BENUTZER are written back with the same values used in the WHERE,
                ' so the row keeps its key.
                .Item("DRVOR") = S_DRVOR1
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            ' Update sends the changed row back to KAVOR using the commands built above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If (cmdKAVOR IsNot Nothing) Then
                cmdKAVOR.Dispose()

            End If
        End Try


    End Sub
    ''' <summary>
    ''' Start-up sequence called from Load: fonts and colours, the two connections, caption and
    ''' status bar, then L_HOLE_VG before L_LESE_SE. That order matters because the layout pass
    ''' started by binding reads tsm_ZEINUM and the grid properties that L_HOLE_VG sets.
    ''' KASOUT.START_INI and PALAB run before the connections are opened.
    ''' </summary>
    Public Sub L_START()
        'START-Programm

        iBS_SetStatusText("")
        Refresh()
        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS                                          ' Verbindung zur Datenquelle iBS, um aktuelle Projekte, Lohngruppen etc. zu holen
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' If either open fails, only DollarStatus is set to -999 and start-up continues; when
            ' the first open fails, the second is not attempted, and the later KAVOR calls fail
            ' into their own Catch blocks.
            DollarStatus = -999
        End Try

        Me.Text = Me_Text           ' Setzen des Programmtextes oben links im Programmfenster

        iBS_SetStatusTextWidth(9999)                                                                ' Laenge der Information in der Statuszeile unten links nur bis MEHL_SIZ fuellen
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On screens less than 555 pixels high, the form is made 50 pixels shorter than the screen
        ' height and Panel1 is anchored to top, left and right. Example: SCREEN_VER 540 gives
        ' Height 490.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            Me.Height = SCREEN_VER - 50
        End If


        'Im Fenster ganz unten
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        ' The settings are restored before the data is read and bound; see the start-up order
        ' described above.
        L_HOLE_VG()
        L_LESE_SE()

    End Sub

    ''' <summary>
    ''' Sets the font weight of the form's direct child controls; nested controls are not visited.
    ''' SCHRIST "Bold" always gives bold; otherwise a checked tsm_SCHRIST gives bold; otherwise
    ''' SCHRIST "Regular" gives regular. Any other SCHRIST with the option unchecked leaves the
    ''' fonts as they are.
    ''' </summary>
    Private Sub L_SCHRIST()
        ' BETRIFFT: Maske Schriftstärke

        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked Then
                For Each ctrl As Control In Me.Controls
                    ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            ElseIf SCHRIST = "Regular" Then
                For Each ctrl As Control In Me.Controls
                    ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next
            End If
        End If
    End Sub

#Region "Form-DESIGNFUNKTIONEN"

    ''' <summary>
    ''' The first Paint ends the start phase by clearing StartMerker; later paints return at once.
    ''' </summary>
    Private Sub KAX266_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If StartMerker = False Then Exit Sub

        StartMerker = False
    End Sub

    ''' <summary>
    ''' L_START builds and fills the form first, so the control texts are translated after
    ''' everything is in place.
    ''' </summary>
    Private Sub KAX266_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load         'Beim hochfahren
        L_START()           'starte Suche aller Menustrip-Buttons
        iBSTranslate.iBSTranslateControl(Me)
    End Sub


    ''' <summary>
    ''' Runs on every close (F7, Escape, F8 after export, tsm_ENDE or the window frame). It flashes
    ''' F7, saves the settings, disposes the form, closes both connections, and, when the form was
    ''' not shown modally, reports the end to AppVar.MENU. Errors in that last part are ignored.
    ''' </summary>
    Private Sub KAX266_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed      'Beim runterfahren
        F7.BackColor = F7Farbe       'LOSLT
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H        'LOSLT

        ' The settings are saved before Dispose and before the connections close, because
        ' L_SETZE_VG queries over cnnPGMKAIBS.
        L_SETZE_VG()
        Try
            Me.Dispose()                    'gibt die Resourcen des Programms frei
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

            If Me.Modal = False Then
                If AppVar.MENU IsNot Nothing Then
                    AppVar.MENU.PGMEnde(Me.Name)
                End If

            End If


        Catch e2 As Exception

        End Try
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' F7 and Escape both press F7, which closes without export; F8 presses F8, which exports.
    ''' Returning True stops further handling. Ctrl alone, End and every other key go on to the base
    ''' handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Die F7 - Taste soll eine Abbruchtaste sein

        If keyData = Keys.Control Then
            'STRG
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()        'Button F7 muss es geben
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Focus moves to F8 before its click, as with F7 above.
            F8.Focus()
            F8.PerformClick()        'Button F8 muss es geben
            Return True
        ElseIf keyData = Keys.[End] Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam equals the fixed value compared
    ''' here; every other Enter goes through the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
        ' Enter - Taste soll Tabulator - Taste sein
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Form-BERARBEITUNGSFUNKTIONEN"

    ''' <summary>
    ''' Cancel: F7 is shown in F7Farbe for 100 ms, DollarStatus becomes -1, and Close runs
    ''' KAX266_FormClosed, which saves the settings.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click         'LOSLT
        F7.BackColor = F7Farbe       'LOSLT
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H        'LOSLT
        DollarStatus = -1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Export: the grid as shown, including the formatted texts from the layout pass, is written to
    ''' an .xls file, which is then opened in Excel. DollarStatus 0 and Close follow only when both
    ''' steps succeed.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click      'SPEICHREN LOSLT
        F8.BackColor = F8Farbe       'SPEICHERN
        Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H        'LOSLT
        ' The target is VerbindungsOffizier with ".xls" appended; for example, a value ending in
        ' "efb.csv" gives "efb.csv.xls".
        Dim Datei As String = VerbindungsOffizier & ".xls"

        Try
            ' An existing file is deleted first. If that fails, for example because the file is
            ' open elsewhere, a message is shown through ASK and the method returns with the form
            ' still open.
            If System.IO.File.Exists(Datei) Then
                System.IO.File.Delete(Datei)
            End If
        Catch
            ' ASKText is rebuilt from empty: the message naming the file, a hint line and a single
            ' "OK" entry, with the other entries blank.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & Datei & "'kann nicht geöffnet werden!")
            PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        End Try

        Try
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & Datei & "]")
            Refresh()

            ' Errors from the export or from starting Excel are reported and the form stays open.
            UltraGridExcelExporter.Export(EXANZ, Datei)
            ' Excel is started by its executable name with the file as the argument; if it cannot
            ' be started, the error lands in the Catch and the form stays open.
            Process.Start("excel.exe", Datei)
        Catch ex As Exception
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try

        DollarStatus = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' The menu exit uses the same close path but leaves DollarStatus as it is.
    ''' </summary>
    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click         'LOSLT
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Looks up the program-wide KAVOR row (PROGRAMM "GLOBAL", BENUTZER "ALLE"), builds
    ''' PROGRAMM_INFO from its INFO entry and Me_Text, and opens ANZINFO. It reuses daKAVOR and
    ''' dtKAVOR, replacing this form's settings row there; L_SETZE_VG refills them before saving.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmdKAVOR As New Odbc.OdbcCommand         'Objekt wird über runnter geschaltet
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS           '2 Connections zulässig!

            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim S_DRVOR As String = ""
            ' With no global row, or an empty DRVOR, a message is shown and nothing is opened.
            If dtKAVOR.Rows.Count = 0 OrElse iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                Exit Sub
            End If
            S_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            ' PROGRAMM_INFO is the trimmed INFO entry, a backslash and the window caption Me_Text.
            PROGRAMM_INFO = iBSStr(GetItemID(S_DRVOR, "INFO")).Trim & "\" & Me_Text
        Catch ex As Exception
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If (cmdKAVOR IsNot Nothing) Then
                cmdKAVOR.Dispose()
            End If
        End Try

        ' ANZINFO becomes an owned form of this one, so it closes together with it; its caption
        ' copies this form's caption.
        Dim InfoOpen As New ANZINFO
        Me.AddOwnedForm(InfoOpen)              'Intanz ANZINFO wird geöffnet.
        InfoOpen.ShowInTaskbar = True
        InfoOpen.Text = Me.Text

        Try
            InfoOpen.Show()
            InfoOpen.Activate()
        Catch ex As Exception
            Dim fp As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub


    ''' <summary>
    ''' The toolbar button and the menu item share one reset path.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the size to 1110 × 780, restores the normal window state and puts the form at desktop
    ''' position 0/0. x_pos and y_pos are set to 0 too, but L_SETZE_VG stores Location, so the form
    ''' reopens centred only if its X is still 0 at close.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' Formular zentriert auf den Bildschirm setzen
        x_pos = 0
        y_pos = 0
        Me.Width = 1110
        Me.Height = 780
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub

    ''' <summary>
    ''' Handles only user toggles, because StartMerker blocks this during start-up. The fonts are
    ''' reapplied and the options dropdown is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Centres the form in the primary screen's working area, but only while the item is checked;
    ''' CInt rounds halves to even. Example: a working area of 1920 × 1040 and a form of 1110 × 780
    ''' give Left 405 and Top 130.
    ''' </summary>
    Private Sub tsm_CENTER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked Then
            Me.Top = CInt((My.Computer.Screen.WorkingArea.Height - Me.Height) / 2)
            Me.Left = CInt((My.Computer.Screen.WorkingArea.Width - Me.Width) / 2)
        End If
    End Sub

    ''' <summary>
    ''' Rebinding dtEX makes EXANZ_InitializeLayout run again; it reads tsm_ZEINUM.Checked for the
    ''' row selectors and repeats the row pass over dtEX's current values.
    ''' </summary>
    Private Sub tsm_ZEINUM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ZEINUM.Click
        tsm_OPTIONEN.ShowDropDown()
        EXANZ.DataSource = Nothing
        EXANZ.DataSource = dtEX
    End Sub


    ''' <summary>
    ''' Bold font for the F7 and F8 hover effect, created once from FTAfx by FettFont and then
    ''' shared by both buttons.
    ''' </summary>
    Private _FTAfett As Font

    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    ''' <summary>
    ''' Hover highlight: colour FTAbs, the shared bold font and focus; MouseLeave restores FTAbi and
    ''' FTAf0.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter         'FTASTEN Mouse
        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave         'FTASTEN Mouse
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover handling as for F7, using the same shared bold font.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter         'FTASTEN Mouse
        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave         'FTASTEN Mouse
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub


#End Region

End Class
