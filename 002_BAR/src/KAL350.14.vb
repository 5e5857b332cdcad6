' Builds the received-payments deduction section of a billing printout. L_GREZB reads earlier bill
' records from KABPRA over ODBC, subtracts their payments from the running subtotal gpn, and
' appends POSITION rows (groups 520 to 529) to the LLDRUCK print dataset; in the prepayment case
' it fills the KOPF row instead. Form controls choose the path: SB_ARNR and DD_ART select the
' prepayment case, CB_AEZ and DD_ART gate the section, BABZUG replaces the lookup with one typed
' amount, tsm_BRUAB picks gross or net deduction, CB_ANL suppresses detail rows and tsm_DB stops
' before the summary rows. Results stay in shared fields such as gpn, ezb, ezn, ezm, the
' BAR_EZ/BAR_SK rate totals and ZUGFeRD_Erhalten, and gpn is reduced in place rather than set.
Imports GL.MODULE1
Imports GL.GLModule
Imports VS

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every call first clears ezn, ezm and the twelve BAR_EZ/BAR_SK rate totals, so amounts from a
    ''' previous run never carry over; ezb and sbr are reset later, only on the paths that use them.
    ''' </summary>
    Private Sub L_GREZB()

        Dim mwst As Decimal = Decimal.Zero
        ezn = Decimal.Zero
        ezm = Decimal.Zero
        BAR_EZ_NE_16 = Decimal.Zero
        BAR_EZ_MW_16 = Decimal.Zero
        BAR_EZ_BR_16 = Decimal.Zero
        BAR_SK_NE_16 = Decimal.Zero
        BAR_SK_MW_16 = Decimal.Zero
        BAR_SK_BR_16 = Decimal.Zero
        BAR_EZ_NE_19 = Decimal.Zero
        BAR_EZ_MW_19 = Decimal.Zero
        BAR_EZ_BR_19 = Decimal.Zero
        BAR_SK_NE_19 = Decimal.Zero
        BAR_SK_MW_19 = Decimal.Zero
        BAR_SK_BR_19 = Decimal.Zero


        ' When FIBUCHMerker is True only the resets above run: no rows are added, and gpn, ezb and
        ' ZUGFeRD_Erhalten keep their earlier values.
        If FIBUCHMerker = False Then
            '*************************************
            '*         berechnen alle bisher      *
            '*        angewiesenen Zahlungen      *   
            '*************************************
            '*         bekanntgegebene RS         * 
            '************************************* 

            Dim rdr As DataRow
            Dim ZSumme As Decimal
            Dim aktuelles_ZVom As Date
            Dim netto As Decimal
            Dim cmd As Odbc.OdbcCommand
            Dim mwst_aus_EZ As Decimal
            Dim bruttoEZ As Decimal
            Dim nettoEZ As Decimal

            '******************************************************
            '*         Sind Vorauszahlungen enthalten 524 ?
            '******************************************************

            If SB_ARNR.Value = 1 And (DD_ART.Value = "A") Then

                ' Prepayment case for the first bill of kind A: reads the record with KTR "0" and
                ' AZNR 0. ODBC binds positional ? markers, so parameters must be added in
                ' placeholder order; their names are not matched.
                cmd = New Odbc.OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = "0"
                    cmd.Parameters.Add("AZNR", Odbc.OdbcType.Int).Value = 0

                    cmd.CommandType = CommandType.Text
                    daKABPRA.SelectCommand = cmd


                    dtKABPRA = New DataTable
                    daKABPRA.Fill(dtKABPRA)

                    ' If no prepayment record exists, control falls through to the normal
                    ' deduction logic below.
                    If dtKABPRA.Rows.Count > 0 Then
                        bruttoEZ = iBSDec(dtKABPRA.Rows(0).Item("RSUM_E"))
                        ' Net is backed out of gross by the record's rate, e.g. 1190.00 at 19
                        ' gives 1190 / 1.19 = 1000.00 and VAT 190.00. VAT is taken as the
                        ' difference, so net plus VAT always equals gross to the cent.
                        nettoEZ = System.Math.Round(bruttoEZ / (1 + (iBSDec(dtKABPRA.Rows(0).Item("MWST")) / 100)), 2, MidpointRounding.AwayFromZero)
                        mwst_aus_EZ = bruttoEZ - nettoEZ



                        '***************************************************
                        '*           in Druckdaten übernehmen
                        '***************************************************
                        LLDRUCK.Tables("KOPF").Rows(0).Item("Vorauszahlung_Brutto") = bruttoEZ.ToString("###,###,##0.00")
                        ' The ###,###,##0.00 pattern always prints two decimals and a leading
                        ' zero, with separators taken from the current culture.
                        LLDRUCK.Tables("KOPF").Rows(0).Item("Vorauszahlung_Netto") = nettoEZ.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0).Item("Vorauszahlung_Mwst") = mwst_aus_EZ.ToString("###,###,##0.00")

                        '***************************************************
                        '*           Vorauszahlung alleine ausgeben
                        '*
                        '***************************************************

                        gpn -= bruttoEZ
                        ' The prepayment is deducted gross and printed on its own; Exit Sub inside
                        ' Try still runs the Finally block, so the command is disposed.
                        ezb = bruttoEZ

                        Exit Sub

                    End If

                Catch ex As Exception
                    ' Errors are passed to GL.Fehlermeldung and execution continues after the
                    ' block, so a failed prepayment lookup falls through to the checks below.
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If (Not cmd Is Nothing) Then
                        cmd.Dispose()
                    End If
                End Try

            End If


            '******************************************************
            '*         nur bestimmte Abrechnungsnummer anzeigen
            '******************************************************
            If CB_AEZ.Checked = False Then
                ' The section is printed only when CB_AEZ is checked and the kind is A, T, S or N.
                Exit Sub
            End If
            If (DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" And DD_ART.Value <> "N") Then
                Exit Sub
            End If


            '******************************************************
            '*         Sind Vorauszahlungen enthalten 524 ?
            '******************************************************

            If SB_ARNR.Value = 1 And (DD_ART.Value = "A") And (iBSDec(BABZUG.Value) = 0) Then
                '***************************************************
                '*           Vorauszahlung ist mit enthalten
                '*           diese wurde oben schon gedruckt
                '*           (ohne MwSt.)
                '*           also hier NICHT mehr drucken
                '***************************************************

                Exit Sub

            End If


            ' Kind N without a typed amount prints nothing. In every other case earlier bills are
            ' read, even when BABZUG holds an amount, though that path later ignores them.
            If DD_ART.Value = "N" And (iBSDec(BABZUG.Value) = 0) Then
                Exit Sub

            Else

                '******************************************************
                '*         gewünschte Abrechnungsnummer lesen
                '*
                '* (Rechnungssumme und Reststellung wurden gelesen,
                '*  die Abzüge müssen wieder abgezogen werden)
                '*
                '******************************************************
                Dim KTR As String
                ' An empty cost-unit selection defaults to "0", the same KTR used for the
                ' prepayment record.
                KTR = DD_KTR.Value
                If KTR = "" Then
                    KTR = "0"
                End If

                cmd = New Odbc.OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    ' Selects the bills numbered from 1 up to SB_ARNR minus 1, in AZNR order; e.g.
                    ' SB_ARNR 4 returns ABNR 1, 2 and 3. Both bounds bind to parameters named
                    ' ABNR, and only their order (upper bound first) ties them to the markers.
                    cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? AND ABNR > ? ORDER BY AZNR ASC"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = KTR
                    cmd.Parameters.Add("ABNR", Odbc.OdbcType.Int).Value = SB_ARNR.Value
                    cmd.Parameters.Add("ABNR", Odbc.OdbcType.Int).Value = 0

                    cmd.CommandType = CommandType.Text
                    daKABPRA.SelectCommand = cmd

                    dtKABPRA = New DataTable

                    daKABPRA.Fill(dtKABPRA)

                    ' With no earlier bills and no typed amount the section is skipped, so not
                    ' even the 520 header is added.
                    If dtKABPRA.Rows.Count = 0 And BABZUG.Value = "" Then
                        Exit Sub
                    End If

                Catch ex As Exception
                    ' After a reported error execution continues and prints from whatever dtKABPRA
                    ' then holds.
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If (Not cmd Is Nothing) Then
                        cmd.Dispose()
                    End If
                End Try

            End If

            '***************************************************
            '*           neue Tabellenzeile
            '***************************************************

            rdr = LLDRUCK.Tables("POSITION").NewRow


            ' Holds the discount total of one bill. It is recomputed for each bill and zeroed when
            ' booked.
            Dim brutto_Skonto_erhaltene_Zahlungen As Decimal

            ' CB_ANL checked suppresses every detail row (520, 522 and 524); the totals are still
            ' computed.
            If CB_ANL.Checked = False Then
                rdr.Item("Verbindung") = Verbindung
                rdr.Item("Verteiler") = verteiler_nr
                rdr.Item("GRUPPE") = "520"
                rdr.Item("OZ") = ""
                rdr.Item("KURZTEXT") = "Abzüge aus Erhaltenen Zahlungen [BAR]"
                LLDRUCK.Tables("POSITION").Rows.Add(rdr)
            End If


            ' Shared results reset for this run; sbr accumulates RSUM_E of every bill that passes
            ' the filters below.
            ezb = 0D
            ezs = 0D
            sbr = 0D


            ZSumme = 0
            netto = 0
            mwst_aus_EZ = 0
            nettoEZ = 0
            brutto_Skonto_erhaltene_Zahlungen = 0


            ' An empty BABZUG means payments come from the stored records; otherwise the single
            ' typed amount is deducted.
            If BABZUG.Value = "" Then

                Try

                    ' Cancelled bills (KZ_STORNO S or D) are skipped entirely: no 522 row, no sbr
                    ' amount, no deductions.
                    For i As Int32 = 0 To dtKABPRA.Rows.Count - 1

                        If (iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "S") Or iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "D" Then
                            Continue For
                        End If


                        '*******************************************************************
                        '* bei den Eh 19%
                        '* nur Rechnungen mit 19% Mehrwertsteuer drucken

                        If AppVar.BEZ_FIRMA.ToLower.IndexOf("obvito") >= 0 And iBSDec(dtKABPRA.Rows(i).Item("MWST")) <> mwst_satz Then
                            ' For one configured company name, only bills at the current rate
                            ' mwst_satz are taken, so a run at 19 % ignores 16 % bills.
                            Continue For
                        End If

                        ' The 522 row labels each bill with its number, BNR, date and gross total.
                        If CB_ANL.Checked = False Then

                            rdr = LLDRUCK.Tables("POSITION").NewRow()

                            rdr.Item("Verbindung") = Verbindung
                            rdr.Item("Verteiler") = verteiler_nr
                            rdr.Item("GRUPPE") = "522"
                            rdr.Item("KURZTEXT") = iBSStr(dtKABPRA.Rows(i).Item("ABNR")).Trim & ". AR [" & iBSStr(dtKABPRA.Rows(i).Item("BNR")).Trim & "] vom " & iBSDate(dtKABPRA.Rows(i).Item("RVOM")) & " [Rechnungssumme: " & iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")).ToString("###,###,##0.00") & " €]"

                            LLDRUCK.Tables("POSITION").Rows.Add(rdr)

                        End If

                        ' Cash discount is summed over all six slots of this invoice. It is added
                        ' to the totals at the first paid slot, so each invoice counts once.
                        brutto_Skonto_erhaltene_Zahlungen = iBSDec(dtKABPRA.Rows(i).Item("SSUM_E")) + iBSDec(dtKABPRA.Rows(i).Item("SSUM_1")) + iBSDec(dtKABPRA.Rows(i).Item("SSUM_2")) + iBSDec(dtKABPRA.Rows(i).Item("SSUM_3")) + iBSDec(dtKABPRA.Rows(i).Item("SSUM_4")) + iBSDec(dtKABPRA.Rows(i).Item("SSUM_5"))

                        '*** erste Einzahlung
                        sbr += (iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")))

                        ' Each record holds six payment slots: ZSUM_E with ZVOM, then ZSUM_1 to
                        ' ZSUM_5 with ZVOM_1 to ZVOM_5; j selects one, and empty slots (zero) add
                        ' nothing.
                        For j As Int32 = 1 To 6

                            If j = 1 Then
                                ZSumme = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E"))
                                aktuelles_ZVom = iBSDate(dtKABPRA.Rows(i).Item("ZVOM"))
                            ElseIf j = 2 Then
                                ZSumme = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_1"))
                                aktuelles_ZVom = iBSDate(dtKABPRA.Rows(i).Item("ZVOM_1"))
                            ElseIf j = 3 Then
                                ZSumme = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_2"))
                                aktuelles_ZVom = iBSDate(dtKABPRA.Rows(i).Item("ZVOM_2"))
                            ElseIf j = 4 Then
                                ZSumme = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_3"))
                                aktuelles_ZVom = iBSDate(dtKABPRA.Rows(i).Item("ZVOM_3"))
                            ElseIf j = 5 Then
                                ZSumme = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_4"))
                                aktuelles_ZVom = iBSDate(dtKABPRA.Rows(i).Item("ZVOM_4"))
                            ElseIf j = 6 Then
                                ZSumme = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_5"))
                                aktuelles_ZVom = iBSDate(dtKABPRA.Rows(i).Item("ZVOM_5"))
                            End If

                            If ZSumme <> 0 Then                  '*** es gab zuvor berechnete Einzahlung bzw. Skonto
                                ' With tsm_BRUAB checked the gross payment is taken off gpn and
                                ' netto and the rate totals are filled. With it unchecked only the
                                ' net part is deducted, and ezn, ezm and the BAR_EZ/BAR_SK totals
                                ' stay untouched.
                                If tsm_BRUAB.Checked Then        'skto abziehen
                                    mwst = iBSDec(dtKABPRA.Rows(i).Item("MWST"))
                                    ' mwst_satz_eh ends up holding the rate of the last paid slot
                                    ' processed in gross mode.
                                    mwst_satz_eh = iBSDec(dtKABPRA.Rows(i).Item("MWST"))
                                    'skto abziehen
                                    If mwst = 16 Then
                                        ' Both branches use the same formula, e.g. a payment of
                                        ' 500.00 at 16 gives 500 / 1.16 = 431.034…, rounded away
                                        ' from zero to 431.03, and VAT 68.97.
                                        nettoEZ = System.Math.Round(ZSumme / (1 + (mwst / 100)), 2, MidpointRounding.AwayFromZero)
                                        mwst_aus_EZ = ZSumme - nettoEZ

                                    Else
                                        nettoEZ = System.Math.Round(ZSumme / (1 + (mwst / 100)), 2, MidpointRounding.AwayFromZero)
                                        mwst_aus_EZ = ZSumme - nettoEZ
                                    End If
                                    netto = netto - ZSumme
                                    gpn -= ZSumme
                                    ' tsm_P13 books the whole payment as net with zero VAT in ezn,
                                    ' ezm and the rate totals, while gpn and netto have already
                                    ' been reduced by the gross amount.
                                    If tsm_P13.Checked Then
                                        nettoEZ = ZSumme
                                        mwst_aus_EZ = 0
                                    End If
                                    ezn -= nettoEZ
                                    ezm -= mwst_aus_EZ

                                    ' Only a rate of exactly 16 goes to the _16 totals; any other
                                    ' rate, including 7 or 0, lands in the _19 totals. The totals
                                    ' are subtracted from zero, so they end up negative.
                                    If mwst = 16 Then
                                        BAR_EZ_NE_16 -= nettoEZ
                                        BAR_EZ_MW_16 -= mwst_aus_EZ
                                        BAR_EZ_BR_16 -= ZSumme
                                        BAR_SK_BR_16 -= brutto_Skonto_erhaltene_Zahlungen
                                        brutto_Skonto_erhaltene_Zahlungen = 0
                                        ' Net discount is recomputed from the running gross total
                                        ' each time instead of being summed per bill, e.g. a gross
                                        ' total of -23.20 gives -20.00 net and -3.20 VAT.
                                        BAR_SK_NE_16 = System.Math.Round(BAR_SK_BR_16 / 1.16, 2, MidpointRounding.AwayFromZero)
                                        BAR_SK_MW_16 = BAR_SK_BR_16 - BAR_SK_NE_16


                                    Else
                                        BAR_EZ_NE_19 -= nettoEZ
                                        BAR_EZ_MW_19 -= mwst_aus_EZ
                                        BAR_EZ_BR_19 -= ZSumme
                                        BAR_SK_BR_19 -= brutto_Skonto_erhaltene_Zahlungen
                                        brutto_Skonto_erhaltene_Zahlungen = 0
                                        ' The _19 net discount divides the whole running total by
                                        ' the current row's rate, so bills with different non-16
                                        ' rates are all converted at the latest one.
                                        BAR_SK_NE_19 = System.Math.Round(BAR_SK_BR_19 / (1 + (mwst / 100)), 2, MidpointRounding.AwayFromZero)
                                        BAR_SK_MW_19 = BAR_SK_BR_19 - BAR_SK_NE_19


                                    End If


                                Else                               'kein skonto
                                    ' Without gross deduction only the net part reduces gpn and
                                    ' netto, e.g. 119.00 at 19 subtracts 100.00.
                                    mwst = iBSDec(dtKABPRA.Rows(i).Item("MWST"))
                                    nettoEZ = System.Math.Round(ZSumme / (1 + (mwst / 100)), 2, MidpointRounding.AwayFromZero)
                                    mwst_aus_EZ = ZSumme - nettoEZ
                                    netto -= nettoEZ
                                    gpn -= nettoEZ
                                End If

                                If CB_ANL.Checked = False Then

                                    rdr = LLDRUCK.Tables("POSITION").NewRow()

                                    rdr.Item("Verbindung") = Verbindung
                                    rdr.Item("Verteiler") = verteiler_nr
                                    rdr.Item("GRUPPE") = "524"
                                    rdr.Item("NR") = j
                                    ' One 524 row per non-zero slot: NR is the slot number from 1
                                    ' to 6, and the text shows the rate and the payment date.
                                    rdr.Item("KURZTEXT") = "[" & iBSDec(dtKABPRA.Rows(i).Item("MWST")).ToString("##0.00") & " % / " & iBSDate(aktuelles_ZVom) & "]"
                                    rdr.Item("NL") = iBSDec(dtKABPRA.Rows(i).Item("MWST")).ToString("##0.00") & " %"

                                    ' Gross mode shows the payment in EP and its net in S1, and
                                    ' net mode swaps them. SK shows the running discount of both
                                    ' rate groups so far, not only this bill's.
                                    If tsm_BRUAB.Checked Then
                                        rdr.Item("EP") = ZSumme.ToString("###,###,##0.00")
                                        rdr.Item("S1") = nettoEZ.ToString("###,###,##0.00") & " €"
                                        rdr.Item("S2") = mwst_aus_EZ.ToString("###,###,##0.00") & " €"
                                        rdr.Item("SK") = (BAR_SK_BR_16 + BAR_SK_BR_19).ToString("###,###,##0.00") & " €"

                                    Else
                                        rdr.Item("EP") = nettoEZ.ToString("###,###,##0.00")
                                        rdr.Item("S1") = ZSumme.ToString("###,###,##0.00") & " €"
                                        rdr.Item("S2") = mwst_aus_EZ.ToString("###,###,##0.00") & " €"
                                        rdr.Item("SK") = (BAR_SK_BR_16 + BAR_SK_BR_19).ToString("###,###,##0.00") & " €"

                                    End If

                                    LLDRUCK.Tables("POSITION").Rows.Add(rdr)

                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    ' On error the method returns before the 528/529 rows and before ezb and
                    ' ZUGFeRD_Erhalten are set; detail rows already added stay in LLDRUCK.
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub

                Finally
                End Try


                '******************************************************************************************
            Else
                ' The typed amount is treated as one gross payment at the current rate mwst_satz
                ' and deducted gross or net from gpn, as in the loop.
                ZSumme = iBSDec(BABZUG.Value)
                If tsm_BRUAB.Checked Then
                    'skto abziehen
                    mwst = mwst_satz
                    ' E.g. 238.00 at 19 gives 238 / 1.19 = 200.00 net and 38.00 VAT.
                    nettoEZ = System.Math.Round(ZSumme / (1 + (mwst / 100)), 2, MidpointRounding.AwayFromZero)
                    mwst_aus_EZ = ZSumme - nettoEZ
                    netto = netto - ZSumme
                    gpn -= ZSumme
                Else
                    'skto abziehen
                    mwst = mwst_satz
                    nettoEZ = System.Math.Round(ZSumme / (1 + (mwst / 100)), 2, MidpointRounding.AwayFromZero)
                    mwst_aus_EZ = ZSumme - nettoEZ

                    netto -= nettoEZ
                    gpn -= nettoEZ
                End If

                ' The typed amount goes to the _19 totals whatever mwst_satz is, and as a positive
                ' value, while the loop leaves negative totals. The _16 total stays zero, so a
                ' single 528 row follows.
                BAR_EZ_BR_19 = ZSumme
                BAR_EZ_NE_19 = nettoEZ
                BAR_EZ_MW_19 = mwst_aus_EZ

                BAR_EZ_BR_19 = ZSumme

                If CB_ANL.Checked = False Then

                    rdr = LLDRUCK.Tables("POSITION").NewRow()

                    rdr.Item("Verbindung") = Verbindung
                    rdr.Item("Verteiler") = verteiler_nr
                    rdr.Item("GRUPPE") = "524"
                    ' NR, KURZTEXT and NL stay blank because no record or payment date stands
                    ' behind a typed amount.
                    rdr.Item("NR") = ""
                    rdr.Item("KURZTEXT") = ""
                    rdr.Item("NL") = ""

                    If tsm_BRUAB.Checked Then
                        rdr.Item("EP") = ZSumme.ToString("###,###,##0.00")    'Einzahlung
                        rdr.Item("S1") = nettoEZ.ToString("###,###,##0.00") & " €"             'EZ ABZ 'Skonto von 17
                        rdr.Item("S2") = mwst_aus_EZ.ToString("###,###,##0.00") & " €"         'EZ ABZ 'Skonto von 18

                    Else
                        rdr.Item("EP") = nettoEZ.ToString("###,###,##0.00")  'Einzahlung
                        rdr.Item("S1") = ZSumme.ToString("###,###,##0.00") & " €"             'EZ ABZ 'Skonto von 17
                        rdr.Item("S2") = mwst_aus_EZ.ToString("###,###,##0.00") & " €"        'EZ ABZ 'Skonto von 18
                    End If

                    LLDRUCK.Tables("POSITION").Rows.Add(rdr)

                End If

            End If

            '***************************************************
            '*           neue Tabellenzeile
            '***************************************************
            If tsm_DB.Checked Then
                ' tsm_DB returns the gross total of both rate groups in ezb and ZUGFeRD_Erhalten
                ' without printing the 528/529 rows. On the stored-records path in net mode these
                ' totals are zero, because only gross mode fills them.
                ezb = BAR_EZ_BR_16 + BAR_EZ_BR_19
                ZUGFeRD_Erhalten = BAR_EZ_BR_16 + BAR_EZ_BR_19
                Exit Sub
            End If

            ' A zero 16 % total gives one combined 528 row; otherwise one row is printed per rate
            ' group.
            If BAR_EZ_BR_16 = 0 Then
                rdr = LLDRUCK.Tables("POSITION").NewRow()
                rdr.Item("Verbindung") = Verbindung
                rdr.Item("Verteiler") = verteiler_nr
                rdr.Item("GRUPPE") = "528"
                rdr.Item("OZ") = ""
                rdr.Item("KURZTEXT") = "Abzüglich der Summe der erhaltenen Zahlungen"
                rdr.Item("GP") = (BAR_EZ_BR_16 + BAR_EZ_BR_19).ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(rdr)
            Else
                rdr = LLDRUCK.Tables("POSITION").NewRow()
                rdr.Item("Verbindung") = Verbindung
                rdr.Item("Verteiler") = verteiler_nr
                rdr.Item("GRUPPE") = "528"
                rdr.Item("OZ") = ""
                rdr.Item("KURZTEXT") = "Abzüglich der Summe der erhaltenen Zahlungen 16%"
                rdr.Item("GP") = BAR_EZ_BR_16.ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(rdr)

                rdr = LLDRUCK.Tables("POSITION").NewRow()
                rdr.Item("Verbindung") = Verbindung
                rdr.Item("Verteiler") = verteiler_nr
                rdr.Item("GRUPPE") = "528"
                rdr.Item("OZ") = ""
                rdr.Item("KURZTEXT") = "Abzüglich der Summe der erhaltenen Zahlungen 19%"
                rdr.Item("GP") = BAR_EZ_BR_19.ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(rdr)
            End If
            rdr = LLDRUCK.Tables("POSITION").NewRow()
            rdr.Item("Verbindung") = Verbindung
            rdr.Item("Verteiler") = verteiler_nr
            rdr.Item("GRUPPE") = "529"
            rdr.Item("OZ") = ""
            rdr.Item("KURZTEXT") = "Neue Zwischensumme"
            ' The 529 row shows gpn after all deductions of this run.
            rdr.Item("GP") = gpn.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(rdr)

            ' netto starts at zero and only decreases, so ezb and ZUGFeRD_Erhalten receive the
            ' deduction as a negative amount, gross or net as chosen by tsm_BRUAB. This replaces
            ' any ezb value set earlier in the method.
            ZUGFeRD_Erhalten = netto
            ezb = netto

        End If
    End Sub

End Class
