' Fills two grids with bill-of-quantities positions, either as a flat list or as a tree. L_OZ_LIST
' takes the rows that L_OZ_LESEN loads into dtKABPOS and adds display columns to each one: outline
' number, short text, quantity, unit, position-type label, unit price and total price. It also
' builds dtPOS, a second table that joins each row's text, quantity and unit for FIANZ. L_LESE_PA
' gives L_OZ_LIST the position-type label by looking up KABPOA. L_OZ_TREE picks the flat list or
' one of five tree builders from menu state and the G_OZST5…G_OZST1 values, then expands rows and
' hands the grid rows to L_HOLE_OZ.
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_OZ_LIST()
        L_OZ_LESEN()            ' KABPOS -> dtKABPOS
        ' A negative DollarStatus stops here, before any column is added or either grid is
        ' rebound.
        If DollarStatus < 0 Then Exit Sub
        ' -----------------------------------------------------------------------------------------
        Cursor.Current = Cursors.WaitCursor
        ' Columns.Add throws on a duplicate name, so dtKABPOS must not already hold these columns
        ' when this runs.
        dtKABPOS.Columns.Add("DROZ", GetType(System.String))
        dtKABPOS.Columns.Add("LVM_", GetType(System.String))
        dtKABPOS.Columns.Add("DIM_", GetType(System.String))
        dtKABPOS.Columns.Add("KURZ", GetType(System.String))
        dtKABPOS.Columns.Add("PART", GetType(System.String))
        dtKABPOS.Columns.Add("EP__", GetType(System.String))
        dtKABPOS.Columns.Add("GP__", GetType(System.String))
        '##########################################################################################
        dtPOS = New DataTable
        dtPOS.Columns.Add("DOZ", GetType(System.String))
        dtPOS.Columns.Add("OZ_", GetType(System.String))
        dtPOS.Columns.Add("TEX", GetType(System.String))
        dtPOS.Columns.Add("MEN", GetType(System.String))
        dtPOS.Columns.Add("ME_", GetType(System.String))
        dtPOS.Columns.Add("ALL", GetType(System.String))
        '##########################################################################################
        Dim i As Integer
        Dim nep As String = ""
        Dim ZAE_POS As Integer
        Dim ZAE_BOG As Integer
        i = 0
        nep = ""
        ZAE_POS = 0
        ZAE_BOG = 0
        ' Progress steps thin out as the table grows: with 750 rows i = zeile Mod 100, so the bar
        ' steps at rows 100 to 700, seven times. Under 50 rows i is always 0, so every row after
        ' the first steps it.
        For zeile As Integer = 0 To (dtKABPOS.Rows.Count - 1)
            '--------------- UPB ----------------------------------------------------------------
            If dtKABPOS.Rows.Count < 50 Then                                        ' 1er Schritt
                i = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then                                    ' 1er Schritt
                i = zeile Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then                                    ' 2er Schritt
                i = zeile Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then                                   ' 3er Schritt
                i = zeile Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then                                   ' 4er Schritt
                i = zeile Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then                                   ' 4er Schritt
                i = zeile Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then                                   ' 4er Schritt
                i = zeile Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then                                   ' 4er Schritt
                i = zeile Mod 500
            Else
                i = zeile Mod 1000
            End If
            '------------------------------------------------------------------------------------
            If i = 0 And zeile > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & zeile & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                ' -------------------------------------------------------------------------------
                Refresh()
            End If
            ' ubgrenze only feeds the second status text below.
            Dim ubgrenze As Integer
            ubgrenze = dtKABPOS.Rows.Count
            ' G_DROZ, G_IND and G_POS are read right after this call as values for the current
            ' row's OZ.
            KAS113_LSHIFT(dtKABPOS.Rows(zeile)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Any error while building the dtPOS row is caught and dropped, so that position is
            ' simply absent from FIANZ while dtKABPOS still gets its columns.
            Try
                '##############################################################################################
                '##############################################################################################
                drPOS = dtPOS.NewRow
                drPOS("DOZ") = G_DROZ
                drPOS("OZ_") = dtKABPOS.Rows(zeile)("OZ")
                ' Chr(13) puts the long text on its own line under the short text.
                drPOS("TEX") = iBSStr(dtKABPOS.Rows(zeile)("TEXT")).Trim & Chr(13) & iBSStr(dtKABPOS.Rows(zeile)("LANG")).Trim
                drPOS("MEN") = iBSDec(dtKABPOS.Rows(zeile)("LV_MENGE")).ToString("###,###,##0.000")
                ' The comparison with "0,000" only matches under a culture with a comma decimal
                ' separator; there a zero quantity shows as blank.
                If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                drPOS("ME_") = iBSStr(dtKABPOS.Rows(zeile)("DIM")).Trim
                ' ALL joins text, quantity and unit with no separator.
                drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                dtPOS.Rows.Add(drPOS)

                '##############################################################################################
                '##############################################################################################
            Catch ex As Exception
            End Try
            '------------------------------------------------------------------------------------
            i = zeile Mod 100
            ' A second status update every 100 rows, independent of the progress-bar spacing
            ' chosen above.
            If i = 0 And zeile > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & zeile & "' von'" & ubgrenze & "'] aktiv...")
                ' -------------------------------------------------------------------------------
                Refresh()
            End If
            '------------------------------------------------------------------------------------
            With dtKABPOS.Rows(zeile)
                .Item("DROZ") = G_DROZ
                ' Line breaks become spaces so the short text fits in a single grid cell.
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(zeile)("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                '--------------------------------------------------------------------------------
                If iBSBool(dtKABPOS.Rows(zeile)("KZ_STUFE")) Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""
                Else
                    ' Rows indexed "HT" count toward ANZ_HT; other rows count toward ANZ_OZ only
                    ' when G_POS is non-empty.
                    If G_IND = "HT" Then
                        ZAE_BOG += 1
                    Else
                        If G_POS <> "" Then ZAE_POS += 1
                    End If
                    '----------> KABPOA ZUR PA-NUMMER
                    nep = ""
                    ' POSART "N" or 1 skips the lookup and leaves PART empty.
                    If iBSStr(dtKABPOS.Rows(zeile)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(zeile)("POSART")) = 1 Then
                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(zeile)("POSART")).Trim, nep)
                    End If
                    .Item("PART") = nep
                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(zeile)("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(zeile)("DIM")).Trim
                    ' A non-zero target price EP_ZIEL wins over the calculated EP_KAL, for example
                    ' EP_ZIEL 0 and EP_KAL 12.5 gives "12,50".
                    If iBSDec(dtKABPOS.Rows(zeile)("EP_ZIEL")) = 0 Then
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(zeile)("EP_KAL")).ToString("###,###,##0.00")
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    Else
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(zeile)("EP_ZIEL")).ToString("###,###,##0.00")
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    End If
                    ' A label containing "nep" in any case, such as the " (NEP)" suffix from
                    ' L_LESE_PA, leaves GP__ unset.
                    If nep.ToLower.IndexOf("nep") >= 0 Then
                    Else
                        ' The total is computed from the already formatted EP__ and LVM_ strings.
                        ' For units "%", "pro" and "proz" it is divided by 100: EP 12,50 and
                        ' quantity 8,000 give 100,00, or 1,00 as a percentage.
                        If iBSStr(dtKABPOS.Rows(zeile)("DIM")).Trim.ToLower = "%" Or iBSStr(dtKABPOS.Rows(zeile)("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(zeile)("DIM")).Trim.ToLower = "proz" Then
                            .Item("GP__") = Math.Round(iBSDec(.Item("EP__")) * iBSDec(.Item("LVM_")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            .Item("GP__") = Math.Round(iBSDec(.Item("EP__")) * iBSDec(.Item("LVM_")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If .Item("GP__") = "0,00" Then .Item("GP__") = ""
                    End If
                End If
                ' LEPO keeps the OZ of the first non-stage row and is not overwritten once set.
                If LEPO = "" And Not iBSBool(dtKABPOS.Rows(zeile)("KZ_STUFE")) Then LEPO = iBSStr(dtKABPOS.Rows(zeile)("OZ"))
            End With

        Next zeile
        ANZ_OZ.Value = ZAE_POS.ToString("####0")
        ANZ_HT.Value = ZAE_BOG.ToString("####0")
        '**************************************************************************************************
        P_TREE = False
        ' Sorting is descending on total price, unit price or quantity; any other P_SORT shows the
        ' view without setting a sort.
        If P_SORT = "GP_KAL" Then
            dtKABPOS.DefaultView.Sort = "GP_KAL DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        ElseIf P_SORT = "EP_KAL" Then
            dtKABPOS.DefaultView.Sort = "EP_KAL DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        ElseIf P_SORT = "LV_MEN" Then
            dtKABPOS.DefaultView.Sort = "LV_MENGE DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        Else
            OZANZ.DataSource = dtKABPOS.DefaultView
        End If
        '**************************************************************************************************
        dvPOS = New DataView(dtPOS)
        FIANZ.DataSource = dvPOS
        '**************************************************************************************************
        iBS_SetStatusText("Fertig")
        Refresh()
        ' P_SORT is cleared, so a chosen sort applies to one build only.
        P_SORT = ""
        OZANZ.Focus()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
    ''' <summary>
    ''' Looks up a position type by number or short name within the current company and project. It
    ''' returns a label in _nep: "???" when no row matches, and empty on error.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _nep As String)
        ' Reset first so that the error path and unmatched branches return an empty label.
        _nep = ""
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            cmd.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
            cmd.CommandType = CommandType.Text
            ' The adapter and table are form-level and are replaced on every call.
            daKABPOA1.SelectCommand = cmd
            dtKABPOA1 = New DataTable
            daKABPOA1.Fill(dtKABPOA1)
            If dtKABPOA1.Rows.Count = 0 Then
                _nep = "???"
                Exit Sub
            End If
        Catch ex As Exception
            ' The exception goes to Fehlermeldung and _nep stays empty.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally disposes the command on the Exit Sub paths as well.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' Only the first matching row is used. NURTEXT takes priority over NEP, and a plain KURZ
        ' of "N" or blank leaves _nep empty.
        If iBSBool(dtKABPOA1.Rows(0)("NURTEXT")) Then ' ----------------> NEP
            _nep = iBSStr(dtKABPOA1.Rows(0)("KURZ")).Trim & " (Text)"
        ElseIf iBSBool(dtKABPOA1.Rows(0)("NEP")) Then ' ----------------> NEP
            _nep = iBSStr(dtKABPOA1.Rows(0)("KURZ")).Trim & " (NEP)"
        ElseIf iBSStr(dtKABPOA1.Rows(0)("KURZ")).Trim <> "N" And iBSStr(dtKABPOA1.Rows(0)("KURZ")).Trim <> "" Then
            _nep = iBSStr(dtKABPOA1.Rows(0)("KURZ")).Trim
        End If
    End Sub
    ''' <summary>
    ''' Chooses between the flat list and a tree view, then applies expansion and row selection.
    ''' </summary>
    Private Sub L_OZ_TREE()
        ' L_310_220 runs before any branch, including the hidden-grid case.
        L_310_220()
        If tsm_EXAUS.Checked Then
            OZANZ.Hide()
        Else
            ' Unchecked tree mode or a checked tsm_NAKT goes to the list, which does its own read
            ' through L_OZ_LESEN.
            If Not P_TREE Then L_OZ_LIST() : Exit Sub
            If tsm_NAKT.Checked Then L_OZ_LIST() : Exit Sub
            L_OZ_LESEN()            ' KABPOS -> dtKABPOS
            ' With HITS = 0 nothing is rebuilt and expansion, LEPO and row selection are skipped.
            If HITS = 0 Then Exit Sub
            ' Levels are tested from 5 down, so the deepest positive level chooses the tree
            ' builder; with none positive the flat list is built, which reads the positions a
            ' second time.
            If G_OZST5 > 0 Then
                L_OZ_TREE5()
            ElseIf G_OZST4 > 0 Then
                L_OZ_TREE4()
            ElseIf G_OZST3 > 0 Then
                L_OZ_TREE3()
            ElseIf G_OZST2 > 0 Then
                L_OZ_TREE2()
            ElseIf G_OZST1 > 0 Then
                L_OZ_TREE1()
            Else
                L_OZ_LIST()
            End If
            L_PB_ANZ("AUS", 0)
            If tsb_EXPAND.CheckState = CheckState.Checked Then
                OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.Image = My.Resources.up_16
                Refresh()
            End If
            ' Dynamic display expands all rows, marks the expand button checked and flashes its
            ' image with two 100 ms pauses on the UI thread.
            If tsm_DYNDS.Checked Then
                OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.CheckState = System.Windows.Forms.CheckState.Checked
                Threading.Thread.Sleep(100)
                tsb_EXPAND.Image = My.Resources.back_16
                Refresh()
                Threading.Thread.Sleep(100)
                tsb_EXPAND.Image = My.Resources.up_16
                Refresh()
            End If
            If Not nichts_machen Then
                If LEPO = vbNullString Then
                    ' Only rows 0 to 10 are scanned for LEPO, and the Try absorbs the index error
                    ' when there are fewer rows.
                    For zeile As Integer = 0 To 10
                        Try
                            If Not iBSBool(dtKABPOS.Rows(zeile)("KZ_STUFE")) Then LEPO = iBSStr(dtKABPOS.Rows(zeile)("OZ")) : Exit For
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If
            If Not nichts_machen Then
                ' Grid rows are passed to L_HOLE_OZ in order until the first one returns True.
                For Each ref_zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    If L_HOLE_OZ(ref_zeile) Then
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

End Class
