' Builds the single header row of the print data set LLDRUCK from the form's controls, the first
' row of dtKABPRO, address fields and precomputed totals. The two letter templates in H_ANFANG and
' H_ENDE get their placeholders replaced. The result is stored as RTF or plain text, and then the
' templates are restored. The row reaches the KOPF table only if every step before the add
' succeeds; otherwise the exception goes to Fehlermeldung.
Imports CYLARIA.ENTW
Imports System.Windows.Forms
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "globale Variablen"

#End Region


    ''' <summary>
    ''' Assumes dtKABPRO, the bi_/bh_/pl_ address fields, the totals gpn, gpb, gpm, gpn_onl, anzpo,
    ''' mwst_satz and the Nachlass values are already filled, since they are read here as they
    ''' stand.
    ''' </summary>
    Private Sub L_DEF_KOP()
        Try
            Dim PNUM As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            If PNUM = "" Then PROJEKT_AKT = PROJEKT_AKT
        Catch ex As Exception
            ' Reading row 0 failed, so the project is reloaded with L_HOLE_PR while the chosen
            ' DD_ART value is kept across the reload.
            Dim LetzterWert = CStr(DD_ART.Value)
            L_HOLE_PR()
            DD_ART.Value = LetzterWert
        End Try
        Try
            Dim KOPF As System.Data.DataRow = LLDRUCK.Tables("KOPF").NewRow
            KOPF("Verbindung") = Verbindung
            KOPF("Bezeichnung") = "Positionen"
            KOPF("Benutzer_Kurz") = iBSVariable.GLDLLVar.Benutzer
            KOPF("Benutzer_Lang") = iBSVariable.GLDLLVar.Benutzername
            KOPF("Programm_Name") = "KAL250"
            KOPF("Druckvorlage") = DD_DV.Value
            KOPF("Firmennummer") = AppVar.FIRMA
            KOPF("Verteiler_Drucker") = DD_DRU.Text
            ' Mit_Anschreiben holds a Boolean, while Mit_Grafik and the other flags below use the
            ' strings "J" and "N".
            If CB_ANSCH.Checked Then KOPF("Mit_Anschreiben") = True Else KOPF("Mit_Anschreiben") = False
            If CB_GRAFIK.Checked Then KOPF("Mit_Grafik") = "J" Else KOPF("Mit_Grafik") = "N"

            KOPF("Angebotsart") = H_TEXT.Value
            KOPF("Angebotsart_KZ") = DD_ART.Value
            KOPF("Unser_Zeichen") = H_UZEI1.Value
            KOPF("Druck_Datum") = iBSDate(H_DATUM.Value).ToString("d")
            Dim BIDAT As Date = H_DATUM.Value
            ' The binding deadline is the print date plus the number of months typed in
            ' tsm_DIV_BF, e.g. 15.03. plus 3 gives 15.06.; AddMonths clamps to the month's end, so
            ' 31.01. plus 1 gives the last day of February.
            BIDAT = BIDAT.AddMonths(iBSInt(tsm_DIV_BF.Text))
            KOPF("Druck_Datum_Bindefrist") = BIDAT.ToString("d")
            KOPF("Start_Seite") = iBSInt(H_SEITE.Value)

            KOPF("Projektnummer") = iBSStr(PROJEKT_NR).Trim
            KOPF("Projektnummer_Kurzbezeichnung_1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            KOPF("Kurzbezeichnung_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            KOPF("Kurzbezeichnung_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            KOPF("Kurzbezeichnung_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            KOPF("Kürzel") = iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim
            KOPF("Projektbeschreibung") = iBSStr(dtKABPRO.Rows(0).Item("TEXT")).Trim
            Try
                ' The project text is split into lines for ten numbered fields; with fewer than
                ' ten lines the index past the end throws, the empty Catch swallows it, and only
                ' the fields up to that line are set.
                Dim TXTLIST = CType(dtKABPRO.Rows(0).Item("TEXT").Split(Chr(13) & Chr(10)), String())
                KOPF("Projektbeschreibung_01") = TXTLIST(0).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_02") = TXTLIST(1).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_03") = TXTLIST(2).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_04") = TXTLIST(3).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_05") = TXTLIST(4).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_06") = TXTLIST(5).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_07") = TXTLIST(6).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_08") = TXTLIST(7).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_09") = TXTLIST(8).Replace(Chr(13) & Chr(10), "")
                KOPF("Projektbeschreibung_10") = TXTLIST(9).Replace(Chr(13) & Chr(10), "")
            Catch ex As Exception

            End Try

            KOPF("Kalkulator") = iBSStr(dtKABPRO.Rows(0).Item("KALKULATOR")).Trim
            KOPF("Bauleiter") = iBSStr(dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim
            KOPF("Submission") = iBSDate(dtKABPRO.Rows(0).Item("SUBMISSION")).ToString("d")
            ' An empty date comes back as DateTime's minimum value, which prints as 01.01.0001 in
            ' the short date format; it is blanked so nothing shows on the form.
            If KOPF("Submission") = "01.01.0001" Then KOPF("Submission") = ""
            KOPF("Uhrzeit") = iBSDate(dtKABPRO.Rows(0).Item("UHRZEIT")).ToString("t")
            ' A midnight time, "00:00", is treated the same way as an unset time and blanked.
            If KOPF("Uhrzeit") = "00:00" Then KOPF("Uhrzeit") = ""
            KOPF("Bauzeit_Von") = iBSDate(dtKABPRO.Rows(0).Item("BAUBEGINN")).ToString("d")
            KOPF("Bauzeit_Bis") = iBSDate(dtKABPRO.Rows(0).Item("BAUENDE")).ToString("d")

            KOPF("Vertragnummer") = iBSStr(dtKABPRO.Rows(0).Item("VERTRAG_NR")).Trim
            KOPF("Auftrag_Vom") = iBSDate(dtKABPRO.Rows(0).Item("AUFTRAGVOM")).ToString("d")

            ' The bidder address is looked up only for a positive bidder number.
            If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "BI")

            KOPF("Bieter_Adresse") = BIETER.Value
            KOPF("Bieter_Name1") = bi_name1
            KOPF("Bieter_Name2") = bi_name2
            KOPF("Bieter_Strasse") = bi_strase
            KOPF("Bieter_Ort") = bi_ort__
            KOPF("Bieter_Telefon") = bi_tel__
            KOPF("Bieter_Fax") = bi_fax__
            KOPF("Bieter_Mail") = bi_mail_

            ' With no bidder in the control, all bidder fields are cleared, so nothing left over
            ' in the bi_ fields is printed.
            If BIETER.Value = "" Then
                KOPF("Bieter_Name1") = ""
                KOPF("Bieter_Name2") = ""
                KOPF("Bieter_Strasse") = ""
                KOPF("Bieter_Ort") = ""
                KOPF("Bieter_Telefon") = ""
                KOPF("Bieter_Fax") = ""
                KOPF("Bieter_Mail") = ""
            End If

            KOPF("Bauherr_Adresse") = BAUHERR.Text
            KOPF("Bauherr_Name1") = bh_name1
            KOPF("Bauherr_Telefon") = bh_tel__
            KOPF("Bauherr_Fax") = bh_fax__
            KOPF("Bauherr_Mail") = bh_mail_
            KOPF("Bauherr_Ort") = bh_ort__

            KOPF("Bauherr_Anrede") = bh_anrede
            KOPF("Bauherr_Vorname") = bh_vname
            KOPF("Bauherr_Name2") = bh_name2
            KOPF("Bauherr_Str") = bh_str
            KOPF("Bauherr_PLZ") = bh_plz
            KOPF("Bauherr_LKZ") = bh_lkz
            KOPF("Bauherr_Name3") = bh_name3
            KOPF("Bauherr_Name4") = bh_name4


            KOPF("Planer_Adresse") = PLANER.Text
            Try
                Dim TXTLIST = CType(PLANER.Value.Split(Chr(13) & Chr(10)), String())
                KOPF("Planer_Name1") = TXTLIST(0)
            Catch ex As Exception

            End Try
            ' This line overwrites the value from the Try above, so Planer_Name1 is always the
            ' text before the first carriage return, e.g. "Muster GmbH" from "Muster GmbH" &
            ' vbCrLf & "Hauptstr. 1".
            KOPF("Planer_Name1") = PLANER.Text.Split(Chr(13))(0)
            KOPF("Planer_Telefon") = pl_tel__
            KOPF("Planer_Fax") = pl_fax__
            KOPF("Planer_Mail") = pl_mail_
            ' The original templates are saved here and written back after the texts are taken
            ' over, so the placeholders survive for the next print.
            Dim anfang_rtf As String = H_ANFANG.Rtf
            Dim ende_rtf As String = H_ENDE.Rtf
            Try
                Dim sb As New System.Text.StringBuilder

                sb.Append(Me.H_ANFANG.Rtf)
                sb.Replace("$Projektnummer", KOPF("Projektnummer"))
                sb.Replace("$Kurzbezeichnung_1", KOPF("Kurzbezeichnung_1"))
                sb.Replace("$Kurzbezeichnung_2", KOPF("Kurzbezeichnung_2"))
                sb.Replace("$Kurzbezeichnung_3", KOPF("Kurzbezeichnung_3"))
                sb.Replace("$Unser_Zeichen", KOPF("Unser_Zeichen"))
                sb.Replace("$Druck_Datum", KOPF("Druck_Datum"))
                ' With the current culture's separators, 1234.5 becomes "1.234,50 €" under German
                ' settings.
                sb.Replace("$Summe_Netto", gpn.ToString("###,###,##0.00") & " €")
                sb.Replace("$Summe_Brutto", gpb.ToString("###,###,##0.00") & " €")
                ' $Summe_MWST_Prozent must be replaced before $Summe_MWST, because the shorter
                ' placeholder is a prefix of the longer one and would otherwise leave "_Prozent"
                ' behind the amount.
                sb.Replace("$Summe_MWST_Prozent", mwst_satz.ToString("##0.00") & " %")
                sb.Replace("$Summe_MWST", gpm.ToString("###,###,##0.00") & " €")
                sb.Replace("$Summe_Anzahl_Positionen", anzpo.ToString("#####0"))
                sb.Replace("#BF", BIDAT.ToString("d")) ' Datum Bindefrist

                ' The result is written to the editor until the texts are taken over below; then
                ' both templates are put back, so a later call finds the placeholders again.
                H_ANFANG.Rtf = sb.ToString
            Catch ex As Exception

            End Try

            Try
                Dim sb As New System.Text.StringBuilder

                ' Same substitutions as for the opening text, except that Unser_Zeichen and
                ' Druck_Datum are not replaced in the closing text.
                sb.Append(H_ENDE.Rtf)
                sb.Replace("$Projektnummer", KOPF("Projektnummer"))
                sb.Replace("$Kurzbezeichnung_1", KOPF("Kurzbezeichnung_1"))
                sb.Replace("$Kurzbezeichnung_2", KOPF("Kurzbezeichnung_2"))
                sb.Replace("$Kurzbezeichnung_3", KOPF("Kurzbezeichnung_3"))
                sb.Replace("$Summe_Netto", gpn.ToString("###,###,##0.00") & " €")
                sb.Replace("$Summe_Brutto", gpb.ToString("###,###,##0.00") & " €")
                sb.Replace("$Summe_MWST_Prozent", mwst_satz.ToString("##0.00") & " %")
                sb.Replace("$Summe_MWST", gpm.ToString("###,###,##0.00") & " €")
                sb.Replace("$Summe_Anzahl_Positionen", anzpo.ToString("#####0"))
                sb.Replace("#BF", BIDAT.ToString("d")) ' Datum Bindefrist

                H_ENDE.Rtf = sb.ToString
            Catch ex As Exception

            End Try


            ' RTF_AKTIV decides whether the report gets the formatted RTF or only the plain text
            ' of the already substituted templates.
            If RTF_AKTIV Then
                KOPF("Text_Anfang") = H_ANFANG.Rtf
                KOPF("Text_Ende") = H_ENDE.Rtf
            Else
                KOPF("Text_Anfang") = H_ANFANG.Text
                KOPF("Text_Ende") = H_ENDE.Text
            End If
            H_ANFANG.Rtf = anfang_rtf
            H_ENDE.Rtf = ende_rtf

            KOPF("Nachlaß_BEZ") = Nachlass_Bez
            ' Totals are stored as formatted strings, not numbers, so the report prints them as
            ' they are.
            KOPF("Nachlaß_SUM") = Nachlass_Sum.ToString("###,###,##0.00") & " €"
            KOPF("Nachlaß_PRO") = Nachlass_Pro.ToString("###,###,##0.00") & "  %"
            KOPF("Summe_Netto_ohne_NL") = gpn_onl.ToString("###,###,##0.00") & " €"
            KOPF("Summe_Netto") = gpn.ToString("###,###,##0.00") & " €"
            KOPF("Summe_Brutto") = gpb.ToString("###,###,##0.00") & " €"
            KOPF("Summe_MWST") = gpm.ToString("###,###,##0.00") & " €"
            KOPF("Summe_MWST_Prozent") = mwst_satz.ToString("##0.00") & " %"
            KOPF("Summe_Anzahl_Positionen") = anzpo.ToString("#####0")

            ' The same letterhead path is written under two field names.
            KOPF("Pfadname_Briefbogen") = Pfadname_Briefbogen
            KOPF("Briefbogen_Pfadname") = Pfadname_Briefbogen
            KOPF("Zusatztext_1") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT1")).Trim
            KOPF("Zusatztext_2") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT2")).Trim
            KOPF("Zusatztext_3") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT3")).Trim
            KOPF("Zusatztext_4") = ad_text4
            KOPF("Zusatztext_5") = ad_text5

            If CB_EP.Checked Then KOPF("KZ_Mit_Preisen") = "J" Else KOPF("KZ_Mit_Preisen") = "N"

            ' The menu flag is inverted: a checked tsm_UZEILE means the printout is made without a
            ' signature.
            If tsm_UZEILE.Checked Then
                KOPF("Mit_Unterschrift") = "N"
            Else
                KOPF("Mit_Unterschrift") = "J"
            End If

            KOPF("Kürzel_WE") = Kürzel_WE


            KOPF("KZ_Pauschal") = "N"
            ' Any nonzero lump sum in PAUSU, including a negative one, marks the document as a
            ' lump-sum offer.
            If iBSDec(PAUSU.Value) <> 0 Then KOPF("KZ_Pauschal") = "J"

            ' The row is added only at the end; an exception anywhere above leaves the KOPF table
            ' without a new row.
            LLDRUCK.Tables("KOPF").Rows.Add(KOPF)
        Catch ex As Exception
            ' The current stack trace and the exception are passed to Fehlermeldung, and the
            ' method then returns normally.
            Dim st As New StackTrace
            Dim ef As New Fehlermeldung(st, ex)
        End Try
    End Sub

End Class
