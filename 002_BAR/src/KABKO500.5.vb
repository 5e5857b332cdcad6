' Loads a project list and a material list through the form's ODBC connection into two grids, and
' lets the user pick a project from the first one. L_HOLE_PR reads KABPRO rows for PR_FIRMA within
' the number range typed into tst_VON and tst_BIS. It trims the key fields, stores the row count
' in HITS and binds a DataView to PRANZ. HITS is assigned before PRANZ gets its DataSource, so the
' caption built in PRANZ_InitializeLayout shows the current count. Enter or a click on a row
' copies that row's NUMMER into KST, calls SUCHEN on the project view and moves focus to ANR.
' L_HOLE_MA reads catalog "M" from KASMAT into a separate all-string table that feeds MAANZ, and
' both loaders drive the progress bar UPB through L_PB_ANZ.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '
    ' Material ***************************************************************
    '
    '
    '
    ' Projekte ***************************************************************
    '

    Private Sub L_HOLE_PR()
        '==========================
        ' Anzeige Projekte
        '--------------------------
        '
        Dim Objektvon As String
        ' An empty range box becomes an open bound, so with both boxes empty every project of the
        ' firm from "0" to "ZZZZZZZZZZ" is requested; the bounds are compared as character values.
        Dim Objektbis As String
        '
        If tst_VON.Text = "" Then
            Objektvon = "0"
        Else
            Objektvon = tst_VON.Text

        End If
        '
        If tst_BIS.Text = "" Then
            Objektbis = "ZZZZZZZZZZ"
        Else
            Objektbis = tst_BIS.Text

        End If

        Cursor.Current = Cursors.WaitCursor
        '
        PRANZ.DataSource = Nothing
        ' The grid is unbound and hidden while loading and is only shown again at the end of the
        ' successful path, so it stays hidden after an empty result or an exception.
        PRANZ.Hide()

        Dim cmd As New Odbc.OdbcCommand()

        Try

            cmd.Parameters.Clear()

            cmd.Connection = cnnPGMKAIBS
            '
            cmd.CommandText = "SELECT NUMMER,STATUS,KUBEZ1,KUBEZ2,KUBEZ3,BAUHERR FROM KABPRO WHERE FIRMA = ? AND NUMMER >= ? AND NUMMER <= ? ORDER BY NUMMER"

            ' ODBC binds parameters by position, not by name, so the two parameters both named
            ' NUMMER are fine; their order must match the three ? placeholders (firm, lower bound,
            ' upper bound).
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Objektvon
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Objektbis
            '
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            ' A fresh table on every call is needed because the ALL column is added further down;
            ' adding it again to a reused table would throw a duplicate column error on the second
            ' load.
            dtKABPRO = New DataTable()
            daKABPRO.Fill(dtKABPRO)
            '
            If dtKABPRO.Rows.Count = 0 Then

                ' Every item from T0 to T5 and from B0 to B5 is written, so none keeps a value
                ' from an earlier ASK call; only T0, B0 and BI are non-empty here.
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt gefunden!")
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
                ' Leaving here still runs the Finally block that disposes the command, but the
                ' cursor and progress bar reset after the Try is not reached.
                Exit Sub

            End If
            '
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            '
            HITS = dtKABPRO.Rows.Count

            ' The status text is refreshed only on every hundredth row, and row 0 is skipped; with
            ' 250 rows it is updated at rows 100 and 200.
            Dim zaehler As Integer = 0
            '
            '
            dtKABPRO.Columns.Add("ALL", GetType(System.String))


            ' ---------------------------- Kopftabelle einlesen Ende

            For satz As Integer = 0 To dtKABPRO.Rows.Count - 1

                ' One progress step per row, matching the row count that L_PB_ANZ was given just
                ' above.
                UPB.PerformStep()

                Dim anz_satz As Integer = dtKABPRO.Rows.Count

                zaehler = satz Mod 100

                If zaehler = 0 And satz > 0 Then
                    iBS_SetStatusText("Einlesen der Projekte ['" & satz & "' von'" & anz_satz & "'] aktiv...")
                    Me.Refresh()
                End If

                With dtKABPRO.Rows(satz)

                    ' NUMMER is trimmed in the table itself, so the later comparisons against the
                    ' trimmed KST value in the Enter and click handlers can match exactly.
                    .Item("NUMMER") = iBSStr(dtKABPRO.Rows(satz).Item("NUMMER")).Trim
                    .Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(satz).Item("KUBEZ1")).Trim

                    ' For projects ALL holds only the trimmed number, whereas the material table
                    ' builds its ALL from number plus description.
                    .Item("ALL") = .Item("NUMMER")

                End With

            Next

            ' An empty RowFilter shows every row.
            dvKABPRO = New DataView(dtKABPRO)
            dvKABPRO.RowFilter = ""
            '

            PRANZ.DataSource = dvKABPRO
            '
            iBS_SetStatusText("Fertig")
            Me.Refresh()
            '
            PRANZ.Show()
            '
        Catch ex As Exception

            Dim st As New StackTrace()

            ' The exception is handed to Fehlermeldung together with the current stack trace;
            ' execution then continues after the Try, so the cursor and progress bar are still
            ' reset.
            Dim fm As New Fehlermeldung(st, ex, False, "")

        Finally

            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If

        End Try
        '
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' While StartMerker is True every key is ignored. Navigation keys are mapped to grid actions
    ''' and marked handled, so the grid's own key processing does not act on them a second time.
    ''' </summary>
    Private Sub PRANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PRANZ.KeyDown

        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
                e.Handled = True
            Case Keys.Down
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
                e.Handled = True
            Case Keys.Right
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextColumn)
                e.Handled = True
            Case Keys.Left
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevColumn)
                e.Handled = True
            Case Keys.PageDown
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell)
                e.Handled = True
            Case Keys.PageUp
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell)
                e.Handled = True
            Case Keys.Home
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow)
                e.Handled = True
            Case Keys.End
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow)
                e.Handled = True
            Case Keys.Enter

                Try

                    ' If no row is active, the resulting exception is swallowed by the empty Catch
                    ' and focus still moves to ANR.
                    KST.Value = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    SUCHEN(dvKABPRO, "", False)

                    ' Rows before the matching one are deactivated and deselected; the loop stops
                    ' at the first match, so rows after it keep whatever state they had.
                    For Each row In PRANZ.Rows
                        If iBSStr(row.Cells("NUMMER").Value) = iBSStr(KST.Value).Trim Then
                            row.Activated = True
                            row.Selected = True
                            PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                            Exit For
                        Else
                            row.Activated = False
                            row.Selected = False
                        End If
                    Next

                Catch ex As Exception
                End Try
                ANR.Focus()
                e.Handled = True
        End Select


    End Sub

    Private Sub PRANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll

        ' The flag is only ever set here and not reset in this handler.
        ScrollenAktiv = True

    End Sub

    ''' <summary>
    ''' Same selection as the Enter key, except that SUCHEN runs after the row loop instead of
    ''' before it.
    ''' </summary>
    Private Sub PRANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles PRANZ.ClickCell
        If PRANZ.ActiveRow Is Nothing Then Exit Sub

        Try

            KST.Value = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim

            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value) = iBSStr(KST.Value).Trim Then
                    row.Activated = True
                    row.Selected = True
                    PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                    Exit For
                Else
                    row.Activated = False
                    row.Selected = False
                End If
            Next

        Catch ex As Exception
        End Try

        SUCHEN(dvKABPRO, "", False)
        ANR.Focus()
    End Sub


    Private Sub PRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()

        Dim band As UltraGridBand

        '
        ' Ansicht
        '
        If ZEBRA_EIN Then
            ' With zebra colouring the colours come from iBSuGrid_InitFarben; otherwise solid
            ' borders are set here, and the per-column colours further down apply only in that
            ' case.
            iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        '
        Dim COI As Integer

        Try

            ' All columns are placed into the single group "T1" with its header hidden and one
            ' level, so the grid looks like a plain column list.
            band = e.Layout.Bands(0)
            '
            band.LevelCount = 1
            '
            band.Groups.Clear()
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' Only one row can be selected, and a cell click selects the whole row, which is what
            ' the ClickCell handler relies on.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Never
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            '
            PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            PRANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
            '
            ' Spalten
            '
            Dim he As String

            For Each col As UltraGridColumn In band.Columns

                ' Every column is disabled for editing, so a click only selects the row.
                col.CellActivation = Activation.Disabled
                col.Group = band.Groups.Item("T1")

                ' Keys are compared in lower case. Only nummer and kubez1 stay visible, and every
                ' other column, including ALL, STATUS, KUBEZ2, KUBEZ3 and BAUHERR, is hidden and
                ' kept out of the column chooser.
                he = col.Key.ToLower
                '
                Select Case he

                    Case "nummer"

                        ' The caption carries the hit count, for example "Kennung [37]" after 37
                        ' rows were loaded.
                        col.Header.Caption = "Kennung [" & HITS & "]"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.Level = 0

                    Case "kubez1"

                        col.Header.Caption = "Kurzbezeichnung 1"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.Level = 0

                    Case Else

                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next
            '
            ' COI
            '
            COI = 0

            ' Puts NUMMER first and KUBEZ1 second; a missing column would throw here and end in
            ' the Catch below.
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = COI
            COI += 1

            e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = COI
            COI += 1

        Catch ex As Exception

            Dim st As New StackTrace()

            Dim fm As New Fehlermeldung(st, ex, False, "")

            ' On a layout error the method returns early, so the saved layout is not loaded, the
            ' grid is not shown and no translation runs.
            Exit Sub

        End Try

        ' The active row colours are applied to every band, and only when zebra colouring is on.
        If ZEBRA_EIN = True Then

            Try

                Dim Ovr As Infragistics.Win.UltraWinGrid.UltraGridOverride

                For Each band In PRANZ.DisplayLayout.Bands

                    Ovr = band.Override
                    '
                    Ovr.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    Ovr.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                Next

            Catch ex As Exception

                Dim st As New StackTrace()

                Dim fm As New Fehlermeldung(st, ex, False, "")

                Exit Sub

            End Try

        End If
        '
        If PRANZ.iBSLayoutVerwalten Then PRANZ.iBSLayoutLaden()

        iBS_SetStatusText("")
        Me.Refresh()
        '
        PRANZ.Show()

        ' Translation runs last, after every caption above has been set.
        iBSTranslate.iBSTranslateGrid(PRANZ)

    End Sub


    Private Sub L_HOLE_MA()
        '=============================
        ' Anzeige Material
        '-----------------------------
        '
        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()
        '
        MAANZ.DataSource = Nothing

        Dim cmd As New Odbc.OdbcCommand()

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS

            ' The strict "greater than" against "0" excludes an entry whose number is exactly "0",
            ' and the catalog is fixed to "M".
            cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"

            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = "M"
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            cmd.CommandType = CommandType.Text
            daKASMAT.SelectCommand = cmd
            dtKASMAT = New DataTable()
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)
            '
            If dtKASMAT.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog 'M' vorhanden!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' For an empty catalog the grid, already unbound above, is also hidden.
                MAANZ.Hide()
                Exit Sub

            End If
            '
            L_PB_ANZ("EIN", dtKASMAT.Rows.Count)
            '
            ' Filter-Tabelle anlegen
            dtMAT = New DataTable()


            ' All five columns are strings, so the price is stored as formatted text and not as a
            ' number.
            dtMAT.Columns.Add("MNR", GetType(System.String))
            dtMAT.Columns.Add("BEZ", GetType(System.String))
            dtMAT.Columns.Add("EPN", GetType(System.String))
            dtMAT.Columns.Add("ME_", GetType(System.String))
            dtMAT.Columns.Add("ALL", GetType(System.String))

            ' Filter-Tabelle abfüllen

            Dim mnr, bezeichnung, epn, me_, all As String

            For satz As Integer = 0 To dtKASMAT.Rows.Count - 1

                UPB.PerformStep()

                With dtKASMAT.Rows(satz)

                    mnr = iBSStr(dtKASMAT.Rows(satz).Item("NUMMER")).Trim
                    bezeichnung = iBSStr(dtKASMAT.Rows(satz).Item("KBEZ")).Trim
                    me_ = iBSStr(dtKASMAT.Rows(satz).Item("ME")).Trim
                    ' The price is formatted with grouping and two decimals, for example 1234.5
                    ' becomes "1,234.50" with separators that follow the current culture; a price
                    ' of 0 is blanked to "".
                    epn = iBSDec(dtKASMAT.Rows(satz).Item("KPREIS")).ToString("###,###,##0.00")
                    If iBSDec((dtKASMAT.Rows(satz).Item("KPREIS"))) = 0 Then
                        epn = ""
                    End If
                    ' Number and description are joined without a separator, so "100" and "Rohr"
                    ' give "100Rohr".
                    all = mnr & bezeichnung

                    ' Values are passed by position and must follow the column order MNR, BEZ,
                    ' EPN, ME_, ALL; note that epn comes before me_.
                    dtMAT.Rows.Add(mnr, bezeichnung, epn, me_, all)

                End With

            Next


            ' The progress bar is switched off only on this successful path, before the view is
            ' bound.
            L_PB_ANZ("AUS", 0)

            ' The view wraps the derived table dtMAT and not dtKASMAT, so MAANZ shows only the
            ' five prepared columns.
            dvKASMAT = New DataView(dtMAT)
            dvKASMAT.RowFilter = ""
            MAANZ.DataSource = dvKASMAT
            MAANZ.Show()

        Catch ex As Exception

            Dim st As New StackTrace()

            Dim fm As New Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally

            ' The Finally block also runs on both early Exit Sub paths, so the command is disposed
            ' in every case.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If

        End Try

    End Sub
    '
    '
End Class
