' Rolls up the rows of the KAANZ grid into main-category totals, a grand-totals row and,
' optionally, a corrected invoice total. Rows whose HKA cell names a main category are added into
' the dtHKA row with the same KNR, and those dtHKA sums then replace the figures shown on the main
' rows (rows with empty HKA). Main rows are then summed into the row whose KBZ reads
' "***Gesamtsummen". When CB_EFB1A is checked and that gross total differs from gpg, the
' difference is booked onto the row with the largest net value, and its percentage and the totals
' percentage are recomputed. Each step reads back the grid cells written by the step before, so
' the loops must run in this order.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' This method only adds to dtHKA and does not clear it first, so a second call adds the
    ''' sub-rows on top of the earlier sums.
    ''' </summary>
    Sub L_HKA_SUM()
        'Rechnungsendbetrag nur für Haupt-Kategroie
        Dim net_max As Decimal = -9999
        ' Stays empty when no row qualifies, and the EFB-1A loops below then match only rows whose
        ' trimmed KNR is empty.
        Dim max_knr As String = ""

        Dim GesSum_std As Decimal = 0 'Standpreis
        Dim GesSum_net As Decimal = 0 'Nettopreis
        Dim GesSum_gem As Decimal = 0 'Gemeindeanteil
        Dim GesSum_bga As Decimal = 0 'Betriebsgesellschaftsanteil
        Dim GesSum_aga As Decimal = 0 'Arbgeitgeberanteil
        Dim GesSum_wua As Decimal = 0 'Wohnungsunternehmensanteil
        Dim GesSum_sum As Decimal = 0 'Gesamtsumme Brutto
        Dim GesSum_upr As Decimal = 0 'Prozente



        '+++ Summen in dtHKA berechnen
        For i = 0 To KAANZ.Rows.Count - 1
            ' Only sub-rows with a non-empty HKA are accumulated, and main rows are left unchanged
            ' by this loop.
            If iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim = "" Then Continue For
            ' Any exception for one row is swallowed, so columns already added for that row stay
            ' added and the rest are skipped.
            Try
                For j = 0 To dtHKA.Rows.Count - 1
                    If iBSStr(dtHKA.Rows(j)("KNR")).Trim = iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim Then
                        dtHKA.Rows(j)("STD") += iBSDec(KAANZ.Rows(i).Cells("STD").Value)
                        dtHKA.Rows(j)("NET") += iBSDec(KAANZ.Rows(i).Cells("NET").Value)
                        dtHKA.Rows(j)("GEM") += iBSDec(KAANZ.Rows(i).Cells("GEM").Value)
                        ' Grid columns BGA, AGA and WUA map to the dtHKA columns BGK, AGK and WUG,
                        ' and the write-back below uses the same mapping.
                        dtHKA.Rows(j)("BGK") += iBSDec(KAANZ.Rows(i).Cells("BGA").Value)
                        dtHKA.Rows(j)("AGK") += iBSDec(KAANZ.Rows(i).Cells("AGA").Value)
                        dtHKA.Rows(j)("WUG") += iBSDec(KAANZ.Rows(i).Cells("WUA").Value)
                        dtHKA.Rows(j)("SUM") += iBSDec(KAANZ.Rows(i).Cells("SUM").Value)
                        dtHKA.Rows(j)("UPR") += iBSDec(KAANZ.Rows(i).Cells("UPR").Value)
                        ' Only the first dtHKA row with a matching KNR receives the amounts.
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        Next

        '+++ Summen auf Bildschirm
        For i = 0 To KAANZ.Rows.Count - 1
            ' Main rows are matched by their own KNR, so a main row with no dtHKA entry keeps its
            ' current figures.
            If iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim = "" Then
                Try
                    For j = 0 To dtHKA.Rows.Count - 1
                        If iBSStr(dtHKA.Rows(j)("KNR")).Trim = iBSStr(KAANZ.Rows(i).Cells("KNR").Value).Trim Then
                            ' Stored as text with grouping and two decimals, e.g. 1234.5 becomes
                            ' "1,234.50" with comma grouping, and the later loops read these
                            ' strings back as decimals.
                            KAANZ.Rows(i).Cells("STD").Value = iBSDec(dtHKA.Rows(j)("STD")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("NET").Value = iBSDec(dtHKA.Rows(j)("NET")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("GEM").Value = iBSDec(dtHKA.Rows(j)("GEM")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("BGA").Value = iBSDec(dtHKA.Rows(j)("BGK")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("AGA").Value = iBSDec(dtHKA.Rows(j)("AGK")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("WUA").Value = iBSDec(dtHKA.Rows(j)("WUG")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("SUM").Value = iBSDec(dtHKA.Rows(j)("SUM")).ToString("###,###,##0.00")
                            KAANZ.Rows(i).Cells("UPR").Value = iBSDec(dtHKA.Rows(j)("UPR")).ToString("###,###,##0.00")
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
        Next


        '+++ Summen ermitteln
        GesSum_std = 0 'Standpreis
        GesSum_net = 0 'Nettopreis
        GesSum_gem = 0 'Gemeindeanteil
        GesSum_bga = 0 'Betriebsgesellschaftsanteil
        GesSum_aga = 0 'Arbgeitgeberanteil
        GesSum_wua = 0 'Wohnungsunternehmensanteil
        GesSum_sum = 0 'Gesamtsumme Brutto
        GesSum_upr = 0 'Prozente

        ' Only main rows are accumulated, so the totals row first gets the sums of the main rows
        ' above it, and the next loop overwrites it with the sums of all main rows.
        For i = 0 To KAANZ.Rows.Count - 1
            If KAANZ.Rows(i).Cells("KBZ").Value = "***Gesamtsummen" Then
                KAANZ.Rows(i).Cells("KBEZ").Value = "***Gesamtsummen"
                KAANZ.Rows(i).Cells("STD").Value = GesSum_std.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("NET").Value = GesSum_net.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("GEM").Value = GesSum_gem.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("BGA").Value = GesSum_bga.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("AGA").Value = GesSum_aga.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("WUA").Value = GesSum_wua.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("SUM").Value = GesSum_sum.ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("UPR").Value = GesSum_upr.ToString("###,###,##0.00")
            ElseIf iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim = "" Then
                'Summen
                GesSum_std += iBSDec(KAANZ.Rows(i).Cells("STD").Value) 'Standpreis
                GesSum_net += iBSDec(KAANZ.Rows(i).Cells("NET").Value) 'Nettopreis
                GesSum_gem += iBSDec(KAANZ.Rows(i).Cells("GEM").Value) 'Gemeindeanteil
                GesSum_bga += iBSDec(KAANZ.Rows(i).Cells("BGA").Value) 'Betriebsgesellschaftsanteil
                GesSum_aga += iBSDec(KAANZ.Rows(i).Cells("AGA").Value) 'Arbgeitgeberanteil
                GesSum_wua += iBSDec(KAANZ.Rows(i).Cells("WUA").Value) 'Wohnungsunternehmensanteil
                GesSum_sum += iBSDec(KAANZ.Rows(i).Cells("SUM").Value) 'Gesamtsumme Brutto
                GesSum_upr += iBSDec(KAANZ.Rows(i).Cells("UPR").Value) 'Prozente
            End If
        Next

        '+++ Kundenummer bei MAX Netto ermitteln
        For Each row As UltraGridRow In KAANZ.Rows
            Try
                ' The maximum covers sub-rows as well as main rows, and the strict comparison
                ' keeps the first of equal values.
                If iBSDec(row.Cells("NET").Value) > net_max AndAlso iBSStr(row.Cells("KBZ").Value) <> "***Gesamtsummen" Then
                    net_max = iBSDec(row.Cells("NET").Value)
                    max_knr = iBSStr(row.Cells("KNR").Value).Trim
                End If
                ' Exit For at the totals row also ends the maximum search, so rows listed after it
                ' are never candidates.
                If row.Cells("KBZ").Value = "***Gesamtsummen" Then
                    row.Cells("STD").Value = GesSum_std.ToString("###,###,##0.00") 'Standpreis
                    row.Cells("NET").Value = GesSum_net.ToString("###,###,##0.00") 'Nettopreis
                    row.Cells("GEM").Value = GesSum_gem.ToString("###,###,##0.00") 'Gemeindeanteil
                    row.Cells("BGA").Value = GesSum_bga.ToString("###,###,##0.00") 'Betriebsgesellschaftsanteil
                    row.Cells("AGA").Value = GesSum_aga.ToString("###,###,##0.00") 'Arbgeitgeberanteil
                    row.Cells("WUA").Value = GesSum_wua.ToString("###,###,##0.00") 'Wohnungsunternehmensanteil
                    row.Cells("SUM").Value = GesSum_sum.ToString("###,###,##0.00") 'Gesamtsumme Brutto
                    row.Cells("UPR").Value = GesSum_upr.ToString("###,###,##0.00") 'Prozente
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next

        '+++ EFB-1A
        If GesSum_sum = gpg Or Not CB_EFB1A.Checked Then Exit Sub

        ' This is negative when the grid total exceeds gpg.
        Dim Summendiff As Decimal = gpg - GesSum_sum
        Dim sum As Decimal = 0

        ' Every row before the totals row whose trimmed KNR equals max_knr gets the difference on
        ' NET and SUM, and the totals row then receives the adjusted grand totals before the loop
        ' stops.
        For i = 0 To KAANZ.Rows.Count - 1
            'max. Netto bestimmen
            If max_knr = iBSStr(KAANZ.Rows(i).Cells("KNR").Value).Trim Then
                KAANZ.Rows(i).Cells("NET").Value = (iBSDec(KAANZ.Rows(i).Cells("NET").Value) + Summendiff).ToString("###,###,##0.00")
                KAANZ.Rows(i).Cells("SUM").Value = (iBSDec(KAANZ.Rows(i).Cells("SUM").Value) + Summendiff).ToString("###,###,##0.00")


            End If
            Try
                If KAANZ.Rows(i).Cells("KBZ").Value = "***Gesamtsummen" Then
                    KAANZ.Rows(i).Cells("NET").Value = (GesSum_net + Summendiff).ToString("###,###,##0.00")
                    KAANZ.Rows(i).Cells("SUM").Value = (GesSum_sum + Summendiff).ToString("###,###,##0.00")
                    ' sum stays 0 unless this line is reached, and it is the divisor in the
                    ' percentage step below.
                    sum = GesSum_sum + Summendiff 'Neue Gesamtsumme brutto
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next

        'Prozente neu berechnen
        For i = 0 To KAANZ.Rows.Count - 1
            If max_knr = iBSStr(KAANZ.Rows(i).Cells("KNR").Value).Trim Then 'Haupteinsenderprozente
                ' Example: SUM 600.03 against a new total of 1000.00 gives 60.003, which rounds to
                ' 60.00, while 12.345 rounds away from zero to 12.35. The cell receives a Decimal,
                ' not formatted text.
                KAANZ.Rows(i).Cells("UPR").Value = Math.Round(((iBSDec(KAANZ.Rows(i).Cells("SUM").Value) * 100) / sum), 2, MidpointRounding.AwayFromZero)
                ' Only the first matching row gets a new share, and all other rows keep their UPR.
                Exit For
            End If
        Next

        'Gesamt-Prozente summieren
        Dim gesamt_prozent As Decimal = 0
        ' Sums UPR of main rows above the totals row, so the result takes
        ' in the recalculated share.
        For i = 0 To KAANZ.Rows.Count - 1
            ' The Try sits inside the loop, so a row that throws is skipped and the summation
            ' continues.
            Try
                If KAANZ.Rows(i).Cells("KBZ").Value = "***Gesamtsummen" Then
                    ' This cell uses the "##0.00" format without grouping, unlike the other cells.
                    KAANZ.Rows(i).Cells("UPR").Value = gesamt_prozent.ToString("##0.00")
                    Exit For
                End If
                If iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim = "" Then gesamt_prozent += iBSDec(KAANZ.Rows(i).Cells("UPR").Value)
            Catch ex As Exception
            End Try
        Next



    End Sub
End Class
