' Fills the payment section of the LLDRUCK report data. It loads earlier KABPRA rows for the
' current company, project and KTR into dtKABPRA, then appends grouped rows to the POSITION table
' and fills text lines in the KOPF row. L_GRANL works in a fixed order: check DD_ART and SB_ARNR,
' load the data, write the 620 header rows, then either one block per earlier row or a single row
' from BABZUG, then the 629 totals, and last an optional 630 to 639 block for unpaid amounts. The
' toggles tsm_BRUAB, tsm_P13, Anlage_1 and CB_AOZ change how amounts are split and where they end
' up. All running sums are locals, so each call starts from zero.
Imports System.Math
Imports GL


Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Reads dtKABPRO.Rows(0) for NUMMER and the NL_PRO percentages, and the form fields Verbindung
    ''' and verteiler_nr for every row it adds. If dtKABPRO has no row, the Try around each detail
    ''' calculation swallows the failure and those fields stay empty.
    ''' </summary>
    Private Sub L_GRANL()

        ' Only the types A, T and S build this section. Any other DD_ART value returns before
        ' anything changes, including KZ_Anlage.
        If DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" Then Exit Sub
        ' For type A with SB_ARNR = 1 there is no lower number to list, so nothing is built. Types
        ' T and S go on, but at 1 the query finds no rows, so they only get past the empty check
        ' when BABZUG holds a value.
        If SB_ARNR.Value = 1 And DD_ART.Value = "A" Then Exit Sub

        ' Set before any data is loaded, so the flag stays "J" even when the method leaves at the
        ' empty-result check below.
        dtKOPF.Rows(0)("KZ_Anlage") = "J"
        ' WertKZAlt carries the current payment amount, WertZeitpunkt its date and WertZeitpunkt1
        ' the matching SSUM value. All three are reused for every payment slot and again in the
        ' BABZUG and open-amount paths.
        Dim Netto, MWST, WertKZAlt, WertZeitpunkt1, Wert2, WertZeitpunkt2 As Decimal
        Dim WertZeitpunkt As DateTime
        Dim ErhalteneZahlungen, ErhalteneZahlungenH, OffeneZahlungen, KostenNachlassAbzug, sndr As String
        Dim cmd As New Odbc.OdbcCommand
        Dim drKroGr As DataRow
        Dim nrow As Integer

        ' Summe Leistungsstand
        Dim dPos_a As Decimal = 0
        ' dPos_a through dPos_m add up the per-row XGruppe622 values for the 629 and 629.2 total
        ' rows. They only grow when the whole calculation block of a 622 row succeeds.
        Dim dPos_b As Decimal = 0
        Dim dPos_c As Decimal = 0
        Dim dPos_d As Decimal = 0
        Dim dPos_e As Decimal = 0
        Dim dPos_f As Decimal = 0
        Dim dPos_g As Decimal = 0
        Dim dPos_h As Decimal = 0
        Dim dPos_i As Decimal = 0
        Dim dPos_j As Decimal = 0
        Dim dPos_k As Decimal = 0
        Dim dPos_l As Decimal = 0
        Dim dPos_m As Decimal = 0

        ' An empty DD_KTR becomes "0", so the KTR parameter is never an empty string.
        Dim sKundenNummer As String = DD_KTR.Value
        If sKundenNummer = "" Then
            sKundenNummer = "0"
        End If

        Try
            ' DataAdapter.Fill opens a closed connection by itself and closes it again afterwards,
            ' so cnnPGMKAIBS only needs to be configured here.
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the two ABNR parameters match in the order
            ' they are added: first the upper bound SB_ARNR, then the lower bound 0. With SB_ARNR
            ' = 4 the query returns ABNR 1, 2 and 3, sorted by AZNR.
            cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? AND ABNR > ? ORDER BY AZNR ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = sKundenNummer
            cmd.Parameters.Add("ABNR", Odbc.OdbcType.Int).Value = SB_ARNR.Value
            cmd.Parameters.Add("ABNR", Odbc.OdbcType.Int).Value = 0
            cmd.CommandType = CommandType.Text
            daKABPRA.SelectCommand = cmd
            ' A fresh table is created on each call, so rows from an earlier call never mix in.
            ' The detail loop relies on the AZNR order when it looks at the row before.
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
            ' With no earlier rows and no BABZUG amount there is nothing to show. The Finally
            ' block still disposes the command.
            If dtKABPRA.Rows.Count = 0 And BABZUG.Value = "" Then
                Exit Sub
            End If
        Catch ex As Exception
            ' A load failure is only reported through Fehlermeldung. Execution goes on with
            ' whatever rows Fill had added to the new dtKABPRA.
            Dim st As New StackTrace
            Dim fehler As New Fehlermeldung(st, ex, False)
        Finally
            ' The command is disposed even on the early exit, while daKABPRA.SelectCommand still
            ' refers to it.
            If Not (cmd Is Nothing) Then cmd.Dispose()
        End Try

        ' The Then branch is empty, so L_GR999 runs in every case except when KundenKuerzel, in
        ' lower case, contains the given text.
        If GL.iBSVariable.GLDLLVar.KundenKuerzel.ToLower.IndexOf("valmetra") >= 0 Then
        Else
            L_GR999()
        End If

        ' Two header rows are appended before any detail row: GRUPPE 620 with the caption, and
        ' 620.2 with no text.
        drKroGr = LLDRUCK.Tables("POSITION").NewRow
        drKroGr("Verbindung") = Verbindung
        drKroGr("Verteiler") = verteiler_nr
        drKroGr("GRUPPE") = "620"
        drKroGr("OZ") = ""
        drKroGr("KURZTEXT") = "Abzüge aus Erhaltenen Zahlungen [BAR]"
        LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

        drKroGr = LLDRUCK.Tables("POSITION").NewRow
        drKroGr("Verbindung") = Verbindung
        drKroGr("Verteiler") = verteiler_nr
        drKroGr("GRUPPE") = "620.2"
        LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

        ' SummeBetragGesamt and SummeBetragNetto feed the 629 row. In the open-amount block,
        ' SummeBetragGesamt is reset and reused for net sums.
        Dim SummeBetragGesamt As Decimal = 0
        Dim SummeBetragNetto As Decimal = 0
        Dim SummeBetragMWST As Decimal = 0
        Dim SummeBetragSkonto As Decimal = 0

        ' X_Gesamt_Brutto_2, _Zahlung, _Skonto and _Differenz gather the AR_99 total line when
        ' Anlage_1 is set.
        Dim X_Gesamt_Leistungsstand As Decimal = 0
        Dim X_Gesamt_Nachlass_1 As Decimal = 0
        Dim X_Gesamt_Nachlass_2 As Decimal = 0
        Dim X_Gesamt_Leistungsstand_Neu As Decimal = 0
        Dim X_Gesamt_MW_EURO As Decimal = 0
        Dim X_Gesamt_Brutto_1 As Decimal = 0
        Dim X_Gesamt_Nachlass_9 As Decimal = 0
        Dim X_Gesamt_Brutto_2 As Decimal = 0
        Dim X_Gesamt_Skonto As Decimal = 0
        Dim X_Gesamt_Zahlung As Decimal = 0
        Dim X_Gesamt_Differenz As Decimal = 0

        ' An empty BABZUG means the amounts come from dtKABPRA. Any value in BABZUG replaces the
        ' whole per-row section with one row at a fixed divisor.
        If BABZUG.Value = "" Then
            Try
                ' For each earlier row this loop appends a 622 detail row, a 622.2 copy and up to
                ' six 624 payment rows. In tsm_BRUAB mode it also adds a 625 row for each payment
                ' that carries an SSUM amount.
                For nrow = 0 To dtKABPRA.Rows.Count - 1
                    ' Rows with KZ_STORNO S or D are left out here. The open-amount pass further
                    ' down also skips A.
                    If iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "D" Then
                        Continue For
                    End If

                    drKroGr = LLDRUCK.Tables("POSITION").NewRow
                    drKroGr("Verbindung") = Verbindung
                    drKroGr("Verteiler") = verteiler_nr
                    drKroGr("GRUPPE") = "622"
                    ' The caption joins ABNR, BNR, the RVOM date and RSUM_E. RSUM_E is formatted
                    ' with thousands grouping and two decimals, for example "2. AR [4711] vom ...
                    ' [Rechnungssumme: 12,345.60 €]". The grouping characters follow the current
                    ' culture.
                    drKroGr("KURZTEXT") = iBSStr(dtKABPRA.Rows(nrow).Item("ABNR")).Trim & ". AR [" & iBSStr(dtKABPRA.Rows(nrow).Item("BNR")).Trim & "] vom " & iBSDate(dtKABPRA.Rows(nrow).Item("RVOM")) & " [Rechnungssumme: " & iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E")).ToString("###,###,##0.00") & " €]"
                    drKroGr("XGruppe622_Belegnummer") = iBSStr(dtKABPRA.Rows(nrow).Item("BNR")).Trim
                    drKroGr("XGruppe622_Abschlagnummer") = iBSStr(dtKABPRA.Rows(nrow).Item("ABNR")).Trim
                    Try
                        ' Only the first ten characters of the date's default text are kept. If
                        ' iBSDate or Substring throws, the empty Catch leaves XGruppe622_AZ_Datum
                        ' unset and the row is still added.
                        WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM"))
                        drKroGr("XGruppe622_AZ_Datum") = WertZeitpunkt.ToString.Substring(0, 10)
                    Catch ex As Exception

                    End Try
                    ' Any exception in this block stops the remaining field assignments and the
                    ' dPos sums for this row, but the partly filled row is still added below.
                    Try
                        drKroGr("XGruppe622_Projektnummer") = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                        ' ABNR 1 takes LSTAND as it stands. Later numbers take the difference to
                        ' the LSTAND of the row before in dtKABPRA: LSTAND 30,000 on one row and
                        ' 45,000 on the next shows 15,000.00. If the first row has an ABNR other
                        ' than 1, Rows(nrow - 1) throws and the fields stay empty.
                        If iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 1 Then
                            drKroGr("XGruppe622_Leistungsstand") = iBSDec(dtKABPRA.Rows(nrow).Item("LSTAND")).ToString("###,###,##0.00")
                        Else
                            drKroGr("XGruppe622_Leistungsstand") = (iBSDec(dtKABPRA.Rows(nrow).Item("LSTAND")) - iBSDec(dtKABPRA.Rows(nrow - 1).Item("LSTAND"))).ToString("###,###,##0.00")
                        End If
                        ' Each step rounds to two places (midpoint away from zero), stores the
                        ' result as formatted text, and the next step reads that text back through
                        ' iBSDec. Worked through: Leistungsstand 10,000.00 with NL_PRO01 3 gives
                        ' Nachlass_1 300.00. NL_PRO02 2 on the remaining 9,700.00 gives 194.00, so
                        ' Leistungsstand_Neu is 9,506.00.
                        drKroGr("XGruppe622_Nachlass_1") = Math.Round(iBSDec(drKroGr("XGruppe622_Leistungsstand")) * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Dim Wert1 As Decimal = (iBSDec(drKroGr("XGruppe622_Leistungsstand")) - iBSDec(drKroGr("XGruppe622_Nachlass_1")))
                        drKroGr("XGruppe622_Nachlass_2") = Math.Round(Wert1 * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Leistungsstand_Neu") = (iBSDec(drKroGr("XGruppe622_Leistungsstand")) - iBSDec(drKroGr("XGruppe622_Nachlass_1")) - iBSDec(drKroGr("XGruppe622_Nachlass_2"))).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_MW_Proz") = iBSDec(dtKABPRA.Rows(nrow).Item("MWST")).ToString("##0.00")
                        ' MW_Euro applies the row's MWST percentage to Leistungsstand_Neu. At
                        ' 19.00, the 9,506.00 above gives 1,806.14, so Brutto1 is 11,312.14.
                        drKroGr("XGruppe622_MW_Euro") = Math.Round(iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu")) * iBSDec(drKroGr("XGruppe622_MW_Proz")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Brutto1") = (iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu")) + iBSDec(drKroGr("XGruppe622_MW_Euro"))).ToString("###,###,##0.00")
                        ' Nachlass_9 is computed on the net Leistungsstand_Neu and subtracted from
                        ' Brutto1. NL_PRO09 2 gives 190.12, so Brutto2 is 11,122.02.
                        drKroGr("XGruppe622_Nachlass_9") = Math.Round(iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu")) * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Brutto2") = (iBSDec(drKroGr("XGruppe622_Brutto1")) - iBSDec(drKroGr("XGruppe622_Nachlass_9"))).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Skonto") = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_E")).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Zahlung") = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E")).ToString("###,###,##0.00")
                        ' Differenz is Brutto2 less the ZSUM_E payment and the SSUM_E amount of
                        ' the same row. Only the first payment slot counts here; the other slots
                        ' appear in the 624 rows.
                        drKroGr("XGruppe622_Differenz") = (iBSDec(drKroGr("XGruppe622_Brutto2")) - iBSDec(drKroGr("XGruppe622_Zahlung")) - iBSDec(drKroGr("XGruppe622_Skonto"))).ToString("###,###,##0.00")

                        ' These sums are reached only if every assignment above succeeded, so a
                        ' failed row is shown but not totaled.
                        dPos_a = dPos_a + iBSDec(drKroGr("XGruppe622_Leistungsstand"))
                        dPos_b = dPos_b + iBSDec(drKroGr("XGruppe622_Nachlass_1"))
                        dPos_c = dPos_c + iBSDec(drKroGr("XGruppe622_Nachlass_2"))
                        dPos_d = dPos_d + iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu"))
                        dPos_e = dPos_e + iBSDec(drKroGr("XGruppe622_MW_Euro"))
                        dPos_f = dPos_f + iBSDec(drKroGr("XGruppe622_Brutto1"))
                        dPos_g = dPos_g + iBSDec(drKroGr("XGruppe622_Nachlass_9"))
                        dPos_j = dPos_j + iBSDec(drKroGr("XGruppe622_Brutto2"))
                        dPos_k = dPos_k + iBSDec(drKroGr("XGruppe622_Skonto"))
                        dPos_l = dPos_l + iBSDec(drKroGr("XGruppe622_Zahlung"))
                        dPos_m = dPos_m + iBSDec(drKroGr("XGruppe622_Differenz"))
                    Catch ex As Exception

                    End Try
                    ' Added whether or not the calculation block completed.
                    LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

                    ' The 622.2 row repeats the 622 values without KURZTEXT and is not added to
                    ' the dPos sums, so each earlier row counts once in the totals.
                    drKroGr = LLDRUCK.Tables("POSITION").NewRow
                    drKroGr("Verbindung") = Verbindung
                    drKroGr("Verteiler") = verteiler_nr
                    drKroGr("GRUPPE") = "622.2"
                    drKroGr("XGruppe622_Belegnummer") = iBSStr(dtKABPRA.Rows(nrow).Item("BNR")).Trim
                    drKroGr("XGruppe622_Abschlagnummer") = iBSStr(dtKABPRA.Rows(nrow).Item("ABNR")).Trim
                    Try
                        WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM"))
                        drKroGr("XGruppe622_AZ_Datum") = WertZeitpunkt.ToString.Substring(0, 10)
                    Catch ex As Exception

                    End Try
                    Try
                        drKroGr("XGruppe622_Projektnummer") = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                        If iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 1 Then
                            drKroGr("XGruppe622_Leistungsstand") = iBSDec(dtKABPRA.Rows(nrow).Item("LSTAND")).ToString("###,###,##0.00")
                        Else
                            drKroGr("XGruppe622_Leistungsstand") = (iBSDec(dtKABPRA.Rows(nrow).Item("LSTAND")) - iBSDec(dtKABPRA.Rows(nrow - 1).Item("LSTAND"))).ToString("###,###,##0.00")
                        End If
                        drKroGr("XGruppe622_Nachlass_1") = Math.Round(iBSDec(drKroGr("XGruppe622_Leistungsstand")) * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Dim Wert1 As Decimal = (iBSDec(drKroGr("XGruppe622_Leistungsstand")) - iBSDec(drKroGr("XGruppe622_Nachlass_1")))
                        drKroGr("XGruppe622_Nachlass_2") = Math.Round(Wert1 * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Leistungsstand_Neu") = (iBSDec(drKroGr("XGruppe622_Leistungsstand")) - iBSDec(drKroGr("XGruppe622_Nachlass_1")) - iBSDec(drKroGr("XGruppe622_Nachlass_2"))).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_MW_Proz") = iBSDec(dtKABPRA.Rows(nrow).Item("MWST")).ToString("##0.00")
                        drKroGr("XGruppe622_MW_Euro") = Math.Round(iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu")) * iBSDec(drKroGr("XGruppe622_MW_Proz")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Brutto1") = (iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu")) + iBSDec(drKroGr("XGruppe622_MW_Euro"))).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Nachlass_9") = Math.Round(iBSDec(drKroGr("XGruppe622_Leistungsstand_Neu")) * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Brutto2") = (iBSDec(drKroGr("XGruppe622_Brutto1")) - iBSDec(drKroGr("XGruppe622_Nachlass_9"))).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Skonto") = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM")).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Skonto") = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_E")).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Zahlung") = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E")).ToString("###,###,##0.00")
                        drKroGr("XGruppe622_Differenz") = (iBSDec(drKroGr("XGruppe622_Brutto2")) - iBSDec(drKroGr("XGruppe622_Zahlung")) - iBSDec(drKroGr("XGruppe622_Skonto"))).ToString("###,###,##0.00")
                    Catch ex As Exception

                    End Try
                    LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

                    ' AnlageSummiert is reset for each earlier row. Its RSUM_E, payments, SSUM
                    ' values and open amount then enter the X_Gesamt sums once, even though the
                    ' Anlage_1 block runs for every nonzero payment slot.
                    Dim AnlageSummiert As Boolean = False
                    ' Slot 1 reads ZSUM_E, ZVOM and SSUM_E. Slots 2 to 6 read the _1 to _5
                    ' columns.
                    For iWert = 1 To 6

                        If iWert = 1 Then
                            WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E"))
                            WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM"))
                            WertZeitpunkt1 = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_E"))
                            ' When BEZ_FIRMA contains the given text and BAR_EZ_NE_16 is nonzero,
                            ' the SSUM_E amount is added to the first slot's payment. A payment of
                            ' 980.00 with 20.00 is then handled as 1,000.00. Only the first slot
                            ' is changed.
                            If AppVar.BEZ_FIRMA.ToLower.IndexOf("mellavio") >= 0 And BAR_EZ_NE_16 <> 0 Then
                                WertKZAlt = WertKZAlt + WertZeitpunkt1
                            End If
                        ElseIf iWert = 2 Then
                            WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_1"))
                            WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM_1"))
                            WertZeitpunkt1 = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_1"))
                        ElseIf iWert = 3 Then
                            WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_2"))
                            WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM_2"))
                            WertZeitpunkt1 = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_2"))
                        ElseIf iWert = 4 Then
                            WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_3"))
                            WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM_3"))
                            WertZeitpunkt1 = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_3"))
                        ElseIf iWert = 5 Then
                            WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_4"))
                            WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM_4"))
                            WertZeitpunkt1 = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_4"))
                        ElseIf iWert = 6 Then
                            WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_5"))
                            WertZeitpunkt = iBSDate(dtKABPRA.Rows(nrow).Item("ZVOM_5"))
                            WertZeitpunkt1 = iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_5"))
                        End If

                        ' Slots with a zero payment produce no row; a negative amount still does.
                        If WertKZAlt <> 0 Then

                            ' With tsm_BRUAB the net is the payment less the SSUM amount, divided
                            ' by one plus the rate. Example: 1,190.00 paid, SSUM 23.80, MWST 19
                            ' gives 1,166.20 / 1.19 = 980.00 net and 1,190.00 - 980.00 - 23.80 =
                            ' 186.20 tax.
                            If tsm_BRUAB.Checked = True Then
                                Netto = Math.Round((WertKZAlt - WertZeitpunkt1) / (1 + iBSDec(dtKABPRA.Rows(nrow).Item("MWST")) / 100), 2, MidpointRounding.AwayFromZero)
                                MWST = WertKZAlt - Netto - WertZeitpunkt1
                                SummeBetragGesamt = SummeBetragGesamt + WertKZAlt
                                ' SummeBetragNetto grows in both branches. With tsm_P13 it is set
                                ' to the gross total at the total row.
                                SummeBetragNetto = SummeBetragNetto + Netto
                            Else
                                ' tsm_P13 treats the payment less the SSUM amount as entirely net,
                                ' so MWST comes out as 0. Otherwise the split matches the
                                ' tsm_BRUAB branch.
                                If tsm_P13.Checked = True Then
                                    Netto = WertKZAlt - WertZeitpunkt1
                                Else
                                    Netto = Math.Round((WertKZAlt - WertZeitpunkt1) / (1 + iBSDec(dtKABPRA.Rows(nrow).Item("MWST")) / 100), 2, MidpointRounding.AwayFromZero)
                                End If
                                MWST = WertKZAlt - Netto - WertZeitpunkt1
                                SummeBetragGesamt = SummeBetragGesamt + WertKZAlt
                                SummeBetragNetto = SummeBetragNetto + Netto
                            End If

                            ' One 624 row is added per nonzero slot. NR holds the slot number 1 to
                            ' 6, and the XGruppe624 fields keep unformatted decimals next to the
                            ' formatted texts.
                            drKroGr = LLDRUCK.Tables("POSITION").NewRow
                            drKroGr("Verbindung") = Verbindung
                            drKroGr("Verteiler") = verteiler_nr
                            drKroGr("GRUPPE") = "624"
                            drKroGr("NR") = iWert
                            drKroGr("KURZTEXT") = "[" & iBSDec((dtKABPRA.Rows(nrow).Item("MWST"))).ToString("##0.00") & " % / " & iBSDate(WertZeitpunkt) & "]"
                            ' The rate appears in KURZTEXT together with the payment date, in NL,
                            ' and in XGruppe624_Mwst_Prozent, each with two decimals and a percent
                            ' sign.
                            drKroGr("NL") = iBSDec((dtKABPRA.Rows(nrow).Item("MWST"))).ToString("##0.00") & " %"
                            drKroGr("XGruppe624_Mwst_Prozent") = iBSDec((dtKABPRA.Rows(nrow).Item("MWST"))).ToString("##0.00") & " %"
                            drKroGr("XGruppe624_Mwst_Betrag") = MWST.ToString("###,###,##0.00") & " €"


                            drKroGr("XGruppe624_Belegnummer") = iBSStr(dtKABPRA.Rows(nrow).Item("BNR")).Trim
                            drKroGr("XGruppe624_Abschlagnummer") = iBSStr(dtKABPRA.Rows(nrow).Item("ABNR")).Trim
                            'AZ-Datum
                            'XGruppe624_AZ_Datum
                            Try
                                ' Uses the same ten-character cut as the 622 row; a failure just
                                ' leaves the date empty.
                                drKroGr("XGruppe624_AZ_Datum") = WertZeitpunkt.ToString.Substring(0, 10)
                            Catch ex As Exception

                            End Try

                            'XGruppe624_Netto
                            drKroGr("XGruppe624_Netto") = Netto
                            'XGruppe624_MWST
                            drKroGr("XGruppe624_MWST") = MWST
                            'XGruppe624_Skonto
                            drKroGr("XGruppe624_Skonto") = WertZeitpunkt1
                            '"XGruppe624_Skonto"
                            SummeBetragSkonto = SummeBetragSkonto + WertZeitpunkt1
                            'XGruppe624_Brutto
                            drKroGr("XGruppe624_Brutto") = Netto + MWST + WertZeitpunkt1

                            ' Under tsm_P13 the values change after the XGruppe624 fields were
                            ' written: MWST becomes 0 and Netto becomes the full payment including
                            ' SSUM. That Netto is what EP shows in the layout without tsm_BRUAB.
                            If tsm_P13.Checked = True Then
                                MWST = 0
                                Netto = WertKZAlt
                            End If

                            ' In the tsm_BRUAB layout, EP holds the gross payment and S1 the net;
                            ' the other layout swaps them. Netto is recomputed from the current
                            ' MWST, so it reflects any tsm_P13 change made above.
                            If tsm_BRUAB.Checked Then
                                Netto = WertKZAlt - WertZeitpunkt1 - MWST

                                drKroGr("EP") = WertKZAlt.ToString("###,###,##0.00")
                                drKroGr("S1") = Netto.ToString("###,###,##0.00") & " €"
                                drKroGr("S2") = MWST.ToString("###,###,##0.00") & " €"
                                drKroGr("SK") = WertZeitpunkt1.ToString("###,###,##0.00") & " €"

                                'XAnlage_Brutto
                                drKroGr("XAnlage_Brutto") = WertKZAlt.ToString("###,###,##0.00")
                                'XAnlage_Netto
                                drKroGr("XAnlage_Netto") = Netto.ToString("###,###,##0.00")
                                'XAnlage_Mwst
                                drKroGr("XAnlage_Mwst") = MWST.ToString("###,###,##0.00")
                                'XAnlage_Brutto_ohne_Skonto
                                drKroGr("XAnlage_Brutto_ohne_Skonto") = (WertKZAlt - WertZeitpunkt1).ToString("###,###,##0.00")
                                'XAnlage_Netto_ohne_Skonto
                                drKroGr("XAnlage_Netto_ohne_Skonto") = Math.Round((WertKZAlt - WertZeitpunkt1) / (1 + iBSDec(dtKABPRA.Rows(nrow).Item("MWST")) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                'XAnlage_Mwst_ohne_Skonto
                                drKroGr("XAnlage_Mwst_ohne_Skonto") = (MWST - iBSDec(drKroGr("XAnlage_Skonto_Mwst"))).ToString("###,###,##0.00")

                                ' The 624 row is added before the optional 625 row, so the SSUM
                                ' split follows its payment.
                                LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

                                ' A nonzero SSUM value gets its own 625 row, split with mwst_satz
                                ' rather than the row's MWST column. At a mwst_satz of 19, 23.80
                                ' gives 20.00 net and 3.80 tax.
                                If WertZeitpunkt1 <> 0 Then
                                    drKroGr = LLDRUCK.Tables("POSITION").NewRow
                                    drKroGr("Verbindung") = Verbindung
                                    drKroGr("Verteiler") = verteiler_nr
                                    drKroGr("GRUPPE") = "625"
                                    'XAnlage_Skonto_Brutto
                                    drKroGr("XAnlage_Skonto_Brutto") = WertZeitpunkt1.ToString("###,###,##0.00")
                                    '"XAnlage_Skonto_Netto"
                                    drKroGr("XAnlage_Skonto_Netto") = Math.Round((WertZeitpunkt1) / (1 + mwst_satz / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    '"XAnlage_Skonto_Mwst"
                                    drKroGr("XAnlage_Skonto_Mwst") = (WertZeitpunkt1 - iBSDec(drKroGr("XAnlage_Skonto_Netto"))).ToString("###,###,##0.00")
                                    LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)
                                End If


                            Else
                                drKroGr("EP") = Netto.ToString("###,###,##0.00")
                                drKroGr("S1") = WertKZAlt.ToString("###,###,##0.00") & " €"
                                drKroGr("S2") = MWST.ToString("###,###,##0.00") & " €"
                                drKroGr("SK") = WertZeitpunkt1.ToString("###,###,##0.00") & " €"

                                'XAnlage_Brutto
                                drKroGr("XAnlage_Brutto") = WertKZAlt.ToString("###,###,##0.00")
                                'XAnlage_Netto
                                drKroGr("XAnlage_Netto") = Netto.ToString("###,###,##0.00")
                                'XAnlage_Mwst
                                drKroGr("XAnlage_Mwst") = MWST.ToString("###,###,##0.00")
                                'XAnlage_Skonto_Brutto
                                drKroGr("XAnlage_Skonto_Brutto") = WertZeitpunkt1.ToString("###,###,##0.00")
                                LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

                            End If


                            ' With Anlage_1, each earlier row becomes one fixed-width text line in
                            ' KOPF of 82 characters. The columns are date 12 and Belegnummer 12
                            ' (left-aligned), then ARNr 4, RSumme 12, Zahlung 12, Skonto 12, MWP 6
                            ' and open amount 12 (right-aligned). Padding never cuts longer
                            ' values, so those push the following columns to the right.
                            If Anlage_1 = True Then
                                LLDRUCK.Tables("KOPF").Rows(0).Item("AR_00") = "Aufstellung der Abschlagszahlungen:"

                                ' The open amount is RSUM_E minus all six payment columns. RSUM_E
                                ' 5,000.00 with ZSUM_E 3,000.00 and ZSUM_1 1,500.00 leaves 500.00.
                                Dim OffenerBetrag As String = (iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E")) - iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E")) - iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_1")) - iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_2")) - iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_3")) - iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_4")) - iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_5"))).ToString("###,###,##0.00")
                                ' Date, Belegnummer and Abschlagnummer are read back from drKroGr,
                                ' the row built last, not from dtKABPRA.
                                Dim ZAZ As String = iBSStr(drKroGr("XGruppe624_AZ_Datum")).PadRight(12)
                                Dim Belegnummer As String = iBSStr(drKroGr("XGruppe624_Belegnummer")).PadRight(12)
                                Dim ARNr As String = iBSStr(drKroGr("XGruppe624_Abschlagnummer")).PadLeft(4)
                                Dim RSumme As String = iBSStr(iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E")).ToString("###,###,##0.00")).PadLeft(12)
                                If Not AnlageSummiert Then X_Gesamt_Brutto_2 = X_Gesamt_Brutto_2 + iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E"))
                                Dim Zahlung As String = (iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E")) + iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_1")) + iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_2")) + iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_3")) + iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_4")) + iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_5"))).ToString("###,###,##0.00")
                                ' Zahlung and Skonto are summed over all six slots as formatted
                                ' text. The totals read that text back through iBSDec before it is
                                ' padded.
                                If Not AnlageSummiert Then X_Gesamt_Zahlung = X_Gesamt_Zahlung + iBSDec(Zahlung)
                                Zahlung = iBSStr(Zahlung).PadLeft(12)
                                Dim Skonto As String = (iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_E")) + iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_1")) + iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_2")) + iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_3")) + iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_4")) + iBSDec(dtKABPRA.Rows(nrow).Item("SSUM_5"))).ToString("###,###,##0.00")
                                If Not AnlageSummiert Then X_Gesamt_Skonto = X_Gesamt_Skonto + iBSDec(Skonto)
                                Skonto = iBSStr(Skonto).PadLeft(12)
                                Dim MWP As String = iBSStr(iBSDec(dtKABPRA.Rows(nrow).Item("MWST")).ToString("##0.00")).PadLeft(6)
                                Dim OffenesBrutto As String = OffenerBetrag.PadLeft(12)
                                If Not AnlageSummiert Then X_Gesamt_Differenz = X_Gesamt_Differenz + iBSDec(OffenerBetrag)
                                AnlageSummiert = True

                                Dim ZeileAR As String
                                ZeileAR = ZAZ & Belegnummer & ARNr & RSumme & Zahlung & Skonto & MWP & OffenesBrutto

                                ' ABNR 1 to 10 select AR_01 to AR_10; a higher ABNR gets no line.
                                ' Because this block runs for each nonzero slot, the same field is
                                ' written again with identical text.
                                If iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 1 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_01") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 2 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_02") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 3 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_03") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 4 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_04") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 5 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_05") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 6 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_06") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 7 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_07") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 8 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_08") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 9 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_09") = ZeileAR
                                ElseIf iBSInt(dtKABPRA.Rows(nrow).Item("ABNR")) = 10 Then
                                    LLDRUCK.Tables("KOPF").Rows(0).Item("AR_10") = ZeileAR
                                End If
                            End If
                        End If

                    Next

                Next

            Catch ex As Exception
                ' Any error in the per-row section is reported and ends the method, so no 629
                ' totals and no open-amount block are produced.
                Dim st As New StackTrace
                Dim fehler As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try

        Else

            ' BABZUG is taken as one gross amount and split with the fixed divisor 1.19, which
            ' matches the "19 %" label: 119.00 gives 100.00 net and 19.00 tax. With tsm_BRUAB the
            ' total adds the gross, otherwise the net. SummeBetragNetto is left unchanged on this
            ' path.
            WertKZAlt = iBSDec(BABZUG.Value)
            If tsm_BRUAB.Checked Then
                Netto = CDec(Math.Round(WertKZAlt / 1.19, 2, MidpointRounding.AwayFromZero))

                MWST = WertKZAlt - Netto
                SummeBetragGesamt = SummeBetragGesamt + WertKZAlt
            Else
                Netto = CDec(Math.Round(WertKZAlt / 1.19, 2, MidpointRounding.AwayFromZero))

                MWST = WertKZAlt - Netto
                SummeBetragGesamt = SummeBetragGesamt + Netto
            End If

            drKroGr = LLDRUCK.Tables("POSITION").NewRow
            drKroGr("Verbindung") = Verbindung
            drKroGr("Verteiler") = verteiler_nr
            drKroGr("GRUPPE") = "624"
            ' NR stays empty because this row stands for no payment slot.
            drKroGr("NR") = ""
            drKroGr("KURZTEXT") = "[19 %]"
            drKroGr("NL") = "19 %"

            If tsm_BRUAB.Checked Then
                drKroGr("EP") = WertKZAlt.ToString("###,###,##0.00")
                drKroGr("S1") = Netto.ToString("###,###,##0.00") & " €"
                drKroGr("S2") = MWST.ToString("###,###,##0.00") & " €"
            Else
                drKroGr("EP") = Netto.ToString("###,###,##0.00")
                drKroGr("S1") = WertKZAlt.ToString("###,###,##0.00") & " €"
                drKroGr("S2") = MWST.ToString("###,###,##0.00") & " €"
            End If
            LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

        End If


        ' The AR_99 line lines up with AR_01 to AR_10. It leaves the date, Belegnummer, ARNr and
        ' MWP columns blank and shows the X_Gesamt sums instead.
        If Anlage_1 = True Then
            Dim LeerzeichenSummeARNR As String = ""
            Dim ZAZ As String = iBSStr(LeerzeichenSummeARNR).PadRight(12)
            Dim Belegnummer As String = iBSStr(LeerzeichenSummeARNR).PadRight(12)
            Dim ARNr As String = iBSStr(LeerzeichenSummeARNR).PadLeft(4)
            Dim RSumme As String = iBSStr(X_Gesamt_Brutto_2.ToString("###,###,##0.00")).PadLeft(12)
            Dim Zahlung As String = iBSStr(X_Gesamt_Zahlung.ToString("###,###,##0.00")).PadLeft(12)
            Dim Skonto As String = iBSStr(X_Gesamt_Skonto.ToString("###,###,##0.00")).PadLeft(12)
            Dim MWP As String = iBSStr(LeerzeichenSummeARNR).PadLeft(6)
            Dim OffenesBrutto As String = iBSStr(X_Gesamt_Differenz.ToString("###,###,##0.00")).PadLeft(12)
            Dim ZeileAR As String
            ZeileAR = ZAZ & Belegnummer & ARNr & RSumme & Zahlung & Skonto & MWP & OffenesBrutto
            ' Written even when no earlier row was listed, in which case it holds 0.00 totals.
            LLDRUCK.Tables("KOPF").Rows(0).Item("AR_99") = ZeileAR
        End If


        ' The 629 total row shows the collected payments in GP, their split into net, tax and SSUM
        ' sums, and then the dPos sums of the 622 rows.
        drKroGr = LLDRUCK.Tables("POSITION").NewRow
        drKroGr("Verbindung") = Verbindung
        drKroGr("Verteiler") = verteiler_nr
        drKroGr("GRUPPE") = "629"
        drKroGr("OZ") = ""
        drKroGr("KURZTEXT") = "Summe der erhaltenen Zahlungen"
        drKroGr("GP") = SummeBetragGesamt.ToString("###,###,##0.00")

        ' XGruppe629_Netto
        If tsm_P13.Checked Then SummeBetragNetto = SummeBetragGesamt
        ' Under tsm_P13 the net total is set equal to the total just above, so the tax columns
        ' show 0.00.
        drKroGr("XGruppe629_Netto") = SummeBetragNetto
        ' XGruppe629_MWST
        drKroGr("XGruppe629_MWST") = (SummeBetragGesamt - SummeBetragNetto)
        ' XGruppe629_Skonto
        drKroGr("XGruppe629_Skonto") = SummeBetragSkonto


        ' Tax is derived as total minus net, not summed per row. With tsm_BRUAB, 1,190.00 and
        ' 980.00 give 210.00, which includes the 23.80 SSUM amount.
        drKroGr("XGruppe629_Netto_A") = SummeBetragNetto.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Mwst_A") = (SummeBetragGesamt - SummeBetragNetto).ToString("###,###,##0.00")
        drKroGr("XGruppe629_Brutto_A") = SummeBetragGesamt.ToString("###,###,##0.00")

        drKroGr("XGruppe629_Summe_Leistungsstand") = dPos_a.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Nachlass_1") = dPos_b.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Nachlass_2") = dPos_c.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Leistungsstand_Neu") = dPos_d.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_MW_EURO") = dPos_e.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Brutto1") = dPos_f.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Nachlass_9") = dPos_g.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Brutto2") = dPos_j.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Skonto") = dPos_k.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Zahlung") = dPos_l.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Differenz") = dPos_m.ToString("###,###,##0.00")

        LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

        ' The 629.2 row repeats only the dPos sums, without GP or the net and tax split.
        drKroGr = LLDRUCK.Tables("POSITION").NewRow
        drKroGr("Verbindung") = Verbindung
        drKroGr("Verteiler") = verteiler_nr
        drKroGr("GRUPPE") = "629.2"

        drKroGr("XGruppe629_Summe_Leistungsstand") = dPos_a.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Nachlass_1") = dPos_b.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Nachlass_2") = dPos_c.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Leistungsstand_Neu") = dPos_d.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_MW_EURO") = dPos_e.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Brutto1") = dPos_f.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Nachlass_9") = dPos_g.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Brutto2") = dPos_j.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Skonto") = dPos_k.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Zahlung") = dPos_l.ToString("###,###,##0.00")
        drKroGr("XGruppe629_Summe_Differenz") = dPos_m.ToString("###,###,##0.00")

        LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

        ' With Anlage_1 the section lives in the KOPF AR lines instead. Every POSITION row whose
        ' GRUPPE compares as text from "600" up to but not including "640" (so "622.2" counts) is
        ' removed, along with any "999" row, including the rows built above. Walking from the end
        ' keeps the remaining indexes valid while rows drop out. A row that fails the comparison
        ' or the delete is skipped.
        If Anlage_1 = True Then
            For nrow22 As Integer = LLDRUCK.Tables("POSITION").Rows.Count - 1 To 0 Step -1
                Try
                    If (LLDRUCK.Tables("POSITION").Rows(nrow22).Item("GRUPPE") >= "600" And LLDRUCK.Tables("POSITION").Rows(nrow22).Item("GRUPPE") < "640") Or LLDRUCK.Tables("POSITION").Rows(nrow22).Item("GRUPPE") = "999" Then
                        Try
                            LLDRUCK.Tables("POSITION").Rows(nrow22).Delete()
                        Catch ex As Exception

                        End Try
                    End If
                Catch ex As Exception

                End Try
            Next
        End If


        ' The open-amount section follows only when CB_AOZ is checked. It ignores BABZUG and works
        ' from dtKABPRA again.
        If CB_AOZ.Checked = False Then Exit Sub
        Dim WertUnterschied As Boolean = False

        Try
            ' Looks for any row not marked S, D or A whose six payments do not add up to RSUM_E.
            ' The first such row is enough to show the section.
            For nrow = 0 To dtKABPRA.Rows.Count - 1
                If iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "D" Or iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "A" Then
                    Continue For
                End If
                Dim Wert As Decimal
                Wert = iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E")) + _
                       iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_1")) + _
                       iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_2")) + _
                       iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_3")) + _
                       iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_4")) + _
                       iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_5"))
                ' The comparison is exact on decimals, so a gap of 0.01 already counts.
                If Wert <> iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E")) Then
                    WertUnterschied = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        If WertUnterschied = True Then
            drKroGr = LLDRUCK.Tables("POSITION").NewRow
            drKroGr("Verbindung") = Verbindung
            drKroGr("Verteiler") = verteiler_nr
            drKroGr("GRUPPE") = "630"
            drKroGr("OZ") = ""
            drKroGr("KURZTEXT") = "Abzüge aus Offenen Zahlungen aus BAR"
            LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

            ' From here SummeBetragGesamt gathers the net open amounts and SummeBetragAnzeigen the
            ' gross ones, both for the 639 row.
            SummeBetragGesamt = 0
            Dim SummeBetragAnzeigen As Decimal = 0
            Try
                For nrow = 0 To dtKABPRA.Rows.Count - 1
                    If iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "D" Or iBSStr(dtKABPRA.Rows(nrow).Item("KZ_STORNO")).Trim = "A" Then
                        Continue For
                    End If
                    ' The open amount is negative when payments exceed RSUM_E; any nonzero result
                    ' is listed.
                    WertKZAlt = iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E")) - _
                                iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_E")) - _
                                iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_1")) - _
                                iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_2")) - _
                                iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_3")) - _
                                iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_4")) - _
                                iBSDec(dtKABPRA.Rows(nrow).Item("ZSUM_5"))
                    If WertKZAlt <> 0 Then
                        ' Each listed row gets a 632 caption row followed by a 634 amount row with
                        ' EP net, S1 gross and S2 tax.
                        drKroGr = LLDRUCK.Tables("POSITION").NewRow
                        drKroGr("Verbindung") = Verbindung
                        drKroGr("Verteiler") = verteiler_nr
                        drKroGr("GRUPPE") = "632"
                        ' This caption uses AZNR where the 622 caption uses ABNR.
                        drKroGr("KURZTEXT") = iBSStr(dtKABPRA.Rows(nrow).Item("AZNR")).Trim & ". AR [" & iBSStr(dtKABPRA.Rows(nrow).Item("BNR")).Trim & "] vom " & iBSDate(dtKABPRA.Rows(nrow).Item("RVOM")) & " [Rechnungssumme: " & iBSDec(dtKABPRA.Rows(nrow).Item("RSUM_E")).ToString("###,###,##0.00") & " €]"
                        LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

                        SummeBetragAnzeigen = SummeBetragAnzeigen + WertKZAlt

                        ' The net is the open amount divided by one plus the row's rate, with no
                        ' SSUM deduction. 595.00 at 19 gives 500.00 net and 95.00 tax.
                        Netto = Math.Round(WertKZAlt / (1 + iBSDec(dtKABPRA.Rows(nrow).Item("MWST")) / 100), 2, MidpointRounding.AwayFromZero)
                        MWST = WertKZAlt - Netto
                        SummeBetragGesamt = SummeBetragGesamt + Netto

                        drKroGr = LLDRUCK.Tables("POSITION").NewRow
                        drKroGr("Verbindung") = Verbindung
                        drKroGr("Verteiler") = verteiler_nr
                        drKroGr("GRUPPE") = "634"
                        drKroGr("NL") = iBSDec((dtKABPRA.Rows(nrow).Item("MWST"))).ToString("##0.00") & " %"
                        drKroGr("EP") = Netto.ToString("###,###,##0.00")
                        drKroGr("S1") = WertKZAlt.ToString("###,###,##0.00") & " €"
                        drKroGr("S2") = MWST.ToString("###,###,##0.00") & " €"
                        LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

                    End If

                Next


            Catch ex As Exception
                ' An error stops before the 639 total row, leaving the 630 row and any 632 and 634
                ' rows without a total.
                Dim st As New StackTrace
                Dim fehler As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try

            ' GP shows the net sum and S1 the gross sum of the open amounts listed above.
            drKroGr = LLDRUCK.Tables("POSITION").NewRow
            drKroGr("Verbindung") = Verbindung
            drKroGr("Verteiler") = verteiler_nr
            drKroGr("GRUPPE") = "639"
            drKroGr("OZ") = ""
            drKroGr("KURZTEXT") = "Summe der offenen Zahlungen"
            drKroGr("GP") = SummeBetragGesamt.ToString("###,###,##0.00")
            drKroGr("S1") = SummeBetragAnzeigen.ToString("###,###,##0.00") & " €"
            LLDRUCK.Tables("POSITION").Rows.Add(drKroGr)

        End If


    End Sub

End Class
