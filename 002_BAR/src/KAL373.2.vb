' Builds a target/actual comparison report for the current project. Header values go into a single
' KOPF row and report rows into DATEN, and both tables are linked through the Verbindung value.
' The marked UPANZ entries and the project itself are read into WORK, which is then walked in OZ
' order; the grouping routines run at each change of OZ or of the stage values split from it.
' Depending on the checkboxes, the DATEN rows are then either shown in or exported from the DRANZ
' grid, or passed to List & Label as a file. Hints collected in dtPROTO are written out and opened
' at the end.
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Relies on form state set before the call: dtKABPRO must hold the project row at index 0,
    ''' PROJEKT_NR names the project and DD_DV names the template. The method returns early, without
    ''' the closing hints dialog, in several cases: the header lookup fails, the user confirms a
    ''' cancel, a locked output file cannot be freed, or an Excel or designer branch is taken.
    ''' </summary>
    Private Sub L_DRUCKEN()

        ' Used only at the end, to walk dtPROTO when the protocol text is written.
        Dim rLLZeile As DataRow

        ' These are fields that keep their values between calls, so each run starts them at zero.
        Sol_B = 0
        Sol_H = 0
        Ist_B = 0
        Ist_H = 0
        ' dtPROTO collects one TEXT line per hint; together with AnzahlHinweise it decides at the
        ' end whether a protocol is written and shown.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", System.Type.GetType("System.String"))

        AnzahlHinweise = 0

        ' Only the customer lookup below uses this command, and that block's Finally disposes of
        ' it, so it must not be reused later in the method.
        Dim CMD As New Odbc.OdbcCommand

        Try
            ' The template name chosen in DD_DV names the dataset and later the .LST file given to
            ' List & Label; a template "ABC" leads to DRUCKVORLAGEN\ABC.LST.
            DruckVorlage = CType(DD_DV, Infragistics.Win.UltraWinGrid.UltraCombo).Text
        Catch ex As Exception
            DruckVorlage = CType(DD_DV, Infragistics.Win.UltraWinGrid.UltraCombo).Text
        End Try

        Try

            LLDRUCK = New DataSet(DruckVorlage & ".Druck")

            ' These properties repeat what Starten is given below: the List project type, the
            ' AsVariables master mode and KOPF as the data member.
            With LLDRUCK.ExtendedProperties
                .Add("LLAuswahlVorlage", DruckVorlage)
                .Add("LLAutoProjectType", "List")
                .Add("LLAutoMasterMode", "AsVariables")
                .Add("LLDataMember", "KOPF")
            End With

            ' KOPF receives exactly one row, filled below; its Verbindung value "Daten" is the key
            ' through which the V0 relation ties DATEN rows with the same value to it.
            Dim dtKOPF As New DataTable("KOPF")

            dtKOPF.Columns.Add("Bezeichnung", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Verbindung", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Firma", System.Type.GetType("System.Decimal"))
            dtKOPF.Columns.Add("Firma_Bezeichnung", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Datum", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Verteiler_Drucker", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Pfadname_Formblatt", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Druckdatum", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Absender_Name1", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Unser_Zeichen", System.Type.GetType("System.String"))

            dtKOPF.Columns.Add("Projektnummer", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projektnummer - Kubez1", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", System.Type.GetType("System.String"))

            dtKOPF.Columns.Add("AG Name 1", System.Type.GetType("System.String"))

            ' Both columns only carry a fixed description chosen from CB_SOLL_LV and CB_IST_MAS
            ' further down.
            dtKOPF.Columns.Add("Mengenherkunft_Soll", System.Type.GetType("System.String"))
            dtKOPF.Columns.Add("Mengenherkunft_Ist", System.Type.GetType("System.String"))

            LLDRUCK.Tables.Add(dtKOPF)

            ' All DATEN columns are strings, so the Excel branches below convert the values back
            ' with iBSDec before they calculate with them.
            Dim dtDATEN As New DataTable("DATEN")

            dtDATEN.Columns.Add("Verbindung", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("GRUPPE", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("OZ", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("OZ_mit_Projektnummer", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("Projektnummer", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("Kurztext", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Kurztext_30", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Langtext", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("ME", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Sollmenge", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Istmenge", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Soll-Ist_Menge", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Soll-Ist_Menge_Pro", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("Sollbetrag", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Istbetrag", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Soll-Ist_Betrag", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Soll-Ist_Betrag_Pro", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("Positionsart_Kurz", System.Type.GetType("System.String"))

            dtDATEN.Columns.Add("VA_Menge", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("EP", System.Type.GetType("System.String"))

            LLDRUCK.Tables.Add(dtDATEN)

            ' The hour columns are added after the table has joined the dataset; a DataTable
            ' accepts new columns at any time, so this order does not change the schema.
            dtDATEN.Columns.Add("STD", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Sollstunden", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Iststunden", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Soll-Ist_Stunden", System.Type.GetType("System.String"))
            dtDATEN.Columns.Add("Soll-Ist_Stunden_Pro", System.Type.GetType("System.String"))

            '***LL-Graf 01
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtDATEN.Columns("Verbindung")))
            '*********

        Catch ex As Exception
            ' Fehlermeldung is given the current stack trace and the exception; after a schema
            ' error the method still carries on to fill the header row.
            Dim st As New StackTrace()
            Dim Errmsg As New Fehlermeldung(st, ex, False, "")
        End Try

        ' The row is filled first and only added to KOPF after the customer name lookup has
        ' succeeded.
        Dim rKOPF As DataRow = LLDRUCK.Tables("KOPF").NewRow

        rKOPF("Verbindung") = "Daten"
        rKOPF("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname
        ' The date uses a fixed day.month.year pattern, so the text does not follow the machine's
        ' culture settings.
        rKOPF("Datum") = Date.Today.ToString("dd.MM.yyyy")
        rKOPF("Verteiler_Drucker") = DD_DRU.Text
        ' Points the header to KAL373.PDF inside the template folder.
        rKOPF("Pfadname_Formblatt") = DRUCKVORLAGEN & "\" & "KAL373.PDF"

        rKOPF("Absender_Name1") = BEZ_FIRMA

        rKOPF("Projektnummer") = GLModule.iBSStr(PROJEKT_NR).Trim
        ' Every project text comes from the first dtKABPRO row and is passed through iBSStr and
        ' Trim.
        rKOPF("Projektkurzbezeichnis_1") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        ' Joined value, e.g. project "1234" and KUBEZ1 "Hall" give "1234 - Hall".
        rKOPF("Projektnummer - Kubez1") = GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        rKOPF("Projektkurzbezeichnis_2") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        rKOPF("Projektkurzbezeichnis_3") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        ' In this method, these two checkboxes only set the header descriptions.
        If CB_SOLL_LV.Checked = True Then
            rKOPF("Mengenherkunft_Soll") = "Sollmengen aus LV-Mengen"
        Else
            rKOPF("Mengenherkunft_Soll") = "Sollmengen aus VA-Mengen"
        End If
        If CB_IST_MAS.Checked = True Then
            rKOPF("Mengenherkunft_Ist") = "Istmengen aus Mengenermittlung"
        Else
            rKOPF("Mengenherkunft_Ist") = "Istmengen aus Schnellfaktura"
        End If

        '*************
        '***AG-Kopf
        '*************
        Try

            CMD.Parameters.Clear()
            ' Looks up the address record whose IDENT equals BAUHERR1 of the project row; the ODBC
            ' placeholder "?" is bound by position to the single parameter.
            CMD.Connection = cnnPGMDBIBS

            '*************************************AG-Satz lesen
            CMD.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            ' BAUHERR1 is converted with iBSInt and sent as an ODBC Int parameter.
            CMD.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
            CMD.CommandType = CommandType.Text

            daGLADRES.SelectCommand = CMD

            ' A fresh table per run keeps rows of an earlier lookup from being read as this one's.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            ' Without a matching record the header shows a message in place of the name; for
            ' BAUHERR1 4711 it reads "Identnummer: 4711 nicht vorhanden!".
            If dtGLADRES.Rows.Count = 0 Then
                rKOPF("AG Name 1") = "Identnummer: " & GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
            Else
                ' If several records match, only NAME1 of the first one is used.
                rKOPF("AG Name 1") = GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Errmsg As New Fehlermeldung(st, ex, False, "")
            ' A failed lookup ends the whole print before any position is read; the wait cursor
            ' has not been set at this point.
            Exit Sub
        Finally
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

        Try
            ' If adding the header row throws, the error is reported and the print stops here.
            LLDRUCK.Tables("KOPF").Rows.Add(rKOPF)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Errmsg As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        '****************************************************************************************
        '***WORK
        '****************************************************************************************
        dtWORK = New DataTable("WORK")

        ' WORK is the intermediate list of positions. Nothing in this method adds rows to it, so
        ' its rows come from the L_LESE_OZ calls below; OZ__, TEXT, ME__, PA__, SOLL and IST_ are
        ' read back through dvWORK.
        dtWORK.Columns.Add("OZ__", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("PN__", System.Type.GetType("System.String"))

        dtWORK.Columns.Add("SOLL", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("IST_", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("TEXT", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("ME__", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("PA__", System.Type.GetType("System.String"))

        dtWORK.Columns.Add("EPKA", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("EPFA", System.Type.GetType("System.String"))

        dtWORK.Columns.Add("UP__", System.Type.GetType("System.String"))
        dtWORK.Columns.Add("DROZ", System.Type.GetType("System.String"))

        dtWORK.Columns.Add("STD_", System.Type.GetType("System.String"))

        '****************************************************************************************
        '***STUSU
        '****************************************************************************************
        dtSTUSU = New DataTable("STUSU")

        ' STUSU is recreated empty for every run; this method only defines its columns.
        dtSTUSU.Columns.Add("OZ__", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("TEXT", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("SOLL", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("IST_", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("S-IE", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("S-IP", System.Type.GetType("System.String"))

        dtSTUSU.Columns.Add("STUF", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("SOLH", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("ISTH", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("S-IH", System.Type.GetType("System.String"))
        dtSTUSU.Columns.Add("S-I_", System.Type.GetType("System.String"))

        ' These counters and sums are fields that this method only resets; zeroing them keeps
        ' values of an earlier run out of this one.
        DOZ_M_SOL = 0
        DOZ_M_IST = 0
        DOZ_B_SOL = 0
        DOZ_B_IST = 0

        ' There is one SOL and one IST sum each for GS and for the stages S5 down to S1, matching
        ' the five stage values split from the OZ in the loop.
        DSUM_GS_SOL = 0
        DSUM_S5_SOL = 0
        DSUM_S4_SOL = 0
        DSUM_S3_SOL = 0
        DSUM_S2_SOL = 0
        DSUM_S1_SOL = 0
        DSUM_GS_IST = 0
        DSUM_S5_IST = 0
        DSUM_S4_IST = 0
        DSUM_S3_IST = 0
        DSUM_S2_IST = 0
        DSUM_S1_IST = 0

        ' The hour sums follow the same GS and S5 to S1 layout as the amount sums above.
        DSTD_GS_SOL = 0
        DSTD_S5_SOL = 0
        DSTD_S4_SOL = 0
        DSTD_S3_SOL = 0
        DSTD_S2_SOL = 0
        DSTD_S1_SOL = 0
        DSTD_GS_IST = 0
        DSTD_S5_IST = 0
        DSTD_S4_IST = 0
        DSTD_S3_IST = 0
        DSTD_S2_IST = 0
        DSTD_S1_IST = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' True marks the run as active; the row loop treats a change to False as a cancel request.
        DruckenAktiv = True

        '*************************************************************************
        '*************************************************************************
        '***markierte UP's lesen (->Aktuelles LV)
        '*************************************************************************
        '*************************************************************************

        '*************************************************************************
        '***Erst alle selektierten/markierten Rows Einlesen
        '*************************************************************************
        If UPANZ.Rows.Count > 0 Then

            ' Every marked row is read with "T". An exception is reported and the loop goes on
            ' with the next marked row.
            For I As Integer = 0 To UPANZ.Rows.Count - 1

                Try
                    ' The row is selected only while L_LESE_OZ runs for it and is deselected
                    ' straight after.
                    If UPANZ.Rows(I).Cells("MARK").Value = True Then
                        UPANZ.Rows(I).Selected = True

                        L_LESE_OZ(GLModule.iBSStr(UPANZ.Rows(I).Cells("NUMMER").Value).Trim, "T")
                        UPANZ.Rows(I).Selected = False

                        ' An exception inside L_LESE_OZ jumps past this line, so DANZ_UP counts
                        ' only the reads that completed.
                        DANZ_UP = DANZ_UP + 1
                    End If

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Errmsg As New Fehlermeldung(st, ex, False, "")
                End Try

            Next I

        End If

        '*************************************************************************
        '***Alle Selektierungen entfernen
        '*************************************************************************
        If UPANZ.Rows.Count > 0 Then

            ' All selections are cleared so that only the project row is selected while the
            ' project itself is read.
            For I As Integer = 0 To UPANZ.Rows.Count - 1
                UPANZ.Rows(I).Selected = False
            Next I
            '*************************************************************************
            '***Nur die Projektselektieren
            '*************************************************************************

            For I As Integer = 0 To UPANZ.Rows.Count - 1
                Try
                    ' The first row whose trimmed NUMMER equals PROJEKT_NR is selected; an error
                    ' on a row is ignored and the search goes on.
                    If GLModule.iBSStr(UPANZ.Rows(I).Cells("NUMMER").Value).Trim = BAR_Global.PROJEKT_NR Then
                        UPANZ.Rows(I).Selected = True
                        Exit For
                    End If
                Catch ex As Exception

                End Try

            Next I

        End If
        ' The project is read with "F" after the marked entries were read with "T"; this happens
        ' even when UPANZ is empty or holds no row for the project.
        L_LESE_OZ(BAR_Global.PROJEKT_NR, "F")

        'DataView Erstellen
        Dim dvWORK As New DataView(dtWORK)
        ' Both sort keys are strings, so the order is textual; the change checks below compare
        ' each row with the previous start values and so depend on rows with the same OZ being
        ' next to each other.
        dvWORK.Sort = "OZ__" & " ASC, " & "PN__" & " ASC"
        ' L_PB_ANZ is given the row count up front, and UPB is stepped once per row inside the
        ' loop.
        L_PB_ANZ("EIN", dvWORK.Count)

        ' The stage start values begin empty, so the first row with a non-empty stage value
        ' triggers that stage's group routines.
        DSTART_S1 = ""
        DSTART_S2 = ""
        DSTART_S3 = ""
        DSTART_S4 = ""
        DSTART_S5 = ""
        ' The start values come from the first sorted row, so the view must hold at least one row
        ' here.
        DSTART_OZ = dvWORK.Item(0)("OZ__")
        DSTART_TX = dvWORK.Item(0)("TEXT")
        DSTART_ME = dvWORK.Item(0)("ME__")
        DSTART_PA = dvWORK.Item(0)("PA__")

        Dim J As Integer = 0

        Try

            For I As Integer = 0 To dvWORK.Count - 1

                ' DoEvents lets the form handle input while the loop runs, which is how
                ' DruckenAktiv can become False between two rows.
                UPB.PerformStep()
                System.Windows.Forms.Application.DoEvents()

                ' A cancel request must be confirmed. In this method button B0 answers with
                ' DollarStatus 1 and B1 with 2; status 1 resets the progress bar and cursor and
                ' closes the form. Any other answer sets DruckenAktiv back to True, and the loop
                ' goes on with the current row.
                If DruckenAktiv = False Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Nicht abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    ' DollarStatus is zeroed before each ASK so that the answer of an earlier
                    ' dialog cannot be taken for this one.
                    BAR_Global.DollarStatus = 0
                    ASK()
                    If BAR_Global.DollarStatus = 1 Then
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        L_PB_ANZ("AUS", 0)
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        Me.Close()
                        Exit Sub
                    Else
                        DruckenAktiv = True
                    End If
                End If

                ' With J as I Mod 100, the status text updates at rows 100, 200 and so on; the I >
                ' 0 test skips row 0.
                J = I Mod 100
                If J = 0 And I > 0 Then
                    Me.iBS_SetStatusText("Drucken der Positionen ['" & I & "' von'" & dvWORK.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' KAS113_LSHIFT is given the current OZ__ together with the G_ variables; the
                ' stage values G_ST1 to G_ST5 tested below are among them.
                KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' When the OZ changes, L_GR108 runs before the start values move on to the new
                ' row.
                If DSTART_OZ <> dvWORK.Item(I)("OZ__") Then

                    '***G_Text
                    L_GR108()
                    ' The split of the current OZ is repeated after a group routine, so the next
                    ' step works from the current row's split again; the same pattern recurs in
                    ' the stage blocks below.
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    DSTART_OZ = dvWORK.Item(I)("OZ__")
                    DSTART_TX = dvWORK.Item(I)("TEXT")
                    DSTART_ME = dvWORK.Item(I)("ME__")
                    DSTART_PA = dvWORK.Item(I)("PA__")
                End If

                If G_ST5 <> DSTART_S5 Then
                End If
                ' A change at a stage runs the routines from 210 up to that stage's own 2x0
                ' number, then the 1x0 routines from that stage's number down to 110. For stage 4
                ' the order is 210, 220, 230, 240, then 140, 130, 120, 110.
                If G_ST4 <> DSTART_S4 Then
                    L_GR210()
                    L_GR220()
                    L_GR230()
                    L_GR240()
                    L_GR140()
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR130()
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR120()
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR110()
                End If
                ' Stage 3 follows the same pattern: 210 to 230, then 130, 120 and 110.
                If G_ST3 <> DSTART_S3 Then
                    L_GR210()
                    L_GR220()
                    L_GR230()
                    L_GR130()
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR120()
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR110()
                End If
                ' Stage 2 runs 210 and 220, then 120 and 110.
                If G_ST2 <> DSTART_S2 Then
                    L_GR210()
                    L_GR220()
                    L_GR120()
                    KAS113.KAS113_LSHIFT(dvWORK.Item(I)("OZ__"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR110()
                End If
                ' Stage 1 runs only 210 and then 110.
                If G_ST1 <> DSTART_S1 Then
                    L_GR210()
                    L_GR110()
                End If


                '***neu 31.10.07
                Dim drucken As Boolean = True
                ' Band for CB_NUR_VOB: SOLL times 1.1 and times 0.9, each rounded to three
                ' decimals. With SOLL 100 the band is 90.000 to 110.000, so IST 95 is left out and
                ' IST 111 is printed.
                Dim va_menge_von As Decimal = 0
                Dim va_menge_bis As Decimal = 0

                Try
                    If CB_NUR_VOB.Checked = True Then

                        va_menge_bis = Math.Round(GLModule.iBSDec(dvWORK.Item(I).Row("SOLL")) * 1.1, 3, MidpointRounding.AwayFromZero)
                        va_menge_von = Math.Round(GLModule.iBSDec(dvWORK.Item(I).Row("SOLL")) * 0.9, 3, MidpointRounding.AwayFromZero)

                        ' Both ends count as inside, so with SOLL 100 an IST of exactly 90 or 110
                        ' is also left out. With a negative SOLL such as -100, von (-90) is above
                        ' bis (-110), no IST can lie in between, and the row is always printed.
                        If GLModule.iBSDec(dvWORK.Item(I).Row("IST_")) >= va_menge_von And GLModule.iBSDec(dvWORK.Item(I).Row("IST_")) <= va_menge_bis Then
                            drucken = False
                        End If

                    End If

                Catch ex As Exception

                End Try

                If drucken = True Then
                    ' L_GR100 receives the whole DataRowView of the position.
                    L_GR100(dvWORK.Item(I))
                End If

            Next I

            ' After the last row L_GR108 runs once more for the final OZ, inside the same Try as
            ' the loop.
            L_GR108()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Errmsg As New Fehlermeldung(st, ex, False, "")
        End Try

        ' The closing sequence runs 210 to 240 and then L_GRGES; it sits outside the Try, so it
        ' also runs after an error in the loop.
        L_GR210()
        L_GR220()
        L_GR230()
        L_GR240()
        L_GRGES()

        L_PB_ANZ("AUS", 0)
        Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
        Me.Refresh()


        Dim FILEDATEI As String = ""
        Dim sPDFAusgabeFormat As LLAufruf.CLSAusgabeFormat

        Try

            ' The first checked box wins, in this order: CB_PDF gives the PDF_Acrobat9 value,
            ' CB_VOR gives RTF, CB_EXL keeps PDF, CB_XPS gives XPS, and no box gives HTML. Both
            ' Excel branches return before List & Label is called, so the format kept for CB_EXL
            ' is not used.
            sPDFAusgabeFormat = LLAufruf.CLSAusgabeFormat.PDF
            If CB_PDF.Checked = True Then
                sPDFAusgabeFormat = LLAufruf.CLSAusgabeFormat.PDF_Acrobat9
            ElseIf CB_VOR.Checked = True Then
                sPDFAusgabeFormat = LLAufruf.CLSAusgabeFormat.RTF

            ElseIf CB_EXL.Checked = True Then

            ElseIf CB_XPS.Checked = True Then
                sPDFAusgabeFormat = LLAufruf.CLSAusgabeFormat.XPS
            Else
                sPDFAusgabeFormat = LLAufruf.CLSAusgabeFormat.HTML
            End If

            ' The template folder is stored in the shared GLDLLVar settings before the .LST path
            ' is built from it.
            iBSVariable.GLDLLVar.PfadLLVorlagen = BAR_Global.DRUCKVORLAGEN

            Dim LSTDATEI As String = BAR_Global.DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"



            ' In this case the output is KAL373_<BENUTZER>.PDF in TMPDIR, one file per user, which
            ' is deleted first when it already exists.
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then   'Beim Drucken in die Bauakte immer direkt drucken und nicht anzeigen

                FILEDATEI = BAR_Global.TMPDIR & "KAL373_" & BENUTZER & ".PDF"

                If System.IO.File.Exists(FILEDATEI) Then

                    '***

                    Try
                        ' If this first delete fails, the processes are searched for an open
                        ' viewer that may be holding the file.
                        System.IO.File.Delete(FILEDATEI)
                    Catch ex As Exception
                        'Vielleicht noch mit Acrobat/fox offen!?
                        For Each pROC As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses

                            ' Processes without a main window are skipped. The match checks
                            ' whether the process name occurs inside the viewer setting, so a
                            ' setting "viewer.exe" matches a process named "viewer".
                            If pROC.MainWindowHandle <> System.IntPtr.Zero Then
                                If pROC.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or BAR_Global.PDFVIEWER.ToLower.IndexOf(pROC.ProcessName.ToLower) >= 0 Or BAR_Global.PDFVIEWER_USER.ToLower.IndexOf(pROC.ProcessName.ToLower) >= 0 Then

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
                                    BAR_Global.DollarStatus = 0
                                    ASK()
                                    ' Confirming kills the first matching process, waits 500 ms
                                    ' for the file to be released and ends the search; declining
                                    ' ends the method.
                                    If BAR_Global.DollarStatus = 1 Then
                                        pROC.Kill()
                                        System.Threading.Thread.Sleep(500) 'MSEC
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If

                            End If

                        Next

                    End Try

                    Try
                        ' The second delete is tried even when no matching process was found; if
                        ' it fails again, the user is told and the method ends.
                        System.IO.File.Delete(FILEDATEI)
                    Catch ex As Exception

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
                        BAR_Global.DollarStatus = 0
                        ASK()
                        Exit Sub


                    End Try


                End If

            Else

                'Anbieten: Direkt in die Bauakte drucken ohne Anzeige von pdf-Datei


                Dim zaehl As Integer = 0
                ' The project folder file is named after the current time with each part padded to
                ' two digits, e.g. month 3 becomes "03" and second 7 becomes "07", joined as
                ' year_month_day__hour_minute_second.
                Dim jetzt As System.DateTime = System.DateTime.Now
                Dim monat As String = jetzt.Month.ToString
                Dim tag As String = jetzt.Day.ToString
                Dim stunde As String = jetzt.Hour.ToString
                Dim minute As String = jetzt.Minute.ToString
                Dim sekunde As String = jetzt.Second.ToString

                zaehl = monat.Length
                ' 0 & monat concatenates the digit 0 in front of the one-character string.
                If zaehl = 1 Then monat = 0 & monat

                zaehl = tag.Length
                If zaehl = 1 Then tag = 0 & tag

                zaehl = stunde.Length
                If zaehl = 1 Then stunde = 0 & stunde

                zaehl = minute.Length
                If zaehl = 1 Then minute = 0 & minute

                zaehl = sekunde.Length
                If zaehl = 1 Then sekunde = 0 & sekunde

                Dim dat_zeit As String = jetzt.Year & "_" & monat & "_" & tag & "__" & stunde & "_" & minute & "_" & sekunde

                ' The name has no extension; the Word step further down appends ".pdf" when the
                ' name lacks it.
                FILEDATEI = BAUAKTE_PROJEKT & "\" & dat_zeit & "_Zuschlagsfaktoren_[" & AppVar.BENUTZER & "]"

                ' CreateDirectory also creates any missing parent folders.
                If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
                    System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If


            End If

            ' Both Excel branches turn the DATEN rows into dtPOS and end the method without
            ' calling List & Label. With CB_EXL_ZWI the table is only shown in DRANZ; otherwise it
            ' is exported and opened.
            If CB_EXL.Checked = True And CB_EXL_ZWI.Checked = True Then

                Me.iBS_SetStatusText("Tabellenaufbereitung für Excel aktiv...")
                Me.Refresh()

                ' Unlike the string columns of DATEN, quantities and amounts are decimal columns
                ' here, so the grid and the export receive numbers.
                dtPOS = New DataTable("POS")

                dtPOS.Columns.Add("GRU", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("DOZ", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("BEZ", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("ME_", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("ART", System.Type.GetType("System.String"))

                dtPOS.Columns.Add("SOL", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("IST", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("MDI", System.Type.GetType("System.Decimal"))

                dtPOS.Columns.Add("EP_", System.Type.GetType("System.Decimal"))

                dtPOS.Columns.Add("GPI", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("GPS", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("BDI", System.Type.GetType("System.Decimal"))

                ' DRANZ is unbound while the table is rebuilt and rebound once all rows are in.
                DRANZ.DataSource = Nothing
                drPOS = dtPOS.NewRow

                ' The first row, GRU 110, is a title made of the project number, KUBEZ1 and
                ' today's date.
                drPOS("GRU") = "110"
                drPOS("BEZ") = GLModule.iBSStr(PROJEKT_NR).Trim & " / " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim _
                & " / " & Date.Today.ToString("dd.MM.yyyy")

                dtPOS.Rows.Add(drPOS)

                For X As Integer = 0 To LLDRUCK.Tables("DATEN").Rows.Count - 1

                    ' Rows are split on their trimmed OZ: rows without an OZ contribute only a
                    ' group 320 total row, rows with an OZ only group 105 rows.
                    Select Case GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("OZ")).Trim


                        Case ""

                            ' GRUPPE is compared untrimmed here, so only an exact "320" matches.
                            If LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE") = "320" Then

                                drPOS = dtPOS.NewRow

                                drPOS("GRU") = LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")
                                drPOS("BEZ") = "***Gesamtsummen"

                                drPOS("GPS") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollbetrag"))
                                drPOS("GPI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Istbetrag"))
                                drPOS("BDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Betrag"))

                                drPOS("ME_") = "  "
                                dtPOS.Rows.Add(drPOS)

                            End If

                        Case Else

                            If GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")).Trim = "105" Then
                                drPOS = dtPOS.NewRow

                                drPOS("GRU") = LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")
                                drPOS("DOZ") = LLDRUCK.Tables("DATEN").Rows(X).Item("OZ")

                                drPOS("BEZ") = LLDRUCK.Tables("DATEN").Rows(X).Item("Kurztext")
                                drPOS("ME_") = LLDRUCK.Tables("DATEN").Rows(X).Item("ME")

                                Dim tmp_art As String = ""
                                ' L_LESE_PA is given the short position type and writes its text
                                ' into tmp_art.
                                L_LESE_PA(GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("Positionsart_Kurz")).Trim, tmp_art)
                                drPOS("ART") = tmp_art

                                drPOS("SOL") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollmenge"))
                                drPOS("IST") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("IstMenge"))
                                drPOS("MDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Menge"))

                                drPOS("EP_") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("EP"))
                                ' GPS and GPI are quantity times unit price, rounded to two
                                ' decimals with halves away from zero, and BDI is GPI minus GPS.
                                ' SOL 12.5, IST 13 and EP 3.333 give 41.66, 43.33 and 1.67.
                                drPOS("GPS") = Math.Round(GLModule.iBSDec(drPOS("SOL")) * GLModule.iBSDec(drPOS("EP_")), 2, MidpointRounding.AwayFromZero)
                                drPOS("GPI") = Math.Round(GLModule.iBSDec(drPOS("IST")) * GLModule.iBSDec(drPOS("EP_")), 2, MidpointRounding.AwayFromZero)
                                drPOS("BDI") = drPOS("GPI") - drPOS("GPS")

                                dtPOS.Rows.Add(drPOS)

                            End If
                    End Select

                Next X

                ' Rebinding fills the grid, which is then placed under the top area at full panel
                ' width.
                DRANZ.DataSource = dtPOS

                DRANZ.Visible = True
                DRANZ.Location = New Point(0, 58)
                DRANZ.Width = Panel1.Width

                ' The grid grows from height 0 in steps of 10 with one refresh per step: 42 steps,
                ' ending at height 410.
                Try
                    Dim zaehler As Integer = 0
                    Do
                        DRANZ.Height = zaehler
                        Me.Refresh()
                        zaehler = zaehler + 10
                    Loop Until zaehler > 410

                Catch ex As Exception

                End Try

                ' F5 is hidden and F8 relabelled "-->Excel", and DruckenAktiv goes False; this
                ' branch returns without L_ENDE.
                DruckenAktiv = False
                F5.Visible = False
                F8.Text = "F8: -->Excel"
                DRANZ.Focus()

                ' Focus moves to the first row with GRU 105; the title row, GRU 110, is passed
                ' over.
                For X As Integer = 0 To DRANZ.Rows.Count - 1
                    If DRANZ.Rows(X).Cells("GRU").Value = "105" Then
                        DRANZ.Rows(X).Cells("GRU").Activated = True
                        DRANZ.Rows(X).Cells("GRU").Selected = True
                        Exit For
                    End If

                Next X

                ' Returns before the hints dialog and the protocol file.
                Exit Sub

            ElseIf CB_EXL.Checked = True And CB_EXL_ZWI.Checked = False Then

                Me.iBS_SetStatusText("Tabellenaufbereitung für Excel aktiv...")
                Me.Refresh()

                dtPOS = New DataTable("POS")

                dtPOS.Columns.Add("GRU", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("DOZ", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("BEZ", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("ME_", System.Type.GetType("System.String"))
                dtPOS.Columns.Add("ART", System.Type.GetType("System.String"))

                dtPOS.Columns.Add("SOL", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("IST", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("MDI", System.Type.GetType("System.Decimal"))

                dtPOS.Columns.Add("EP_", System.Type.GetType("System.Decimal"))

                dtPOS.Columns.Add("GPI", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("GPS", System.Type.GetType("System.Decimal"))
                dtPOS.Columns.Add("BDI", System.Type.GetType("System.Decimal"))

                DRANZ.DataSource = Nothing
                drPOS = dtPOS.NewRow

                drPOS("GRU") = "110"
                drPOS("BEZ") = GLModule.iBSStr(PROJEKT_NR).Trim & " / " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim _
                & " / " & Date.Today.ToString("dd.MM.yyyy")

                dtPOS.Rows.Add(drPOS)

                For X As Integer = 0 To LLDRUCK.Tables("DATEN").Rows.Count - 1

                    ' Compared with the preview branch, this one also takes hour rows and rows of
                    ' every group that have an OZ, and it replaces line breaks in the short text
                    ' with spaces.
                    Select Case GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("OZ")).Trim

                        Case ""

                            If LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE") = "320" Then

                                drPOS = dtPOS.NewRow

                                drPOS("GRU") = LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")
                                drPOS("BEZ") = "***Gesamtsummen"

                                drPOS("GPS") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollbetrag"))
                                drPOS("GPI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Istbetrag"))
                                drPOS("BDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Betrag"))

                                drPOS("ME_") = "  "
                                dtPOS.Rows.Add(drPOS)

                            ElseIf GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")).Trim = "109H" Then

                                ' An hour row is added only with tsm_MIT_BT checked and a non-zero
                                ' STD. It leaves GRU empty, shows the sheet range from H_BLVON and
                                ' H_BLBIS in BEZ and carries STD in the EP_ column.
                                If tsm_MIT_BT.Checked = True And GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("STD")) <> 0 Then

                                    drPOS = dtPOS.NewRow

                                    drPOS("DOZ") = LLDRUCK.Tables("DATEN").Rows(X).Item("OZ")
                                    drPOS("BEZ") = "Stunden (h) der Position (Blatt:" & H_BLVON.Value & " | " & H_BLBIS.Value & ")"

                                    drPOS("SOL") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollstunden"))
                                    drPOS("IST") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Iststunden"))
                                    drPOS("MDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Stunden"))

                                    drPOS("EP_") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("STD"))

                                    dtPOS.Rows.Add(drPOS)

                                End If

                            End If
                        Case Else

                            If GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")).Trim = "105" Then
                                drPOS = dtPOS.NewRow

                                drPOS("GRU") = LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")
                                drPOS("DOZ") = LLDRUCK.Tables("DATEN").Rows(X).Item("OZ")

                                drPOS("BEZ") = GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("Kurztext")).Trim.Replace(vbCrLf, " ")
                                drPOS("ME_") = LLDRUCK.Tables("DATEN").Rows(X).Item("ME")

                                Dim tmp_art As String = ""
                                L_LESE_PA(GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("Positionsart_Kurz")).Trim, tmp_art)
                                drPOS("ART") = tmp_art

                                drPOS("SOL") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollmenge"))
                                drPOS("IST") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("IstMenge"))
                                drPOS("MDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Menge"))

                                drPOS("EP_") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("EP"))
                                drPOS("GPS") = Math.Round(GLModule.iBSDec(drPOS("SOL")) * GLModule.iBSDec(drPOS("EP_")), 2, MidpointRounding.AwayFromZero)
                                drPOS("GPI") = Math.Round(GLModule.iBSDec(drPOS("IST")) * GLModule.iBSDec(drPOS("EP_")), 2, MidpointRounding.AwayFromZero)
                                drPOS("BDI") = drPOS("GPI") - drPOS("GPS")

                                dtPOS.Rows.Add(drPOS)

                            Else

                                drPOS = dtPOS.NewRow

                                drPOS("GRU") = LLDRUCK.Tables("DATEN").Rows(X).Item("GRUPPE")
                                drPOS("DOZ") = LLDRUCK.Tables("DATEN").Rows(X).Item("OZ")

                                drPOS("BEZ") = GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("Kurztext")).Trim.Replace(vbCrLf, " ")
                                drPOS("ME_") = LLDRUCK.Tables("DATEN").Rows(X).Item("ME")

                                Dim tmp_art As String = ""
                                L_LESE_PA(GLModule.iBSStr(LLDRUCK.Tables("DATEN").Rows(X).Item("Positionsart_Kurz")).Trim, tmp_art)
                                drPOS("ART") = tmp_art

                                ' Groups 110 to 150 get no figures. Groups 210 to 250, 310 and 320
                                ' take their amounts directly from DATEN. Group 109 keeps only
                                ' text and type, and every other group is priced like a position.
                                If GLModule.iBSStr(drPOS("GRU")).Trim = "110" Or GLModule.iBSStr(drPOS("GRU")).Trim = "120" Or GLModule.iBSStr(drPOS("GRU")).Trim = "130" Or GLModule.iBSStr(drPOS("GRU")).Trim = "140" Or GLModule.iBSStr(drPOS("GRU")).Trim = "150" Then

                                    drPOS("ME_") = "  "

                                ElseIf GLModule.iBSStr(drPOS("GRU")).Trim = "210" Or _
                                GLModule.iBSStr(drPOS("GRU")).Trim = "220" Or _
                                GLModule.iBSStr(drPOS("GRU")).Trim = "230" Or _
                                GLModule.iBSStr(drPOS("GRU")).Trim = "240" Or _
                                GLModule.iBSStr(drPOS("GRU")).Trim = "250" Or _
                                GLModule.iBSStr(drPOS("GRU")).Trim = "310" Or _
                                GLModule.iBSStr(drPOS("GRU")).Trim = "320" Then

                                    drPOS("GPS") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollbetrag"))
                                    drPOS("GPI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Istbetrag"))
                                    drPOS("BDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Betrag"))
                                    drPOS("ME_") = "  "

                                ElseIf GLModule.iBSStr(drPOS("GRU")).Trim = "109" Then

                                Else

                                    drPOS("SOL") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Sollmenge"))
                                    drPOS("IST") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("IstMenge"))
                                    drPOS("MDI") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("Soll-Ist_Menge"))

                                    drPOS("EP_") = GLModule.iBSDec(LLDRUCK.Tables("DATEN").Rows(X).Item("EP"))
                                    drPOS("GPS") = Math.Round(GLModule.iBSDec(drPOS("SOL")) * GLModule.iBSDec(drPOS("EP_")), 2, MidpointRounding.AwayFromZero)
                                    drPOS("GPI") = Math.Round(GLModule.iBSDec(drPOS("IST")) * GLModule.iBSDec(drPOS("EP_")), 2, MidpointRounding.AwayFromZero)
                                    drPOS("BDI") = drPOS("GPI") - drPOS("GPS")

                                End If

                                dtPOS.Rows.Add(drPOS)

                            End If
                    End Select

                Next X

                DRANZ.DataSource = dtPOS

                ' The export goes to <TMPDIR><BENUTZER>.xls and replaces any earlier export of the
                ' same user; if the file is still open elsewhere, the export or start fails and
                ' the message below appears.
                Dim DAT_TMP As String = BAR_Global.TMPDIR & BENUTZER
                Dim XLSDateiname As String = DAT_TMP & ".xls"

                Try

                    Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & XLSDateiname & "]")
                    Me.Refresh()
                    ' Export writes what is bound to DRANZ, so dtPOS has to be bound first.
                    UltraGridExcelExporter.Export(DRANZ, XLSDateiname)

                    ' The path is wrapped in quotes so folder names with spaces reach excel.exe as
                    ' one argument.
                    System.Diagnostics.Process.Start("excel.exe", """" & XLSDateiname & """")

                Catch ex As Exception

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & XLSDateiname & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    BAR_Global.DollarStatus = 0
                    ASK()

                End Try

                ' L_ENDE runs after the export attempt whether it succeeded or not.
                L_ENDE()
                Exit Sub

            Else

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' With LLDesignerAufrufen set, the template is opened in the designer with the
                ' .LST path instead of being printed, and the method returns.
                If LLDesignerAufrufen Then

                    Me.iBS_SetStatusText("Übergabe des Druckes an L+L aktiv. Einen Moment bitte...")
                    Me.Refresh()

                    L_LLDESIGNER("", LSTDATEI)
                    Exit Sub

                Else

                    Dim B As New LLAufruf

                    ' Starten is given the license data, the user, the .LST path, the dataset with
                    ' KOPF as master table, and the format and target file chosen above; False
                    ' means no output was produced.
                    If B.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, LSTDATEI, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, _
                                    sPDFAusgabeFormat, FILEDATEI) = False Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                        PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                        PutItemID(ASKText, "T2", FILEDATEI)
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
                        BAR_Global.DollarStatus = 0
                        ASK()

                    Else

                        ' After a successful run PDF_Anzeige is called with mode "A" and the
                        ' produced file.
                        PDF_Anzeige("A", FILEDATEI)

                        ' The Word offer only appears for CB_PDF with WORD_Aufruf set; "Ja" is
                        ' button B1, which comes back as status 2.
                        If CB_PDF.Checked = True And WORD_Aufruf = True Then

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
                            BAR_Global.DollarStatus = 0
                            ASK()
                            If BAR_Global.DollarStatus = 2 Then

                                Try

                                    ' The temporary file already ends in .PDF and is passed
                                    ' unchanged; a project folder name has no extension, so ".pdf"
                                    ' is added.
                                    If FILEDATEI.ToLower.IndexOf(".pdf") >= 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & FILEDATEI & """")
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & FILEDATEI & ".pdf" & """")
                                    End If

                                Catch ex As Exception
                                    Dim st As New StackTrace()
                                    Dim Errmsg As New Fehlermeldung(st, ex, False, "")
                                End Try

                            End If

                        End If

                    End If


                End If

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Errmsg As New Fehlermeldung(st, ex, False, "")
        End Try


        ' The Excel, designer and early-exit branches return before this point; it is reached
        ' after the List & Label branch or after an error in the output block.
        If AnzahlHinweise > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind '" & AnzahlHinweise & "' Hinweise aufgelistet worden!")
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

            ' The protocol KAL373_<BENUTZER>.txt in TMPDIR is overwritten on each run. It holds a
            ' heading line with user and time, the project line and one line per dtPROTO row.
            Dim tmp_protokoll As String = BAR_Global.TMPDIR & "\KAL373_" & BENUTZER & ".txt"

            Dim objWriter As New System.IO.StreamWriter(tmp_protokoll)
            objWriter.Write("Protokoll Soll/Istvergleich: " & Now & " von: " & BENUTZERNAME & vbCrLf)

            objWriter.Write("Projekt: " & GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbCrLf & vbCrLf)

            For Each rLLZeile In dtPROTO.Rows
                objWriter.Write(rLLZeile.Item("TEXT") & vbCrLf)
            Next
            ' The writer is closed before notepad starts, so all text is on disk when the file is
            ' opened.
            objWriter.Close()
            System.Diagnostics.Process.Start("notepad.exe", tmp_protokoll)
        End If


    End Sub

End Class
