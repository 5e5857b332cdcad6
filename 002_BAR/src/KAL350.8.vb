' Builds the single header row of the print dataset LLDRUCK's KOPF table for the KAL350 print run.
' It takes values from form controls, from class fields filled before this method runs, and from
' the first row of dtKABPRO. Along the way it calls L_HOLE_PR, L_LESE_KT, L_LESE_FIBANK and
' L_LESE_FIAMT, then reads shared fields and tables (ktr_*, dtFIBANK, DollarStatus, hstr_IDAMT)
' right after each call, so each call must come before the lines that use it. Errors are not
' rethrown: they are written as a TEXT row into dtPROTO and counted in AnzFeh. Once the row is
' added to KOPF, the ZUGFeRD output is started if it was chosen.
Imports System.Data.Odbc
Imports BAR.BAR_Global
Imports GL
Imports GL.UFModule
Imports GL.GLModule
Imports GL.iBSVariable
Imports GL.DBZugriff
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL350
    Inherits iBSForm

    ''' <summary>
    ''' The method has no parameters and no return value. Its result is the row appended to
    ''' LLDRUCK.Tables("KOPF") plus any entries in dtPROTO/AnzFeh. Some Blatt* class fields are also
    ''' updated, but only when the KABMEK query further down returns a row.
    ''' </summary>
    Private Sub L_DEF_KOP()
        ' Both address texts are saved before the project check below and written back right after
        ' it. Any change that block, including L_HOLE_PR, makes to these two controls is undone,
        ' and the later Bauherr_Adresse/Planer_Adresse columns get the text the user saw.
        Dim PAUSCHALTEXT As String = BAUHERR.Text
        Dim HAND_PLANER As String = PLANER.Text

        Try
            ' If dtKABPRO has no row, Rows(0) throws and the Catch calls L_HOLE_PR instead. If the
            ' row exists but NUMMER is blank, the current project is taken from
            ' BAR_Global.PROJEKT_AKT.
            If iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim = "" Then
                PROJEKT_AKT = BAR_Global.PROJEKT_AKT
            End If
        Catch ex As Exception
            Call L_HOLE_PR()
        End Try

        BAUHERR.Text = PAUSCHALTEXT
        PLANER.Text = HAND_PLANER

        Try

            Dim draw_kopf As DataRow
            ' NewRow only creates a row with KOPF's schema. It is not part of the table until
            ' Rows.Add at the end, so an exception anywhere before that leaves KOPF unchanged.
            draw_kopf = LLDRUCK.Tables("KOPF").NewRow

            draw_kopf("Verbindung") = Verbindung
            draw_kopf("Verteiler") = verteiler_nr
            draw_kopf("Benutzer_Kurz") = GLDLLVar.Benutzer
            draw_kopf("Benutzer_Lang") = GLDLLVar.Benutzername
            draw_kopf("Programm_Name") = "KAL350"
            draw_kopf("Druckvorlage") = DD_DV.Value
            draw_kopf("Firmennummer") = AppVar.FIRMA
            draw_kopf("KZ_Anlage") = "N"
            draw_kopf("KZ_Art") = DD_ART.Value
            draw_kopf("Verteiler_Name") = Verteiler_Name
            draw_kopf("Verteiler_Drucker") = Verteiler_Drucker
            ' Yes/no options are stored as "J"/"N" strings, not Booleans, in this and the
            ' following flag columns.
            If CB_GRAFIK.Checked Then
                draw_kopf("Mit_Grafik") = "J"
            Else
                draw_kopf("Mit_Grafik") = "N"
            End If

            ' Rechnungsart_KZ defaults to the selected type and is overridden by "P" for a
            ' flat-rate invoice. For example, DD_ART "A" with PauschalRechnung = True stores "P".
            draw_kopf("Rechnungsart_KZ") = DD_ART.Value
            If PauschalRechnung = True Then
                draw_kopf("Rechnungsart_KZ") = "P"
            End If
            draw_kopf("Rechnungsart_oNR") = H_TEXT.Value
            If CB_BLASU.Checked Then
                draw_kopf("KZ_Blattsummenanlage") = "J"
            Else
                draw_kopf("KZ_Blattsummenanlage") = "N"
            End If

            If CB_VT_AKTIV.Checked Then
                draw_kopf("Verteiler_Aktiv") = "J"
            Else
                draw_kopf("Verteiler_Aktiv") = "N"
            End If
            ' Only type "A" gets a number prefix. SB_ARNR 3 and H_TEXT "X" give "3. X" and
            ' Abschlagsnummer 3, while every other type gets the plain text and an empty
            ' Abschlagsnummer.
            If DD_ART.Value = "A" Then
                draw_kopf("Rechnungsart") = SB_ARNR.Value & ". " & H_TEXT.Value
                draw_kopf("Abschlagsnummer") = SB_ARNR.Value
            Else
                draw_kopf("Rechnungsart") = H_TEXT.Value
                draw_kopf("Abschlagsnummer") = ""
            End If
            draw_kopf("Rechnungsnummer") = H_BNR.Value
            ' The same invoice number is stored three ways: as the raw string, through iBSInt and
            ' through iBSLng, so the template can use whichever type it needs.
            draw_kopf("Rechnungsnummer_Zahl") = iBSInt(H_BNR.Value)
            draw_kopf("Rechnungsnummer_Zahl64") = iBSLng(H_BNR.Value)
            ' An empty date is detected by comparing the formatted text with "01.01.0001", the
            ' default DateTime under a day.month.year short-date culture. The check therefore
            ' depends on the current culture's "d" pattern. Invoice dates are cleared to Nothing
            ' here, while the project dates further down are cleared to "".
            draw_kopf("Rechnungsdatum") = (iBSDate(H_DATUM.Value)).ToString("d")
            If draw_kopf("Rechnungsdatum") = "01.01.0001" Then
                draw_kopf("Rechnungsdatum") = Nothing
            End If
            draw_kopf("Leistungsdatum") = (iBSDate(H_LDATUM.Value)).ToString("d")
            If draw_kopf("Leistungsdatum") = "01.01.0001" Then
                draw_kopf("Leistungsdatum") = Nothing
            End If
            draw_kopf("Unser_Zeichen") = H_UZEI.Value
            draw_kopf("Ausführung") = H_KOM1.Value
            draw_kopf("Kommentar") = H_KOM2.Value
            draw_kopf("Belegkreis_Name") = DD_BKR.Text
            ' hstr_IDAMT is declared here but is only used further down, for the Finanzamt lookup.
            Dim hstr_IDAMT As String
            Try
                'Neu Aloaha 13.2.20 - 2/2
                Dim splitBelegKreis() As String = DD_BKR.Value.split("."C)
                ' DD_BKR.Value is split on the dot, so "2024.01" gives Jahr "2024" and Bkr "01". A
                ' value without a dot sets Jahr, then throws on index 1, and the empty Catch
                ' silently leaves Belegkreis_Bkr unset.
                draw_kopf("Belegkreis_Jahr") = splitBelegKreis(0)
                draw_kopf("Belegkreis_Bkr") = splitBelegKreis(1)
            Catch
            End Try
            'Aloaha ENDE


            draw_kopf("Projektnummer") = iBSStr(PROJEKT_NR).Trim
            ' Combined display text, for example PNummer "100" and PKubez1 "ABC" give "100 - ABC".
            draw_kopf("Projektnummer_Kurzbezeichnung_1") = PNummer & " - " & PKubez1


            draw_kopf("Kurzbezeichnung_1") = PKubez1
            draw_kopf("Kurzbezeichnung_2") = PKubez2
            draw_kopf("Kurzbezeichnung_3") = PKubez3
            draw_kopf("Projektbeschreibung") = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim

            draw_kopf("Kürzel") = iBSStr(dtKABPRO.Rows(0)("KUERZEL")).Trim
            draw_kopf("Bauleiter") = iBSStr(dtKABPRO.Rows(0)("BAUFUEHRER")).Trim
            ' Kundennummer starts as BD_PERSONENKONTO and can be replaced by bh_kurz further down
            ' when tsm_KURZ or tsm_MC is checked.
            draw_kopf("Kundennummer") = BD_PERSONENKONTO
            draw_kopf("Kostenstelle") = iBSStr(dtKABPRO.Rows(0)("KOSTENSTELLE")).Trim

            ' These three columns are preset to empty strings. They stay defined when the cost
            ' centre is 0 or less, when the lookup returns False, or when it throws.
            draw_kopf("Bauleiter_Name") = ""
            draw_kopf("Bauleiter_Telefon") = ""
            draw_kopf("Bauleiter_Mail") = ""

            Try
                ' Bebu.BebuKostenstelleDaten is only called for a positive cost centre. The
                ' Bauleiter fields are read back from udtKostenstelle only when the call returns
                ' True.
                If iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE")) > 0 Then


                    Dim udtKostenstelle As Bebu.structKostenstelleDaten
                    udtKostenstelle = New Bebu.structKostenstelleDaten
                    udtKostenstelle.Firma = AppVar.FIRMA
                    udtKostenstelle.Kostenstelle = iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE"))
                    Dim ret As Boolean = Bebu.BebuKostenstelleDaten(udtKostenstelle)
                    If ret = True Then
                        draw_kopf("Bauleiter_Name") = udtKostenstelle.BauleiterName
                        draw_kopf("Bauleiter_Telefon") = udtKostenstelle.BauleiterTelefon
                        draw_kopf("Bauleiter_Mail") = udtKostenstelle.BauleiterEmail


                    End If

                End If
            Catch

            End Try

            ' Sachkonto comes from the project unless a Kostenträger is selected, in which case
            ' SAKO from the first dtKABKTR row replaces it. dtKABKTR is read as it stands here,
            ' since L_LESE_KT is only called later. If that row is missing, the exception is
            ' swallowed and the project value stays.
            draw_kopf("Sachkonto") = iBSStr(dtKABPRO.Rows(0)("SACHKONTO")).Trim
            Try
                If DD_KTR.Value = "" Then

                Else
                    draw_kopf("Sachkonto") = iBSStr(dtKABKTR.Rows(0)("SAKO")).Trim

                End If
            Catch

            End Try


            draw_kopf("Auftragsdaten_Text_1") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT1")).Trim
            draw_kopf("Auftragsdaten_Text_2") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT2")).Trim
            draw_kopf("Auftragsdaten_Text_3") = iBSStr(dtKABPRO.Rows(0)("AD_TEXT3")).Trim
            ' Texts 4 and 5 come from class fields, not from dtKABPRO like texts 1–3.
            draw_kopf("Auftragsdaten_Text_4") = ad_text4
            draw_kopf("Auftragsdaten_Text_5") = ad_text5


            draw_kopf("Vertrag_Nummer") = iBSStr(dtKABPRO.Rows(0)("VERTRAG_NR")).Trim

            ' Project dates use the same "01.01.0001" empty check as above, but are cleared to an
            ' empty string.
            draw_kopf("Auftrag_Vom") = (iBSDate(dtKABPRO.Rows(0)("AUFTRAGVOM"))).ToString("d")
            If draw_kopf("Auftrag_Vom") = "01.01.0001" Then
                draw_kopf("Auftrag_Vom") = ""
            End If

            draw_kopf("Angebot_Vom") = (iBSDate(dtKABPRO.Rows(0)("SUBMISSION"))).ToString("d")
            If draw_kopf("Angebot_Vom") = "01.01.0001" Then
                draw_kopf("Angebot_Vom") = ""
            End If

            draw_kopf("Bauzeit_Von") = (iBSDate(dtKABPRO.Rows(0)("BAUBEGINN"))).ToString("d")
            If draw_kopf("Bauzeit_Von") = "01.01.0001" Then
                draw_kopf("Bauzeit_Von") = ""
            End If

            draw_kopf("Bauzeit_Bis") = (iBSDate(dtKABPRO.Rows(0)("BAUENDE"))).ToString("d")
            If draw_kopf("Bauzeit_Bis") = "01.01.0001" Then
                draw_kopf("Bauzeit_Bis") = ""
            End If

            draw_kopf("Projekt_LKZ") = iBSStr(dtKABPRO.Rows(0)("LKZ")).Trim
            draw_kopf("Projekt_KZI") = iBSStr(dtKABPRO.Rows(0)("KZI")).Trim


            '11.06.24
            draw_kopf("Textbaustein_RTF") = H_TB.Rtf
            draw_kopf("Textbaustein_TEX") = H_TB.Text

            ' Or is not short-circuiting, so both menu items are evaluated. Either one checked
            ' switches the customer number to bh_kurz.
            If tsm_KURZ.Checked Or tsm_MC.Checked = True Then
                draw_kopf("Kundennummer") = bh_kurz
            End If

            draw_kopf("Bauherr_Adresse") = BAUHERR.Text
            draw_kopf("Bauherr_Name1") = bh_name1
            draw_kopf("Bauherr_Name2") = bh_name2
            draw_kopf("Bauherr_Vorname") = bh_vorname
            draw_kopf("Bauherr_STR") = bh_str
            draw_kopf("Bauherr_LKZ") = bh_lkz
            draw_kopf("Bauherr_PLZ") = bh_plz
            draw_kopf("Bauherr_ORT") = bh_ort
            draw_kopf("Bauherr_Telefon") = bh_tel__
            draw_kopf("Bauherr_Fax") = bh_fax__
            draw_kopf("Bauherr_Mail") = bh_mail_
            draw_kopf("Bauherr_SPR") = bh_spr
            draw_kopf("Bauherr_Name3") = bh_name3
            draw_kopf("Bauherr_Name4") = bh_name4
            draw_kopf("Bauherr_UST_ID") = bh_UST_ID

            draw_kopf("Planer_Adresse") = PLANER.Text
            draw_kopf("Planer_Name1") = pl_name1
            draw_kopf("Planer_Name2") = pl_name2
            draw_kopf("Planer_Vorname") = pl_vorname
            draw_kopf("Planer_STR") = pl_str
            draw_kopf("Planer_LKZ") = pl_lkz
            draw_kopf("Planer_PLZ") = pl_plz
            draw_kopf("Planer_ORT") = pl_ort
            draw_kopf("Planer_Telefon") = pl_tel__
            draw_kopf("Planer_Fax") = pl_fax__
            draw_kopf("Planer_Mail") = pl_mail_
            draw_kopf("Planer_UST_ID") = pl_UST_ID

            draw_kopf("Absender_Adresse") = ab_adres
            draw_kopf("Absender_Adresse_ohne_Name2") = ab_adreo
            draw_kopf("Absender_Name1") = ab_name1
            draw_kopf("Absender_Telefon") = ab_tel__
            draw_kopf("Absender_Fax") = ab_fax__
            draw_kopf("Absender_Mail") = ab_mail_
            draw_kopf("Absender_UST_ID") = ab_ust_id

            ' The Kostenträger columns are only filled when a Kostenträger is selected. L_LESE_KT
            ' must run first because the ktr_* fields are read right after it. Without a selection
            ' these columns are left unset.
            If DD_KTR.Value <> "" Then
                Call L_LESE_KT()
                draw_kopf("Kostenträger_Bez_1") = ktr_bez1
                draw_kopf("Kostenträger_Bez_2") = ktr_bez2
                draw_kopf("Kostenträger_Bez_3") = ktr_bez3
                draw_kopf("Kostenträger_Kundennummer") = ktr_kdnr
                draw_kopf("Kostenträger_Nummer") = ktr_nr
                draw_kopf("Kostenträger_Adresse_Name_1") = ktr_na1
                draw_kopf("Kostenträger_Adresse_Name_2") = ktr_na2
                draw_kopf("Kostenträger_Adresse_Name_3") = ktr_na3
                draw_kopf("Kostenträger_Adresse_Name_4") = ktr_na4
                draw_kopf("Kostenträger_Adresse_STR") = ktr_str
                draw_kopf("Kostenträger_Adresse_LKZ") = ktr_lkz
                draw_kopf("Kostenträger_Adresse_PLZ") = ktr_plz
                draw_kopf("Kostenträger_Adresse_Ort") = ktr_ort
            End If

            ' Up to three banks (BANR, BANR2, BANR3) are handled the same way. L_LESE_FIBANK is
            ' called, and the first dtFIBANK row is copied only while DollarStatus is 0. A
            ' non-zero status skips that bank and is reset to 0, so the next bank's check starts
            ' clean. A missing dtFIBANK row is caught per bank and leaves only that bank's columns
            ' unset.
            If (iBSInt(dtKABPRO.Rows(0)("BANR")) > 0) Then
                L_LESE_FIBANK(iBSInt(dtKABPRO.Rows(0)("BANR")))
                If DollarStatus = 0 Then
                    Try

                        draw_kopf("Bank_1_BLZ") = iBSStr(dtFIBANK.Rows(0)("BLZ")).Trim
                        draw_kopf("Bank_1_KTO") = iBSStr(dtFIBANK.Rows(0)("BANKKTO")).Trim
                        draw_kopf("Bank_1_Bezeichnung") = iBSStr(dtFIBANK.Rows(0)("BEZ1")).Trim
                        draw_kopf("Bank_1_Ort") = iBSStr(dtFIBANK.Rows(0)("ORT")).Trim
                        draw_kopf("Bank_1_IBAN") = iBSStr(dtFIBANK.Rows(0)("IBAN")).Trim
                        draw_kopf("Bank_1_SWIFT") = iBSStr(dtFIBANK.Rows(0)("SWIFT")).Trim
                    Catch ex As Exception
                    End Try
                Else
                    DollarStatus = 0
                End If
            End If
            ' Second bank, same pattern. It reuses dtFIBANK, so the row read here must belong to
            ' the lookup made directly above.
            If (iBSInt(dtKABPRO.Rows(0)("BANR2")) > 0) Then
                L_LESE_FIBANK(iBSInt(dtKABPRO.Rows(0)("BANR2")))
                If DollarStatus = 0 Then
                    Try
                        draw_kopf("Bank_2_BLZ") = iBSStr(dtFIBANK.Rows(0)("BLZ")).Trim
                        draw_kopf("Bank_2_KTO") = iBSStr(dtFIBANK.Rows(0)("BANKKTO")).Trim
                        draw_kopf("Bank_2_Bezeichnung") = iBSStr(dtFIBANK.Rows(0)("BEZ1")).Trim
                        draw_kopf("Bank_2_Ort") = iBSStr(dtFIBANK.Rows(0)("ORT")).Trim
                        draw_kopf("Bank_2_IBAN") = iBSStr(dtFIBANK.Rows(0)("IBAN")).Trim
                        draw_kopf("Bank_2_SWIFT") = iBSStr(dtFIBANK.Rows(0)("SWIFT")).Trim
                    Catch ex As Exception
                    End Try
                Else
                    DollarStatus = 0
                End If
            End If
            ' Third bank, same pattern as the first two.
            If (iBSInt(dtKABPRO.Rows(0)("BANR3")) > 0) Then
                L_LESE_FIBANK(iBSInt(dtKABPRO.Rows(0)("BANR3")))
                If DollarStatus = 0 Then
                    Try
                        draw_kopf("Bank_3_BLZ") = iBSStr(dtFIBANK.Rows(0)("BLZ")).Trim
                        draw_kopf("Bank_3_KTO") = iBSStr(dtFIBANK.Rows(0)("BANKKTO")).Trim
                        draw_kopf("Bank_3_Bezeichnung") = iBSStr(dtFIBANK.Rows(0)("BEZ1")).Trim
                        draw_kopf("Bank_3_Ort") = iBSStr(dtFIBANK.Rows(0)("ORT")).Trim
                        draw_kopf("Bank_3_IBAN") = iBSStr(dtFIBANK.Rows(0)("IBAN")).Trim
                        draw_kopf("Bank_3_SWIFT") = iBSStr(dtFIBANK.Rows(0)("SWIFT")).Trim
                    Catch ex As Exception
                    End Try
                Else
                    DollarStatus = 0
                End If
            End If

            ' hstr_IDAMT is reset before each call. If L_LESE_FIAMT leaves it empty, all Finanzamt
            ' columns are skipped. Otherwise each column is read from it by key through GetItemID.
            hstr_IDAMT = ""
            Call L_LESE_FIAMT(hstr_IDAMT)
            If hstr_IDAMT <> "" Then
                draw_kopf("Finanzamt_Name") = iBSStr(GetItemID(hstr_IDAMT, "NAME")).Trim
                draw_kopf("Finanzamt_Nummer") = iBSStr(GetItemID(hstr_IDAMT, "FINANZAMTNR")).Trim
                draw_kopf("Finanzamt_Nummer_Elster") = iBSStr(GetItemID(hstr_IDAMT, "ELSTERNR")).Trim
                draw_kopf("Finanzamt_Nummer_Umsatz") = iBSStr(GetItemID(hstr_IDAMT, "UMSATZ_NR")).Trim
            End If

            '--------------------------------

            If tsm_P13.Checked Then
                ' The P13/P14 texts are only written when their menu items are checked. Otherwise
                ' the columns keep their default.
                draw_kopf("P13_Text") = tst_P13.Text
            End If

            If tsm_P14.Checked Then
                draw_kopf("P14_Text") = tst_P14.Text
            End If

            ' The rate is formatted with two decimals and the current culture's separator. For
            ' example, 19 gives "19,00 %" and 7.5 gives "7,50 %" under a German culture.
            draw_kopf("MWST_Satz") = mwst_satz.ToString("##0.00") & " %"

            draw_kopf("Zahlungsbedingung") = glzb_text
            draw_kopf("Konstante_Projekttext") = tst_PROJEKT.Text
            ' The same path is written under two column names, so templates that use either name
            ' find it.
            draw_kopf("Pfadname_Briefbogen") = Pfadname_Briefbogen '18.06.24
            draw_kopf("Briefbogen_Pfadname") = Pfadname_Briefbogen '18.06.24

            Try
                ' For type "B", the Blatt columns come from the Blatt* class fields. For every
                ' other type they are blanked, and the KABMEK block below may then fill them.
                If DD_ART.Value = "B" Then
                    draw_kopf("Blattnummer") = BlattNummer
                    draw_kopf("Blatt_Text_1") = BlattText_1
                    draw_kopf("Blatt_Text_2") = BlattText_2
                    draw_kopf("Blatt_Text_3") = BlattText_3
                    draw_kopf("Blatt_Text_4") = BlattText_4
                    draw_kopf("Blatt_Text_5") = BlattText_5
                    draw_kopf("Blatt_Text_6") = BlattText_6
                    draw_kopf("Blatt_Text_7") = BlattText_7
                    draw_kopf("Blatt_Text_8") = BlattText_8
                Else
                    draw_kopf("Blattnummer") = ""
                    draw_kopf("Blatt_Text_1") = ""
                    draw_kopf("Blatt_Text_2") = ""
                    draw_kopf("Blatt_Text_3") = ""
                    draw_kopf("Blatt_Text_4") = ""
                    draw_kopf("Blatt_Text_5") = ""
                    draw_kopf("Blatt_Text_6") = ""
                    draw_kopf("Blatt_Text_7") = ""
                    draw_kopf("Blatt_Text_8") = ""
                End If
            Catch
            End Try
            ' This runs only for non-"B" types printing a single sheet. H_BLVON "5" with H_BLBIS
            ' "5" reads sheet 5, while "5" to "7" skips the lookup and the Blatt columns stay
            ' blank. The KABMEK row found overwrites both the columns and the Blatt* class fields.
            If DD_ART.Value <> "B" And H_BLVON.Value = H_BLBIS.Value Then
                Using COMKA As New OdbcCommand
                    Try
                        COMKA.Connection = cnnPGMKAIBS
                        COMKA.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND AKTIV_KZ = ? AND BLATT = ?"
                        'No.65
                        COMKA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        COMKA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        Call MacheCmdParameterBool(COMKA, "AKTIV_KZ", True)
                        COMKA.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLVON.Value
                        COMKA.CommandType = CommandType.Text

                        daKABMEK.SelectCommand = COMKA
                        ' A fresh DataTable holds only this query's rows. Only the first row is
                        ' used if several match.
                        dtKABMEK = New DataTable
                        daKABMEK.Fill(dtKABMEK)


                        If dtKABMEK.Rows.Count > 0 Then
                            BlattNummer = iBSStr(dtKABMEK.Rows(0)("BLATT")).Trim
                            BlattText_1 = iBSStr(dtKABMEK.Rows(0)("TEXT_01")).Trim
                            BlattText_2 = iBSStr(dtKABMEK.Rows(0)("TEXT_02")).Trim
                            BlattText_3 = iBSStr(dtKABMEK.Rows(0)("TEXT_03")).Trim


                            draw_kopf("Blattnummer") = BlattNummer
                            draw_kopf("Blatt_Text_1") = BlattText_1
                            draw_kopf("Blatt_Text_2") = BlattText_2
                            draw_kopf("Blatt_Text_3") = BlattText_3

                            BlattText_4 = iBSStr(dtKABMEK.Rows(0)("TEXT_04")).Trim
                            BlattText_5 = iBSStr(dtKABMEK.Rows(0)("TEXT_05")).Trim
                            BlattText_6 = iBSStr(dtKABMEK.Rows(0)("TEXT_06")).Trim
                            BlattText_7 = iBSStr(dtKABMEK.Rows(0)("TEXT_07")).Trim
                            BlattText_8 = iBSStr(dtKABMEK.Rows(0)("TEXT_08")).Trim


                            draw_kopf("Blatt_Text_4") = BlattText_4
                            draw_kopf("Blatt_Text_5") = BlattText_5
                            draw_kopf("Blatt_Text_6") = BlattText_6
                            draw_kopf("Blatt_Text_7") = BlattText_7
                            draw_kopf("Blatt_Text_8") = BlattText_8
                        End If
                    Catch ex As Exception
                        ' A failed KABMEK read is not logged for DD_MKZ "8" or "9", for flat-rate
                        ' invoices or for type "G". In every other case it is counted as an error.
                        ' In both cases the exception is handled here, so the header row is still
                        ' added.
                        If DD_MKZ.Value = "8" Or
                           DD_MKZ.Value = "9" Or
                           PauschalRechnung = True Or
                           DD_ART.Value = "G" Then
                        Else
                            drPROTO = dtPROTO.NewRow
                            drPROTO.Item("TEXT") = "Fehler beim Lesen (Exception) in 'L_DEF_KOP': Lesen KABMEK"
                            dtPROTO.Rows.Add(drPROTO)
                            AnzFeh += 1
                        End If
                    End Try
                End Using
            End If

            '---------------------------------
            draw_kopf("Kürzel_WE") = Kürzel_WE


            '20.02.24
            draw_kopf("Empfängerbank_Bezeichnung") = empfängerbank_bez__
            draw_kopf("Empfängerbank_Ort") = empfängerbank_ort__
            draw_kopf("Empfängerbank_IBAN") = empfängerbank_iban_
            draw_kopf("Empfängerbank_SWIFT") = empfängerbank_swift


            ' This is the only place the row enters KOPF. If an exception occurs before it, the
            ' outer Catch logs the error and no header row exists for this print.
            LLDRUCK.Tables("KOPF").Rows.Add(draw_kopf)

            ' ZUGFeRD setup runs only after the header row is in KOPF, when either e-invoice
            ' option is checked. An exception inside it is caught by the outer Catch, but the
            ' added row stays.
            If CB_ZUG.Checked Or
               CB_XRECHNUNG.Checked Then
                Call L_ZUGFeRD_Anfang()
            End If

        Catch ex As Exception
            ' Any uncaught error in the body ends up here as one generic protocol line plus an
            ' AnzFeh increment, with no exception details kept.
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Ecxeption in L_DEF_KOP"
            dtPROTO.Rows.Add(drPROTO)
            AnzFeh += 1

        End Try

    End Sub


End Class
