' Appends FIBUCH payment deductions and the VAT and invoice-total rows to the LLDRUCK print tables
' for KAL350. L_GROZF reads the project's FIBUCH bookings over ODBC. When some request's debit
' amount does not equal its payments, it appends a 550 heading, 552/554 row pairs for the payments
' and a 559 subtotal, and adds each signed amount to the running total gpn. L_GRBMW then treats
' gpn as the net amount, computes VAT, fills the tax and total fields of a KOPF row and appends
' 570 and 580 rows, which leaves gpn as the gross total. Both methods share form-level state (gpn,
' mwst_satz, Verbindung, verteiler_nr, LLDRUCK), so the deductions only reach the tax base if
' L_GROZF runs before L_GRBMW.
Imports iBS.WindowsControls
Imports iBS.Globals

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors


Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'für ZUGFeRD

#Region "Lade_Daten_FIBUCH_Gruppe550"

    ''' <summary>
    ''' Prints the 55x deduction rows only when every gate passes and FIBUCH holds at least one
    ''' request whose debit amount differs from its summed payments. Missing master data is reported
    ''' as a dtPROTO row and counted in AnzFeh instead of raising an error.
    ''' </summary>
    Private Sub L_GROZF()
        If FIBUCHMerker = True Then
        Else
            Exit Sub
        End If

        ' UE_FIBU in the project row switches the FIBUCH transfer on; zero skips the method before
        ' any query runs.
        If GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("UE_FIBU")) = 0 Then Exit Sub

        iBS_SetStatusText("Holen Daten aus der FIBUCH ...")
        Me.Refresh()

        Dim cmd As New Odbc.OdbcCommand

        ' Only DD_ART values "A" and "T" continue; every other invoice type gets no deduction
        ' rows.
        If ((DD_ART.Value) <> "A" And (DD_ART.Value) <> "T") Then Exit Sub

        ' Invoice number 1 has no earlier requests to deduct, and CB_AOZ must be ticked.
        If SB_ARNR.Value = 1 Or CB_AOZ.Checked = False Then Exit Sub

        ' The FIBUCH account comes from the project customer (KDNR) when no cost unit is chosen in
        ' DD_KTR, otherwise from the cost unit's AG. Each missing value logs its own protocol text
        ' and stops the method.
        If DD_KTR.Value = "" Then
            If GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("KDNR")) = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Sie haben die Übernahme aus der FiBu aktiviert, es fehlt aber die Kundennummer [-->Auftragsdaten Projektverwaltung]!"
                dtPROTO.Rows.Add(drPROTO)
                AnzFeh = AnzFeh + 1
                Exit Sub
            End If
        Else
            If GL.GLModule.iBSInt(dtKABKTR.Rows(0).Item("AG")) = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Sie haben die Übernahme aus der FiBu aktiviert, es fehlt aber die Kundennummer des Kostenträgers [-->Projektverwaltung-->Projektkostenträger]!"
                dtPROTO.Rows.Add(drPROTO)
                AnzFeh = AnzFeh + 1
                Exit Sub
            End If
        End If

        If GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE")) = 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Sie haben die Übernahme aus der FiBu aktiviert, es fehlt aber die Kostenstelle [-->Auftragsdaten Projektverwaltung]!"
            dtPROTO.Rows.Add(drPROTO)
            AnzFeh = AnzFeh + 1
            Exit Sub
        End If

        ' Uses the same source as the check above, so KontoFibu is non-zero when the query runs.
        Dim KontoFibu As Integer
        KontoFibu = 0
        If DD_KTR.Value = "" Then
            KontoFibu = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("KDNR"))
        Else
            KontoFibu = GL.GLModule.iBSInt(dtKABKTR.Rows(0).Item("AG"))
        End If

        Try
            cmd.Connection = cnnPGMDBIBS
            ' KZ_S_H DESC sorts "S" rows ahead of "H" rows within each ANF_NR, so each request's debit rows come first.
            cmd.CommandText = "SELECT KZ_S_H,ANF_NR,ANZ_NR,DATUM,GEWERK,KTO,BETRAG_EU,UST_BETRAG_EU,SKONTO_EU,SL_UST,BELEG,DAT_BELEG,KZ_STORNO FROM FIBUCH WHERE FIRMA = ? AND KOSTENSTELLE = ? AND KTO = ? AND ANF_NR > ? AND ANF_NR < ?  AND SA IN ('D','DA') AND KZ_ANZV_E != 'T' ORDER BY ANF_NR ASC, KZ_S_H DESC, ANZ_NR ASC"
            ' ODBC binds the ? placeholders by position, so these five parameters must stay in the
            ' order of the WHERE clause.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("KOSTENSTELLE", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
            cmd.Parameters.Add("KTO", Odbc.OdbcType.Int).Value = KontoFibu
            cmd.Parameters.Add("ANF_NR_VON", Odbc.OdbcType.Int).Value = 0
            ' Both bounds are exclusive, so with SB_ARNR = 4 only requests 1 to 3 are read and the
            ' current invoice is left out.
            cmd.Parameters.Add("ANF_NR_BIS", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(SB_ARNR.Value)

            cmd.CommandType = CommandType.Text
            daFIBUCH.SelectCommand = cmd

            ' A new table on each call keeps rows from an earlier run out of the checks below.
            dtFIBUCH = New DataTable
            daFIBUCH.Fill(dtFIBUCH)

            If dtFIBUCH.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim er As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        Dim Rechnungssumme As Decimal
        Dim Zahlungen As Decimal
        Dim PB As Boolean
        Dim Vergleich_ANF_NR As Integer

        Rechnungssumme = 0
        Zahlungen = 0
        PB = False
        ' Seeded from the first row, which the Rows.Count check guarantees exists.
        Vergleich_ANF_NR = GL.GLModule.iBSInt(dtFIBUCH.Rows(0).Item("ANF_NR"))

        Try
            ' First pass, balance check. Example: ANF_NR 5 with S 1190, H 500, H 690 gives 1190 =
            ' 1190. ANF_NR 6 with S 2380, H 1000 is unequal when the loop reaches the next
            ' request, which sets PB.
            For i = 0 To dtFIBUCH.Rows.Count - 1

                If Vergleich_ANF_NR = GL.GLModule.iBSInt(dtFIBUCH.Rows(i).Item("ANF_NR")) Then 'zur Anfrage gehörige Bücher gebucht?
                    If GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("KZ_S_H")).Trim = "S" Then           'Soll-Buchung?
                        ' A debit row replaces the amount rather than adding to it, so within one
                        ' request only the last S row counts.
                        Rechnungssumme = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))      'Rechnungssumme 
                    Else
                        Zahlungen += GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))          'Zahlungen einzeln  
                    End If
                Else
                    If Rechnungssumme <> Zahlungen Then                                             'bis zur nächsten Anfrage alles ok?
                        PB = True : Exit Try                                                        'Projektbuchung nicht in Ordnung
                    End If
                    Vergleich_ANF_NR = GL.GLModule.iBSInt(dtFIBUCH.Rows(i).Item("ANF_NR"))
                    If GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("KZ_S_H")).Trim = "S" Then
                        Rechnungssumme = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))
                        Zahlungen = 0
                    Else
                        ' A request whose first row is a payment starts with a debit amount of
                        ' zero.
                        Rechnungssumme = 0
                        Zahlungen = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))
                    End If
                End If
            Next


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim er As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        ' The in-loop check only runs when ANF_NR changes, so the last request is compared here.
        If Rechnungssumme <> Zahlungen Then PB = True

        ' When every request balances there is nothing to deduct, and no rows are added.
        If PB = False Then
            Exit Sub
        End If

        'Ausgabe Fibuch
        Dim ne As DataRow
        ' Heading row of the deduction block. Its group number is left as 550 here.
        ne = LLDRUCK.Tables("POSITION").NewRow
        ne.Item("Verbindung") = Verbindung
        ne.Item("Verteiler") = verteiler_nr
        ne.Item("GRUPPE") = "550"   'es wird nachträglich noch umgeschrieben-->genauso wie in L_GRUATNETTOSUM. dort wird sie geändert
        ne.Item("OZ") = ""
        ne.Item("KURZTEXT") = "Abzüge aus Offenen Zahlungen aus Finanzbuchhaltung"
        LLDRUCK.Tables("POSITION").Rows.Add(ne)

        Dim ZahlungEin As Decimal                   'für jede Zahlung, die im Projekt gebucht wurde und als OZ zu einer Rechnung aus der FiBu gehört
        Dim RechSumNetto As Decimal                 'OZ-Betrag Netto = BETRAG_EU ohne Umsatzsteuer 
        Dim RechSumUmsatzsteuer As Decimal          'in der OZ-Zeile stehen RechSumNetto Umsatzsteuer und RechSumBrutto
        Dim RechSumBrutto As Decimal

        ' Second pass, which determines the single Rechnungssumme used for all printed rows.
        Rechnungssumme = 0
        Zahlungen = 0
        Vergleich_ANF_NR = GL.GLModule.iBSInt(dtFIBUCH.Rows(0).Item("ANF_NR"))

        Try
            For i = 0 To dtFIBUCH.Rows.Count - 1

                If Vergleich_ANF_NR = GL.GLModule.iBSInt(dtFIBUCH.Rows(i).Item("ANF_NR")) Then 'zur Anfrage gehörige Bücher gebucht?
                    If GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("KZ_S_H")).Trim = "S" Then                 'Soll-Buchung?
                        Rechnungssumme = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))            'Rechnungssumme 
                    Else
                        Zahlungen += GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))                'Zahlungen einzeln  
                    End If
                Else
                    ' The comparison group only moves on after an unbalanced request. The current
                    ' row's BETRAG_EU becomes the new amount whatever its KZ_S_H. After a balanced
                    ' request Vergleich_ANF_NR stays put, and later rows from other requests leave
                    ' both sums unchanged.
                    If Rechnungssumme <> Zahlungen Then

                        Vergleich_ANF_NR = GL.GLModule.iBSInt(dtFIBUCH.Rows(i).Item("ANF_NR"))
                        Rechnungssumme = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))
                        Zahlungen = 0

                    End If
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim er As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        'Ausgabe Fibuch
        Try
            For i = 0 To dtFIBUCH.Rows.Count - 1

                ' Debit rows and rows whose BETRAG_EU equals Rechnungssumme are skipped. Every other row is
                ' printed as a 552 text row followed by a 554 amount row.
                ZahlungEin = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU")) - Rechnungssumme

                ' Only non-debit rows whose amount differs from the final Rechnungssumme are
                ' printed. With Rechnungssumme 2380, a payment of 2380 is skipped and one of 1000
                ' is printed.
                If ZahlungEin <> 0 And GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("KZ_S_H")).Trim <> "S" Then
                    ne = LLDRUCK.Tables("POSITION").NewRow
                    ne.Item("Verbindung") = Verbindung
                    ne.Item("Verteiler") = verteiler_nr
                    ne.Item("GRUPPE") = "552"
                    ne.Item("KURZTEXT") = GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("ANF_NR")).Trim & "/" & GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("ANZ_NR")).Trim & " Beleg: " & GL.GLModule.iBSStr(dtFIBUCH.Rows(i).Item("BELEG")).Trim & " [Rechnungssumme: " & Rechnungssumme.ToString("###,###,##0.00") & " €]"
                    LLDRUCK.Tables("POSITION").Rows.Add(ne)

                    ' BETRAG_EU is taken as the gross payment and UST_BETRAG_EU as its tax share.
                    RechSumNetto = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU"))

                    RechSumUmsatzsteuer = GL.GLModule.iBSDec(dtFIBUCH.Rows(i).Item("UST_BETRAG_EU"))

                    RechSumBrutto = RechSumNetto - RechSumUmsatzsteuer

                    ' The net is negated so that it reduces the total. For example, BETRAG_EU 1190
                    ' and UST_BETRAG_EU 190 give EP = -1000.
                    RechSumBrutto = RechSumBrutto * -1

                    ne = LLDRUCK.Tables("POSITION").NewRow
                    ne.Item("Verbindung") = Verbindung
                    ne.Item("Verteiler") = verteiler_nr
                    ne.Item("GRUPPE") = "554" 'Rechnungssumme
                    ne.Item("EP") = RechSumBrutto.ToString("###,###,##0.00")
                    ne.Item("S1") = RechSumNetto.ToString("###,###,##0.00") & " €"
                    ne.Item("S2") = RechSumUmsatzsteuer.ToString("###,###,##0.00") & " €"
                    LLDRUCK.Tables("POSITION").Rows.Add(ne)

                    ' gpn collects the negative nets, so the 559 subtotal is the earlier total
                    ' minus all printed payments.
                    gpn = gpn + RechSumBrutto
                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim er As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ne = LLDRUCK.Tables("POSITION").NewRow
        ne.Item("Verbindung") = Verbindung
        ne.Item("Verteiler") = verteiler_nr
        ' Closes the block with the reduced running total.
        ne.Item("GRUPPE") = "559"
        ne.Item("OZ") = ""
        ne.Item("KURZTEXT") = "Neue Zwischensumme"
        ne.Item("GP") = gpn.ToString("###,###,##0.00")
        LLDRUCK.Tables("POSITION").Rows.Add(ne)

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "Lade_Daten_MWSt3"

    ''' <summary>
    ''' Turns the net total gpn into VAT and gross figures. It writes them to the KOPF row of the
    ''' current sheet and, unless the §13b reverse-charge output is chosen, appends 570 VAT and 580
    ''' total rows and adds the VAT to gpn.
    ''' </summary>
    Private Sub L_GRBMW()

        Dim mwst_brutto As Decimal
        mwst_brutto = 0

        Dim mwstText As String
        mwstText = ""

        ' Keeps the net before the VAT is added to gpn further down.
        XR_Netto = gpn          'NettoSumme für Mehrwertsteuer extra- für ZUGFeRD

        'wenn §13b mit Markierung, dann keine Mehrwertsteuer und Netto in Tabelle KOPF einfügen
        If tsm_P13.Checked = True Then
            ' Overwrites the shared mwst_satz, so later code that reads it also sees 0 for a §13b
            ' invoice.
            mwst_satz = 0
            mwstText = ("§13b")
        End If
        ' Rounds half away from zero to cents. For example, gpn 1234.50 at 19 % gives 234.555,
        ' which becomes 234.56.
        mwst_brutto = Math.Round(gpn * mwst_satz / 100, 2, System.MidpointRounding.AwayFromZero)

        gpm = mwst_brutto

        Dim ne As DataRow

        Dim IDX_KOPF As Integer
        IDX_KOPF = 0

        'wenn Leerzeile suchen und statt Rechnungsbetrag für LL Summenzeile einsetzen
        If DD_ART.Value = "B" Then

            ' For type "B" the KOPF row whose Blattnummer equals BlattNummer is looked up. If none
            ' exists, reading past the last row throws, and the catch falls back to row 0. The
            ' 10000 limit ends the loop without a match and leaves that index.
            Try
                IDX_KOPF = 0
                Do
                    If LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Blattnummer") = BlattNummer Then Exit Do
                    IDX_KOPF = IDX_KOPF + 1
                    If IDX_KOPF > 10000 Then
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                IDX_KOPF = 0
            End Try
        End If

        ' These tax fields are written before the split-rate branch below, so they always hold the
        ' single-rate figure.
        LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Mehrwertsteuer_Satz") = mwst_satz.ToString("##0.00")
        LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Mehrwertsteuer_Satz_Projekt") = mwst_satz_projekt.ToString("##0.00")
        LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Mehrwertsteuer_Betrag") = mwst_brutto.ToString("###,###,##0.00")                  'hier nur Mehrwertsteuer
        LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Mehrwertsteuer_Betrag_N") = mwst_brutto
        LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Mehrwertsteuer_EKZ") = "€"
        LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_Netto") = gpn.ToString("###,###,##0.00")

        'wenn §13b mit Markierung, dann keine Mehrwertsteuer und Summe in Tabelle KOPF Bruttosumme_Betrag einfügen
        If tsm_P13_AUS.Checked = True And tsm_P13.Checked = True Then
            ' With both §13b options ticked, the net is printed as the invoice amount. No 570 or
            ' 580 rows are added, gpn stays net and the ZUGFeRD totals are not set here.
            LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_Betrag") = gpn.ToString("###,###,##0.00")    'Rechnungsbetrag Netto
            LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_Betrag_N") = gpn
            LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_EKZ") = "€"
        Else
            ne = LLDRUCK.Tables("POSITION").NewRow
            ' Type "A" invoices with a 16 % share print one VAT row per rate. Each rate is rounded
            ' on its own sum: Summe_19 100.05 gives 19.01.
            If DD_ART.Value = "A" And Summe_16 <> 0 Then
                Dim DumMwst16 As Decimal = Math.Round(Summe_16 * 16 / 100, 2, MidpointRounding.AwayFromZero)
                Dim DumMwst19 As Decimal = Math.Round(Summe_19 * 19 / 100, 2, MidpointRounding.AwayFromZero)

                If Summe_19 <> 0 Then
                    ne = LLDRUCK.Tables("POSITION").NewRow
                    ne.Item("Verbindung") = Verbindung
                    ne.Item("Verteiler") = verteiler_nr
                    ne.Item("GRUPPE") = "570"
                    ne.Item("NL") = "19,00" & " %"
                    ne.Item("KURZTEXT") = "Mehrwertsteuer 19%"
                    ne.Item("GP") = DumMwst19.ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(ne)
                End If

                If Summe_16 <> 0 Then
                    ne = LLDRUCK.Tables("POSITION").NewRow
                    ne.Item("Verbindung") = Verbindung
                    ne.Item("Verteiler") = verteiler_nr
                    ne.Item("GRUPPE") = "570"
                    ne.Item("NL") = "16,00" & " %"
                    ne.Item("KURZTEXT") = "Mehrwertsteuer 16%"
                    ne.Item("GP") = DumMwst16.ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(ne)

                End If
                Dim FS As String = Chr(34)
                ' The combined split-rate VAT replaces mwst_brutto only when the LST_Komplett text
                ' contains a filter for position group "570". Otherwise the total below still uses
                ' the single-rate amount.
                If LST_Komplett.ToLower.IndexOf("position.gruppe = " & FS & "570" & FS) >= 0 Then
                    mwst_brutto = DumMwst19 + DumMwst16
                End If
            Else

                ne.Item("Verbindung") = Verbindung
                ne.Item("Verteiler") = verteiler_nr
                ne.Item("GRUPPE") = "570"
                ne.Item("NL") = mwst_satz.ToString("###,###,##0.00") & " %"
                ne.Item("GP") = mwst_brutto.ToString("###,###,##0.00")
                ne.Item("KURZTEXT") = "Mehrwertsteuer" & mwst_satz.ToString("###,###,##0.00") & " %"
                ne.Item("ME") = mwstText
                LLDRUCK.Tables("POSITION").Rows.Add(ne)

            End If
            'für ZUGFeRD
            ZUGFeRD_Netto = gpn
            ' The ZUGFeRD totals are taken before gpn becomes gross, so net plus tax equals the
            ' gross value.
            ZUGFeRD_Mwst = mwst_brutto
            ZUGFeRD_Brutto = gpn + mwst_brutto

            ' From here on gpn holds the gross total, which the 580 row and the KOPF gross fields
            ' show.
            gpn = gpn + mwst_brutto


            ne = LLDRUCK.Tables("POSITION").NewRow
            ne.Item("Verbindung") = Verbindung
            ne.Item("Verteiler") = verteiler_nr
            ne.Item("GRUPPE") = "580"
            ne.Item("OZ") = ""
            ne.Item("KURZTEXT") = "Rechnungssumme"
            ne.Item("GP") = gpn.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(ne)
            LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_Betrag") = gpn.ToString("###,###,##0.00") 'Rechnungsbetrag Brutto
            LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_Betrag_N") = gpn
            LLDRUCK.Tables("KOPF").Rows(IDX_KOPF).Item("Bruttosumme_EKZ") = "€"

        End If


    End Sub


#End Region

End Class
