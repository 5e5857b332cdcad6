' Sets up two read-only Infragistics grids and loads data from ODBC tables into them. KSANZ and
' FIANZ each get a layout handler that shows only a few named columns and hides every other
' column. L_HOLE_FI reads FIPERS rows for the current firm and adds string columns per row, using
' L_LESE_ID for one GLADRES name lookup per row. It then binds the rows to FIANZ through dvFIPERS.
' Clicking a FIANZ row either shows a blocking message or copies its KTO into KDNR, and L_HOLE_FS
' loads FISACH into FSANZ the same way; StartMerker suppresses the FIANZ events and every caught
' error goes to Fehlermeldung.
Imports GL

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only KNR and BEZ stay visible in KSANZ. With ZEBRA_EIN set, iBSuGrid_InitFarben colours the
    ''' grid and per-band active-row colours are applied afterwards; without it, borders are removed
    ''' and each visible column gets fixed OZANZ colours.
    ''' </summary>
    Private Sub KSANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KSANZ.InitializeLayout
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KSANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KSANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            KSANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            KSANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Any exception while configuring columns is reported and returns at once, so the
        ' active-row colours, iBSLayoutLaden and the translation below are skipped for this grid.
        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                ' The group is created before the loop because every column is assigned to it by
                ' the key "T1"; its header is hidden, so all columns sit in one flat header row.
                Dim dummy As Infragistics.Win.UltraWinGrid.UltraGridGroup = .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Combined with RowSelectors, at most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnRowSelectorsAndSelectedCell
                KSANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                KSANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                KSANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                KSANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KSANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every column is made NoEdit, so the grid is display-only. Keys are compared in
                ' lower case, so "KNR" and "knr" both match.
                For Each key As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    key.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    key.Group = .Groups("T1")

                    Select Case key.Key.ToLower
                        Case "knr"
                            key.Header.Caption = "Nummer"
                            key.Width = 50
                            key.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            key.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            key.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                key.CellAppearance.ForeColor = OZANZ_FARBE_V
                                key.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            key.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            key.Level = 0
                        Case "bez"
                            key.Header.Caption = "Kostenstellenbezeichnung"
                            key.Width = 200
                            key.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            key.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            key.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                key.CellAppearance.ForeColor = OZANZ_FARBE_V
                                key.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            key.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            key.Level = 0
                        ' Any column not named above is hidden and kept out of the column chooser,
                        ' so a wider data source still shows only these two columns.
                        Case Else
                            key.Hidden = True
                            key.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next key

                ' Visible positions are assigned in sequence, giving KNR position 0 and BEZ
                ' position 1; these lookups assume band 0 has both columns.
                Dim lposref As Integer = 0
                e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = lposref
                lposref += 1

                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = lposref
                lposref += 1
            End With
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim er As New Fehlermeldung(ST, ex, False)
            Return
        End Try

        ' Active-row colours are set on every band of the grid, not only band 0, and only in zebra
        ' mode.
        If ZEBRA_EIN Then
            Try
                Dim key As Infragistics.Win.UltraWinGrid.BandEnumerator = KSANZ.DisplayLayout.Bands.GetEnumerator
                While key.MoveNext
                    With CType(key.Current, Infragistics.Win.UltraWinGrid.UltraGridBand).Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While
            Catch ex As Exception
                Dim ST As New StackTrace(True)
                Dim er As New Fehlermeldung(ST, ex, False)
                Return
            End Try
        End If
        ' iBSLayoutLaden is called after all the defaults above are set, so anything it applies
        ' comes on top of them; iBSTranslateGrid runs last, after the captions were assigned.
        If KSANZ.iBSLayoutVerwalten Then KSANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(KSANZ)
    End Sub
    ''' <summary>
    ''' FIANZ is unbound and hidden first. On an early return (no rows or a query error) it stays
    ''' hidden and empty; it is shown only after every row has been built.
    ''' </summary>
    Private Sub L_HOLE_FI()
        FIANZ.DataSource = Nothing
        FIANZ.Hide()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMDBIBS
            ' ODBC binds "?" placeholders by position, not by name, so the parameters must be
            ' added in this order: KTOA first, then FIRMA.
            cmd.CommandText = "SELECT * FROM FIPERS WHERE KTOA = ? AND FIRMA = ?"
            cmd.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmd.CommandType = CommandType.Text
            daFIPERS.SelectCommand = cmd
            ' A new table on each call means rows from an earlier load never accumulate.
            dtFIPERS = New DataTable
            dtFIPERS.Clear()
            daFIPERS.Fill(dtFIPERS)
            ' Returning inside Try still runs Finally, so the command is disposed. With zero rows
            ' no extra columns are added and FIANZ remains hidden.
            If dtFIPERS.Rows.Count = 0 Then Return
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim er As New Fehlermeldung(ST, ex, False)
            Return
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' These columns are added after Fill, which built the schema from SELECT *. They are
        ' appended to the fresh table on each call and filled in the loop below.
        dtFIPERS.Columns.Add("KNR", GetType(String))
        dtFIPERS.Columns.Add("BEZ", GetType(String))
        dtFIPERS.Columns.Add("INR", GetType(String))
        dtFIPERS.Columns.Add("BSP", GetType(String))
        dtFIPERS.Columns.Add("ZB_", GetType(String))
        dtFIPERS.Columns.Add("ALL", GetType(String))

        ' The progress display is set up with the row count, advanced once per row by
        ' UPB.PerformStep, and switched off with "AUS" in Finally, so it is closed even when the
        ' loop throws.
        L_PB_ANZ("EIN", dtFIPERS.Rows.Count)

        Dim _bez As String = ""
        Try
            For i As Integer = 0 To dtFIPERS.Rows.Count - 1
                UPB.PerformStep()

                With dtFIPERS.Rows(i)
                    .Item("KNR") = iBSInt(dtFIPERS.Rows(i).Item("KTO"))
                    .Item("INR") = iBSInt(dtFIPERS.Rows(i).Item("IDENT_ADRESSE"))

                    ' This runs one GLADRES query per row. _bez is reused across rows, but
                    ' L_LESE_ID resets it to "" first, so a missing address never inherits the
                    ' previous row's name.
                    L_LESE_ID(iBSInt(dtFIPERS.Rows(i).Item("IDENT_ADRESSE")), _bez)
                    .Item("BEZ") = _bez

                    ' Only the trimmed values "R" or "A" mark the row. For example, "R " becomes
                    ' "X", while "B" or an empty value becomes "". FIANZ_ClickCell later tests
                    ' this "X".
                    If iBSStr(dtFIPERS.Rows(i).Item("KZ_BU_SPERRE")).Trim = "R" Or iBSStr(dtFIPERS.Rows(i).Item("KZ_BU_SPERRE")).Trim = "A" Then
                        .Item("BSP") = "X"
                    Else
                        .Item("BSP") = ""
                    End If

                    ' ZB is stored through iBSInt into a string column, so it holds the integer's
                    ' text.
                    .Item("ZB_") = iBSInt(dtFIPERS.Rows(i).Item("ZB"))

                    ' ALL joins the two strings without a separator. For example, KNR "10001" and
                    ' BEZ "Meyer" give "10001Meyer".
                    .Item("ALL") = .Item("KNR") & .Item("BEZ")
                End With
            Next
            ' The view starts with an empty RowFilter, so all rows are listed. It is kept in
            ' dvFIPERS, and FIANZ is bound to the view rather than directly to the table.
            dvFIPERS = New DataView(dtFIPERS)
            dvFIPERS.RowFilter = ""
            FIANZ.DataSource = dvFIPERS

            FIANZ.Show()
        Catch ex As Exception
            ' Errors while building rows are reported here. If the failure comes before Show,
            ' FIANZ stays hidden but may already be bound to nothing.
            Dim ST As New StackTrace(True)
            Dim er As New Fehlermeldung(ST, ex, False)
        Finally
            L_PB_ANZ("AUS", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Returns NAME1 through the ByRef argument. The result is "" when no GLADRES row matches or
    ''' the query fails.
    ''' </summary>
    Private Sub L_LESE_ID(ByVal _ident As Integer, ByRef _name1 As String)
        _name1 = ""

        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT NAME1 FROM GLADRES WHERE IDENT = ?"
            cmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmd
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then Return
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim er As New Fehlermeldung(ST, ex, False)
            Return
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' Only the first matching row is used; its NAME1 is trimmed, and any further rows are
        ' ignored.
        _name1 = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
    End Sub

    ''' <summary>
    ''' While StartMerker is set, keys are left to the grid's default handling. Otherwise, arrow,
    ''' paging, Home and End keys are mapped to grid actions without Shift or Ctrl, and Handled
    ''' stops the key from also acting normally. Enter is swallowed with no action.
    ''' </summary>
    Private Sub FIANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles FIANZ.KeyDown
        If StartMerker Then Return

        Select Case e.KeyValue
            Case Keys.Up                            'Pfeil-hoch
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down                          'Pfeil-runter
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Right                         'Pfeil-rechts
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case Keys.Left                          'Pfeil-links
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                e.Handled = True
            Case Keys.PageDown
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case Keys.End
                Me.FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
            Case Keys.Enter
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The handler reads FIANZ.ActiveRow rather than the clicked cell. Rows flagged in BSP only
    ''' produce a warning and leave KDNR unchanged; any other row puts its account number into KDNR.
    ''' </summary>
    Private Sub FIANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles FIANZ.ClickCell
        If StartMerker Then Return
        If FIANZ.ActiveRow Is Nothing Then Return

        ' The "X" comes from L_HOLE_FI when KZ_BU_SPERRE is "R" or "A". Rows with an empty BSP
        ' take the Else branch.
        If FIANZ.ActiveRow.Cells("BSP").Value = "X" Then
            ' The ASK text is rebuilt from empty each time. Every T0–T5 and B0–B5 slot is written,
            ' even the empty ones; only text line T0 and a single "OK" button B0 carry content,
            ' and BI is set to "W".
            ASKText = ""
            PutItemID(ASKText, "T0", "In diesem Personenkonto ist die Buchungssperre ['R'/'A'] gesetzt!")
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
        Else
            ' The raw KTO column is read here; KNR holds the same value after iBSInt, converted to
            ' text.
            KDNR.Value = iBSInt(FIANZ.ActiveRow.Cells("KTO").Value)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same pattern as the KSANZ handler but uses different captions and also
    ''' shows INR. Only BEZ allows row filtering, and a cell click selects the whole row.
    ''' </summary>
    Private Sub FIANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FIANZ.InitializeLayout
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(FIANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            FIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            FIANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                Dim dummy As Infragistics.Win.UltraWinGrid.UltraGridGroup = .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnRowSelectorsAndSelectedCell
                ' RowSelect makes a click select the whole row instead of a single cell;
                ' FIANZ_ClickCell then acts on that row.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                FIANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                FIANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                FIANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                FIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                FIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                For Each key As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    key.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    key.Group = .Groups("T1")

                    Select Case key.Key.ToLower
                        Case "knr"
                            key.Header.Caption = "Konto"
                            key.Width = 50
                            key.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            key.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            key.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                key.CellAppearance.ForeColor = OZANZ_FARBE_V
                                key.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            key.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            key.Level = 0
                        Case "bez"
                            key.Header.Caption = "Name"
                            key.Width = 200
                            key.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            key.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            key.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                key.CellAppearance.ForeColor = OZANZ_FARBE_V
                                key.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            ' BEZ is the only FIANZ column with a row filter; KNR and INR do not
                            ' allow filtering.
                            key.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            key.Level = 0
                        Case "inr"
                            key.Header.Caption = "Ident"
                            key.Width = 50
                            key.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            key.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            key.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                key.CellAppearance.ForeColor = OZANZ_FARBE_V
                                key.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            key.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            key.Level = 0
                        Case Else
                            key.Hidden = True
                            key.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next key

                ' Visible order is KNR 0, BEZ 1, INR 2; all three columns must exist in band 0,
                ' and L_HOLE_FI adds them.
                Dim lposref As Integer = 0
                e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = lposref
                lposref += 1

                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = lposref
                lposref += 1

                e.Layout.Bands(0).Columns("INR").Header.VisiblePosition = lposref
                lposref += 1
            End With
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim er As New Fehlermeldung(ST, ex, False)
            Return
        End Try

        ' As for KSANZ, active-row colours are applied to every band, but only in zebra mode.
        If ZEBRA_EIN Then
            Try
                Dim key As Infragistics.Win.UltraWinGrid.BandEnumerator = FIANZ.DisplayLayout.Bands.GetEnumerator
                While key.MoveNext
                    With CType(key.Current, Infragistics.Win.UltraWinGrid.UltraGridBand).Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While
            Catch ex As Exception
                Dim ST As New StackTrace(True)
                Dim er As New Fehlermeldung(ST, ex, False)
                Return
            End Try
        End If
        ' The managed layout is applied after the defaults, and translation runs last, after the
        ' captions were set.
        If FIANZ.iBSLayoutVerwalten Then FIANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(FIANZ)
    End Sub

    ''' <summary>
    ''' The status text and Refresh repaint the form before the blocking query, and the wait cursor
    ''' is shown during it. FSANZ is unbound and hidden first and is not shown again here.
    ''' </summary>
    Private Sub L_HOLE_FS()
        iBS_SetStatusText("Einlesen Sachkonten...")
        Refresh()
        Cursor.Current = Cursors.WaitCursor

        FSANZ.DataSource = Nothing
        FSANZ.Hide()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMDBIBS
            ' ORDER BY KTO gives the rows in account order. The DataView below sets no Sort, so
            ' FSANZ lists them in that order.
            cmd.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? ORDER BY KTO"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmd.CommandType = CommandType.Text
            daFISACH.SelectCommand = cmd
            dtFISACH = New DataTable
            dtFISACH.Clear()
            daFISACH.Fill(dtFISACH)
            ' A Return with zero rows still runs Finally to dispose the command, and no ALL column
            ' is added.
            If dtFISACH.Rows.Count = 0 Then Return
        Catch ex As Exception
            ' The cursor is reset before the error is reported, so the error message is not shown
            ' under a wait cursor.
            Cursor.Current = Cursors.Default
            Dim ST As New StackTrace(True)
            Dim er As New Fehlermeldung(ST, ex, False)
            Return
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' Unlike FIPERS, FISACH already supplies BEZ, so no per-row name lookup is needed and only
        ' ALL is added.
        dtFISACH.Columns.Add("ALL", GetType(String))

        ' This loop and the binding below sit outside any Try, so an exception here reaches the
        ' caller. Each ALL joins KTO and BEZ; for example, 1200 and "Bank" give "1200Bank".
        For i As Integer = 0 To dtFISACH.Rows.Count - 1
            With dtFISACH.Rows(i)
                .Item("ALL") = .Item("KTO") & .Item("BEZ")
            End With
        Next
        ' The empty RowFilter lists every FISACH row, and the view is kept in dvFISACH as the
        ' DataSource of FSANZ.
        dvFISACH = New DataView(dtFISACH)
        dvFISACH.RowFilter = ""
        FSANZ.DataSource = dvFISACH

        ' The cursor is restored only on this path and the catch path; the zero-row return above
        ' skips this line.
        Cursor.Current = Cursors.Default
    End Sub
End Class
