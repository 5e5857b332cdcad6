' Builds the data for printing a quantity determination and shows the log of notes collected
' during printing. L_DEF_TAB recreates the KOPF, POSITION, STUS and PROTO tables, defines their
' columns, and puts KOPF and POSITION into the LLDRUCK DataSet, whose extended properties name the
' selected template. L_DEF_KOP reads the KOPF table back out of LLDRUCK, so it depends on
' L_DEF_TAB having run first. It fills one header row from the form controls, the first row of
' dtKABPRO, the cost-unit data and a KABPRA lookup. L_AnzahlHinweise shows how many notes were
' logged and, depending on the dialog result, writes the PROTO rows to a per-user text file and
' opens it in Notepad.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports System.Data.Odbc
Imports System.IO

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reports AnzahlHinweise in an ASK dialog and then writes the PROTO log (dtPROT) to a text
    ''' file that is opened for the user.
    ''' </summary>
    Private Sub L_AnzahlHinweise()

        ' ASKText is cleared and then every key from T0 to T5 and B0 to B5 is written, so nothing
        ' from an earlier dialog carries over. Only T0 (the message), B0 and B1 get content, and
        ' BI is set to "I".
        ASKText = ""
        PutItemID(ASKText, "T0", "Es sind '" & AnzahlHinweise & "' Hinweise protokolliert worden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nicht anzeigen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")

        ' DollarStatus is reset before ASK so that a value left over from an earlier dialog cannot
        ' decide the outcome. After ASK, any value above 1 ends the method without writing the
        ' file, while 0 or 1 continue.
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub

        ' Example: TMPDIR "C:\Temp" and BENUTZER "ABC" give "C:\Temp\KAL370_ABC.txt".
        ' File.CreateText overwrites an existing file, so each run produces a fresh log per user.
        Dim Pfad = TMPDIR & "\KAL370_" & BENUTZER & ".txt"
        Dim objWriter As IO.StreamWriter
        objWriter = IO.File.CreateText(Pfad)
        objWriter.Write("Protokoll Druck Mengenermittlung: " & CStr(Date.Now) & " von: " & BENUTZERNAME & vbCrLf)
        ' The header reads row 0 of dtKABPRO, so the project table must hold at least one row at
        ' this point, or an exception is thrown after the file has been created.
        objWriter.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbCrLf & vbCrLf)


        ' Each PROTO row becomes one line. Because L_DEF_TAB replaces dtPROT with a new empty
        ' table, only notes added since the last L_DEF_TAB call appear here.
        For Each drKop As DataRow In dtPROT.Rows
            objWriter.Write(drKop.Item("TEXT") & vbCrLf)
        Next

        ' Closing flushes and releases the file before Notepad opens it; without this Notepad
        ' could show incomplete content. Process.Start returns immediately and does not wait for
        ' Notepad to close.
        objWriter.Close()
        System.Diagnostics.Process.Start("notepad.exe", Pfad)


    End Sub

    ''' <summary>
    ''' Creates the empty print schema. It must run before L_DEF_KOP, which adds its row to
    ''' LLDRUCK.Tables("KOPF"), and before any code that logs to dtPROT.
    ''' </summary>
    Private Sub L_DEF_TAB()

        ' Every call creates new table instances, so rows from a previous print run are discarded
        ' rather than accumulated.
        dtKOPF = New System.Data.DataTable("KOPF")
        dtPOSI = New System.Data.DataTable("POSITION")
        dtSTUS = New System.Data.DataTable("STUS")
        dtPROT = New System.Data.DataTable("PROTO")

        ' The template selection is split at "-->", and only the part before it is used. For
        ' example, "Aufmass-->Beschreibung" gives T(0) = "Aufmass"; a value without "-->" yields
        ' the whole string as T(0).
        Dim T = CType(DD_DV.Value, String).Split(New String() {"-->"}, StringSplitOptions.None)
        Try
            ' The DataSet name is the template name plus ".Druck". The extended properties pass
            ' the template name, a list project type, master mode "AsVariables" and KOPF as the
            ' data member to the print component.
            LLDRUCK = New DataSet(T(0) & ".Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", T(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            ' These column names are the field names the template sees. L_DEF_KOP writes to them
            ' by name, so renaming a column means changing both places and the template. Only
            ' Verteiler, Firmennummer and Start_Seite are Integer and KZ_Einzelblatt is Boolean;
            ' dates are stored as preformatted strings.
            dtKOPF.Columns.Add("Verbindung", GetType(String))
            dtKOPF.Columns.Add("Verteiler", GetType(Integer))
            dtKOPF.Columns.Add("Benutzer_Kurz", GetType(String))
            dtKOPF.Columns.Add("Benutzer_Lang", GetType(String))
            dtKOPF.Columns.Add("Programm_Name", GetType(String))
            dtKOPF.Columns.Add("Druckvorlage", GetType(String))
            dtKOPF.Columns.Add("Firmennummer", GetType(Integer))
            dtKOPF.Columns.Add("KZ_Einzelblatt", GetType(Boolean))
            dtKOPF.Columns.Add("Verteiler_Name", GetType(String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            dtKOPF.Columns.Add("Listueberschrift", GetType(String))
            dtKOPF.Columns.Add("Unser_Zeichen", GetType(String))
            dtKOPF.Columns.Add("Druckdatum", GetType(String))
            dtKOPF.Columns.Add("Kommentar_1", GetType(String))
            dtKOPF.Columns.Add("Kommentar_2", GetType(String))
            dtKOPF.Columns.Add("Kommentar_3", GetType(String))
            dtKOPF.Columns.Add("Textbaustein_RTF", GetType(String))
            dtKOPF.Columns.Add("Textbaustein_TEX", GetType(String))
            dtKOPF.Columns.Add("Ausführung", GetType(String))
            dtKOPF.Columns.Add("Start_Seite", GetType(Integer))
            dtKOPF.Columns.Add("Projektnummer", GetType(String))                                ' Projektnummer
            dtKOPF.Columns.Add("Projektnummer_Kurzbezeichnung_1", GetType(String))              ' Projektnummer + Kurzbezeichnung 1
            dtKOPF.Columns.Add("Kurzbezeichnung_1", GetType(String))                            'Kurzbezeichnung / Zeile 1
            dtKOPF.Columns.Add("Kurzbezeichnung_2", GetType(String))                            'Kurzbezeichnung / Zeile 2
            dtKOPF.Columns.Add("Kurzbezeichnung_3", GetType(String))                            'Kurzbezeichnung / Zeile 3
            dtKOPF.Columns.Add("Kürzel", GetType(String))                                       ' Kürzel
            dtKOPF.Columns.Add("Bauleiter", GetType(String))                                    ' Bauleiter
            dtKOPF.Columns.Add("Auftragsdaten_Text_1", GetType(String))                         ' Auftragsdaten / Text 1
            dtKOPF.Columns.Add("Auftragsdaten_Text_2", GetType(String))                         ' Auftragsdaten / Text 2
            dtKOPF.Columns.Add("Auftragsdaten_Text_3", GetType(String))                         ' Auftragsdaten / Text 3
            dtKOPF.Columns.Add("Vertrag_Nummer", GetType(String))                               ' Nummer           ----> Auftragsdaten / Vertrag Nummer / Vom
            dtKOPF.Columns.Add("Auftrag_Vom", GetType(String))                                  ' Auftrag Vom      '02.07.2019 
            dtKOPF.Columns.Add("Angebot_Vom", GetType(String))                                  ' Angebot Vom
            dtKOPF.Columns.Add("Bauzeit_Von", GetType(String))                                  ' Baubeginn        ----> Bauzeit / Von / Bis       '02.07.2019 
            dtKOPF.Columns.Add("Bauzeit_Bis", GetType(String))                                  ' Bauende          ----> Bauzeit / Von / Bis       '02.07.2019 
            dtKOPF.Columns.Add("Blatt_Von", GetType(String))                                    'Blattnummer Von
            dtKOPF.Columns.Add("Blatt_Bis", GetType(String))                                    'Blattnummer Bis
            dtKOPF.Columns.Add("Blatt_Von_Bezeichnung", GetType(String))                        'Blattnummer Von / Bezeichnung
            dtKOPF.Columns.Add("Blatt_Bis_Bezeichnung", GetType(String))                        'Blattnummer Bis / Bezeichnung
            dtKOPF.Columns.Add("Blatt_Filter", GetType(String))                                 'Blattfilter
            dtKOPF.Columns.Add("Blatt_Nr_Aktuell_bei_Einzelblatt", GetType(String))             ' Blattnummer aktuell bei Einzelblattdruck
            dtKOPF.Columns.Add("Blatt_T1_Aktuell_bei_Einzelblatt", GetType(String))             ' Blatter / Text 1 aktuell bei Einzelblattdruck

            'Absender
            dtKOPF.Columns.Add("Firma_Name1", GetType(String))                                  ' Firmenzeile 1
            dtKOPF.Columns.Add("AG_Name1", GetType(String))                                     ' AG ZUSATZ 1: AG-Zusatz 
            dtKOPF.Columns.Add("Absender_Adresse", GetType(String))                             ' Adresse

            dtKOPF.Columns.Add("Absender_Adresse_ohne_Name2", GetType(String))                  ' Adresse ohne Name2
            dtKOPF.Columns.Add("Absender_Name1", GetType(String))                               ' Name 1
            dtKOPF.Columns.Add("Absender_Name2", GetType(String))                               ' Name 2
            dtKOPF.Columns.Add("Absender_Mail", GetType(String))                               ' sein Karteikartenreiter Kommunikation: Mail
            dtKOPF.Columns.Add("Absender_Telefon", GetType(String))                             ' sein Karteikartenreiter Kommunikation: Telefon1
            dtKOPF.Columns.Add("Absender_Fax", GetType(String))                                 ' sein Karteikartenreiter Kommunikation: Fax
            dtKOPF.Columns.Add("Absender_Ort", GetType(String))                                 ' PLZ Ort

            'Bauherr
            dtKOPF.Columns.Add("Bauherr_Adresse", GetType(String))                              ' Adresse
            dtKOPF.Columns.Add("Bauherr_Name1", GetType(String))                                ' Name 1
            dtKOPF.Columns.Add("Bauherr_Name2", GetType(String))                                ' Name 2
            dtKOPF.Columns.Add("Bauherr_Mail", GetType(String))                                 ' sein Karteikartenreiter Kommunikation: Mail
            dtKOPF.Columns.Add("Bauherr_Telefon", GetType(String))                              ' sein Karteikartenreiter Kommunikation: Telefon1
            dtKOPF.Columns.Add("Bauherr_Fax", GetType(String))                                  ' sein Karteikartenreiter Kommunikation: Fax
            dtKOPF.Columns.Add("Bauherr_Name3", GetType(String))                                ' Name 1 + Name 2 
            dtKOPF.Columns.Add("Bauherr_Name4", GetType(String))                                ' Name 3 + Name 4

            dtKOPF.Columns.Add("Pfadname_Briefbogen", GetType(String))                          ' Pfad+Name-Briefbogen

            'Kostenträger
            dtKOPF.Columns.Add("Kostenträger_Nr", GetType(String))                              ' Kostenträger Nummer  /  KO
            dtKOPF.Columns.Add("Kostenträger_Bez_1", GetType(String))                           ' im Kopf Projekt
            dtKOPF.Columns.Add("Kostenträger_Bez_2", GetType(String))                           ' im Kopf Projekt
            dtKOPF.Columns.Add("Kostenträger_Bez_3", GetType(String))                           ' im Kopf Projekt

            'Kostenträger / Adresse
            dtKOPF.Columns.Add("Kostenträger_Adresse_Name_1", GetType(String))                  ' Inhalt Parameter eintrag_name_1
            dtKOPF.Columns.Add("Kostenträger_Adresse_Name_2", GetType(String))                  ' Inhalt Parameter eintrag_name_2
            dtKOPF.Columns.Add("Kostenträger_Adresse_Name_3", GetType(String))                  ' Inhalt Parameter eintrag_name_3
            dtKOPF.Columns.Add("Kostenträger_Adresse_Name_4", GetType(String))                  ' Inhalt Parameter eintrag_name_4
            dtKOPF.Columns.Add("Kostenträger_Adresse_STR", GetType(String))                     ' eintrag_strasse
            dtKOPF.Columns.Add("Kostenträger_Adresse_LKZ", GetType(String))                     ' eintrag_lkz
            dtKOPF.Columns.Add("Kostenträger_Adresse_PLZ", GetType(String))                     ' eintrag_plz
            dtKOPF.Columns.Add("Kostenträger_Adresse_Ort", GetType(String))                     ' eintrag_ort
            dtKOPF.Columns.Add("Kostenträger_Kundennummer", GetType(String))                    ' interne Kundennummer

            dtKOPF.Columns.Add("Konstante_Adresse", GetType(String))                            ' Konstante Adresse
            dtKOPF.Columns.Add("Konstante_FNr", GetType(String))                                ' Konstante FNr.
            dtKOPF.Columns.Add("KZ_EP_Optional", GetType(String))                               ' EP optional steuern, ob ausgewiesen wird oder nicht
            dtKOPF.Columns.Add("GS_Optional", GetType(String))                                  ' Optional Tausenderpunkt
            dtKOPF.Columns.Add("Kostenstelle", GetType(String))                                 ' Kostenstelle
            dtKOPF.Columns.Add("Rechnungsnummer", GetType(String))                              ' Rechnungsnummer
            dtKOPF.Columns.Add("Aktuelle_OZ", GetType(String))                                  ' Aktuelle_OZ ( Nur bei Positionsbezogen Drucke )

            ' KOPF joins LLDRUCK only after all its columns exist. This is the table named by
            ' LLDataMember above.
            LLDRUCK.Tables.Add(dtKOPF)

            'Positionen
            dtPOSI.Columns.Add("Verbindung", GetType(String))
            dtPOSI.Columns.Add("Verteiler", GetType(Integer))
            dtPOSI.Columns.Add("GRUPPE", GetType(String))
            dtPOSI.Columns.Add("OZ", GetType(String))
            dtPOSI.Columns.Add("KURZTEXT", GetType(String))
            dtPOSI.Columns.Add("KURZTEXT_40", GetType(String))                                 ' 40stellig
            dtPOSI.Columns.Add("LANGTEXT", GetType(String))
            dtPOSI.Columns.Add("Grafik", GetType(String))
            dtPOSI.Columns.Add("MENGE", GetType(String))
            dtPOSI.Columns.Add("MENGE_Bisher", GetType(String))
            dtPOSI.Columns.Add("MENGE_Neu", GetType(String))
            dtPOSI.Columns.Add("MENGE_LV", GetType(String))
            dtPOSI.Columns.Add("ME", GetType(String))
            dtPOSI.Columns.Add("EP", GetType(String))
            dtPOSI.Columns.Add("EP_Optional", GetType(String))
            dtPOSI.Columns.Add("GP_Optional", GetType(String))
            dtPOSI.Columns.Add("GP_Bisher", GetType(String))                                   ' Bisher
            dtPOSI.Columns.Add("GP_Neu", GetType(String))                                      ' Neu
            dtPOSI.Columns.Add("GP", GetType(String))
            dtPOSI.Columns.Add("BLATT", GetType(String))
            dtPOSI.Columns.Add("KZ", GetType(String))                                          ' Kennzeichen Mengenermittlung
            dtPOSI.Columns.Add("FORMEL", GetType(String))                                      ' Formel/Wert/Rechenzeichen
            dtPOSI.Columns.Add("ADRESSE", GetType(String))
            dtPOSI.Columns.Add("KOM_56", GetType(String))
            dtPOSI.Columns.Add("KOM_9", GetType(String))
            dtPOSI.Columns.Add("FAKTOR", GetType(String))
            dtPOSI.Columns.Add("TERM", GetType(String))                                        ' Formel
            dtPOSI.Columns.Add("WERTE", GetType(String))                                       ' Werte aus Formel
            dtPOSI.Columns.Add("WERT1", GetType(String))                                       ' Wert1 aus Formel
            dtPOSI.Columns.Add("WERT2", GetType(String))                                       ' Wert2 aus Formel
            dtPOSI.Columns.Add("WERT3", GetType(String))                                       ' Wert3 aus Formel
            dtPOSI.Columns.Add("WERT4", GetType(String))                                       ' Wert4 aus Formel
            dtPOSI.Columns.Add("WERT5", GetType(String))                                       ' Wert5 aus Formel

            ' RZ1 to RZ5 hold the operators between the WERT columns of a formula, as the column
            ' comments describe.
            dtPOSI.Columns.Add("RZ1", GetType(String))                                         ' Rechenzeichen zwischen Wert 1 und Wert 2
            dtPOSI.Columns.Add("RZ2", GetType(String))                                         ' Rechenzeichen zwischen Wert 2 und Wert 3
            dtPOSI.Columns.Add("RZ3", GetType(String))                                         ' Rechenzeichen zwischen Wert 3 und Wert 4
            dtPOSI.Columns.Add("RZ4", GetType(String))                                         ' Rechenzeichen zwischen Wert 4 und Wert 5
            dtPOSI.Columns.Add("RZ5", GetType(String))                                         ' Rechenzeichen zwischen Wert 5 und Wert 6

            dtPOSI.Columns.Add("Ergebnis", GetType(String))                                    ' Ergebnis aus Formel
            dtPOSI.Columns.Add("Zwischensumme", GetType(String))                               ' Zwischensumme Spalte I bis zur aktuellen Position
            dtPOSI.Columns.Add("Hilfsergebnis", GetType(String))
            dtPOSI.Columns.Add("Hilfsergebnis_Summe23_E", GetType(String))                     ' Hilfsergebnis SUMME23_E
            dtPOSI.Columns.Add("Hilfsergebnis_Summe23_S", GetType(String))                     ' Hilfsergebnis SUMME23_S
            dtPOSI.Columns.Add("Hilfswert", GetType(Boolean))                                  '08.05.2012
            dtPOSI.Columns.Add("Abstand", GetType(String))
            dtPOSI.Columns.Add("Breite", GetType(String))
            dtPOSI.Columns.Add("Tiefe", GetType(String))
            dtPOSI.Columns.Add("OZ_Aktuell_OZ", GetType(String))   'bei Einzelblattdrucken (aktuelle LV-Stelle wird ausgedruckt)
            dtPOSI.Columns.Add("OZ_Aktuell_KT", GetType(String))   'bei Einzelblattdrucken
            dtPOSI.Columns.Add("Kostenträgernummer", GetType(String))
            dtPOSI.Columns.Add("HVAB_Blatt", GetType(String))                                  'Blattnummer der HVAB-Ermittlung
            dtPOSI.Columns.Add("HVAB_Datum", GetType(String))                                  'Datum bei erfolgter Direkterfassung oder übernahme HVAB-Ermittlung
            dtPOSI.Columns.Add("HVAB_OZ", GetType(String))                                     'OZ der HVAB-Ermittlung bei Direkterfassung oder Übernahme
            dtPOSI.Columns.Add("Blatt_Erfasst", GetType(String))                               'Feld Blatt in der OZ aufgeführt
            dtPOSI.Columns.Add("Adress_Info", GetType(String))                                 'Verwendete Adresse zur Stelle    29.11.2011
            dtPOSI.Columns.Add("F22_Grafik", GetType(String))                                  ' 02.02.2012 Entfernungsbild
            dtPOSI.Columns.Add("Aufmassblatt_REB", GetType(String))                            'protokoll.REB
            dtPOSI.Columns.Add("Unterschrift", GetType(String))                                'Unterschrift laut Verteiler
            ' POSITION is added to LLDRUCK here. This method gives it columns only; its rows come
            ' from elsewhere.
            LLDRUCK.Tables.Add(dtPOSI)

            ' PROTO gets only a TEXT column, which L_AnzahlHinweise reads. It is not added to
            ' LLDRUCK, so the log never reaches the print data; STUS gets no columns in this
            ' method.
            dtPROT.Columns.Add("TEXT", GetType(String))


        Catch ex As Exception
            ' Any exception while building the schema is reported through Fehlermeldung with the
            ' current stack trace instead of propagating to the caller.
            Dim ST As New StackTrace(True)
            Dim FM = New Fehlermeldung(ST, ex, True)
        End Try

    End Sub   ' L_DEF_TAB

    ''' <summary>
    ''' Fills exactly one KOPF row for the print run. It needs L_DEF_TAB to have created LLDRUCK and
    ''' its KOPF table, and it reads row 0 of dtKABPRO for most project fields.
    ''' </summary>
    Private Sub L_DEF_KOP()

        ' This only probes row 0 of dtKABPRO. If that access throws, for example because the table
        ' is missing or empty, L_HOLE_PR is called before the many later reads of
        ' dtKABPRO.Rows(0).
        Try
            If iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim = "" Then
                Dim war = PROJEKT_AKT
            End If
        Catch ex As Exception
            L_HOLE_PR()
        End Try


        Try
            ' NewRow takes the KOPF schema from L_DEF_TAB but does not attach the row to the
            ' table; that happens only at the end of the method.
            Dim drLV As DataRow = LLDRUCK.Tables("KOPF").NewRow
            drLV.Item("Verbindung") = Verbindung
            drLV.Item("Verteiler") = verteiler_nr

            drLV.Item("Benutzer_Kurz") = GLDLLVar.Benutzer
            drLV.Item("Benutzer_Lang") = GLDLLVar.Benutzername
            drLV.Item("Programm_Name") = "KAL370"

            drLV.Item("Verteiler_Name") = Verteiler_Name
            drLV.Item("Verteiler_Drucker") = Verteiler_Drucker

            drLV.Item("Druckvorlage") = DD_DV.Value
            drLV.Item("Firmennummer") = FIRMA
            drLV.Item("Unser_Zeichen") = H_UZEI.Value
            drLV.Item("Listueberschrift") = LIUEB.Value
            drLV.Item("Start_Seite") = iBSInt(H_SEITE.Value)

            ' iBSDate converts the control value to a date, and ToString("d") stores it as a short
            ' date in the current culture, matching the string column type.
            drLV.Item("Druckdatum") = iBSDate(H_DATUM.Value).ToString("d")

            drLV.Item("Kommentar_1") = H_KOM1.Value
            drLV.Item("Kommentar_2") = H_KOM2.Value
            drLV.Item("Kommentar_3") = H_KOM3.Value
            drLV.Item("Textbaustein_RTF") = H_TB.Rtf
            drLV.Item("Textbaustein_TEX") = H_TB.Text

            ' The single-sheet flag is set to False first so that the Boolean column is always
            ' filled. The two current-sheet fields are written only when CB_EINBLA is checked and
            ' otherwise stay DBNull.
            drLV.Item("KZ_Einzelblatt") = False
            If CB_EINBLA.Checked Then                                                 ' Kennzeichen Einzelblattdruck, falls aktiviert diese Programmsequenz abarbeiten
                drLV.Item("KZ_Einzelblatt") = True
                drLV.Item("Blatt_Nr_Aktuell_bei_Einzelblatt") = Blatt_Nr_Aktuell_bei_Einzelblatt
                drLV.Item("Blatt_T1_Aktuell_bei_Einzelblatt") = Blatt_T1_Aktuell_bei_Einzelblatt
                Try
                    ' With address info enabled, dtADR is recreated as an empty table with a
                    ' single TEXT column. Any exception here is swallowed so the header row is
                    ' still built.
                    If tsm_ADRINF.Checked Then
                        dtADR = New DataTable("ADR")
                        dtADR.Columns.Add("TEXT", GetType(String))
                    End If
                Catch ex As Exception
                End Try

            End If

            drLV.Item("Projektnummer") = iBSStr(PROJEKT_NR).Trim    ' Projektnummer wird nur mit der PROJEKT_NR befüllt und NICHT mit der Kurzbezeichnung 1

            '18.11.2019: Projektnummer + Kurzbezeichnung 1  
            If tsm_MITKBZ1.Checked = True Then
                ' Example: PROJEKT_NR " 4711 " and KUBEZ1 "Neubau " give "4711 - Neubau", since
                ' both parts are trimmed. When the menu option is off, the field carries a fixed
                ' notice text instead.
                drLV.Item("Projektnummer_Kurzbezeichnung_1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Else
                drLV.Item("Projektnummer_Kurzbezeichnung_1") = "... laut Einstellung nicht gewünscht !"
            End If

            drLV.Item("Kurzbezeichnung_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim           ' Kurzbezeichnung 1.Zeile
            drLV.Item("Kurzbezeichnung_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim           ' Kurzbezeichnung 2.Zeile
            drLV.Item("Kurzbezeichnung_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim           ' Kurzbezeichnung 3.Zeile

            drLV.Item("Kürzel") = iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim
            drLV.Item("Bauleiter") = iBSStr(dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim

            drLV.Item("Auftragsdaten_Text_1") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT1")).Trim
            drLV.Item("Auftragsdaten_Text_2") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT2")).Trim
            drLV.Item("Auftragsdaten_Text_3") = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT3")).Trim

            drLV.Item("Vertrag_Nummer") = iBSStr(dtKABPRO.Rows(0).Item("VERTRAG_NR")).Trim

            ' Each project date goes through iBSDate and is formatted as a short date string, just
            ' like Druckdatum.
            drLV.Item("Auftrag_Vom") = iBSDate(dtKABPRO.Rows(0).Item("AUFTRAGVOM")).ToString("d")       ' 02.07.2019 ' Auftragsdatum
            drLV.Item("Angebot_Vom") = iBSDate(dtKABPRO.Rows(0).Item("SUBMISSION")).ToString("d")
            drLV.Item("Bauzeit_Von") = iBSDate(dtKABPRO.Rows(0).Item("BAUBEGINN")).ToString("d")       ' 02.07.2019
            drLV.Item("Bauzeit_Bis") = iBSDate(dtKABPRO.Rows(0).Item("BAUENDE")).ToString("d")         ' 02.07.2019

            'Absender

            drLV.Item("Firma_Name1") = fa_name1
            drLV.Item("AG_Name1") = ag_name1


            'Bauherr
            '01.12.2019 BAUHERR
            drLV.Item("Bauherr_Adresse") = BAUHERR.Text                  ' Bauherr Adresse  
            drLV.Item("Bauherr_Name1") = bh_name1
            drLV.Item("Bauherr_Name2") = bh_name2
            drLV.Item("Bauherr_Name3") = bh_name3                   'Name1 + Name2 
            drLV.Item("Bauherr_Name4") = bh_name4                  'Name3 + Name4 
            drLV.Item("Bauherr_Telefon") = bh_tel__
            drLV.Item("Bauherr_Fax") = bh_fax__
            drLV.Item("Bauherr_Mail") = bh_mail_

            'Absender ; Tel;Fax;Mail;Adresse;Ort
            drLV.Item("Absender_Adresse") = ab_adres                ' komplette Adresse
            drLV.Item("Absender_Adresse_ohne_Name2") = ab_adreo
            drLV.Item("Absender_Name1") = ab_name1
            drLV.Item("Absender_Name2") = ab_name2
            drLV.Item("Absender_Telefon") = ab_tel__
            drLV.Item("Absender_Fax") = ab_fax__
            drLV.Item("Absender_Mail") = ab_mail_
            drLV.Item("Absender_Ort") = ab_ort__


            drLV.Item("Pfadname_Briefbogen") = Pfadname_Briefbogen

            ' An empty cost-unit selection leaves number and descriptions as empty strings, and
            ' the Kostenträger_Adresse and Kundennummer columns are not written, so they stay
            ' DBNull.
            If DD_KTR.Value = "" Then                                      ' Wenn Kostenträger leer, dann erkennbar machen, dass im Subreport die Parameter nichts bewirken dürfen!!!
                drLV.Item("Kostenträger_Nr") = ""
                drLV.Item("Kostenträger_Bez_1") = ""                       ' Kostenträger Kurzbezeichnung 1.Zeile
                drLV.Item("Kostenträger_Bez_2") = ""                       ' Kostenträger Kurzbezeichnung 2.Zeile
                drLV.Item("Kostenträger_Bez_3") = ""                       ' Kostenträger Kurzbezeichnung 3.Zeile


            Else
                ' L_LESE_KT runs before row 0 of dtKABKTR is read. The number and descriptions
                ' come from that table, while the address fields come from the ktr_ variables.
                L_LESE_KT()
                drLV.Item("Kostenträger_Nr") = iBSStr(dtKABKTR.Rows(0).Item("NUMMER")).Trim
                drLV.Item("Kostenträger_Bez_1") = iBSStr(dtKABKTR.Rows(0).Item("BEZ")).Trim          ' Kostenträger Kurzbezeichnung 1.Zeile
                drLV.Item("Kostenträger_Bez_2") = iBSStr(dtKABKTR.Rows(0).Item("BEZ2")).Trim         ' Kostenträger Kurzbezeichnung 2.Zeile
                drLV.Item("Kostenträger_Bez_3") = iBSStr(dtKABKTR.Rows(0).Item("BEZ3")).Trim         ' Kostenträger Kurzbezeichnung 3.Zeile

                drLV.Item("Kostenträger_Adresse_Name_1") = ktr_na1
                drLV.Item("Kostenträger_Adresse_Name_2") = ktr_na2
                drLV.Item("Kostenträger_Adresse_Name_3") = ktr_na3
                drLV.Item("Kostenträger_Adresse_Name_4") = ktr_na4
                drLV.Item("Kostenträger_Kundennummer") = ktr_kdnr               ' interne Kundennummer
                drLV.Item("Kostenträger_Adresse_STR") = ktr_str
                drLV.Item("Kostenträger_Adresse_LKZ") = ktr_lkz
                drLV.Item("Kostenträger_Adresse_PLZ") = ktr_plz
                drLV.Item("Kostenträger_Adresse_Ort") = ktr_ort

            End If

            drLV.Item("Blatt_Von") = H_BLVON.Value
            drLV.Item("Blatt_Bis") = H_BLBIS.Value
            drLV.Item("Blatt_Filter") = FILTER.Value

            ' Every grid row is scanned without stopping early, so if several rows share a BNR,
            ' the last match sets the description. If no BNR matches, the Bezeichnung column stays
            ' DBNull.
            For Each ugrRow As UltraGridRow In BLANZ.Rows
                If ugrRow.Cells("BNR").Value = H_BLVON.Value Then
                    drLV.Item("Blatt_Von_Bezeichnung") = ugrRow.Cells("TEX").Value
                End If
                If ugrRow.Cells("BNR").Value = H_BLBIS.Value Then
                    drLV.Item("Blatt_Bis_Bezeichnung") = ugrRow.Cells("TEX").Value
                End If
            Next

            ' The same menu item tsm_DRUADR controls both Konstante_Adresse and Konstante_FNr, so
            ' the two labels are always either both filled or both empty.
            If tsm_DRUADR.Checked = True Then                                                 ' gewählt
                drLV.Item("Konstante_Adresse") = "Adresse"
            Else
                drLV.Item("Konstante_Adresse") = ""
            End If

            If tsm_DRUADR.Checked = True Then                                                  ' gewählt
                drLV.Item("Konstante_FNr") = "FNr."
            Else
                drLV.Item("Konstante_FNr") = ""
            End If

            ' The EP option is passed to the template as "J" or "N" rather than as a Boolean,
            ' because the column is a string.
            If CB_EP.Checked Then                                                  ' Kennzeichen EP optional laut Benutzerwahl, 
                drLV.Item("KZ_EP_Optional") = "J"
            Else
                drLV.Item("KZ_EP_Optional") = "N"
            End If

            drLV.Item("Kostenstelle") = iBSStr(dtKABPRO.Rows(0).Item("KOSTENSTELLE")).Trim

            Dim KABPRAcmm As New OdbcCommand()
            Try
                ' Rechnungsnummer is set to an empty string first, so a failed or empty KABPRA
                ' lookup leaves "" instead of DBNull. Exceptions inside this Try are swallowed and
                ' do not stop the header row.
                drLV.Item("Rechnungsnummer") = ""
                KABPRAcmm.Connection = cnnPGMKAIBS
                ' ODBC binds the "?" markers by position, not by name, so the Parameters.Add calls
                ' must keep the order FIRMA, PROJEKT, BLVON, BLBIS. The sheet bounds are trimmed
                ' before binding.
                KABPRAcmm.CommandText = "SELECT * FROM KABPRA " _
                                & "WHERE FIRMA = ? AND PROJEKT = ? AND BLVON = ? AND BLBIS = ?"
                KABPRAcmm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                KABPRAcmm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                KABPRAcmm.Parameters.Add("BLVON", OdbcType.Char).Value = iBSStr(H_BLVON.Value).Trim
                KABPRAcmm.Parameters.Add("BLBIS", OdbcType.Char).Value = iBSStr(H_BLBIS.Value).Trim
                KABPRAcmm.CommandType = CommandType.Text
                daKABPRA.SelectCommand = KABPRAcmm
                dtKABPRA = New DataTable
                daKABPRA.Fill(dtKABPRA)
                ' Only the first matching KABPRA row is used; its BNR becomes the Rechnungsnummer.
                If dtKABPRA.Rows.Count > 0 Then
                    drLV.Item("Rechnungsnummer") = iBSStr(dtKABPRA.Rows(0).Item("BNR")).Trim
                End If

            Catch ex As Exception

            Finally

            End Try


            ' The row is added only after every field has been set. An exception anywhere earlier
            ' in this Try leaves KOPF without a header row.
            LLDRUCK.Tables("KOPF").Rows.Add(drLV)
        Catch ex As Exception
            ' Errors while building the header are reported through Fehlermeldung with the stack
            ' trace and are not rethrown to the caller.
            Dim ST As New StackTrace(True)
            Dim FM = New Fehlermeldung(ST, ex, True)
        End Try

    End Sub  ' L_DEF_KOP()


End Class
