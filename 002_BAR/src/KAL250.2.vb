' Defines the in-memory schema a bid printout is filled into. Six DataTable members of the form
' are recreated and given fixed, typed columns. KOPF, ANSCHREIBEN and POSITION are then attached
' to a new LLDRUCK data set whose extended properties carry List & Label settings, while STUSU,
' PROTO and BIETER are built but left outside it. The tables leave with no data rows, except
' PROTO, which gets one note row when the price factor in H_FAK is neither 0 nor 1. Everything
' after the BIETER columns runs in one Try, so an error stops the schema where it occurred and is
' reported through GL.Fehlermeldung instead of reaching the caller.
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the empty tables for the bid printout and adds KOPF, ANSCHREIBEN and POSITION to the
    ''' List &amp; Label data set. DruckVorlage must hold at least one entry before this runs.
    ''' Otherwise the failure lands in the Catch below and LLDRUCK is not assigned.
    ''' </summary>
    Private Sub L_DEF_TAB()
        ' Each call replaces all six table references with new, empty tables, so rows filled in by
        ' an earlier run can no longer be reached through these members, though code still holding
        ' an old table keeps it. Fresh tables also suit Tables.Add below, which refuses a table
        ' that already belongs to another data set.
        dtKOPF = New DataTable("KOPF")
        dtANSCH = New DataTable("ANSCHREIBEN")
        dtPOSITION = New DataTable("POSITION")
        ' STUSU, PROTO and BIETER are created alongside the others, but none of them is added to
        ' LLDRUCK in this method.
        dtSTUSU = New DataTable("STUSU")
        dtPROTO = New DataTable("PROTO")
        dtBIETER = New DataTable("BIETER")

        ' BIETER gets its columns outside the Try, so this table keeps its layout even when
        ' building the data set fails.
        dtBIETER.Columns.Add("OZ", GetType(String))
        ' Z1 to Z5 are five parallel text columns. POSITION has Bieter_Z1 to Bieter_Z5 with
        ' matching suffixes, but this method defines no link between the two tables.
        dtBIETER.Columns.Add("KT", GetType(String))
        dtBIETER.Columns.Add("Z1", GetType(String))
        dtBIETER.Columns.Add("Z2", GetType(String))
        dtBIETER.Columns.Add("Z3", GetType(String))
        dtBIETER.Columns.Add("Z4", GetType(String))
        dtBIETER.Columns.Add("Z5", GetType(String))

        ' If DruckVorlage is empty, the first statement of this block fails. KOPF, ANSCHREIBEN,
        ' POSITION, STUSU and PROTO then stay without columns, and LLDRUCK keeps whatever value it
        ' had before the call. A failure further down leaves the tables and columns defined up to
        ' that point in place.
        Try
            ' The data set is named after the first template plus ".Druck". For example, a
            ' template "ANG01" gives "ANG01.Druck".
            LLDRUCK = New DataSet(DruckVorlage(0) & ".Druck")
            ' ExtendedProperties.Add throws on a key that is already present. The four keys are
            ' distinct and the data set is new on every call, so repeated runs do not collide. The
            ' template name is stored without the ".Druck" suffix that the data set name carries.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            ' These settings are plain strings, and nothing in this method checks their spelling
            ' or value.
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            ' This value must match the name given to dtKOPF. Renaming either one alone leaves the
            ' data set pointing at a table that does not exist.
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            ' Each column name here is what the layout refers to. Renaming one or changing its
            ' type breaks the fields that use it. Start_Seite and Firmennummer are Integer and
            ' Mit_Anschreiben is Boolean, while amounts such as Summe_Netto are String columns and
            ' must be filled with text.
            dtKOPF.Columns.Add("Verbindung", GetType(String))
            dtKOPF.Columns.Add("Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Benutzer_Kurz", GetType(String))
            dtKOPF.Columns.Add("Benutzer_Lang", GetType(String))
            dtKOPF.Columns.Add("Programm_Name", GetType(String))
            dtKOPF.Columns.Add("Druckvorlage", GetType(String))
            dtKOPF.Columns.Add("Druck_Datum", GetType(String))
            dtKOPF.Columns.Add("Druck_Datum_Bindefrist", GetType(String))
            ' Integer and Boolean columns convert on assignment, so text that cannot be converted
            ' throws when a row is filled, while String columns accept any text. A column left
            ' unset holds DBNull, whatever its type.
            dtKOPF.Columns.Add("Start_Seite", GetType(Integer))
            dtKOPF.Columns.Add("Firmennummer", GetType(Integer))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            dtKOPF.Columns.Add("Mit_Grafik", GetType(String))
            dtKOPF.Columns.Add("Mit_Anschreiben", GetType(Boolean))
            dtKOPF.Columns.Add("Mit_Unterschrift", GetType(String))
            dtKOPF.Columns.Add("Angebotsart", GetType(String))
            dtKOPF.Columns.Add("Angebotsart_KZ", GetType(String))
            dtKOPF.Columns.Add("Unser_Zeichen", GetType(String))
            dtKOPF.Columns.Add("Projektnummer", GetType(String))
            dtKOPF.Columns.Add("Projektnummer_Kurzbezeichnung_1", GetType(String))
            dtKOPF.Columns.Add("Kurzbezeichnung_1", GetType(String))
            dtKOPF.Columns.Add("Kurzbezeichnung_2", GetType(String))
            dtKOPF.Columns.Add("Kurzbezeichnung_3", GetType(String))
            ' Column names with ü or ß, such as Kürzel here and the Nachlaß columns below, must be
            ' spelt with the same characters wherever they are looked up by name.
            dtKOPF.Columns.Add("Kürzel", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_01", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_02", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_03", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_04", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_05", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_06", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_07", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_08", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_09", GetType(String))
            dtKOPF.Columns.Add("Projektbeschreibung_10", GetType(String))
            dtKOPF.Columns.Add("Zusatztext_1", GetType(String))
            dtKOPF.Columns.Add("Zusatztext_2", GetType(String))
            dtKOPF.Columns.Add("Zusatztext_3", GetType(String))
            dtKOPF.Columns.Add("Zusatztext_4", GetType(String))
            dtKOPF.Columns.Add("Zusatztext_5", GetType(String))
            dtKOPF.Columns.Add("Kalkulator", GetType(String))
            dtKOPF.Columns.Add("Bauleiter", GetType(String))
            dtKOPF.Columns.Add("Submission", GetType(String))
            dtKOPF.Columns.Add("Uhrzeit", GetType(String))
            dtKOPF.Columns.Add("Bauzeit_Von", GetType(String))
            dtKOPF.Columns.Add("Bauzeit_Bis", GetType(String))
            dtKOPF.Columns.Add("Vertragnummer", GetType(String))
            dtKOPF.Columns.Add("Auftrag_Vom", GetType(String))
            dtKOPF.Columns.Add("Bieter_Adresse", GetType(String))
            dtKOPF.Columns.Add("Bieter_Name1", GetType(String))
            dtKOPF.Columns.Add("Bieter_Name2", GetType(String))
            dtKOPF.Columns.Add("Bieter_Strasse", GetType(String))
            dtKOPF.Columns.Add("Bieter_Ort", GetType(String))
            dtKOPF.Columns.Add("Bieter_Mail", GetType(String))
            dtKOPF.Columns.Add("Bieter_Telefon", GetType(String))
            dtKOPF.Columns.Add("Bieter_Fax", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Adresse", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Name1", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Mail", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Telefon", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Fax", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Ort", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Anrede", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Vorname", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Name2", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Str", GetType(String))
            dtKOPF.Columns.Add("Bauherr_PLZ", GetType(String))
            dtKOPF.Columns.Add("Bauherr_LKZ", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Name3", GetType(String))
            dtKOPF.Columns.Add("Bauherr_Name4", GetType(String))
            dtKOPF.Columns.Add("Planer_Adresse", GetType(String))
            dtKOPF.Columns.Add("Planer_Name1", GetType(String))
            dtKOPF.Columns.Add("Planer_Mail", GetType(String))
            dtKOPF.Columns.Add("Planer_Telefon", GetType(String))
            dtKOPF.Columns.Add("Planer_Fax", GetType(String))
            dtKOPF.Columns.Add("Text_Anfang", GetType(String))
            dtKOPF.Columns.Add("Text_Ende", GetType(String))
            dtKOPF.Columns.Add("Nachlaß_BEZ", GetType(String))
            dtKOPF.Columns.Add("Nachlaß_PRO", GetType(String))
            dtKOPF.Columns.Add("Nachlaß_SUM", GetType(String))
            dtKOPF.Columns.Add("Summe_Netto_ohne_NL", GetType(String))
            dtKOPF.Columns.Add("Summe_Netto", GetType(String))
            dtKOPF.Columns.Add("Summe_Brutto", GetType(String))
            dtKOPF.Columns.Add("Summe_MWST", GetType(String))
            dtKOPF.Columns.Add("Summe_MWST_Prozent", GetType(String))
            dtKOPF.Columns.Add("Summe_Anzahl_Positionen", GetType(String))
            dtKOPF.Columns.Add("Pfadname_Briefbogen", GetType(String))
            ' Pfadname_Briefbogen and Briefbogen_Pfadname are two separate columns, so filling one
            ' leaves the other at DBNull.
            dtKOPF.Columns.Add("Briefbogen_Pfadname", GetType(String)) 'Backup Feld
            dtKOPF.Columns.Add("KZ_Mit_Preisen", GetType(String))
            dtKOPF.Columns.Add("Kürzel_WE", GetType(String))
            dtKOPF.Columns.Add("KZ_Pauschal", GetType(String))
            ' The table is attached only after all its columns exist, so a failing column add
            ' leaves KOPF outside the data set. Adding a second table named KOPF to the same set
            ' would throw.
            LLDRUCK.Tables.Add(dtKOPF)

            ' The cover-letter table repeats most KOPF columns under the same names but has no
            ' Firmennummer, Start_Seite, Druckvorlage or KZ_Mit_Preisen. Its values must be
            ' written into it separately.
            dtANSCH.Columns.Add("Verbindung", GetType(String))
            dtANSCH.Columns.Add("Druck_Datum", GetType(String))
            dtANSCH.Columns.Add("Druck_Datum_Bindefrist", GetType(String))
            dtANSCH.Columns.Add("Angebotsart", GetType(String))
            dtANSCH.Columns.Add("Angebotsart_KZ", GetType(String))
            ' Mit_Anschreiben is Boolean here as in KOPF, so both tables take the same kind of
            ' value for it.
            dtANSCH.Columns.Add("Mit_Anschreiben", GetType(Boolean))
            dtANSCH.Columns.Add("Unser_Zeichen", GetType(String))
            dtANSCH.Columns.Add("Projektnummer", GetType(String))
            dtANSCH.Columns.Add("Projektnummer_Kurzbezeichnung_1", GetType(String))
            dtANSCH.Columns.Add("Kurzbezeichnung_1", GetType(String))
            dtANSCH.Columns.Add("Kurzbezeichnung_2", GetType(String))
            dtANSCH.Columns.Add("Kurzbezeichnung_3", GetType(String))
            dtANSCH.Columns.Add("Kürzel", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_01", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_02", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_03", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_04", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_05", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_06", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_07", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_08", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_09", GetType(String))
            dtANSCH.Columns.Add("Projektbeschreibung_10", GetType(String))
            dtANSCH.Columns.Add("Kalkulator", GetType(String))
            dtANSCH.Columns.Add("Bauleiter", GetType(String))
            dtANSCH.Columns.Add("Submission", GetType(String))
            dtANSCH.Columns.Add("Uhrzeit", GetType(String))
            dtANSCH.Columns.Add("Bauzeit_Von", GetType(String))
            dtANSCH.Columns.Add("Bauzeit_Bis", GetType(String))
            dtANSCH.Columns.Add("Bieter_Adresse", GetType(String))
            dtANSCH.Columns.Add("Bieter_Name1", GetType(String))
            dtANSCH.Columns.Add("Bieter_Name2", GetType(String))
            dtANSCH.Columns.Add("Bieter_Strasse", GetType(String))
            dtANSCH.Columns.Add("Bieter_Ort", GetType(String))
            dtANSCH.Columns.Add("Bieter_Mail", GetType(String))
            dtANSCH.Columns.Add("Bieter_Telefon", GetType(String))
            dtANSCH.Columns.Add("Bieter_Fax", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Adresse", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Name1", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Mail", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Telefon", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Fax", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Ort", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Anrede", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Vorname", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Name2", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Str", GetType(String))
            dtANSCH.Columns.Add("Bauherr_PLZ", GetType(String))
            dtANSCH.Columns.Add("Bauherr_LKZ", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Name3", GetType(String))
            dtANSCH.Columns.Add("Bauherr_Name4", GetType(String))
            dtANSCH.Columns.Add("Planer_Adresse", GetType(String))
            dtANSCH.Columns.Add("Planer_Name1", GetType(String))
            dtANSCH.Columns.Add("Planer_Mail", GetType(String))
            dtANSCH.Columns.Add("Planer_Telefon", GetType(String))
            dtANSCH.Columns.Add("Planer_Fax", GetType(String))
            dtANSCH.Columns.Add("Text_Anfang", GetType(String))
            dtANSCH.Columns.Add("Text_Ende", GetType(String))
            dtANSCH.Columns.Add("Nachlaß_BEZ", GetType(String))
            dtANSCH.Columns.Add("Nachlaß_PRO", GetType(String))
            dtANSCH.Columns.Add("Nachlaß_SUM", GetType(String))
            dtANSCH.Columns.Add("Summe_Netto_ohne_NL", GetType(String))
            dtANSCH.Columns.Add("Summe_Netto", GetType(String))
            dtANSCH.Columns.Add("Summe_Brutto", GetType(String))
            dtANSCH.Columns.Add("Summe_MWST", GetType(String))
            dtANSCH.Columns.Add("Summe_MWST_Prozent", GetType(String))
            dtANSCH.Columns.Add("Pfadname_Briefbogen", GetType(String))
            dtANSCH.Columns.Add("Briefbogen_Pfadname", GetType(String)) 'Backup Feld
            ' After this line the set holds KOPF and ANSCHREIBEN. A failure before POSITION is
            ' added leaves POSITION outside it.
            LLDRUCK.Tables.Add(dtANSCH)

            ' One row per bid line. GRAFIK_GRAD is the only non-String column in this table.
            dtPOSITION.Columns.Add("Verbindung", GetType(String))
            dtPOSITION.Columns.Add("GRUPPE", GetType(String))
            dtPOSITION.Columns.Add("OZ", GetType(String))
            dtPOSITION.Columns.Add("KURZTEXT", GetType(String))
            dtPOSITION.Columns.Add("LANGTEXT", GetType(String))
            dtPOSITION.Columns.Add("LANGTEXT_CPI", GetType(String))
            ' Quantities and prices such as LV_MENGE, EP and GP are text columns. They keep
            ' whatever formatting the filling code gives them, and a DataTable sort or filter on
            ' them compares text rather than numbers.
            dtPOSITION.Columns.Add("LV_MENGE", GetType(String))
            dtPOSITION.Columns.Add("ME", GetType(String))
            dtPOSITION.Columns.Add("EP", GetType(String))
            dtPOSITION.Columns.Add("EP_in_Worten", GetType(String))
            dtPOSITION.Columns.Add("GP", GetType(String))
            dtPOSITION.Columns.Add("NL", GetType(String))
            dtPOSITION.Columns.Add("POSART", GetType(String))
            dtPOSITION.Columns.Add("POSART_KZ_TEXT_JN", GetType(String))
            dtPOSITION.Columns.Add("Bieter_Z1", GetType(String))
            dtPOSITION.Columns.Add("Bieter_Z2", GetType(String))
            dtPOSITION.Columns.Add("Bieter_Z3", GetType(String))
            dtPOSITION.Columns.Add("Bieter_Z4", GetType(String))
            dtPOSITION.Columns.Add("Bieter_Z5", GetType(String))
            dtPOSITION.Columns.Add("NEP_Summe", GetType(String))
            dtPOSITION.Columns.Add("GRAFIK", GetType(String))
            ' GRAFIK_GRAD accepts only values convertible to Integer, so non-numeric text makes
            ' the assignment throw.
            dtPOSITION.Columns.Add("GRAFIK_GRAD", GetType(Integer))
            dtPOSITION.Columns.Add("Stufenebene", GetType(String))
            LLDRUCK.Tables.Add(dtPOSITION)

            ' STUSU and PROTO get their columns only after the data set is complete. A failure
            ' here leaves LLDRUCK with all three tables, but leaves this table without the failing
            ' column and the ones after it.
            dtSTUSU.Columns.Add("OZ", GetType(String))
            dtSTUSU.Columns.Add("KT", GetType(String))
            dtSTUSU.Columns.Add("GP", GetType(String))
            dtSTUSU.Columns.Add("ST", GetType(String))
            dtSTUSU.Columns.Add("NS", GetType(String))

            ' PROTO has a single TEXT column, so each note is one line of text.
            dtPROTO.Columns.Add("TEXT", GetType(String))
            ' A factor of 0 or 1 counts as no scaling and adds no note. Every other value,
            ' negative ones included, adds exactly one note row per call.
            If iBSDec(H_FAK.Value) = 0 Or iBSDec(H_FAK.Value) = 1 Then
            Else
                ' drPROTO is a shared member, so after the call it still refers to the note row
                ' just added. NewRow gives a row with PROTO's schema that is not part of the table
                ' until Rows.Add below. For example, a factor of 0.95 takes this branch and yields
                ' one row.
                drPROTO = dtPROTO.NewRow
                ' The factor is printed with eight decimals in the current culture. For example,
                ' 1.05 becomes '1.05000000', or '1,05000000' under German settings.
                drPROTO.Item("TEXT") = "Die Einheitspreise wurden mit einem Faktor von '" & iBSDec(H_FAK.Value).ToString("#0.00000000") & "' multipliziert!"
                ' Without this Add the text would be set but PROTO would stay empty. Because an
                ' exception here jumps to the Catch, AnzahlHinweise is raised only once the row is
                ' actually in the table.
                dtPROTO.Rows.Add(drPROTO)
                ' Counts the note rows added to PROTO. This is the only place in this method that
                ' raises it.
                AnzahlHinweise += 1 ' 30.01.2025 AV-2967
            End If
        Catch ex As Exception
            ' The error goes to GL.Fehlermeldung with the current stack trace and is not rethrown.
            ' The caller carries on with whatever tables were finished before the failure.
            Dim FMldg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub
End Class
