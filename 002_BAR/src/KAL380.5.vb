' Builds one header row in the RKOPF table of the LLDRUCK print dataset for record _renr.
' L_DEF_KOP first runs the L_LESE_* loaders, then copies class-level fields, row 0 of dtKABRKO,
' form control values and results from the KAVOR and FIPERS queries into that row. Afterwards it
' rebuilds the STEXT and USSUM working tables and may start ZUGFeRD output. The tax rate in
' mwst_satz is shared state: the GEBUCHT code can set it to zero, and that zero then reaches both
' the MWST column and the USSUM seed row.
Imports GL

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_DEF_KOP(_renr As String)

        ' Everything below reads dtKABRKO.Rows(0), so this call has to leave at least one row in
        ' dtKABRKO. The AG, USTNR and ZB values from that row drive the next loaders.
        L_LESE_RK(_renr)
        L_LESE_AD(iBSInt(dtKABRKO.Rows(0).Item("AG")))

        L_LESE_MW(iBSInt(dtKABRKO.Rows(0).Item("USTNR")))
        ' Keeps the rate as it stands right after L_LESE_MW, before the GEBUCHT checks further
        ' down can set mwst_satz to 0.
        mwst_satz_rko = mwst_satz
        L_LESE_ZB(iBSInt(dtKABRKO.Rows(0).Item("ZB")))
        L_LESE_KS(rko_kost)
        L_LESE_PR(rko_prnr)
        L_LESE_FIBANK()

        dtSTEXT = New DataTable("STEXT")
        dtUSSUM = New DataTable("USSUM")
        ' Formatted here, before any zeroing, so the printed rate text keeps the loaded rate even
        ' when the MWST column later gets 0. For example, 19 gives "19.00 %", with the decimal
        ' separator of the current culture.
        mwst_drau = mwst_satz.ToString("##0.00") + " %"

        Dim art_k = ""
        ' H_TYP values "A" and "W" choose the label from the form and ignore the stored ART code.
        ' Otherwise ART picks one of eight labels. An ART code outside N, A, T, S, G, K, B and L
        ' leaves art_k empty.
        If H_TYP.Value = "A" Or H_TYP.Value = "W" Then
            If H_TYP.Value = "A" Then art_k = ART_O
            If H_TYP.Value = "W" Then art_k = ART_W
        Else
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "N" Then art_k = ART_N
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "A" Then art_k = ART_A
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "T" Then art_k = ART_T
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "S" Then art_k = ART_S
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "G" Then art_k = ART_G
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "K" Then art_k = ART_K
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "B" Then art_k = ART_B
            If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim() = "L" Then art_k = ART_L
        End If

        Try
            Dim lrow As DataRow = LLDRUCK.Tables("RKOPF").NewRow()
            ' The counter goes up before any field is set, so it still rises when a later
            ' exception stops the row from being added.
            AktuelleKopfzeile += 1

            lrow("Rechnungsnummer.Verteiler") = _renr + "." + CStr(verteiler_nr)
            lrow("Rechnungsnummer") = _renr
            lrow("AZ_Nummer") = iBSInt(dtKABRKO.Rows(0).Item("AZNR"))
            ' An AZNR of 0 is printed as an empty field rather than "0".
            If lrow("AZ_Nummer") = "0" Then lrow("AZ_Nummer") = ""
            lrow("Verteiler") = verteiler_nr
            lrow("Druckvorlage") = DD_DV.Value
            lrow("Absender_Komplett") = ab_komplett
            lrow("Absender_Kurzname") = ab_kname
            lrow("Absender_Name_1") = ab_name1
            lrow("Absender_Name_2") = ab_name2
            lrow("Absender_Strasse") = ab_str
            lrow("Absender_LKZ") = ab_lkz
            lrow("Absender_PLZ") = ab_plz
            lrow("Absender_ORT") = ab_ort
            lrow("Absender_Firmennummer") = AppVar.FIRMA
            lrow("Absender_Glaeubiger_ID") = ab_glaeubiger_id
            lrow("Absender_Steuernummer") = ab_ust_ident
            lrow("Benutzer") = AppVar.BENUTZERNAME
            lrow("Verteiler_Drucker") = DD_DRU.Text
            lrow("Belegkreis_Name") = DD_BKR.Text
            Try
                ' A value such as "2024.3" gives year "2024" and Bkr "3". Without a dot, the index
                ' (1) throws, the year is already set and the Bkr column stays unset.
                Dim _vgb() As String = DD_BKR.Value.split("."c)
                lrow("Belegkreis_Jahr") = _vgb(0)
                lrow("Belegkreis_Bkr") = _vgb(1)
            Catch ex As Exception

            End Try
            lrow("KZ") = rko_kz__
            lrow("Pfadname_Briefbogen") = Pfadname_Briefbogen
            lrow("Briefbogen_Pfadname") = Pfadname_Briefbogen
            lrow("Typ") = H_TYP.Value
            lrow("Rechnungsart") = art_k
            lrow("Rechnungsart+Rechnungsnummer") = art_k + " Nr.: " + _renr
            lrow("Druck_Datum") = H_DATUM.Value
            ' When rko_kz__ is "B", the stored RDATUM replaces the date entered in H_DATUM.
            If rko_kz__ = "B" Then lrow("Druck_Datum") = iBSDate(dtKABRKO.Rows(0).Item("RDATUM"))
            lrow("Rechnungsart_Text") = iBSStr(dtKABRKO.Rows(0).Item("ART_TEXT")).Trim()
            lrow("Rechnungsart_Drucktext") = iBSStr(dtKABRKO.Rows(0).Item("ART_TEXT")).Trim()
            lrow("Rechnungsart_Art") = iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim()
            lrow("Druck_Leistungsdatum") = H_LDATUM.Value
            lrow("Unser_Zeichen") = H_UZEI.Value
            lrow("AG_Adresse") = ag_adresse
            lrow("AG_Anrede") = ag_anrede
            lrow("AG_Name1") = ag_name1
            lrow("AG_Name2") = ag_name2
            lrow("AG_Name3") = ag_name3
            lrow("AG_Name4") = ag_name4
            lrow("AG_STR") = ag_str
            lrow("AG_LKZ") = ag_lkz
            lrow("AG_PLZ") = ag_plz
            lrow("AG_ORT") = ag_ort
            lrow("AG_Kundennummer") = ag_kundennummer
            lrow("AG_Telefon") = ag_tel
            lrow("AG_Fax") = ag_fax
            lrow("AG_Mail") = ag_mail
            lrow("AG_Mandatsreferenz") = ag_mandatsreferenz
            lrow("PL_Adresse") = pl_adresse
            lrow("PL_Anrede") = pl_anrede
            lrow("PL_Name1") = pl_name1
            lrow("PL_Name2") = pl_name2
            lrow("PL_Name3") = pl_name3
            lrow("PL_Name4") = pl_name4
            lrow("PL_STR") = pl_str
            lrow("PL_LKZ") = pl_lkz
            lrow("PL_PLZ") = pl_plz
            lrow("PL_ORT") = pl_ort
            lrow("Projektnummer") = rko_prnr
            lrow("Projekt_Kubez1") = rko_kubez1
            lrow("Projekt_Kubez2") = rko_kubez2
            lrow("Projekt_Kubez3") = rko_kubez3
            lrow("Kostenstelle") = rko_kost
            ' Project fields are filled only when there is a project number. If any read throws,
            ' the fields already assigned stay and the rest stay unset.
            If rko_prnr = "" Then
            Else
                Try
                    lrow("Auftragsdaten_Text_1") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT1")).Trim()
                    lrow("Auftragsdaten_Text_2") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT2")).Trim()
                    lrow("Auftragsdaten_Text_3") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT3")).Trim()
                    lrow("Vertrag_Nummer") = iBSStr(dtKABPRO.Rows(0).Item("VERTRAG_NR")).Trim()
                    lrow("Auftrag_Vom") = iBSDate(dtKABPRO.Rows(0).Item("AUFTRAGVOM")).ToString("d")
                    lrow("Bauzeit_Von") = iBSDate(dtKABPRO.Rows(0).Item("BAUBEGINN")).ToString("d")
                    lrow("Bauzeit_Bis") = iBSDate(dtKABPRO.Rows(0).Item("BAUENDE")).ToString("d")
                Catch ex As Exception

                End Try
            End If

            lrow("Kostenstellenbezeichnung") = rko_kobz
            lrow("Sachkonto") = rko_sako
            lrow("Sachbearbeiter") = rko_btr8
            lrow("Betrefftext 1") = rko_btr1
            lrow("Betrefftext 1 RTF") = rko_rtf1
            lrow("Betrefftext 2") = rko_btr2
            lrow("Betrefftext 3") = rko_btr3
            lrow("Betrefftext 4") = rko_btr4
            lrow("Betrefftext 5") = rko_btr5
            lrow("Betrefftext 6") = rko_btr6
            lrow("Betrefftext 7") = rko_btr7
            lrow("Betrefftext 8") = rko_btr8
            lrow("Paragraf 13 Text") = ""
            lrow("Paragraf 14 Text") = ""
            ' GEBUCHT "Z" sets both flags with their texts and zeroes the rate. "X" sets only
            ' Paragraf 13 and zeroes the rate. "Y" sets only Paragraf 14 and keeps the rate. Any
            ' other code leaves both texts empty and the flags untouched.
            If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim() = "Z" Then
                lrow("Paragraf 13") = True
                lrow("Paragraf 14") = True
                lrow("Paragraf 13 Text") = P13_T
                lrow("Paragraf 14 Text") = P14_T
                mwst_satz = 0
            End If

            If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim() = "X" Then
                lrow("Paragraf 13") = True
                lrow("Paragraf 13 Text") = P13_T
                mwst_satz = 0
            End If

            If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim() = "Y" Then
                lrow("Paragraf 14") = True
                lrow("Paragraf 14 Text") = P14_T
            End If

            lrow("MWST") = mwst_satz
            lrow("MWST_Druckaufbereitet") = mwst_drau

            lrow("Zahlungsbedingung") = glzb_text
            lrow("Barcode") = ""
            Try
                ' The "#" format prints no digits for zero, so a KSTR or GEWERK_NR of 0 comes out
                ' as an empty string and 42 comes out as "42".
                lrow("Kostenträger") = iBSInt(dtKABRKO.Rows(0).Item("KSTR")).ToString("##########")
                lrow("Gewerkenummer") = iBSInt(dtKABRKO.Rows(0).Item("GEWERK_NR")).ToString("###")
            Catch ex As Exception

            End Try

            lrow("Ansprechpartner_Name") = ""
            lrow("Ansprechpartner_Telefon") = ""
            lrow("Ansprechpartner_Mail") = ""
            lrow("Ansprechpartner_Telefax") = ""

            ' rko_btr8 holds name, phone and mail separated by "*". For example, "Meier*0711*m@x"
            ' fills all three fields. A value with four or more parts matches no branch, so the
            ' fields stay blank.
            If rko_btr8 = "" Then
            Else
                Try
                    Dim _vaa_ As String() = rko_btr8.Split("*"c)
                    If _vaa_.Length = 0 Then lrow("Ansprechpartner_Name") = rko_btr8
                    If _vaa_.Length = 1 Then lrow("Ansprechpartner_Name") = _vaa_(0)
                    If _vaa_.Length = 2 Then
                        lrow("Ansprechpartner_Name") = _vaa_(0)
                        lrow("Ansprechpartner_Telefon") = _vaa_(1)
                    End If
                    If _vaa_.Length = 3 Then
                        lrow("Ansprechpartner_Name") = _vaa_(0)
                        lrow("Ansprechpartner_Telefon") = _vaa_(1)
                        lrow("Ansprechpartner_Mail") = _vaa_(2)
                    End If
                Catch ex As Exception

                End Try
            End If
            ' Runs after the "*" split on purpose: any non-empty ABSENDER_* entry in the user's
            ' EMAIL template (DRVOR) overrides the contact values set above. If the lookup fails,
            ' the split values remain.
            Try
                Using cmdKAVOR As New Odbc.OdbcCommand()
                cmdKAVOR.Parameters.Clear()
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "EMAIL"

                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text

                ' daKAVOR and dtKAVOR are shared with other code, so the table is cleared before
                ' the fill to drop rows left from earlier queries.
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim _vorl As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    _vorl = dtKAVOR.Rows(0).Item("DRVOR")

                    If iBSStr(GetItemID(_vorl, "ABSENDER_NAME")).Trim <> "" Then lrow("Ansprechpartner_Name") = iBSStr(GetItemID(_vorl, "ABSENDER_NAME")).Trim
                    If iBSStr(GetItemID(_vorl, "ABSENDER_ADRESSE")).Trim <> "" Then lrow("Ansprechpartner_Mail") = iBSStr(GetItemID(_vorl, "ABSENDER_ADRESSE")).Trim
                    If iBSStr(GetItemID(_vorl, "ABSENDER_TELEFON")).Trim <> "" Then lrow("Ansprechpartner_Telefon") = iBSStr(GetItemID(_vorl, "ABSENDER_TELEFON")).Trim
                    If iBSStr(GetItemID(_vorl, "ABSENDER_TELEFAX")).Trim <> "" Then lrow("Ansprechpartner_Telefax") = iBSStr(GetItemID(_vorl, "ABSENDER_TELEFAX")).Trim
                End If
                End Using

            Catch ex As Exception

            End Try

            ' The class-level Kürzel_WE is the default, and a non-empty WE on the record replaces
            ' it.
            lrow("Kürzel_WE") = Kürzel_WE
            lrow("Empfängerbank_Bezeichnung") = empfängerbank_bez__
            lrow("Empfängerbank_Ort") = empfängerbank_ort__
            lrow("Empfängerbank_IBAN") = empfängerbank_iban_
            lrow("Empfängerbank_SWIFT") = empfängerbank_swift

            If iBSStr(dtKABRKO.Rows(0).Item("WE")).Trim <> "" Then
                lrow("Kürzel_WE") = iBSStr(dtKABRKO.Rows(0).Item("WE")).Trim
            End If

            lrow("Mailadresse") = ""
            Try
                ' Only a customer number that converts to a non-zero integer triggers the FIPERS
                ' lookup. The query uses account type "D" for the current firm. The mail address
                ' is taken from the first matching row; with no match, the field stays empty.
                If iBSInt(ag_kundennummer) <> 0 Then
                    Using cmdFIPERS As New Odbc.OdbcCommand()
                        Try
                            cmdFIPERS.Parameters.Clear()
                            cmdFIPERS.Connection = cnnPGMDBIBS
                            cmdFIPERS.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
                            cmdFIPERS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                            cmdFIPERS.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                            cmdFIPERS.Parameters.Add("KTO", Odbc.OdbcType.Int).Value = iBSInt(ag_kundennummer)

                            cmdFIPERS.CommandType = CommandType.Text
                            daFIPERS.SelectCommand = cmdFIPERS
                            ' A new table for each call means the fill cannot add to rows from an
                            ' earlier customer.
                            dtFIPERS = New DataTable
                            dtFIPERS.Clear()
                            daFIPERS.Fill(dtFIPERS)
                            If dtFIPERS.Rows.Count > 0 Then
                                lrow("Mailadresse") = iBSStr(dtFIPERS.Rows(0).Item("FAKT_E_MAIL")).Trim
                            End If
                        Catch ex As Exception

                        End Try
                    End Using

                End If

            Catch ex As Exception

            End Try
            lrow("Bauleiter_Name") = rko_bl_name
            lrow("Bauleiter_Telefon") = rko_bl_tele
            lrow("Bauleiter_Mail") = rko_bl_mail
            lrow("Bauleiter_Fax") = rko_bl_fax

            ' Only "T" in KZ_BAULEITER gives "J"; every other value, including empty, gives "N".
            lrow("KZ_Bauleiter") = "N"
            If iBSStr(dtKABRKO.Rows(0).Item("KZ_BAULEITER")).Trim = "T" Then
                lrow("KZ_Bauleiter") = "J"
            End If
            lrow("Anlage") = iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim

            ' The row joins RKOPF only after every field is set. An exception anywhere above skips
            ' this line, so RKOPF gets no header row for this record.
            LLDRUCK.Tables("RKOPF").Rows.Add(lrow)

        Catch ex As Exception

            ' The exception and the current stack trace are handed to Fehlermeldung. Execution
            ' then continues, so the STEXT, USSUM and ZUGFeRD steps below still run.
            Dim objError As New Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
        End Try
        ' Replaces the column-less table created at the start with one that has the text-line
        ' schema, and discards any rows added to it in between.
        dtSTEXT = New DataTable("STEXT")

        dtSTEXT.Columns.Add("TEXT", GetType(String))
        dtSTEXT.Columns.Add("EP", GetType(String))
        dtSTEXT.Columns.Add("Prozent", GetType(String))
        dtSTEXT.Columns.Add("UST", GetType(String))
        dtSTEXT.Columns.Add("KZ", GetType(String))

        dtSTEXT.Columns.Add("USTNR", GetType(Int32))


        ' USSUM starts with one seed row: SUM 0 and the current mwst_satz, which is already 0 when
        ' GEBUCHT was "Z" or "X".
        dtUSSUM = New DataTable("USSUM")
        dtUSSUM.Columns.Add("SUM", GetType(Decimal))
        dtUSSUM.Columns.Add("PRO", GetType(Decimal))
        Dim ldrow2 As DataRow = dtUSSUM.NewRow
        ldrow2("SUM") = 0
        ldrow2("PRO") = mwst_satz
        dtUSSUM.Rows.Add(ldrow2)

        ' Runs only after the header row and working tables exist, and passes the same art_k label
        ' that was used for the printed header.
        If CB_ZUG.Checked Or CB_XRECHNUNG.Checked Then
            L_ZUGFeRD_Anfang(_renr, art_k)
        End If

    End Sub

End Class
