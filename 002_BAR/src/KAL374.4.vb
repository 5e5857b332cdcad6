' Builds and prints a List & Label list of project positions whose actual quantity differs from
' the planned quantity by a ratio of 0.9 or less or 1.1 or more. The method first defines the
' print DataSet: a one-row KOPF header table, filled from project and client data, and a DATEN
' detail table, linked to the header through the Verbindung column. It then loads the group "A"
' cost types (KABKOA) and the project positions (KABPOS). For each cost type it scans every
' position and passes flagged ones to L_GR100, then calls L_GR300 for that cost type and L_GR330
' once at the end. Finally it picks an output format and target file and hands LLDRUCK to
' LLAufruf.Starten, which must get the same data member (KOPF), project type and master mode as
' the ExtendedProperties set here.
Imports GL
Imports GL.iBSVariable

Partial Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"

    Private Sub L_DRUCKEN()
        '------------------------------------------------------------------------------------
        'DESC:   List & Label INITIALISIERUNG
        '------------------------------------------------------------------------------------
        Try
            ' DruckVorlage names both the DataSet here and the .LST layout file opened later under
            ' DRUCKVORLAGEN, so one dropdown value drives both.
            DruckVorlage = CStr(DD_DV.Text)
        Catch ex As Exception
            DruckVorlage = CStr(DD_DV.Text)
        End Try
        Try
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            ' These properties must stay in step with the arguments passed to LLAUF.Starten
            ' further down: data member "KOPF", a List project and AsVariables master mode.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            'Die Struktur für die Tabellen festlegen...
            'Tabelle 1
            Dim DTKOPF As New DataTable("KOPF")
            ' The column names, including those with spaces and a hyphen, are the field names
            ' handed to List & Label, so renaming one changes what the layout can address.
            DTKOPF.Columns.Add("Bezeichnung", GetType(String))
            DTKOPF.Columns.Add("Verbindung", GetType(String))
            ' Firma is the only Decimal column, and this method never fills it, so it stays DBNull
            ' in the header row.
            DTKOPF.Columns.Add("Firma", GetType(Decimal))
            DTKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
            DTKOPF.Columns.Add("Datum", GetType(String))
            DTKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            DTKOPF.Columns.Add("Pfadname_Formblatt", GetType(String))
            DTKOPF.Columns.Add("Druckdatum", GetType(String))
            DTKOPF.Columns.Add("Absender_Name1", GetType(String))
            DTKOPF.Columns.Add("Unser_Zeichen", GetType(String))
            DTKOPF.Columns.Add("Projektnummer", GetType(String))
            DTKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            DTKOPF.Columns.Add("Projektnummer - Kubez1", GetType(String))
            DTKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            DTKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(String))
            DTKOPF.Columns.Add("AG Name 1", GetType(String))
            LLDRUCK.Tables.Add(DTKOPF)
            'Tabelle 2
            Dim DT As New DataTable("DATEN")
            ' Every DATEN row needs a Verbindung value equal to the header's "Daten" key, because
            ' the V0 relation below enforces that link.
            DT.Columns.Add("Verbindung", GetType(String))
            DT.Columns.Add("GRUPPE", GetType(String))

            ' All detail columns are typed String, so any number reaches the report as text
            ' already formatted by whichever routine writes the row.
            DT.Columns.Add("Gruppe_100_OZ", GetType(String))
            DT.Columns.Add("Gruppe_100_Kurztext", GetType(String))
            DT.Columns.Add("Gruppe_100_Kurztext_30", GetType(String))
            DT.Columns.Add("Gruppe_100_ME", GetType(String))
            DT.Columns.Add("Gruppe_100_Sollmenge", GetType(String))
            DT.Columns.Add("Gruppe_100_Istmenge", GetType(String))
            DT.Columns.Add("Gruppe_100_Differenzmenge", GetType(String))
            DT.Columns.Add("Gruppe_100_Position_Kostenansatz", GetType(String))
            DT.Columns.Add("Gruppe_100_Position_Summe_Kostenansatz", GetType(String))

            DT.Columns.Add("Gruppe_200_ME", GetType(String))
            DT.Columns.Add("Gruppe_200_KA_Nummer", GetType(String))
            DT.Columns.Add("Gruppe_200_KA_Bezeichnung", GetType(String))

            DT.Columns.Add("Gruppe_300_KA_Bezeichnung", GetType(String))
            DT.Columns.Add("Gruppe_300_KA_Summe", GetType(String))


            DT.Columns.Add("Gruppe_310_Kalkulatorischer_Mittellohn", GetType(String))    'LOHN
            DT.Columns.Add("Gruppe_311_Netto_Mittellohn", GetType(String))               'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_312_Soziallasten_EUR", GetType(String))               'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_312_Soziallasten_PRO", GetType(String))               'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_313_Lohnnebenkosten_EUR", GetType(String))            'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_313_Lohnnebenkosten_PRO", GetType(String))            'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_314_Gemeinkostenanteil", GetType(String))             'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_315_Erstattungsbetrag_Basis", GetType(String))        'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_315_Erstattungsbetrag_Summe", GetType(String))        'PERSONALKOSTEN
            DT.Columns.Add("Gruppe_315_Erstattungsbetrag_ML", GetType(String))           'PERSONALKOSTEN

            DT.Columns.Add("Gruppe_320_Erstattungsbetrag_Basis", GetType(String))        'MATERIAL
            DT.Columns.Add("Gruppe_320_Erstattungsbetrag_Summe", GetType(String))        'MATERIAL
            DT.Columns.Add("Gruppe_320_Erstattungsbetrag_PROZ", GetType(String))        'MATERIAL

            DT.Columns.Add("Gruppe_330_Erstattungsbetrag_Gesamt", GetType(String))      'SUMME

            LLDRUCK.Tables.Add(DT)

            ' Adding a DataRelation with default settings also adds a unique constraint on
            ' KOPF.Verbindung and a foreign key on DATEN.Verbindung, so detail rows can only be
            ' added once the matching header row exists.
            LLDRUCK.Relations.Add(New DataRelation("V0", DTKOPF.Columns("Verbindung"), DT.Columns("Verbindung")))

        Catch ex As Exception
            ' A failure while building the structure is only reported here, and execution carries
            ' on with the header row below.
            Dim St As New StackTrace()
            Dim ErrorMeldung As New GL.Fehlermeldung(St, ex, False)
        End Try
        '--------------------------------------------------------------------------------
        'DESC:   Ist ein einzelnes Formular anzuzeigen ... auflisten
        '--------------------------------------------------------------------------------
        Dim DR As DataRow = LLDRUCK.Tables("KOPF").NewRow
        ' "Daten" is the single parent key for the relation, and all detail rows must carry this
        ' same value.
        DR("Verbindung") = "Daten"
        DR("Firma_Bezeichnung") = GLDLLVar.Firmenname
        ' Produces a zero-padded day.month.year text, so day 5 of month 3 prints as "05.03."
        ' followed by the year.
        DR("Datum") = Date.Today.ToString("dd.MM.yyyy")
        DR("Verteiler_Drucker") = DD_DRU.Text
        DR("Pfadname_Formblatt") = DRUCKVORLAGEN & "\KAL374.PDF"
        DR("Absender_Name1") = AppVar.BEZ_FIRMA
        DR("Projektnummer") = iBSStr(PROJEKT_NR).Trim
        ' Reads row 0 of dtKABPRO for the short descriptions and, below, the BAUHERR1 client id,
        ' so the project table must already hold at least one row.
        DR("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        DR("Projektnummer - Kubez1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        DR("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        DR("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim



        ' Looks up the client address by BAUHERR1. When no row is found, the header carries a
        ' readable "not present" note instead of a name, and printing continues.
        Dim GLADRESOdbc_cmd As New Odbc.OdbcCommand
        Try
            With GLADRESOdbc_cmd
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                .CommandType = CommandType.Text
            End With
            daGLADRES.SelectCommand = GLADRESOdbc_cmd
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then
                DR("AG Name 1") = "Identnummer: " & CStr(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))) & " nicht vorhanden!"
            Else
                DR("AG Name 1") = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            ' A database error here ends the whole print, while the Finally block still disposes
            ' the command.
            Exit Sub
        Finally
            If Not GLADRESOdbc_cmd Is Nothing Then
                GLADRESOdbc_cmd.Dispose()
            End If
        End Try


        Try
            ' The header row is added only after every field is set. Adding it before any detail
            ' row satisfies the parent side of the V0 relation.
            LLDRUCK.Tables("KOPF").Rows.Add(DR)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorMeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        '--------------------------------------------------------------------------------

        DSUM_GES = 0 'Gruppe 330
        ' DSUM_GES is reset once per print, before any cost type is processed. L_GR330 runs only
        ' after all cost types are done.
        DRKA = ""

        Dim KABZeile_Odbc_cmd As New Odbc.OdbcCommand
        Try
            With KABZeile_Odbc_cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Cost types are filtered by PROJEKT_AKT and group "A" and sorted by NUMMER. The
                ' positions query below filters by PROJEKT_NR instead.
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                .Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                .CommandType = CommandType.Text
            End With
            daKABKOA.SelectCommand = KABZeile_Odbc_cmd
            ' The table is cleared and then replaced by a fresh DataTable, so columns from an
            ' earlier query cannot carry over into this fill.
            dtKABKOA.Clear()
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim St As New StackTrace()
            Dim ErrorMeldung As New GL.Fehlermeldung(St, ex, False)
        Finally
            If Not KABZeile_Odbc_cmd Is Nothing Then
                KABZeile_Odbc_cmd.Dispose()
            End If
        End Try

        Dim KABPOSOdbc_cmd As New Odbc.OdbcCommand
        Try
            With KABPOSOdbc_cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' OZ is compared as character data against the fixed-width literal, so only
                ' positions whose OZ sorts after it are returned, in OZ order. The KZ_STUFE
                ' condition is built through DBZugriff.MacheCmdParameterBool with False.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                DBZugriff.MacheCmdParameterBool(KABPOSOdbc_cmd, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = KABPOSOdbc_cmd
            dtKABPOS.Clear()
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' With no positions the user gets a message, the form closes and nothing is printed.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Dim St As New StackTrace()
            Dim ErrorMeldung As New GL.Fehlermeldung(St, ex, False)
            Exit Sub
        Finally
            If Not KABPOSOdbc_cmd Is Nothing Then
                KABPOSOdbc_cmd.Dispose()
            End If
        End Try


        'Ermitteln der letzten Kostenart ! 
        Dim LET_KA As String = ""
        ' Because the rows are ordered by NUMMER, this keeps the number of the final row. The
        ' outer loop uses it to stop right after processing that cost type.
        For X As Integer = 0 To dtKABKOA.Rows.Count - 1
            LET_KA = iBSStr(dtKABKOA.Rows(X).Item("NUMMER")).Trim
        Next


        Dim WAR_NULL As Boolean = False
        Dim KACOUNT As Integer = 0
        Dim POSCOUNT As Integer = 0

        ' The progress bar first counts cost types. It is re-armed at the start of each cost type
        ' with the number of positions.
        L_PB_ANZ("EIN", dtKABKOA.Rows.Count)
        Cursor.Current = Cursors.WaitCursor
        ' DruckenAktiv is checked at the top of each cost type and after each DoEvents call in the
        ' position loop. DoEvents is where UI input, such as the F7 abort named in the status
        ' text, can be processed.
        DruckenAktiv = True
        For KAZCNT As Integer = 0 To dtKABKOA.Rows.Count - 1

            iBS_SetStatusText("Kostenart: " & iBSStr(dtKABKOA.Rows(KAZCNT).Item("NUMMER")).Trim & " · " & iBSStr(dtKABKOA.Rows(KAZCNT).Item("KBEZ")).Trim)
            Refresh()
            If DruckenAktiv = False Then Exit For


            ' The counters and DSUM_KA are reset for every cost type, so after the loop KACOUNT
            ' and POSCOUNT hold only the last processed cost type's counts.
            KACOUNT = 0
            POSCOUNT = 0
            DSUM_KA = 0

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            iBS_SetStatusText("Einlesen der Positionen aktiv...(Abbruch mit F7!)")
            Refresh()
            Dim PB_ANZ_STEP As Integer = 0
            For POSZNT As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' Sets how often the bar advances: every 10th row below 100 positions, every 50th
                ' below 500, and every 100th from 500 on. For example, 250 positions step at rows
                ' 50, 100, 150 and 200.
                If dtKABPOS.Rows.Count < 100 Then
                    PB_ANZ_STEP = POSZNT Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB_ANZ_STEP = POSZNT Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB_ANZ_STEP = POSZNT Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB_ANZ_STEP = POSZNT Mod 100
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB_ANZ_STEP = POSZNT Mod 100
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB_ANZ_STEP = POSZNT Mod 100
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB_ANZ_STEP = POSZNT Mod 100
                Else
                    PB_ANZ_STEP = POSZNT Mod 100
                End If

                ' The POSZNT > 0 test stops row 0 from counting as a step, since 0 Mod n is 0.
                If PB_ANZ_STEP = 0 And POSZNT > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & POSZNT & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    If DruckenAktiv = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        ' Exit For leaves only the position loop. L_GR300 still runs for this cost
                        ' type, then the check at the top of the next outer pass exits, and
                        ' DruckenAktiv = False makes the method return before L_GR330 and
                        ' printing.
                        Exit For
                    End If
                End If
                WAR_NULL = False
                ' G_DROZ, passed here, is the fallback print OZ used below when the row's DRUCK_OZ
                ' is blank, so this call must come before that fallback.
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(POSZNT).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim SollMenge As Decimal
                ' The planned quantity comes from LV_MENGE when CB_SOLL_LV is checked, otherwise
                ' from VA_MENGE.
                If CB_SOLL_LV.Checked Then
                    SollMenge = iBSDec(dtKABPOS.Rows(POSZNT).Item("LV_MENGE"))
                Else
                    SollMenge = iBSDec(dtKABPOS.Rows(POSZNT).Item("VA_MENGE"))
                End If


                '----------------------------- PERSONALKOSTEN
                Dim IstMenge As Decimal
                ' The actual quantity comes from L_IST for this OZ when CB_IST_MAS is checked,
                ' otherwise from the row's SF_MENGE.
                If CB_IST_MAS.Checked Then
                    L_IST(dtKABPOS.Rows(POSZNT).Item("OZ"), IstMenge)
                Else
                    IstMenge = iBSDec(dtKABPOS.Rows(POSZNT).Item("SF_MENGE"))
                End If

                ' A planned quantity of zero skips the ratio entirely, so such positions are never
                ' flagged and no division by zero occurs.
                If Not SollMenge = 0 Then
                    ' The ratio is rounded to two places away from zero before the bounds test.
                    ' Actual 109.6 against planned 100 gives 1.096, which rounds to 1.10 and is
                    ' flagged. Actual 109.4 gives 1.09 and is not flagged. Actual 0 gives 0 and is
                    ' flagged.
                    Dim RebMenge As Decimal = Math.Round(IstMenge / SollMenge, 2, MidpointRounding.AwayFromZero)
                    If RebMenge <= 0.9 Or RebMenge >= 1.1 Then
                        WAR_NULL = True
                        POSCOUNT = POSCOUNT + 1
                    End If
                End If

                If WAR_NULL = True Then
                    ' For a flagged position, text and unit are trimmed, and the print OZ prefers
                    ' DRUCK_OZ over the derived G_DROZ.
                    Dim OZ As String = CStr(dtKABPOS.Rows(POSZNT).Item("OZ"))

                    Dim KURZTEXT As String = iBSStr(dtKABPOS.Rows(POSZNT).Item("TEXT")).Trim
                    Dim DIM_ As String = iBSStr(dtKABPOS.Rows(POSZNT).Item("DIM")).Trim

                    Dim DROZ As String
                    If iBSStr(dtKABPOS.Rows(POSZNT).Item("DRUCK_OZ")).Trim = "" Then
                        DROZ = G_DROZ
                    Else
                        DROZ = iBSStr(dtKABPOS.Rows(POSZNT).Item("DRUCK_OZ")).Trim
                    End If

                    ' KACOUNT goes up together with POSCOUNT, once per flagged position.
                    KACOUNT = KACOUNT + 1

                    ' KANummer, KABez, KAArt and KAEFB are form-level values set just before
                    ' L_GR100. They are refreshed only when a position is flagged.
                    KANummer = iBSStr(dtKABKOA.Rows(KAZCNT).Item("NUMMER")).Trim
                    KABez = iBSStr(dtKABKOA.Rows(KAZCNT).Item("BEZ")).Trim
                    KAArt = iBSStr(dtKABKOA.Rows(KAZCNT).Item("ART")).Trim

                    ' KAEFB is True only when P03 trims to exactly "T". Any other value, including
                    ' blank, gives False.
                    If iBSStr(dtKABKOA.Rows(KAZCNT).Item("P03")).Trim = "T" Then
                        KAEFB = True
                    Else
                        KAEFB = False
                    End If

                    ' Both flags default to "T" and become "F" only when iBSBool evaluates MIT_FAK
                    ' or MIT_LEI as false.
                    Dim KAFakt As String = "T"
                    Dim KALei As String = "T"
                    If Not iBSBool(dtKABKOA.Rows(KAZCNT).Item("MIT_FAK")) Then
                        KAFakt = "F"
                    End If
                    If Not iBSBool(dtKABKOA.Rows(KAZCNT).Item("MIT_LEI")) Then
                        KALei = "F"
                    End If

                    L_GR100(OZ, DROZ, DIM_, KURZTEXT, IstMenge, SollMenge, iBSStr(dtKABKOA.Rows(KAZCNT).Item("NUMMER")).Trim, KAFakt, KALei)

                End If


            Next 'NEXT POS!


            ' L_GR300 runs once per cost type, even when none of its positions were flagged or the
            ' position loop was aborted.
            L_GR300()


            ' Ends the cost-type loop after the row whose number matches LET_KA, the last one
            ' found above.
            If LET_KA = iBSStr(dtKABKOA.Rows(KAZCNT).Item("NUMMER")).Trim Then Exit For
        Next 'NEXT KA


        ' The progress display is switched off before the abort check, so it disappears whether or
        ' not the print was cancelled.
        L_PB_ANZ("AUS", 0)
        If DruckenAktiv = False Then Exit Sub

        ' L_GR330 runs once, after all cost types and only when the print was not aborted.
        L_GR330()

        ' When nothing was flagged, the user is told so but printing still continues. Otherwise
        ' the count message appears only if tsm_Meldung is checked.
        If POSCOUNT = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Position mit einer Menge gefunden, die einer REB Über/Unterschreitung entspricht.")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else
            If tsm_Meldung.Checked Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden '" & CStr(KACOUNT) & "' Positionen gedruckt.")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
            End If
        End If


        '------------------------------------------------------------------------------------
        'DESC:   List & Label AUFRUF
        '------------------------------------------------------------------------------------

        Dim PDF_Datei As String = ""
        Try
            ' A PDF request takes priority over preview-only. When neither is checked, the list
            ' prints as a full-page view.
            Dim AusgabeFormat As LLAufruf.CLSAusgabeFormat = LLAufruf.CLSAusgabeFormat.Standard
            If CB_PDF.Checked Then
                AusgabeFormat = LLAufruf.CLSAusgabeFormat.PDFA1
            ElseIf CB_VOR.Checked Then
                AusgabeFormat = LLAufruf.CLSAusgabeFormat.PreviewOnly
            Else
                AusgabeFormat = LLAufruf.CLSAusgabeFormat.StandardAsFullPageView
            End If

            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

            ' The layout file is DruckVorlage with a .LST extension inside DRUCKVORLAGEN, the same
            ' folder handed to GLDLLVar.PfadLLVorlagen.
            Dim ListenFormular As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"


            'Feststellen, ob es die Ausgabedatei schon gibt und diese dann ggf. löschen...
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                ' The temporary target is named per user, so two users sharing TMPDIR write to
                ' different files.
                PDF_Datei = TMPDIR & "KAL374_" & AppVar.BENUTZER & ".PDF"

                If System.IO.File.Exists(PDF_Datei) Then
                    Try
                        System.IO.File.Delete(PDF_Datei)
                    Catch ex As Exception
                        ' If the old file cannot be deleted, this looks for a windowed process
                        ' whose name contains "acrord32" or appears within the configured
                        ' PDFVIEWER or PDFVIEWER_USER strings. Only the first such process leads
                        ' to a prompt.
                        For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses
                            If p.MainWindowHandle <> IntPtr.Zero Then
                                If p.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or
                                       PDFVIEWER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0 Or
                                       PDFVIEWER_USER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "")
                                    PutItemID(ASKText, "T5", "")
                                    PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                                    PutItemID(ASKText, "B1", "Abbruch")
                                    PutItemID(ASKText, "B2", "")
                                    PutItemID(ASKText, "B3", "")
                                    PutItemID(ASKText, "B4", "")
                                    PutItemID(ASKText, "B5", "")
                                    PutItemID(ASKText, "BI", "?")
                                    DollarStatus = 0
                                    ASK()
                                    ' Button B0 yields DollarStatus 1: that process is killed and
                                    ' the code waits 500 ms before retrying the delete. Any other
                                    ' answer ends the method without printing.
                                    If DollarStatus = 1 Then
                                        p.Kill()
                                        Call System.Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    ' The second delete attempt is final. If the file is still locked, the print
                    ' is abandoned with an error message.
                    Try
                        System.IO.File.Delete(PDF_Datei)
                    Catch ex1 As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
                        PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End Try
                End If

            Else
                'Bauakte!
                Dim ZEIT_STRING As String

                ' Each date and time part is zero-padded by hand. For example, month 3, day 7 and
                ' time 9:05:30 produce "_03_07__09_05_30" after the year.
                Dim DIFF As Integer = 0
                Dim MSTR As String = CStr(DateTime.Now.Month)
                DIFF = MSTR.Length
                If DIFF = 1 Then MSTR = 0 & MSTR

                Dim TSTR As String = CStr(DateTime.Now.Day)
                DIFF = TSTR.Length
                If DIFF = 1 Then TSTR = 0 & TSTR

                Dim HSTR As String = CStr(DateTime.Now.Hour)
                DIFF = HSTR.Length
                If DIFF = 1 Then HSTR = 0 & HSTR

                Dim NSTR As String = CStr(DateTime.Now.Minute)
                DIFF = NSTR.Length
                If DIFF = 1 Then NSTR = 0 & NSTR

                Dim SSTR As String = CStr(DateTime.Now.Second)
                DIFF = SSTR.Length
                If DIFF = 1 Then SSTR = 0 & SSTR

                ZEIT_STRING = DateTime.Now.Year & "_" & MSTR & "_" & TSTR & "__" & HSTR & "_" & NSTR & "_" & SSTR
                ' The project-folder file name has no .pdf extension. The Word branch below adds
                ' ".pdf" when it is missing, and the folder is created if it does not exist.
                PDF_Datei = BAUAKTE_PROJEKT & "\" & ZEIT_STRING & "_Zuschlagsfaktoren_" & "[" & AppVar.BENUTZER & "]"

                If Not IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                    System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            ' In designer mode the layout opens in the List & Label designer and the method
            ' returns without producing any output.
            If LLDesignerAufrufen Then
                L_LLDESIGNER("", ListenFormular)
                Exit Sub
            End If

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            Dim LLAUF As New LLAufruf

            ' A False result reports the target path in the message, so the user can check folder
            ' access or the default printer.
            If LLAUF.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, ListenFormular,
                              LLDRUCK, "KOPF",
                              combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables,
                              AusgabeFormat, PDF_Datei) = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                PutItemID(ASKText, "T2", PDF_Datei)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Else

                ' The viewer is called only after Starten succeeds, with the same target path.
                PDF_Anzeige("A", PDF_Datei)


                ' The Word offer appears only for PDF output when WORD_Aufruf is set. Button B1
                ' ("Ja") yields DollarStatus 2, matching the B0 → 1 mapping used in the process
                ' prompt above.
                If CB_PDF.Checked And WORD_Aufruf = True Then 'PDF in Word weiterbearbeiten...

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        Try
                            If PDF_Datei.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF_Datei & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF_Datei & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim St As New StackTrace()
                            Dim ErrorMeldung As New GL.Fehlermeldung(St, ex, False)
                        End Try

                    End If


                End If

            End If
        Catch ex As Exception
            ' Any other exception in the output stage is reported, and the method ends without
            ' further messages.
            Dim St As New StackTrace()
            Dim ErrorMeldung As New GL.Fehlermeldung(St, ex, False)
        End Try


    End Sub

#End Region

End Class
