' Loads the group A cost types for the current firm and project from KABKOA, calculates display
' values and surcharge amounts for each row, and binds the result to the ZFANZ and KAANZ grids.
' L_LESE_KA first clears both grids and fills dtKABKOA through daKABKOA. It then adds string
' display columns and writes formatted figures into them for every row. Which hours and cost
' columns feed the calculation depends on which of the tsm_MH_LV, tsm_MH_VA and tsm_MH_FA menu
' items is checked. Rows without a KA_SUM entry are also copied as decimals into dtHKA. L_HKA_SUM
' is called last, and only when both phases finish without an exception or an early return.
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Creates new dtKABKOA and dtHKA tables on every call, so adding the display columns never
    ''' clashes with columns from an earlier run. Sets the shared flag UkaVorhanden to True when any
    ''' row has a KA_SUM entry, but never resets it.
    ''' </summary>
    Private Sub L_LESE_KA()
        ' The grids are unbound before the query, so an empty result or an exception leaves them
        ' empty instead of showing the previous rows.
        ZFANZ.DataSource = Nothing                                          ' reset Grid
        KAANZ.DataSource = Nothing

        ZFANZ.DisplayLayout.ValueLists.Clear()                                  ' reset valuelists
        KAANZ.DisplayLayout.ValueLists.Clear()

        Dim cmd As New Odbc.OdbcCommand
        Try
            ' ODBC binds the three placeholders by position, so the parameters must be added in
            ' the order FIRMA, PROJEKT, GRUPPE to match the ? marks; the group is always "A".
            cmd.Parameters.Clear()                                  ' Selektieren der Daten
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"

            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' When no rows match, a one-button message is built in ASKText and shown through ASK.
            ' The method then returns without binding the grids or calling L_HKA_SUM.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                Call ASK()

                cmd.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            ' A failing query is reported through Fehlermeldung and ends the method; cmd is
            ' disposed here because this Try block has no Finally.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            cmd.Dispose()
            Exit Sub
        End Try

        ' L_PB_ANZ receives the row count before the loop, and UPB advances once per row, so the
        ' number of steps matches the rows processed.
        L_PB_ANZ("EIN", dtKABKOA.Rows.Count)
        ' These columns are strings so that zero values can be shown as empty cells. Of the source
        ' columns, only BFAK and NUMMER are overwritten.
        dtKABKOA.Columns.Add("KNR", GetType(String))
        dtKABKOA.Columns.Add("KBZ", GetType(String))
        dtKABKOA.Columns.Add("MLA", GetType(String))
        dtKABKOA.Columns.Add("MLZ", GetType(String))
        dtKABKOA.Columns.Add("MLB", GetType(String))
        dtKABKOA.Columns.Add("STD", GetType(String))
        dtKABKOA.Columns.Add("NET", GetType(String))
        dtKABKOA.Columns.Add("GEM", GetType(String))
        dtKABKOA.Columns.Add("BGA", GetType(String))
        dtKABKOA.Columns.Add("AGA", GetType(String))
        dtKABKOA.Columns.Add("WUA", GetType(String))
        dtKABKOA.Columns.Add("SUM", GetType(String))
        dtKABKOA.Columns.Add("UPR", GetType(String))
        dtKABKOA.Columns.Add("HKA", GetType(String))

        ' dtHKA collects decimal copies of the rows that have no KA_SUM entry.
        dtHKA = New DataTable
        dtHKA.Columns.Add("KNR", GetType(String))
        dtHKA.Columns.Add("STD", GetType(Decimal))
        dtHKA.Columns.Add("NET", GetType(Decimal))
        dtHKA.Columns.Add("GEM", GetType(Decimal))
        dtHKA.Columns.Add("BGK", GetType(Decimal))
        dtHKA.Columns.Add("AGK", GetType(Decimal))
        dtHKA.Columns.Add("WUG", GetType(Decimal))
        dtHKA.Columns.Add("SUM", GetType(Decimal))
        dtHKA.Columns.Add("UPR", GetType(Decimal))

        Try
            Dim ML, MLZ As Decimal
            Dim BFA As Decimal
            Dim KF As Decimal
            Dim ZF As Decimal
            Dim BG As Decimal
            Dim AG As Decimal
            Dim WU As Decimal
            Dim REC As Decimal
            Dim NET As Decimal
            Dim GEM As Decimal
            Dim BGA As Decimal
            Dim AGA As Decimal
            Dim WUA As Decimal
            Dim SUM As Decimal
            Dim STU As Decimal
            Dim KOS As Decimal
            Dim UPR As Decimal

            For I = 0 To dtKABKOA.Rows.Count - 1
                UPB.PerformStep()
                ' ART "S" marks rows whose net value is quantity times hours; any other value
                ' treats the row as a pure cost with no quantity.
                Dim ART As String = iBSStr(dtKABKOA.Rows(I).Item("ART")).Trim
                With dtKABKOA.Rows(I)
                    .Item("KNR") = iBSStr(dtKABKOA.Rows(I).Item("NUMMER")).Trim
                    .Item("KBZ") = iBSStr(dtKABKOA.Rows(I).Item("KBEZ")).Trim
                    .Item("MLA") = iBSDec(dtKABKOA.Rows(I).Item("ML")).ToString("###,###,##0.00")
                    ML = iBSDec(dtKABKOA.Rows(I).Item("ML"))                                        ' MASSEINHEIT
                    ' MLZ is ML scaled by ZFAK; for example, ML 10 and ZFAK 1.15 give 11.50.
                    MLZ = Math.Round(ML * iBSDec(dtKABKOA.Rows(I).Item("ZFAK")), 2, MidpointRounding.AwayFromZero)
                    .Item("MLZ") = iBSDec(MLZ).ToString("###,###,##0.00")

                    If ART = "S" Then
                        ' BFAK is divided by ZFAK and written back into the row as a six-decimal
                        ' string. A ZFAK of zero raises an exception here, which the outer Catch
                        ' reports, and the method then ends without binding the grids.
                        BFA = Math.Round(iBSDec(dtKABKOA.Rows(I).Item("BFAK")) / iBSDec(dtKABKOA.Rows(I).Item("ZFAK")), 6, MidpointRounding.AwayFromZero)
                        .Item("BFAK") = iBSDec(BFA).ToString("##0.000000")
                    Else                                                                            ' BEI KOSTEN KEIN MENGEN BEZUG
                        BFA = iBSDec(dtKABKOA.Rows(I).Item("BFAK"))
                        .Item("MLA") = ""
                        .Item("MLB") = ""
                        .Item("MLZ") = ""
                    End If
                    ' MLB is ML multiplied by KFAK, ZFAK, BGK, AGK and WUG, rounded to two places.
                    ' For example, ML 10 with KFAK 1, ZFAK 1.2, BGK 1.1, AGK 1.05 and WUG 1 gives
                    ' 13.86.
                    .Item("MLB") = Math.Round(iBSDec(dtKABKOA.Rows(I).Item("ML")) * iBSDec(dtKABKOA.Rows(I).Item("KFAK")) *
                                              iBSDec(dtKABKOA.Rows(I).Item("ZFAK")) * iBSDec(dtKABKOA.Rows(I).Item("BGK")) *
                                              iBSDec(dtKABKOA.Rows(I).Item("AGK")) * iBSDec(dtKABKOA.Rows(I).Item("WUG")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ' The "0,00" checks only match when the current culture uses a comma as its
                    ' decimal separator; under other cultures, zero values stay visible.
                    If .Item("MLB") = "0,00" Then .Item("MLB") = ""

                    KF = iBSDec(dtKABKOA.Rows(I).Item("KFAK"))
                    ZF = iBSDec(dtKABKOA.Rows(I).Item("ZFAK"))
                    BG = iBSDec(dtKABKOA.Rows(I).Item("BGK"))
                    AG = iBSDec(dtKABKOA.Rows(I).Item("AGK"))
                    WU = iBSDec(dtKABKOA.Rows(I).Item("WUG"))

                    .Item("NUMMER") = iBSStr(dtKABKOA.Rows(I).Item("NUMMER")).Trim      ' 31.1.23 Verarbeiten Lerpaddings
                    ' The checked menu item chooses the hours and cost source: STUNDEN/KOS_D,
                    ' STD_VA/KOS_VA, or STD_FA/KOS_FA when neither of the first two is checked.
                    If tsm_MH_LV.Checked Then                                                           ' bei Lohnvorschläge => MINUTENFAKTOR
                        .Item("STD") = iBSDec(dtKABKOA.Rows(I).Item("STUNDEN")).ToString("###,###,##0.00")
                        If .Item("STD") = "0,00" Then .Item("STD") = ""
                        STU = iBSDec(dtKABKOA.Rows(I).Item("STUNDEN"))
                        KOS = iBSDec(dtKABKOA.Rows(I).Item("KOS_D"))
                    ElseIf tsm_MH_VA.Checked Then                                                       ' Stundenvorgabe aus VOS
                        .Item("STD") = iBSDec(dtKABKOA.Rows(I).Item("STD_VA")).ToString("###,###,##0.00")
                        If .Item("STD") = "0,00" Then .Item("STD") = ""
                        STU = iBSDec(dtKABKOA.Rows(I).Item("STD_VA"))
                        KOS = iBSDec(dtKABKOA.Rows(I).Item("KOS_VA"))
                    Else                                                                                ' K: Fertigungsauftrag VOS_FA
                        .Item("STD") = iBSDec(dtKABKOA.Rows(I).Item("STD_FA")).ToString("###,###,##0.00")
                        If .Item("STD") = "0,00" Then .Item("STD") = ""
                        STU = iBSDec(dtKABKOA.Rows(I).Item("STD_FA"))
                        KOS = iBSDec(dtKABKOA.Rows(I).Item("KOS_FA"))
                    End If

                    If ART = "S" Then
                        ' For "S" rows, NET is ML times the chosen hours; for example, ML 10 and
                        ' 2.5 hours give 25.00.
                        NET = Math.Round(ML * STU, 2, MidpointRounding.AwayFromZero)    ' mit Stunden
                        .Item("NET") = NET.ToString("###,###,##0.00")
                        If .Item("NET") = "0,00" Then .Item("NET") = ""
                    Else
                        ' For cost rows, the NET cell shows a cost column chosen by checking
                        ' tsm_MH_FA first, then tsm_MH_VA, and otherwise KOS_D. The calculation
                        ' itself uses the KOS value picked in the branch above.
                        .Item("STD") = ""
                        If tsm_MH_FA.Checked Then
                            .Item("NET") = iBSDec(dtKABKOA.Rows(I).Item("KOS_FA")).ToString("###,###,##0.00")
                            If .Item("NET") = "0,00" Then .Item("NET") = ""
                        ElseIf tsm_MH_VA.Checked Then
                            .Item("NET") = iBSDec(dtKABKOA.Rows(I).Item("KOS_VA")).ToString("###,###,##0.00")
                            If .Item("NET") = "0,00" Then .Item("NET") = ""
                        Else
                            .Item("NET") = iBSDec(dtKABKOA.Rows(I).Item("KOS_D")).ToString("###,###,##0.00")
                            If .Item("NET") = "0,00" Then .Item("NET") = ""
                        End If
                        NET = KOS                                                       ' ohne Stunden aber KOSTEN
                    End If

                    ' KFAK scales only the calculation value; the NET cell keeps the figure from
                    ' before scaling. Each surcharge is the running total times its factor minus
                    ' one, so a factor of 1 gives zero and an empty cell. For example, NET 100
                    ' with ZF 1.2, BG 1.1, AG 1.05 and WU 1 gives GEM 20.00, BGA 12.00, AGA 6.60,
                    ' WUA 0.00 and SUM 138.60.
                    NET = Math.Round(NET * KF, 2, MidpointRounding.AwayFromZero)
                    GEM = Math.Round(NET * (ZF - 1), 2, MidpointRounding.AwayFromZero)
                    REC = Math.Round(NET + GEM, 2, MidpointRounding.AwayFromZero)
                    .Item("GEM") = GEM.ToString("###,###,##0.00")
                    If .Item("GEM") = "0,00" Then .Item("GEM") = ""

                    REC = Math.Round(NET + GEM, 2, MidpointRounding.AwayFromZero)
                    BGA = Math.Round(REC * (BG - 1), 2, MidpointRounding.AwayFromZero)
                    .Item("BGA") = BGA.ToString("###,###,##0.00")
                    If .Item("BGA") = "0,00" Then .Item("BGA") = ""

                    REC = Math.Round(NET + GEM + BGA, 2, MidpointRounding.AwayFromZero)
                    AGA = Math.Round(REC * (AG - 1), 2, MidpointRounding.AwayFromZero)
                    .Item("AGA") = AGA.ToString("###,###,##0.00")
                    If .Item("AGA") = "0,00" Then .Item("AGA") = ""

                    REC = Math.Round(NET + GEM + BGA + AGA, 2, MidpointRounding.AwayFromZero)
                    WUA = Math.Round(REC * (WU - 1), 2, MidpointRounding.AwayFromZero)
                    .Item("WUA") = WUA.ToString("###,###,##0.00")
                    If .Item("WUA") = "0,00" Then .Item("WUA") = ""

                    SUM = Math.Round(NET + GEM + BGA + AGA + WUA, 2, MidpointRounding.AwayFromZero)
                    .Item("SUM") = SUM.ToString("###,###,##0.00")
                    If .Item("SUM") = "0,00" Then .Item("SUM") = ""

                    ' UPR is SUM as a percentage of gpg, and is set to zero when gpg is zero; for
                    ' example, SUM 138.60 and gpg 1386 give 10.00. This blanking check compares
                    ' the number rather than its text, so it does not depend on the culture.
                    If gpg = 0 Then
                        UPR = 0
                    Else
                        UPR = Math.Round((SUM * 100) / gpg, 2, MidpointRounding.AwayFromZero)         ' 9.3.21
                    End If
                    .Item("UPR") = UPR.ToString("##0.00")
                    If UPR = 0 Then .Item("UPR") = ""

                    .Item("HKA") = iBSStr(dtKABKOA.Rows(I).Item("KA_SUM")).Trim
                    If .Item("HKA") <> "" Then UkaVorhanden = True

                    ' Rows with a blank KA_SUM are copied into dtHKA by parsing the formatted
                    ' cells back with iBSDec, so the copies carry the grid's two-decimal rounding
                    ' and blanking. The BGA, AGA and WUA cells go into the BGK, AGK and WUG
                    ' columns.
                    If iBSStr(dtKABKOA.Rows(I).Item("KA_SUM")).Trim = "" Then       ' Setzen der Hauptkostenart in DT füllen
                        drHKA = dtHKA.NewRow
                        drHKA("KNR") = iBSStr(dtKABKOA.Rows(I).Item("NUMMER")).Trim
                        drHKA("STD") = iBSDec(.Item("STD"))
                        drHKA("NET") = iBSDec(.Item("NET"))
                        drHKA("GEM") = iBSDec(.Item("GEM"))
                        drHKA("BGK") = iBSDec(.Item("BGA"))
                        drHKA("AGK") = iBSDec(.Item("AGA"))
                        drHKA("WUG") = iBSDec(.Item("WUA"))
                        drHKA("SUM") = iBSDec(.Item("SUM"))
                        drHKA("UPR") = iBSDec(.Item("UPR"))
                        dtHKA.Rows.Add(drHKA)
                    End If
                End With
            Next I

            ' The closing row carries only the label "***Gesamtsummen" with empty figures, and is
            ' added after all the rows sorted by NUMMER.
            Dim drw As DataRow                                                  ' SUMMENZEILE ANHÄNGEN
            drw = dtKABKOA.NewRow
            drw.Item("KNR") = ""
            drw.Item("KBZ") = "***Gesamtsummen"
            drw.Item("MLA") = ""
            drw.Item("MLB") = ""
            drw.Item("STD") = ""
            drw.Item("NET") = ""
            drw.Item("GEM") = ""
            drw.Item("BGA") = ""
            drw.Item("AGA") = ""
            drw.Item("WUA") = ""
            drw.Item("SUM") = ""
            drw.Item("UPR") = ""
            drw.Item("HKA") = ""

            dtKABKOA.Rows.Add(drw)

            ' Both grids are bound to the same DataTable, so they show the same rows.
            ZFANZ.DataSource = dtKABKOA                                         ' GRID GENERIEREN
            KAANZ.DataSource = dtKABKOA


            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            ' An exception during the calculation is reported and ends the method before
            ' L_PB_ANZ("AUS", 0) and L_HKA_SUM run; the Finally block still disposes cmd.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' Reached only when neither Try block returned early.
        L_HKA_SUM()                                                         ' ermitteln K?summen mit HK_Zuordnung
    End Sub

End Class
