' Builds the header and cover-letter records for the print data set LLDRUCK from form fields, the
' first row of dtKABPRO, and class-level address and total fields. L_DEF_KOP adds one row to table
' KOPF. L_DEF_ANS adds one row to table ANSCHREIBEN and also lists up to five trades from dtGW.
' Both read dtKABPRO.Rows(0), so the project data must already be loaded. Both also rewrite the
' shared totals nen, gpb and gpm from gpn whenever a discount is entered.
Imports GL

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills the single KOPF row that the print layout reads for its page header, project data,
    ''' addresses, texts and totals.
    ''' </summary>
    Private Sub L_DEF_KOP()
        'Projektnummer: auf letztes Projekt positionieren und ggf. korrigieren
        Try
            ' Accessing Rows(0) throws when dtKABPRO has no rows, and that sends control to the
            ' Catch below. A blank NUMMER only assigns PROJEKT_AKT to itself, which changes
            ' nothing unless its setter has side effects.
            If Me.dtKABPRO.Rows(0)("NUMMER").ToString.Trim = "" Then
                PROJEKT_AKT = PROJEKT_AKT
            End If
        Catch ex As Exception
            ' Only the project load runs here. The row building below still reads
            ' dtKABPRO.Rows(0), so it fails into its own handler if the table is still empty.
            Call L_HOLE_PR()
        End Try


        'Im LLDRUCK-DataSet wird ein neuer Datensatz angelegt
        Try
            Dim zeile0 As DataRow = LLDRUCK.Tables("KOPF").NewRow
            zeile0("Verbindung") = Verbindung
            zeile0("Bezeichnung") = "Positionen"

            zeile0("Benutzer_Kurz") = GL.iBSVariable.GLDLLVar.Benutzer
            zeile0("Benutzer_Lang") = GL.iBSVariable.GLDLLVar.Benutzername

            zeile0("Programm_Name") = "KAL280"

            ' The template and printer chosen on the form are stored in the data row, so the print
            ' step reads them from the row and not from the controls.
            zeile0("Druckvorlage") = Me.DD_DV.Value
            zeile0("Verteiler_Drucker") = Me.DD_DRU.Text
            zeile0("Firmennummer") = AppVar.FIRMA
            zeile0("Unser_Zeichen") = Me.H_UZEI.Value
            zeile0("Ausschreibungsüberschrift") = Me.H_ART.Value
            If Me.CB_AUFTRAG.Checked = False Then
                zeile0("Ausschreibungstyp") = False
            Else
                zeile0("Ausschreibungstyp") = True
            End If
            zeile0("Ausführungszeitraum") = Me.H_AUSF.Value
            ' iBSDate converts the field value, and "d" formats it as a short date in the current
            ' culture.
            zeile0("Druck_Datum") = iBSDate(Me.H_DATUM.Value).ToString("d")

            zeile0("Vergabeart") = VERGABEART.Value
            zeile0("Anlagen") = ANLAGEN.Value
            zeile0("Kommentar") = KOMMENTAR.Value


            zeile0("Projektnummer") = CStr(iBSStr(PROJEKT_NR)).Trim

            zeile0("Projektnummer_Kurzbezeichnung_1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim

            zeile0("Kurzbezeichnung_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            zeile0("Kurzbezeichnung_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            zeile0("Kurzbezeichnung_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
            zeile0("Kürzel") = iBSStr(dtKABPRO.Rows(0)("KUERZEL")).Trim
            zeile0("Kalkulator") = iBSStr(dtKABPRO.Rows(0)("KALKULATOR")).Trim
            zeile0("Bauleiter") = iBSStr(dtKABPRO.Rows(0)("BAUFUEHRER")).Trim

            zeile0("Auftragsdaten_Text_1") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT1")).Trim
            zeile0("Auftragsdaten_Text_2") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT2")).Trim
            zeile0("Auftragsdaten_Text_3") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT3")).Trim
            zeile0("Auftragsdaten_Text_4") = ad_text4
            zeile0("Auftragsdaten_Text_5") = ad_text5

            zeile0("Bieter_Adresse") = Me.BIETER.Value
            zeile0("Bieter_Name1") = bi_name1
            zeile0("Bieter_Name2") = bi_name2
            zeile0("Bieter_Ort") = bi_ort__
            zeile0("Bieter_Telefon") = bi_tel__
            zeile0("Bieter_Fax") = bi_fax__
            zeile0("Bieter_Mail") = bi_mail_

            zeile0("Absender_Adresse") = ab_ganz
            zeile0("Absender_Name1") = ab_name1
            zeile0("Absender_Telefon") = ab_tel__
            zeile0("Absender_Fax") = ab_fax__
            zeile0("Absender_Mail") = ab_mail_

            zeile0("Bauherr_Adresse") = bh_adresse
            zeile0("Bauherr_Name1") = bh_name1
            zeile0("Planung_Adresse") = pl_adresse
            zeile0("Planung_Name1") = pl_name1

            Dim Text As String = ""
            ' Text is filled by the call and then copied out after each call, so the one variable
            ' serves for the start text and the end text.
            L_LESE_TX(H_ATXNR.Value, Text)
            zeile0("Text_Anfang") = Text
            L_LESE_TX(H_ETXNR.Value, Text)
            zeile0("Text_Ende") = Text

            ' The codes "A" and "E" select the project's opening and closing text.
            L_LESE_PX("A", Text)
            zeile0("Projekttext_Anfang") = Text
            L_LESE_PX("E", Text)
            zeile0("Projekttext_Ende") = Text

            ' Unchecked means a priced tender with real sums. Checked sets Ausschreibungstyp to
            ' True and prints blank lines so the amounts can be written in by hand.
            If Me.CB_AUFTRAG.Checked = False Then
                zeile0("Summe_Netto") = gpn.ToString("###,###,##0.00")
                If iBSDec(Me.BI_NL.Value) <> 0 Then
                    zeile0("Nachlass_Prozent") = iBSDec(Me.BI_NL.Value).ToString("##0.00")
                    ' The discount is added to the net sum, so a reduction needs a negative
                    ' percentage. Example: gpn 1000.00 and BI_NL -5 give -50.00; nen becomes
                    ' 950.00; at a mwst_satz of 19, mw is 180.50 and gpb is 1130.50.
                    zeile0("Nachlass_Betrag") = Math.Round((gpn * iBSDec(Me.BI_NL.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ' nen is built from the rounded amount as it was written into the row, so the
                    ' new net sum matches the printed discount figure.
                    nen = gpn + iBSDec(zeile0("Nachlass_Betrag"))
                    zeile0("Nachlass_Neue_Nettosumme") = nen.ToString("###,###,##0.00")
                    Dim mw As Decimal = Math.Round((nen * mwst_satz / 100), 2, MidpointRounding.AwayFromZero)
                    gpb = nen + mw
                    gpm = mw
                End If
                ' Without a discount, gpb and gpm are printed with whatever values they already
                ' held.
                zeile0("Summe_Brutto") = gpb.ToString("###,###,##0.00")
                zeile0("Summe_MWST") = gpm.ToString("###,###,##0.00")
                zeile0("Summe_MWST_Prozent") = CStr(mwst_satz.ToString("##0.00"))
            Else
                zeile0("Summe_Netto") = "____________________"
                zeile0("Summe_Brutto") = "____________________"
                zeile0("Summe_MWST") = "____________________"
                zeile0("Summe_MWST_Prozent") = CStr(mwst_satz.ToString("##0.00"))
            End If

            ' The row is added only if every assignment above succeeded. A missing column or other
            ' error jumps to the handler and no KOPF row is created.
            LLDRUCK.Tables("KOPF").Rows.Add(zeile0)
        Catch GLEx As System.Exception
            Dim MyStackTrace As New StackTrace
            ' Errors are handed to GL.Fehlermeldung with the current stack trace and are not
            ' rethrown. The caller continues without knowing that the row is missing.
            Dim Fehler As New GL.Fehlermeldung(MyStackTrace, GLEx, False)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the single ANSCHREIBEN row for the cover letter. It carries the same project, address
    ''' and total fields as KOPF, plus the submission date and time, the bauherr name and up to five
    ''' trades.
    ''' </summary>
    Private Sub L_DEF_ANS()

        'Im LLDRUCK-DataSet wird ein neuer Datensatz angelegt
        Try
            Dim zeile0 As DataRow = LLDRUCK.Tables("ANSCHREIBEN").NewRow
            zeile0("Verbindung") = "Anschreiben"

            zeile0("Unser_Zeichen") = Me.H_UZEI.Value
            zeile0("Druck_Datum") = iBSDate(Me.H_DATUM.Value).ToString("d")
            ' The deadline comes from AB_DATUM, which only this record uses.
            zeile0("Abgabe_Datum") = iBSDate(Me.AB_DATUM.Value).ToString("d")
            zeile0("Ausschreibungsüberschrift") = Me.H_ART.Value
            If Me.CB_AUFTRAG.Checked = False Then
                zeile0("Ausschreibungstyp") = False
            Else
                zeile0("Ausschreibungstyp") = True
            End If
            zeile0("Ausführungszeitraum") = Me.H_AUSF.Value
            zeile0("Vergabeart") = VERGABEART.Value
            zeile0("Anlagen") = ANLAGEN.Value
            zeile0("Kommentar") = KOMMENTAR.Value

            zeile0("Projektnummer") = CStr(iBSStr(PROJEKT_NR)).Trim
            zeile0("Projektnummer_Kurzbezeichnung_1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            zeile0("Kurzbezeichnung_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            zeile0("Kurzbezeichnung_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            zeile0("Kurzbezeichnung_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
            zeile0("Kürzel") = iBSStr(dtKABPRO.Rows(0)("KUERZEL")).Trim
            zeile0("Kalkulator") = iBSStr(dtKABPRO.Rows(0)("KALKULATOR")).Trim
            zeile0("Bauleiter") = iBSStr(dtKABPRO.Rows(0)("BAUFUEHRER")).Trim

            zeile0("Auftragsdaten_Text_1") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT1")).Trim
            zeile0("Auftragsdaten_Text_2") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT2")).Trim
            zeile0("Auftragsdaten_Text_3") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT3")).Trim
            zeile0("Auftragsdaten_Text_4") = ad_text4
            zeile0("Auftragsdaten_Text_5") = ad_text5

            zeile0("Bauherr_Name") = iBSStr(dtKABPRO.Rows(0)("BAUHERR")).Trim
            zeile0("Submission") = iBSDate(dtKABPRO.Rows(0)("SUBMISSION")).ToString("d")
            Try
                ' Takes five characters starting at index 11 of the value's string form. This
                ' assumes a layout such as "dd.MM.yyyy HH:mm:ss", so "HH:mm" is cut out. A null or
                ' shorter value makes Substring throw, and the field is then left empty.
                zeile0("Submission_Uhr") = dtKABPRO.Rows(0)("UHRZEIT").ToString.Substring(11, 5)
            Catch ex As Exception
                zeile0("Submission_Uhr") = ""
            End Try

            zeile0("Bieter_Adresse") = Me.BIETER.Value
            zeile0("Bieter_Name1") = bi_name1
            zeile0("Bieter_Name2") = bi_name2
            zeile0("Bieter_Ort") = bi_ort__
            zeile0("Bieter_Telefon") = bi_tel__
            zeile0("Bieter_Fax") = bi_fax__
            zeile0("Bieter_Mail") = bi_mail_

            zeile0("Bauherr_Adresse") = bh_adresse
            zeile0("Bauherr_Name1") = bh_name1
            zeile0("Planung_Adresse") = pl_adresse
            zeile0("Planung_Name1") = pl_name1

            zeile0("Absender_Adresse") = ab_ganz
            zeile0("Absender_Name1") = ab_name1
            zeile0("Absender_Telefon") = ab_tel__
            zeile0("Absender_Fax") = ab_fax__
            zeile0("Absender_Mail") = ab_mail_

            Dim Text As String = ""
            L_LESE_TX(H_ATXNR.Value, Text)
            zeile0("Text_Anfang") = Text
            L_LESE_TX(H_ETXNR.Value, Text)
            zeile0("Text_Ende") = Text

            ' S counts the dtGW rows in order. Rows 0 to 4 fill the slots Gewerk_01 to Gewerk_05.
            Dim S As Integer = 0
            For Each ZR As DataRow In dtGW.Rows
                If S = 0 Then
                    zeile0("Gewerk_01_Nummer") = ZR.Item("GNR")
                    zeile0("Gewerk_01_Bezeichnung") = ZR.Item("BEZ")
                ElseIf S = 1 Then
                    zeile0("Gewerk_02_Nummer") = ZR.Item("GNR")
                    zeile0("Gewerk_02_Bezeichnung") = ZR.Item("BEZ")
                ElseIf S = 2 Then
                    zeile0("Gewerk_03_Nummer") = ZR.Item("GNR")
                    zeile0("Gewerk_03_Bezeichnung") = ZR.Item("BEZ")
                ElseIf S = 3 Then
                    zeile0("Gewerk_04_Nummer") = ZR.Item("GNR")
                    zeile0("Gewerk_04_Bezeichnung") = ZR.Item("BEZ")
                ElseIf S = 4 Then
                    zeile0("Gewerk_05_Nummer") = ZR.Item("GNR")
                    zeile0("Gewerk_05_Bezeichnung") = ZR.Item("BEZ")
                Else
                    ' Each row beyond the fifth shows this warning once and is otherwise left out.
                    ' With seven trades, for example, the message appears twice and the letter
                    ' still gets the first five.
                    ASKText = ""
                    ' The message text goes under key T0 and the only button label, "OK", under
                    ' B0. The remaining text and button keys are cleared so nothing from an
                    ' earlier ASKText carries over.
                    PutItemID(ASKText, "T0", "Anschreiben: Es sind mehr als '5' Gewerke definiert worden!")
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
                    ' DollarStatus is reset before ASK is called.
                    DollarStatus = 0
                    Call ASK()
                End If
                S += 1
            Next

            ' This repeats the KOPF calculation. When both methods run with a discount, nen, gpb
            ' and gpm are computed again from the same gpn and give the same values.
            If Me.CB_AUFTRAG.Checked = False Then
                zeile0("Summe_Netto") = gpn.ToString("###,###,##0.00")
                If iBSDec(Me.BI_NL.Value) <> 0 Then
                    zeile0("Nachlass_Prozent") = iBSDec(Me.BI_NL.Value).ToString("##0.00")
                    zeile0("Nachlass_Betrag") = Math.Round((gpn * iBSDec(Me.BI_NL.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    nen = gpn + iBSDec(zeile0("Nachlass_Betrag"))
                    zeile0("Nachlass_Neue_Nettosumme") = nen.ToString("###,###,##0.00")
                    Dim mw As Decimal = Math.Round((nen * mwst_satz / 100), 2, MidpointRounding.AwayFromZero)
                    gpb = nen + mw
                    gpm = mw
                End If
                zeile0("Summe_Brutto") = gpb.ToString("###,###,##0.00")
                zeile0("Summe_MWST") = gpm.ToString("###,###,##0.00")
                zeile0("Summe_MWST_Prozent") = CStr(mwst_satz.ToString("##0.00"))
            Else
                zeile0("Summe_Netto") = "____________________"
                zeile0("Summe_Brutto") = "____________________"
                zeile0("Summe_MWST") = "____________________"
                zeile0("Summe_MWST_Prozent") = CStr(mwst_satz.ToString("##0.00"))
            End If

            ' As with KOPF, the row is added only if every step succeeded. An exception skips the
            ' add and goes to the error handler below.
            LLDRUCK.Tables("ANSCHREIBEN").Rows.Add(zeile0)
        Catch GLEx As System.Exception
            Dim MyStackTrace As New System.Diagnostics.StackTrace
            Dim Fehler As New GL.Fehlermeldung(MyStackTrace, GLEx, False)
        End Try
    End Sub
End Class
