' Removes the TL records of one OZ from KABEKT and KABTL, and evaluates the bid comparison grid
' OZANZ. In that grid each row is a position, and each column from index ANZ_VOR onward holds one
' bidder's cell as lines of text: the first line is the price and the second the amount.
' L_RECHNE_PR works row by row: it finds the lowest, highest and average price, writes them into
' column ANZ_VOR - 1, colours and marks the bidder cells, rewrites each with its percentage of the
' lowest price and can fill blank prices. L_RECHNE_GS reads the second lines back, totals them per
' bidder in anz_sum and anz_fel, and writes ranks into a "YYYYY" row and totals into the closing
' "XXXXX" row. Both methods take the bidder list from anz_tab, which ends at its first zero entry,
' and tsm_* menu items switch the display modes.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Deletes the rows of the given OZ for the current PR_FIRMA and PROJEKT_NR; TLLoeschen picks
    ''' between clearing every TL/NR from 0 upward and clearing only the entry numbered 99. Every
    ''' database error is caught and dropped, and each command is disposed in its Finally block, so
    ''' the caller gets no sign of failure.
    ''' </summary>
    Private Sub L_LOE_TL(_oz As String)
        'SQL-Abfrage vorbereiten/ausführen: 
        Dim lcmdSQL As New OdbcCommand
        Try
            If TLLoeschen = True Then
                lcmdSQL.Connection = cnnPGMKAIBS
                lcmdSQL.Parameters.Clear()
                lcmdSQL.CommandText = "DELETE FROM KABEKT WHERE " &
                                   "FIRMA = ? AND " &
                                   "PROJEKT = ? AND " &
                                   "OZ = ? AND " &
                                   "TL >= ?"
                lcmdSQL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                lcmdSQL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                lcmdSQL.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                ' With TL >= 0 every non-negative TL of this OZ matches, so the whole set for the
                ' OZ goes, not a single entry.
                lcmdSQL.Parameters.Add("TL", OdbcType.Int).Value = 0
                lcmdSQL.CommandType = CommandType.Text
            Else
                lcmdSQL.Connection = cnnPGMKAIBS
                lcmdSQL.Parameters.Clear()
                lcmdSQL.CommandText = "DELETE FROM KABEKT WHERE " &
                                   "FIRMA = ? AND " &
                                   "PROJEKT = ? AND " &
                                   "OZ = ? AND " &
                                   "TL = ?"
                lcmdSQL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                lcmdSQL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                lcmdSQL.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                ' Only the row with TL 99 is removed here, and other TL values of the OZ stay in
                ' place.
                lcmdSQL.Parameters.Add("TL", OdbcType.Int).Value = 99
                lcmdSQL.CommandType = CommandType.Text
            End If

            'SQL-Befehl ausführen 
            If lcmdSQL.ExecuteNonQuery() = 0 Then
                ' keine Datensätze gelöscht?
            End If

        Catch ex As Exception
        Finally

            'aufräumen
            If lcmdSQL IsNot Nothing Then lcmdSQL.Dispose()

        End Try

        ' The second table is cleared with the same filter shape, keyed by NR instead of TL; this
        ' runs even when the first delete failed, because that exception was already swallowed.
        Dim lcmdSQL1 As New OdbcCommand
        If TLLoeschen = True Then
            Try
                lcmdSQL1.Connection = cnnPGMKAIBS
                lcmdSQL1.Parameters.Clear()
                lcmdSQL1.CommandText = "DELETE FROM KABTL WHERE " &
                                       "FIRMA = ? AND " &
                                       "PROJEKT = ? AND " &
                                       "OZ = ? AND " &
                                       "NR >= ?"
                lcmdSQL1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                lcmdSQL1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                lcmdSQL1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                lcmdSQL1.Parameters.Add("NR", OdbcType.Int).Value = 0
                lcmdSQL1.CommandType = CommandType.Text

                'SQL-Befehl ausführen 
                If lcmdSQL1.ExecuteNonQuery() = 0 Then
                    ' Exit Sub inside Try still runs the Finally block, so the command is
                    ' disposed; nothing follows in the method, so leaving here ends it just as
                    ' falling through would.
                    Exit Sub
                    ' keine Datensätze gelöscht ????
                End If

            Catch ex As Exception
            Finally

                'aufräumen
                If lcmdSQL1 IsNot Nothing Then lcmdSQL1.Dispose()

            End Try
        Else
            Try
                lcmdSQL1.Connection = cnnPGMKAIBS
                lcmdSQL1.Parameters.Clear()
                lcmdSQL1.CommandText = "DELETE FROM KABTL WHERE " &
                                       "FIRMA = ? AND " &
                                       "PROJEKT = ? AND " &
                                       "OZ = ? AND " &
                                       "NR = ?"
                lcmdSQL1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                lcmdSQL1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                lcmdSQL1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                lcmdSQL1.Parameters.Add("NR", OdbcType.Int).Value = 99 ' so gut wie immer nur 1 Zeile!
                lcmdSQL1.CommandType = CommandType.Text

                'SQL-Befehl ausführen 
                If lcmdSQL1.ExecuteNonQuery() = 0 Then
                    Exit Sub
                    ' keine Datensätze gelöscht ????
                End If

            Catch ex As Exception
            Finally

                'aufräumen
                If lcmdSQL1 IsNot Nothing Then lcmdSQL1.Dispose()

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the comparison columns of OZANZ row by row until the "XXXXX" row. x_ipv
    ''' accumulates the lowest bidder's amount over all rows and x_sum the average amounts;
    ''' tsm_ANZ_IB decides which of the two goes into the XXXXX row, and x_ipv is also shown on the
    ''' F4 label.
    ''' </summary>
    Private Sub L_RECHNE_PR()
        Dim ist_mnp As Decimal = 0
        Dim ist_mxp As Decimal = 0

        Dim ist_avp As Decimal = 0
        Dim ist_avr As Decimal = 0
        Dim ist_anz As Integer = 0

        Dim x_mnp As Decimal
        Dim x_mxp As Decimal

        Dim x_avp As Decimal
        Dim x_avr As Decimal
        Dim x_sum As Decimal = 0

        Dim x_ipv As Decimal

        Dim str_col As Integer
        Dim werte() As String

        ' Resets anz_sum across slots 0..100, the same range that every bidder loop below walks.
        For idx As Integer = 0 To 100 ' 23.11.2018
            anz_sum(idx) = 0.0
        Next

        str_col = 0

        'Parallel zur Form_Load / L_LES_TLG_* in der Spalte 'OZANZ' 
        For Each row As UltraWinGrid.UltraGridRow In OZANZ.Rows
            ' Each row's Activated flag is flipped and the form repainted before the row is
            ' processed; the computed values do not depend on this.
            Me.Refresh()
            If row.Activated = True Then
                row.Activated = False
            Else
                row.Activated = True
            End If

            'Ist die Zeile die letzte (= XXXXX)?
            If row.Cells.Item("OZ_").Value = "XXXXX" Then
                ' This is the closing "XXXXX" row: it receives the running total for the chosen
                ' mode as a single number, and Exit For stops the loop so any later rows stay
                ' untouched.
                If tsm_ANZ_IB.Checked = True Then
                    row.Cells.Item(ANZ_VOR - 1).Value = x_ipv.ToString("###,###,##0.00")  ' Idealer Bieter (MittelPreis)
                Else
                    row.Cells.Item(ANZ_VOR - 1).Value = x_sum.ToString("###,###,##0.00")  ' Durchschnittspreis
                End If
                Exit For
            End If

            ' Per-row accumulators: sums of prices and amounts, the count of bidders with a
            ' non-zero price, and the lowest and highest price, where zero means not set yet.
            ist_avp = 0
            ist_avr = 0
            ist_anz = 0

            x_mnp = 0
            x_mxp = 0

            ' Walks the bidder columns from ANZ_VOR on; anz_tab(unr) = 0 ends the bidder list, and
            ' a cell that cannot be split or parsed is skipped by the empty Catch.
            For unr As Integer = 0 To 100
                If anz_tab(unr) = 0 Then Exit For
                str_col = unr + ANZ_VOR

                Try

                    werte = row.Cells.Item(str_col).Value.split(vbCrLf)

                    ' While x_mnp is still 0 it takes whatever price comes next, including 0, so
                    ' leading zero prices are replaced by the first non-zero one; after that zero
                    ' prices are ignored and only smaller prices win. Example: prices 0, 12.50,
                    ' 10.00, 15.00 give x_mnp = 10.00, with ist_mnp taken from the 10.00 cell.
                    If x_mnp = 0 Then
                        x_mnp = iBSDec(werte(0))
                        ist_mnp = iBSDec(werte(1))
                    Else
                        If iBSDec(werte(0)) = 0 Then
                            ' soll übergangen werden ... nicht preisrelevant ...
                        Else
                            If iBSDec(werte(0)) < x_mnp Then
                                x_mnp = iBSDec(werte(0))
                                ist_mnp = iBSDec(werte(1))
                            End If
                        End If
                    End If


                    ' The highest price follows the same pattern without skipping zeros; in the
                    ' example above x_mxp ends at 15.00.
                    If x_mxp = 0 Then
                        x_mxp = iBSDec(werte(0))
                    Else
                        If iBSDec(werte(0)) > x_mxp Then
                            x_mxp = iBSDec(werte(0))
                            ist_mxp = iBSDec(werte(1))
                        End If
                    End If

                    ' Zero prices add nothing to the sums and are left out of ist_anz, so the
                    ' average covers only bidders that quoted: 37.50 / 3 = 12.50 in the example.
                    ist_avp += iBSDec(werte(0))
                    ist_avr += iBSDec(werte(1))
                    If iBSDec(werte(0)) = 0 Then
                    Else
                        ist_anz += 1 ' die Bieter/ Teilnehmer/ Anbieter können selber entscheiden, ob sie puscheln oder absprechen zur Angebotsabgabe ...
                    End If

                Catch ex As Exception
                    ' nix
                End Try
            Next
            ' Adds the amount of this row's lowest bidder to the ideal-bidder total before ist_mnp
            ' is reused below.
            x_ipv += ist_mnp
            ' With tsm_ANZ_IB, column ANZ_VOR - 1 shows the lowest price, that price times LVN,
            ' and the average as a percentage of the lowest; otherwise it shows the average price,
            ' the average amount and the same percentage. In the example, 12.50 * 100 / 10.00
            ' gives "125.0 %".
            If tsm_ANZ_IB.Checked = True Then
                ' A row without any non-zero price shows zeros on all three lines and adds nothing
                ' to x_sum.
                If ist_anz = 0 Then
                    x_avp = 0
                    x_avr = 0
                    row.Cells.Item(ANZ_VOR - 1).Value = "0" & vbCrLf & "0" & vbCrLf & "0" & " %"
                Else

                    ' 29.04.2019 ---------------------
                    x_avp = Math.Round(ist_avp / ist_anz, 2, MidpointRounding.AwayFromZero)
                    x_avr = Math.Round(ist_avr / ist_anz, 2, MidpointRounding.AwayFromZero)
                    ' ist_mnp now holds the amount at the lowest price, rounded to two places;
                    ' because ist_anz > 0, x_mnp is non-zero for the division that follows.
                    ist_mnp = Math.Round(x_mnp * iBSDec(row.Cells.Item("LVN").Value), 2, MidpointRounding.AwayFromZero)
                    row.Cells.Item(ANZ_VOR - 1).Value = x_mnp.ToString("###,###,##0.00") & vbCrLf &
                                                        ist_mnp.ToString("###,###,##0.00") & vbCrLf &
                                                        Math.Round((x_avp * 100) / x_mnp, 1, MidpointRounding.AwayFromZero).ToString("###,###,##0.0") & " %"
                    ' 29.04.2019 ---------------------
                    x_sum += Math.Round(ist_avr / ist_anz, 2, MidpointRounding.AwayFromZero)
                End If
            Else
                If ist_anz = 0 Then
                    x_avp = 0
                    x_avr = 0
                    row.Cells.Item(ANZ_VOR - 1).Value = "0" & vbCrLf & "0" & vbCrLf & "0" & " %"
                Else
                    x_avp = Math.Round(ist_avp / ist_anz, 2, MidpointRounding.AwayFromZero)
                    x_avr = Math.Round(ist_avr / ist_anz, 2, MidpointRounding.AwayFromZero)
                    ' In average mode the third line is the average as a percentage of the lowest
                    ' price. ist_anz > 0 ensures the lowest price is non-zero here.
                    row.Cells.Item(ANZ_VOR - 1).Value = Math.Round(ist_avp / ist_anz, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & vbCrLf &
                                                        Math.Round(ist_avr / ist_anz, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & vbCrLf &
                                                        Math.Round((x_avp * 100) / x_mnp, 1, MidpointRounding.AwayFromZero).ToString("###,###,##0.0") & " %"
                    x_sum += Math.Round(ist_avr / ist_anz, 2, MidpointRounding.AwayFromZero)
                End If
            End If

            ' The second pass colours each bidder cell: the lowest price green, the highest red, a
            ' zero price black on light gray. Later checks override earlier ones, so when all
            ' prices are equal the cells end up red, and zero cells always end up gray.
            For unr As Integer = 0 To 100
                If anz_tab(unr) = 0 Then Exit For

                str_col = unr + ANZ_VOR

                Try

                    werte = row.Cells.Item(str_col).Value.split(vbCrLf)

                    If iBSDec(werte(0)) = x_mnp Then
                        row.Cells.Item(str_col).Appearance.ForeColor = Color.Green
                        row.Cells.Item(str_col).Appearance.BackColor = Color.White
                        If tsm_KZ_TIEF_B.Checked = True Then
                            row.Cells.Item(str_col).Appearance.FontData.Bold = DefaultableBoolean.True
                        End If
                        If tsm_KZ_TIEF_I.Checked = True Then
                            row.Cells.Item(str_col).Appearance.FontData.Italic = DefaultableBoolean.True
                        End If
                    End If

                    If iBSDec(werte(0)) = x_mxp Then
                        row.Cells.Item(str_col).Appearance.ForeColor = Color.Red
                        row.Cells.Item(str_col).Appearance.BackColor = Color.White
                        If tsm_KZ_HOCH_B.Checked = True Then
                            row.Cells.Item(str_col).Appearance.FontData.Bold = DefaultableBoolean.True
                        End If
                        If tsm_KZ_HOCH_I.Checked = True Then
                            row.Cells.Item(str_col).Appearance.FontData.Italic = DefaultableBoolean.True
                        End If
                    End If

                    If iBSDec(werte(0)) = 0 Then
                        row.Cells.Item(str_col).Appearance.ForeColor = Color.Black
                        row.Cells.Item(str_col).Appearance.BackColor = Color.LightGray
                    End If

                Catch ex As Exception
                    ' nix
                End Try
            Next
            ' Uses 1 as the divisor when no bidder had a price, so the percentages below cannot
            ' divide by zero; from here on x_mnp is also compared as 1.
            If x_mnp = 0 Then x_mnp = 1

            Dim ist_sum_perc As Decimal = 0

            ' The third pass rewrites every bidder cell as price, amount and percentage of the
            ' lowest price, and the lowest bidder gets exactly 100. Example: 15.00 against a
            ' lowest of 10.00 gives "150.0 %".
            For unr As Integer = 0 To 100
                If anz_tab(unr) = 0 Then Exit For

                str_col = unr + ANZ_VOR

                Try

                    werte = row.Cells.Item(str_col).Value.split(vbCrLf)
                    If iBSDec(werte(0)) = x_mnp Then
                        ist_sum_perc = 100 'OK
                    Else
                        ist_sum_perc = Math.Round((iBSDec(werte(0)) * 100) / x_mnp, 1, MidpointRounding.AwayFromZero)
                    End If
                    row.Cells.Item(str_col).Value = iBSDec(werte(0)).ToString("###,###,##0.00") & vbCrLf &
                        iBSDec(werte(1)).ToString("###,###,##0.00") & vbCrLf &
                        ist_sum_perc.ToString("###,###,##0.0") & " %"

                Catch ex As Exception
                    ' nix
                End Try

            Next

            ' Optional fill-in for bidders whose price is 0: the cell gets the row's highest,
            ' average or lowest price, an amount equal to that price times LVN, and a tag naming
            ' the source. The checks run high, then middle, then low, so the first checked option
            ' wins, and the cell keeps its gray background from the second pass.
            If tsm_FP_HOCH.Checked Or tsm_FP_MITT.Checked Or tsm_FP_TIEF.Checked Then
                For unr As Integer = 0 To 100
                    If anz_tab(unr) = 0 Then Exit For

                    str_col = unr + ANZ_VOR

                    Try

                        werte = row.Cells.Item(str_col).Value.split(vbCrLf)
                        If iBSDec(werte(0)) = 0 Then
                            If tsm_FP_HOCH.Checked Then
                                ist_sum_perc = Math.Round((x_mxp * 100) / x_mnp, 1, MidpointRounding.AwayFromZero)
                                ist_mxp = Math.Round(x_mxp * iBSDec(row.Cells.Item("LVN").Value), 2, MidpointRounding.AwayFromZero)
                                row.Cells.Item(str_col).Value = x_mxp.ToString("###,###,##0.00") & vbCrLf &
                                    ist_mxp.ToString("###,###,##0.00") & vbCrLf &
                                    ist_sum_perc.ToString("###,###,##0.0") & " % [>MAX!]"
                            ElseIf tsm_FP_MITT.Checked Then
                                ist_sum_perc = Math.Round((x_avp * 100) / x_mnp, 1, MidpointRounding.AwayFromZero)
                                x_avr = Math.Round(x_avp * iBSDec(row.Cells.Item("LVN").Value), 2, MidpointRounding.AwayFromZero)
                                row.Cells.Item(str_col).Value = x_avp.ToString("###,###,##0.00") & vbCrLf &
                                    x_avr.ToString("###,###,##0.00") & vbCrLf &
                                    ist_sum_perc.ToString("###,###,##0.0") & " % [>MIT!]"
                            ElseIf tsm_FP_TIEF.Checked Then
                                ' The lowest price divided by itself always gives 100.0 here.
                                ist_sum_perc = Math.Round((x_mnp * 100) / x_mnp, 1, MidpointRounding.AwayFromZero)
                                ist_mnp = Math.Round(x_mnp * iBSDec(row.Cells.Item("LVN").Value), 2, MidpointRounding.AwayFromZero)
                                row.Cells.Item(str_col).Value = x_mnp.ToString("###,###,##0.00") & vbCrLf &
                                    ist_mnp.ToString("###,###,##0.00") & vbCrLf &
                                    ist_sum_perc.ToString("###,###,##0.0") & " % [>MIN!]"
                            End If
                        End If

                    Catch ex As Exception
                        ' nix
                    End Try

                Next
            End If

            ' Markers are added after the numbers are formatted: green cells get "----> " and red
            ' cells get "+++++ " when the menu items are checked. The prefix sits on the first
            ' line, so the second line that L_RECHNE_GS reads is unaffected.
            For unr As Integer = 0 To 100
                If anz_tab(unr) = 0 Then Exit For

                str_col = unr + ANZ_VOR

                Try

                    werte = row.Cells.Item(str_col).Value.split(vbCrLf)
                    If row.Cells.Item(str_col).Appearance.ForeColor = Color.Green Then
                        If tsm_KZ_TIEF_M.Checked Then
                            row.Cells.Item(str_col).Value = "----> " & row.Cells.Item(str_col).Value
                        End If
                    ElseIf row.Cells.Item(str_col).Appearance.ForeColor = Color.Red Then
                        If tsm_KZ_HOCH_P.Checked Then
                            row.Cells.Item(str_col).Value = "+++++ " & row.Cells.Item(str_col).Value
                        End If
                    ElseIf row.Cells.Item(str_col).Appearance.BackColor = Color.DimGray Then
                    End If

                Catch ex As Exception
                    ' nix
                End Try

            Next

            ' Column ANZ_VOR - 2 is reformatted in the same three-line style, with its first line
            ' expressed as a percentage of the row's lowest price.
            werte = row.Cells.Item(ANZ_VOR - 2).Value.split(vbCrLf)
            ist_sum_perc = Math.Round((iBSDec(werte(0)) * 100) / x_mnp, 1, MidpointRounding.AwayFromZero)
            row.Cells.Item(ANZ_VOR - 2).Value = iBSDec(werte(0)).ToString("###,###,##0.00") & vbCrLf &
                                                iBSDec(werte(1)).ToString("###,###,##0.00") & vbCrLf &
                                                ist_sum_perc.ToString("###,###,##0.0") & " %"

        Next

        ' The F4 label gets x_ipv even when the loop ended without an "XXXXX" row.
        F4.Text = "F4: Idealer Bieter [" & x_ipv.ToString("###,###,##0.00") & " €]"

    End Sub

    ''' <summary>
    ''' Totals the bidder columns of OZANZ. For each ordinary row it adds each bidder cell's second
    ''' line to anz_sum, adds it to anz_fel too when the cell background is DimGray, and sums the
    ''' second lines of columns ANZ_VOR - 2 and ANZ_VOR - 1. A "YYYYY" row ranks bidders by the
    ''' totals gathered so far, and the "XXXXX" row shows the totals, so both see only the rows
    ''' above them.
    ''' </summary>
    Private Sub L_RECHNE_GS()
        Dim str_poz As Integer

        Dim x_avp As Decimal = 0
        Dim werte() As String

        ' All three per-bidder arrays are cleared before totalling; anz_rng is not used otherwise
        ' in this method.
        For unr As Integer = 0 To 100
            anz_sum(unr) = 0
            anz_fel(unr) = 0
            anz_rng(unr) = 0
        Next

        str_poz = 0


        'Parallel zur Form_Load / L_LES_TLG_* in der Spalte 'OZANZ' 
        Dim rang_akt As Integer
        Dim rang_idx As Integer
        Dim rang_tmp As Decimal
        Dim sum_avp As Decimal = 0
        Dim sum_avr As Decimal = 0
        Dim sum_ipv As Decimal = 0

        For Each row As UltraWinGrid.UltraGridRow In OZANZ.Rows

            '' 27.02.2018... Start ... '''''''''''''''''''
            If row.Cells.Item("OZ_").Value = "YYYYY" Then
                ' This row is set apart in bold on light gray, and each bidder cell in it receives
                ' a rank instead of an amount.
                row.Appearance.BackColor = Color.LightGray
                row.Appearance.ForeColor = Color.Black
                row.Appearance.FontData.Bold = DefaultableBoolean.True
                '' Format rang_akt (für später) #00 >>> minimaler kosten in Position Ordnungsziffer
                For unr As Integer = 0 To 100
                    ' Exit Sub rather than Exit For: once the bidder list ends the whole method
                    ' returns, so rows after the "YYYYY" row are not processed.
                    If anz_tab(unr) = 0 Then Exit Sub
                    rang_tmp = anz_sum(unr)
                    rang_akt = 1
                    ' The rank is 1 plus the number of bidders whose running total is lower,
                    ' scanning until the first zero total, so equal totals share a rank. Example:
                    ' totals 500, 400, 600 give ranks 2, 1, 3. Two empty lines follow the rank to
                    ' keep the three-line layout.
                    For rang_idx = 0 To 100
                        If anz_sum(rang_idx) = 0 Then
                            str_poz = unr + ANZ_VOR
                            Try
                                row.Cells.Item(str_poz).Value = (rang_akt & vbCrLf & vbCrLf)
                            Catch ex As Exception

                            End Try
                            Exit For
                        End If
                        If rang_tmp > anz_sum(rang_idx) Then rang_akt += 1
                    Next
                Next
            End If
            '' 27.02.2018... Ende ... '''''''''''''''''''

            ''Prüfung ob LETZTE ZEILE in Tabelle: Abschnitt? -
            If row.Cells.Item("OZ_").Value = "XXXXX" Then

                ' The columns before the bidders get the totals of the ANZ_VOR - 2 and ANZ_VOR - 1
                ' amounts collected from the rows above.
                row.Cells.Item(ANZ_VOR - 2).Value = sum_avp.ToString("###,###,##0.00")
                row.Cells.Item(ANZ_VOR - 1).Value = sum_ipv.ToString("###,###,##0.00")
                row.Appearance.BackColor = Color.LightGray
                row.Appearance.ForeColor = Color.Black
                row.Appearance.FontData.Bold = DefaultableBoolean.True
                For unr As Integer = 0 To 100
                    If anz_tab(unr) = 0 Then Exit For

                    str_poz = unr + ANZ_VOR
                    Try
                        ' Each bidder's total cell shows the total without DimGray cells, the
                        ' DimGray part alone, and the full total; a cell that fails ends the loop
                        ' for the remaining bidders.
                        row.Cells.Item(str_poz).Value = (Math.Round(anz_sum(unr) - anz_fel(unr), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & vbCrLf &
                                                         anz_fel(unr).ToString("###,###,##0.00") & vbCrLf &
                                                         anz_sum(unr).ToString("###,###,##0.00"))

                    Catch ex As Exception
                        Exit For
                    End Try

                Next
            Else
                ' Reads the second line of these columns, which L_RECHNE_PR writes as the amount
                ' line in its three-line format.
                werte = row.Cells.Item(ANZ_VOR - 2).Value.split(vbCrLf)
                sum_avp += iBSDec(werte(1))
                werte = row.Cells.Item(ANZ_VOR - 1).Value.split(vbCrLf)
                sum_ipv += iBSDec(werte(1))

                For unr As Integer = 0 To 100
                    If anz_tab(unr) = 0 Then Exit For

                    str_poz = unr + ANZ_VOR
                    Try
                        werte = row.Cells.Item(str_poz).Value.split(vbCrLf)
                        werte(0).TrimStart("+"c)
                    Catch ex As Exception
                        ' A cell that cannot be split leaves werte as Nothing, so the next two
                        ' steps fail inside their own Try blocks and this bidder adds nothing for
                        ' the row.
                        werte = Nothing
                    End Try

                    Try
                        anz_sum(unr) += iBSDec(werte(1))
                    Catch ex As Exception
                    End Try

                    Try
                        ' anz_fel takes amounts only from DimGray cells; the LightGray that
                        ' L_RECHNE_PR gives zero prices does not count.
                        If row.Cells(str_poz).Appearance.BackColor = Color.DimGray Then
                            anz_fel(unr) += iBSDec(werte(1))
                        End If
                    Catch ex As Exception
                    End Try

                Next

            End If

        Next

    End Sub

End Class
