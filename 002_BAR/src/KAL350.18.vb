' Finishes the print data in LLDRUCK for one document. It settles the gross total gpn from the
' KOPF header row, then appends the closing rows of the POSITION table and fills the payment-term
' fields of the header. The order matters: gpn is chosen first, then reduced by prepayment and
' Nachlass, and that value feeds up to three Skonto tiers, the wage/material split and the
' recomputed net and VAT. Every appended row carries Verbindung, verteiler_nr and a GRUPPE code,
' and the codes rise from 585 to 599 in the order the rows are added. Steps wrapped in a Try with
' an empty Catch stop quietly on error and leave gpn and the fields as far as they got.
Imports System
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Needs KOPF row 0 to exist, since most steps index it directly. gpn is a class-level field,
    ''' so the value it holds when this method ends is the reduced gross used throughout.
    ''' </summary>
    Private Sub L_GREND()
        Dim ROWPOSITION As DataRow = LLDRUCK.Tables("POSITION").NewRow

        Try
            '#########################################################################################
            '#
            '# Wenn ein neuer Wert in der Brutto-Spalte steht, so gilt Brutto nur, sonst Netto
            '#
            '#########################################################################################
            If GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF")) <> 0 Then
                ' A nonzero difference amount becomes the starting gross; otherwise gpn keeps
                ' whatever value it had on entry.
                gpn = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF"))
            End If

            ' LST_Komplett is lowercased before the search, so the column name matches in any
            ' case; when it is present, the regular Mwst and Brutto header fields are overwritten
            ' with the difference values.
            If LST_Komplett.ToLower.IndexOf("anforderungs_summe_brutto_dif") >= 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst") = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst_DIF")).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF")).ToString("###,###,##0.00")
            End If
            Try
                ' VB's And does not short-circuit, so both conditions are evaluated. When they
                ' hold, gross, net and VAT all come from the _1619 columns, and the inner Try
                ' keeps a failure here from reaching the outer Catch.
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("mellavio") >= 0 And BAR_EZ_NE_16 <> 0 Then
                    gpn = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_1619"))
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") = gpn.ToString("###,###,##0.00")
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto") = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto_1619")).ToString("###,###,##0.00")
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst") = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst_1619")).ToString("###,###,##0.00")
                End If
            Catch ex As Exception

            End Try
            If LST_Komplett.ToLower.IndexOf("anforderungs_summe_brutto_dif") >= 0 Then

            End If


        Catch ex As Exception

        End Try


        ' Group 585 carries the payment-condition text as an item row and also copies it into the
        ' header; an empty glzb_text adds neither.
        If glzb_text <> "" Then
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "585"
            ROWPOSITION("OZ") = ""
            ROWPOSITION("KURZTEXT") = glzb_text
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)
            '############################################
            '
            ' GBText für Überschrift Zahlungsbed...
            '
            '############################################
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Text") = glzb_text
        End If

        Try
            '#########################################################################################
            '#
            '# Abziehen der Vorauszahlung in der Brutto-Gesamtsumme
            '#
            '#########################################################################################
            If GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Vorauszahlung_Brutto")) <> 0 Then
                gpn = gpn - GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Vorauszahlung_Brutto"))
            End If
        Catch ex As Exception

        End Try
        ' Order of precedence for the final gross: DIF layout first, then _1619, then the header
        ' Brutto; a header Brutto of zero is filled from gpn instead of being read.
        If LST_Komplett.ToLower.IndexOf("anforderungs_summe_brutto_dif") >= 0 Then
            gpn = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF"))
        ElseIf LST_Komplett.ToLower.IndexOf("anforderungs_summe_brutto_1619") >= 0 Then
            gpn = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_1619"))
        Else
            If GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto")) = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") = gpn.ToString("###,###,##0.00")
            Else
                '#########################################################################################
                '#
                '# Wenn Brutto-Summe bereits eingetragen, dies verwenden !!!!!!!!!
                '# Ev. Probleme bei Buch_Prod = 1 ( Maske Leistung_LO_MA ) aufgrund falsch errechneter Gesamtsummen !!!!
                '#
                '#########################################################################################
                gpn = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto"))
            End If
        End If

        Try
            ' Last fallback: if no gross was found, the net total becomes the base, so Skonto is
            ' then computed on net.
            If gpn = 0 Then
                gpn = GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto"))
            End If
        Catch ex As Exception

        End Try

        ' Every tier counts from H_DATUM rather than from the previous tier's due date; tiers 2
        ' and 3 reset WDATUM the same way.
        Dim WDATUM As Date = H_DATUM.Value

        Dim I As Integer
        Dim zs As String
        Dim Tag As System.DayOfWeek
        I = 1
        If glzb_tag1 > 0 Then
            ' Adds one day at a time and counts only Monday to Friday, so the due date always
            ' lands on a weekday: from a Friday with glzb_tag1 = 2 it steps Sat, Sun, Mon (I = 2),
            ' Tue (I = 3) and stops on Tuesday. Only Saturday and Sunday are skipped.
            If ZZWerkTage = True Then
                While I <= glzb_tag1
                    WDATUM = WDATUM.AddDays(1)
                    Tag = WDATUM.DayOfWeek()
                    ' DayOfWeek.ToString returns the English enum names under any culture, so
                    ' these string tests hold under a German locale.
                    If (Tag.ToString <> "Saturday") And (Tag.ToString <> "Sunday") Then
                        I = I + 1
                    End If


                End While
            Else
                ' Without ZZWerkTage the days are calendar days, and the due date may fall on a
                ' weekend.
                WDATUM = WDATUM.AddDays(glzb_tag1)
            End If
            '#########################################################################################
            '#
            '# Evtl Nachlass vorher abziehen
            '#
            '#########################################################################################
            Try
                ' Runs only inside the first tier and changes gpn itself. Tiers 2 and 3, the
                ' wage/material split and the KOPF totals all use the reduced amount, and with
                ' glzb_tag1 = 0 no Nachlass is taken. The percentage is applied to the net amount
                ' and taken off the gross together with its VAT: gpn 1190.00 at 19 % gives net
                ' 1000.00, and 5 % Nachlass gives 1190.00 - 50.00 - 9.50 = 1130.50.
                If GL.iBSStr(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_BEZ")).Trim <> "" Then
                    Dim Nachlass_Prozent As Decimal
                    ' The stored percentage is negated so that the addition below reduces gpn; a
                    ' negative stored value raises gpn instead.
                    Nachlass_Prozent = (-1) * GL.iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_PRO"))
                    gpn = Math.Round(gpn + (gpn * Nachlass_Prozent) / 100, 2, MidpointRounding.AwayFromZero)
                End If
            Catch ex As Exception

            End Try
            '#########################################################################################
            '# Ende

            zs = GL.iBSDate(WDATUM.ToString("d"))
            ' zs is the due date as a short date in the current culture, passed through
            ' GL.iBSDate; the same string goes into the row, the sentence and the _Datum field.
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "586"
            ROWPOSITION("S1") = zs
            ROWPOSITION("SK") = glzb_pro1.ToString("##0.00")
            ' S2 is the Skonto amount, rounded half away from zero to cents: gpn 1130.50 with
            ' glzb_pro1 2.00 gives 22.61. It is stored as formatted text, and the header fields
            ' below read that text back through GL.iBSDec, so the format and that parse have to
            ' agree.
            ROWPOSITION("S2") = GL.iBSDec(Math.Round(gpn * glzb_pro1 / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)
            If glzb_pro1 = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1") = "Zahlbar ohne Abzug bis zum: " & zs
            Else
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1") = "Zahlbar bis zum: " & zs & " mit " & glzb_pro1.ToString("##0.00") & " % Skonto = " & ROWPOSITION("S2") & " €"
            End If

            ' Amount payable within this tier: 1130.50 - 22.61 = 1107.89; with zero percent it
            ' equals gpn.
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1_Betrag") = (gpn - GL.iBSDec(ROWPOSITION("S2"))).ToString("###,###,##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1_Prozent") = glzb_pro1.ToString("##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1_Skonto") = GL.iBSDec(ROWPOSITION("S2")).ToString("###,###,##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1_Datum") = zs
            ' With no Skonto, the percentage and Skonto fields are set and then emptied, so they
            ' hold empty strings instead of 0.00, while Betrag and Datum stay filled.
            If glzb_pro1 = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1_Skonto") = ""
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage1_Prozent") = ""
            End If

        End If

        ' Tier 2 repeats tier 1 with glzb_tag2 and glzb_pro2, as group 587 and the _Tage2 fields.
        ' It runs even when tier 1 is skipped.
        If glzb_tag2 > 0 Then
            '#feste Tage nach Rechungsdatum
            WDATUM = H_DATUM.Value
            I = 1
            If ZZWerkTage = True Then
                While I <= glzb_tag2
                    WDATUM = WDATUM.AddDays(1)
                    Tag = WDATUM.DayOfWeek()
                    If (Tag.ToString <> "Saturday") And (Tag.ToString <> "Sunday") Then
                        I = I + 1
                    End If

                End While
            Else
                WDATUM = WDATUM.AddDays(glzb_tag2)
            End If
            Dim zs1 As String
            zs1 = GL.iBSDate(WDATUM.ToString("d"))
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "587"
            ROWPOSITION("S1") = zs1
            ROWPOSITION("SK") = glzb_pro2.ToString("##0.00")
            ROWPOSITION("S2") = GL.iBSDec(Math.Round(gpn * glzb_pro2 / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)
            If glzb_pro2 = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2") = "Zahlbar ohne Abzug bis zum: " & zs1
            Else
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2") = "Zahlbar bis zum: " & zs1 & " mit " & glzb_pro2.ToString("##0.00") & " % Skonto = " & ROWPOSITION("S2") & " €"
            End If

            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2_Betrag") = (gpn - GL.iBSDec(ROWPOSITION("S2"))).ToString("###,###,##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2_Prozent") = glzb_pro2.ToString("##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2_Skonto") = GL.iBSDec(ROWPOSITION("S2")).ToString("###,###,##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2_Datum") = zs1
            If glzb_pro2 = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2_Skonto") = ""
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage2_Prozent") = ""
            End If
        End If

        ' Tier 3 repeats it as group 588 with the _Tage3 fields; each tier takes its percentage of
        ' the full gpn, not of an amount left by an earlier tier.
        If glzb_tag3 > 0 Then
            '#feste Tage nach Rechungsdatum
            WDATUM = H_DATUM.Value
            I = 1

            If ZZWerkTage = True Then
                While I <= glzb_tag3
                    WDATUM = WDATUM.AddDays(1)
                    Tag = WDATUM.DayOfWeek()
                    If (Tag.ToString <> "Saturday") And (Tag.ToString <> "Sunday") Then
                        I = I + 1
                    End If
                End While
            Else
                WDATUM = WDATUM.AddDays(glzb_tag3)
            End If


            Dim zs2 As String
            zs2 = GL.iBSDate(WDATUM.ToString("d"))
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "588"
            ROWPOSITION("S1") = zs2
            ROWPOSITION("SK") = glzb_pro3.ToString("##0.00")
            ROWPOSITION("S2") = GL.iBSDec(Math.Round(gpn * glzb_pro3 / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)
            If glzb_pro3 = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3") = "Zahlbar ohne Abzug bis zum: " & zs2
            Else
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3") = "Zahlbar bis zum: " & zs2 & " mit " & glzb_pro3.ToString("##0.00") & " % Skonto = " & ROWPOSITION("S2") & " €"
            End If
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3_Betrag") = (gpn - GL.iBSDec(ROWPOSITION("S2"))).ToString("###,###,##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3_Prozent") = glzb_pro3.ToString("##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3_Skonto") = GL.iBSDec(ROWPOSITION("S2")).ToString("###,###,##0.00")
            LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3_Datum") = zs2
            If glzb_pro3 = 0 Then
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3_Skonto") = ""
                LLDRUCK.Tables("KOPF").Rows(0)("Zahlungsbedingung_Tage3_Prozent") = ""
            End If

        End If


        ' Free texts from the two menu text boxes become rows 590 and 592 when their menu items
        ' are checked.
        If tsm_P13.Checked Then
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "590"
            ROWPOSITION("OZ") = ""
            ROWPOSITION("KURZTEXT") = tst_P13.Text
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)
        End If


        If tsm_P14.Checked Then
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "592"
            ROWPOSITION("OZ") = ""
            ROWPOSITION("KURZTEXT") = tst_P14.Text
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)
        End If


        ' Group 594 states the wage and material shares of the gross; the row is added even when
        ' the text ends up empty.
        If CB_AUF.Checked = True Then
            ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
            ROWPOSITION("Verbindung") = Verbindung
            ROWPOSITION("Verteiler") = verteiler_nr
            ROWPOSITION("GRUPPE") = "594"
            ROWPOSITION("OZ") = ""
            Dim AufteilungText As String = ""
            Dim Aufteilung_Lohn As Decimal = 0
            Dim Aufteilung_Stoff As Decimal = 0
            If GL.iBSInt(AUF_LO.Value) > 0 Then
                ' Values of 100 and above are a fixed amount, smaller ones a percentage of gpn: 40
                ' with gpn 1130.50 gives 452.20, while 100 gives 100.00, not the whole sum. AUF_MA
                ' below follows the same rule.
                If GL.iBSInt(AUF_LO.Value) >= 100 Then
                    Aufteilung_Lohn = GL.iBSInt(AUF_LO.Value)
                Else
                    Aufteilung_Lohn = Math.Round(((gpn * GL.iBSInt(AUF_LO.Value) / 100)), 2, MidpointRounding.AwayFromZero)
                End If
            End If
            If GL.iBSInt(AUF_MA.Value) > 0 Then
                If GL.iBSInt(AUF_MA.Value) >= 100 Then
                    Aufteilung_Stoff = GL.iBSInt(AUF_MA.Value)
                Else
                    Aufteilung_Stoff = Math.Round(((gpn * GL.iBSInt(AUF_MA.Value) / 100)), 2, MidpointRounding.AwayFromZero)
                End If
            End If

            ' If both fields are positive, both shares are printed; if only one is positive, only
            ' that share is printed.
            If GL.iBSInt(AUF_LO.Value) > 0 And GL.iBSInt(AUF_MA.Value) > 0 Then
                AufteilungText = "Lohnanteil [Brutto] an Rechnungssumme: " & Aufteilung_Lohn.ToString("###,###,##0.00") & " € /Stoffanteil [Brutto] an Rechnungssumme: " & Aufteilung_Stoff.ToString("###,###,##0.00") & " €"
            Else
                If GL.iBSInt(AUF_LO.Value) > 0 Then
                    AufteilungText = "Lohnanteil [Brutto] an Rechnungssumme: " & Aufteilung_Lohn.ToString("###,###,##0.00") & " €"
                ElseIf GL.iBSInt(AUF_MA.Value) > 0 Then
                    AufteilungText = "Stoffanteil [Brutto] an Rechnungssumme: " & Aufteilung_Stoff.ToString("###,###,##0.00") & " €"
                ElseIf GL.iBSInt(AUF_LO.Value) = 0 And GL.iBSInt(AUF_MA.Value) = 0 Then
                    Aufteilung_Lohn = Math.Round(Lohnstunden * Mittellohn, 2, MidpointRounding.AwayFromZero)
                    AufteilungText = "Lohnanteil [Brutto] an Rechnungssumme: " & Aufteilung_Lohn.ToString("###,###,##0.00") & " €"
                End If
            End If

            ROWPOSITION("KURZTEXT") = AufteilungText
            LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)

            Dim TEST As Integer = 0
            ' Only for DD_ART B or N are the header totals rewritten from gpn. The target is the
            ' header row whose Blattnummer equals BlattNummer, not row 0.
            If (DD_ART.Value = "B" Or DD_ART.Value = "N") Then
                Try
                    ' The bound of 10000 is only a cap. Reading past the last header row raises an
                    ' exception that the Catch absorbs, which ends the search when no row matches;
                    ' Exit For stops at the first match.
                    For R = 0 To 10000
                        If LLDRUCK.Tables("KOPF").Rows(R)("Blattnummer") = BlattNummer Then
                            If Aufteilung_Lohn > 0 Then
                                LLDRUCK.Tables("KOPF").Rows(R)("Aufteilung_Lohn") = Aufteilung_Lohn.ToString("###,###,##0.00")
                            End If
                            If Aufteilung_Stoff > 0 Then
                                LLDRUCK.Tables("KOPF").Rows(R)("Aufteilung_Stoff") = Aufteilung_Stoff.ToString("###,###,##0.00")
                            End If
                            LLDRUCK.Tables("KOPF").Rows(R)("Anforderungs_Summe_Brutto") = gpn.ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(R)("Anforderungs_Summe_Brutto_Zahl") = gpn
                            ' Net and VAT are derived back from the final gross at mwst_satz,
                            ' replacing the values set earlier: 1130.50 at 19 % gives net 950.00
                            ' and VAT 180.50.
                            Dim gpn_netto As Decimal = Math.Round(gpn / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero)
                            LLDRUCK.Tables("KOPF").Rows(R)("Anforderungs_Summe_Mwst") = (gpn - gpn_netto).ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(R)("Anforderungs_Summe_Netto") = gpn_netto.ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(R)("Erhaltene_Zahlung_EKZ") = "€"
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    TEST = 0

                End Try

            End If

        End If

        '##########################################################################################################

        '############################################
        '
        ' PT / UPT 
        '
        '############################################

        ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
        ' Groups 595 to 599 are added on every call, with only Verbindung, Verteiler and GRUPPE
        ' set and no text.
        ROWPOSITION("Verbindung") = Verbindung
        ROWPOSITION("Verteiler") = verteiler_nr
        ROWPOSITION("GRUPPE") = "595"
        LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)

        '############################################
        '
        '  'Bankverbindungen
        '
        '############################################

        ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
        ROWPOSITION("Verbindung") = Verbindung
        ROWPOSITION("Verteiler") = verteiler_nr
        ROWPOSITION("GRUPPE") = "596"
        LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)

        '############################################
        '
        '        ELSTER
        '
        '############################################

        ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
        ROWPOSITION("Verbindung") = Verbindung
        ROWPOSITION("Verteiler") = verteiler_nr
        ROWPOSITION("GRUPPE") = "597"
        LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)

        '############################################
        '
        '        Vermerk
        '
        '############################################

        ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
        ROWPOSITION("Verbindung") = Verbindung
        ROWPOSITION("Verteiler") = verteiler_nr
        ROWPOSITION("GRUPPE") = "598"
        LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)

        '############################################
        '
        '        ZUSATZTEXTE
        '
        '############################################

        ROWPOSITION = LLDRUCK.Tables("POSITION").NewRow
        ROWPOSITION("Verbindung") = Verbindung
        ROWPOSITION("Verteiler") = verteiler_nr
        ROWPOSITION("GRUPPE") = "599"
        LLDRUCK.Tables("POSITION").Rows.Add(ROWPOSITION)

        ' Rows from L_GRANL_FIBU or L_GRANL, chosen by FIBUCHMerker, are added after group 599
        ' because these calls come last.
        If CB_ANL.Checked = True Then
            If FIBUCHMerker = True Then
                L_GRANL_FIBU()
            Else
                L_GRANL()
            End If
        End If

        ' L_BLASU is called after gpn and the header fields are final.
        If CB_BLASU.Checked Then
            L_BLASU()
        End If

    End Sub

End Class
