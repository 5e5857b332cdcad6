' Lists the positions of the current PR_FIRMA and PROJEKT_NR in the OZANZ grid so the user can
' mark them, and removes the 268 allocation records from KABEKT and KABTL. L_OZ_LIST first calls
' L_OZ_LESEN, which replaces dtKABPOS and sets HITS. It then adds display columns to that table
' and looks up each row's existing allocation through L_LESE_268. The grid handlers toggle the
' MARK column, and they map sorts on formatted text columns to numeric twin columns that only
' L_OZ_LIST creates. Every query runs on the shared cnnPGMKAIBS connection.
Imports GL

Partial Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs two deletes across every position of the project, since there is no OZ filter: first
    ''' KABEKT, then KABTL. A row goes if its BEZ starts with the 268 marker text or its TL/NR
    ''' column equals 268, so rows carrying only one of the two marks are removed as well.
    ''' </summary>
    Private Sub L_LOE_268()
        '********************************************
        'Löschen der Umlage der Position einer
        'PRO-Vorkalkulation.
        '********************************************
        Dim cmdDelTL As New Odbc.OdbcCommand
        Try
            With cmdDelTL
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                ' The trailing % in the LIKE pattern matches any text after the marker, such as
                ' the bracketed amount that L_LESE_268 parses out of BEZ.
                .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (BEZ LIKE ? OR TL = ?)"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "Umlage(=268)%"
                .Parameters.Add("TL", Odbc.OdbcType.Int).Value = 268
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Err As New GL.Fehlermeldung(st, ex)
            ' Exit Sub here means the KABTL delete is never attempted; the Finally block still
            ' disposes the command.
            Exit Sub
        Finally
            If cmdDelTL Is Nothing Then
            Else
                cmdDelTL.Dispose()
                cmdDelTL = Nothing
            End If
        End Try

        Dim cmdDelText As New Odbc.OdbcCommand
        Try
            With cmdDelText
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND (BEZ LIKE ? OR NR = ?)"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "Umlage(=268)%"
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 268
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Err As New GL.Fehlermeldung(st, ex)
            ' A failure in this second delete does not restore the KABEKT rows already removed by
            ' the first statement.
            Exit Sub
        Finally
            If cmdDelText Is Nothing Then
            Else
                cmdDelText.Dispose()
                cmdDelText = Nothing
            End If
        End Try
    End Sub

    Private Sub L_OZ_LESEN()
        Cursor.Current = Cursors.WaitCursor
        Dim cmdKABpos As New Odbc.OdbcCommand
        cmdKABpos.Parameters.Clear()
        Try
            With cmdKABpos
                .Connection = cnnPGMKAIBS
                ' OZ is compared as text against the fixed parameter, so only positions whose OZ
                ' sorts after it are read, and KZ_STUFE must be false. Ordering by GP_KAL
                ' descending puts the highest calculated totals first until the user re-sorts.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? " & _
                               "ORDER BY GP_KAL DESC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABpos, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = cmdKABpos
            ' A fresh table on every call lets L_OZ_LIST add its display columns without hitting a
            ' duplicate column name.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' HITS becomes the loop bound in L_OZ_LIST. An empty result skips ANZ_OZ and the
            ' L_PB_ANZ "EIN" call.
            If dtKABPOS.Rows.Count = 0 Then
                HITS = 0
                Exit Sub
            Else
                HITS = dtKABPOS.Rows.Count
                ANZ_OZ.Value = HITS
                L_PB_ANZ("EIN", HITS)
            End If
        Catch ex As Exception
            ' On failure HITS is zero and the table is empty, so L_OZ_LIST loops zero times and
            ' binds an empty grid.
            HITS = 0
            dtKABPOS = New DataTable
            Dim st As New StackTrace(True)
            Dim Err As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmdKABpos Is Nothing Then
            Else
                cmdKABpos.Dispose()
                cmdKABpos = Nothing
            End If
        End Try

    End Sub


    Private Sub L_OZ_LIST()
        OZANZ.Hide()
        ' Must run before the Columns.Add calls below, because L_OZ_LESEN replaces dtKABPOS with a
        ' new table.
        L_OZ_LESEN()
        OZANZ.DataSource = Nothing

        Dim _i As Integer
        Dim _USt As Decimal

        Cursor.Current = Cursors.WaitCursor

        ' These text columns hold formatted values for display. Sorting on them would compare
        ' strings, so that "9,00" would come after "10,00".
        dtKABPOS.Columns.Add("MARK", System.Type.GetType("System.Boolean"))
        dtKABPOS.Columns.Add("DROZ", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("KURZ", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("LVME", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("ME__", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("EPZI", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("EPKA", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("GPKA", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("GPUM", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("PART", System.Type.GetType("System.String"))

        ' Numeric twins of LVME, EPZI, EPKA, GPKA and GPUM; OZANZ_BeforeSortChange redirects sorts
        ' on the text columns to these.
        dtKABPOS.Columns.Add("LVMN", System.Type.GetType("System.Decimal"))
        dtKABPOS.Columns.Add("EPZN", System.Type.GetType("System.Decimal"))
        dtKABPOS.Columns.Add("EPKN", System.Type.GetType("System.Decimal"))
        dtKABPOS.Columns.Add("GPKN", System.Type.GetType("System.Decimal"))
        dtKABPOS.Columns.Add("GPUN", System.Type.GetType("System.Decimal"))

        UMBE.Value = 0
        Dim _PROZ As Integer
        Dim _ANZ As Integer
        _PROZ = 0
        _ANZ = dtKABPOS.Rows.Count

        ' HITS equals the row count that L_OZ_LESEN just read, so every row is visited once.
        For _i = 0 To HITS - 1 Step 1
            UPB.PerformStep()
            With dtKABPOS.Rows(_i)

                _USt = 0

                ' The DROZ column takes G_DROZ as it stands after this call on the row's OZ.
                KAS113_LSHIFT(dtKABPOS.Rows(_i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                              G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' The status text is refreshed every 100 rows, at _i = 100, 200 and so on; _i = 0
                ' is left out by the second condition.
                _PROZ = _i Mod 100
                If _PROZ = 0 And _i > 0 Then
                    iBS_SetStatusText("Einlesen der Positionen ['" & _i & "' von'" & _ANZ & "'] aktiv...")
                    Me.Refresh()
                End If


                .Item("MARK") = False
                .Item("DROZ") = G_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(_i).Item("TEXT")).Trim
                .Item("LVME") = iBSDec(dtKABPOS.Rows(_i).Item("LV_MENGE")).ToString("###,###,##0.000")
                .Item("LVMN") = iBSDbl(dtKABPOS.Rows(_i).Item("LV_MENGE"))
                .Item("ME__") = iBSStr(dtKABPOS.Rows(_i).Item("DIM")).Trim
                .Item("EPZI") = iBSDec(dtKABPOS.Rows(_i).Item("EP_ZIEL")).ToString("###,###,##0.00")
                .Item("EPZN") = iBSDec(dtKABPOS.Rows(_i).Item("EP_ZIEL"))
                .Item("EPKA") = iBSDec(dtKABPOS.Rows(_i).Item("EP_KAL")).ToString("###,###,##0.00")
                ' Compares the formatted text with "0,00", which the format yields for zero only
                ' when the current culture uses a comma as decimal separator.
                If .Item("EPKA") = "0,00" Then
                    .Item("EPKA") = ""
                End If
                .Item("EPKN") = iBSDec(dtKABPOS.Rows(_i).Item("EP_KAL"))
                .Item("GPKA") = iBSDec(dtKABPOS.Rows(_i).Item("GP_KAL")).ToString("###,###,##0.00")
                If .Item("GPKA") = "0,00" Then
                    .Item("GPKA") = ""
                End If
                .Item("GPKN") = iBSDec(dtKABPOS.Rows(_i).Item("GP_KAL"))
                Try
                    ' Assigns POSART to the PART control and reads the NEP cell of its active row.
                    ' Any failure, such as no active row, leaves PART empty.
                    PART.Value = iBSStr(dtKABPOS.Rows(_i).Item("POSART")).Trim
                    If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
                        .Item("PART") = "NEP"
                    Else
                        .Item("PART") = ""
                    End If
                Catch ex As Exception
                    .Item("PART") = ""
                End Try

                ' A nonzero EP_ZIEL hides GPKA and sets GPKN to 0. For example, EP_ZIEL 12,50 with
                ' GP_KAL 900 shows no total and sorts as zero, and OZANZ_ClickCell refuses to mark
                ' that row.
                If .Item("EPZN") = 0 Then .Item("EPZI") = Nothing

                If .Item("EPKN") = 0 Then .Item("EPKA") = Nothing
                If .Item("EPZN") <> 0 Then .Item("GPKA") = Nothing
                If .Item("EPZN") <> 0 Then .Item("GPKN") = 0


                ' Fetches any allocation already stored in KABTL for this OZ; _USt stays 0 if none
                ' is found or parsing fails.
                L_LESE_268(dtKABPOS.Rows(_i).Item("OZ"), _USt)

                ' Only a positive amount pre-marks the row. GPKN is overwritten with the
                ' allocation, so a GPKA sort then orders by allocation while the GPKA text still
                ' shows GP_KAL. UMBE sums the allocations of all pre-marked rows.
                If _USt > 0 Then
                    .Item("GPUM") = _USt.ToString("###,###,##0.00")
                    .Item("GPKN") = _USt
                    .Item("GPUN") = _USt
                    .Item("MARK") = True
                    UMBE.Value = UMBE.Value + _USt

                End If

            End With

        Next _i
        P_TRE = False
        ' Binding the DefaultView lets OZANZ_BeforeSortChange re-sort through DefaultView.Sort on
        ' the same table.
        OZANZ.DataSource = dtKABPOS.DefaultView

        iBS_SetStatusText("Fertig")
        Me.Refresh()

        P_SORT = ""

        OZANZ.Show()
        OZANZ.Focus()

        Windows.Forms.Cursor.Current = Cursors.Arrow

        ' Counterpart to the L_PB_ANZ "EIN" call in L_OZ_LESEN.
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Returns the allocation amount through _ub, which is reset to 0 first, so every early exit
    ''' yields 0.
    ''' </summary>
    Private Sub L_LESE_268(_oz As String, ByRef _ub As Decimal)
        _ub = 0

        Dim cmdTEXT As New Odbc.OdbcCommand
        Try
            With cmdTEXT
                .Connection = cnnPGMKAIBS
                ' Uses the same marker test as L_LOE_268, limited to one OZ. Only the first
                ' matching row is evaluated below.
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND (BEZ LIKE ? OR NR = ?)"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                .Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "Umlage(=268)%"
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 268
                .CommandType = CommandType.Text
            End With
            daKABTL.SelectCommand = cmdTEXT
            dtKABTL = New DataTable
            dtKABTL.Clear()
            daKABTL.Fill(dtKABTL)
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Err As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmdTEXT Is Nothing Then
            Else
                cmdTEXT.Dispose()
                cmdTEXT = Nothing
            End If
        End Try

        Try
            ' The amount is taken from between "[" and "€" in BEZ. For "Umlage(=268) [500 €]", p1
            ' is 13 and p2 is 18.
            Dim x As String = iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim
            Dim p1 As Integer = x.IndexOf("[")
            Dim p2 As Integer = x.IndexOf("€")
            ' Requires "[" at index 10 or later. This also covers a missing bracket, where IndexOf
            ' returns -1.
            If p1 < 10 Then
                Exit Sub
            End If
            ' The length p2 - p1 - 2 also drops the character just before "€". In the example that
            ' is Substring(14, 3) = "500".
            Dim _y As String = x.Substring(p1 + 1, p2 - p1 - 2)
            _ub = iBSDec(_y)

        Catch ex As Exception
            ' Any parse failure yields 0, for example a missing "€": p2 is then -1, which makes
            ' the length negative.
            _ub = 0
        End Try

    End Sub

    Private Sub OZANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles OZANZ.ClickCell
        ' StartMerker suppresses marking while it is set.
        If StartMerker = True Then Exit Sub

        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        ' Clicking a marked row always unmarks and deselects it, without further checks.
        If OZANZ.ActiveRow.Cells("MARK").Value = True Then
            OZANZ.ActiveRow.Cells("MARK").Value = False
            OZANZ.ActiveRow.Selected = False
            Exit Sub
        End If
        ' Checks the formatted GPKA text, which L_OZ_LIST blanks for rows with a nonzero EP_ZIEL
        ' or a zero GP_KAL.
        If iBSDec(OZANZ.ActiveRow.Cells("GPKA").Value) = 0 Then
            ASKText = ""
            ' Builds the ASK dialog text: only the T0 message and the single B0 button are filled,
            ' and all other slots are emptied.
            PutItemID(ASKText, "T0", "Keine Umlage möglich, da die Position nicht kalkuliert ist!")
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
            ' The row is marked only after the GPKA check has passed.
            OZANZ.ActiveRow.Cells("MARK").Value = True
            OZANZ.ActiveRow.Selected = True
            Exit Sub
        End If
    End Sub

    Private Sub OZANZ_GotFocus(sender As Object, e As EventArgs) Handles OZANZ.GotFocus
        Me.iBS_SetStatusText("Wählen Sie die Position")
        Me.Refresh()
    End Sub


    Private Sub OZANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue

            Case Keys.Enter
                ' Enter only leaves edit mode; marking it handled stops the key from being
                ' processed further.
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                e.Handled = True

            ' Space toggles MARK without the GPKA check that OZANZ_ClickCell makes, so an
            ' uncalculated row can be marked by keyboard.
            Case Keys.Space
                If OZANZ.ActiveRow Is Nothing Then Exit Sub
                If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    OZANZ.ActiveRow.Cells("MARK").Value = True
                End If
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                e.Handled = True
        End Select

    End Sub

    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            ' Shows the position's TEXT in the status bar on one line. Errors, such as a missing
            ' column, are ignored.
            iBS_SetStatusText(iBSStr(OZANZ.ActiveRow.Cells("TEXT").Value).Trim.Replace(vbCrLf, " "))
        Catch ex As Exception
        Finally
        End Try

        Try
            ' Copies the LANG column into the LANG control; a failure leaves the control
            ' unchanged.
            LANG.Value = iBSStr(OZANZ.ActiveRow.Cells("LANG").Value).Trim
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub OZANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterCellActivate
        If OZANZ.ActiveCell Is Nothing Then Exit Sub
    End Sub

    Private Sub OZANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
        Dim s As String
        Try
            ' Only the top band is re-sorted; child bands keep the grid's own sort.
            If e.Band.Index > 0 Then
                Exit Sub
            End If
            Dim g As Infragistics.Win.UltraWinGrid.UltraGrid = sender
            If e.SortedColumns.Count > 0 Then
                s = ""
                ' Only the first sorted column is used. The formatted columns map to their numeric
                ' twins, so a descending GPKA sort becomes "GPKN desc"; any other key is used as
                ' its own upper-cased name.
                If UCase(e.SortedColumns.Item(0).Key) = "LVME" Then
                    s = s & "LVMN"
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        s = s & " desc"
                    Else
                        s = s & " asc"
                    End If
                ElseIf UCase(e.SortedColumns.Item(0).Key) = "EPZI" Then
                    s = s & "EPZN"
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        s = s & " desc"
                    Else
                        s = s & " asc"
                    End If
                ElseIf UCase(e.SortedColumns.Item(0).Key) = "EPKA" Then
                    s = s & "EPKN"
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        s = s & " desc"
                    Else
                        s = s & " asc"
                    End If
                ElseIf UCase(e.SortedColumns.Item(0).Key) = "GPKA" Then
                    s = s & "GPKN"
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        s = s & " desc"
                    Else
                        s = s & " asc"
                    End If
                ElseIf UCase(e.SortedColumns.Item(0).Key) = "GPUM" Then
                    s = s & "GPUN"
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        s = s & " desc"
                    Else
                        s = s & " asc"
                    End If
                Else
                    s = s & e.SortedColumns.Item(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        s = s & " desc"
                    Else
                        s = s & " asc"
                    End If
                End If
                ' Sorts the DataView and rebinds it to the grid that raised the event.
                dtKABPOS.DefaultView.Sort = s
                g.DataSource = dtKABPOS.DefaultView
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Err As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        ' Runs after the rebinding and reapplies the active-row colours to every band. A sort
        ' error exits before this step.
        If ZEBRA_EIN Then
            Try
                Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim o As Infragistics.Win.UltraWinGrid.UltraGridOverride
                For Each b In OZANZ.DisplayLayout.Bands
                    o = b.Override
                    o.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    o.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Err As New GL.Fehlermeldung(st, ex)
                Exit Sub
            Finally
            End Try
        End If

    End Sub

End Class
