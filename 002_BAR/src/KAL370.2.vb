' Prints a quantity determination for a range of bill positions through the combit List & Label
' library, once per distribution entry flagged for printing. L_DRUCKEN checks the template file
' and turns the from/to fields into an OZ range. It loads the matching KABPOS rows and can log
' KABMED sheets without a cost center into the dtPROT protocol. For each printed distribution it
' walks the positions, adds group header rows for the chosen stage levels to the POSITION table of
' LLDRUCK, and hands each position with quantities to L_GR100 before calling L_AUSGABE. Form-level
' state such as drucken_aktiv, verteiler_nr, kabmed_zeilen and AnzahlHinweise is shared with the
' called routines, and L_DEF_TAB is called before the first distribution and again before each
' following one.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Imports System.Data.Odbc
Imports System.Diagnostics

Imports System.IO

Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Drucken"
    ''' <summary>
    ''' Runs entirely on the UI thread. Progress and cancellation depend on Application.DoEvents
    ''' inside the position loop, which keeps the form responsive while this loop owns the thread.
    ''' </summary>
    Private Sub L_DRUCKEN()

        ' Only the text before the first '-->' names the template file; e.g.
        ' 'MENGE-->Mengenermittlung' gives 'MENGE'. A value without the separator is used whole.
        Dim DRUCKVORLAGE() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        Dim dv As String
        dv = DRUCKVORLAGEN & "\" & DRUCKVORLAGE(0) & ".LST"

        ' A missing template stops the print before any database access. The message shows the
        ' full dropdown value, not the trimmed file name.
        If Not System.IO.File.Exists(dv) Then

            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")

            UFModule.PutItemID(ASKText, "BI", "F")

            ' DollarStatus is cleared before each BAR_Subs.ASK call, and the dialog result is read
            ' from it afterwards wherever a choice matters.
            DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        Dim LVON, LVBIS As String
        LVON = ""
        LVBIS = ""
        Dim IND As String = ""

        ' KAS113_RSHIFT assembles the five stage fields, position and index into one OZ key for
        ' the lower bound in LVON.
        KAS113.KAS113_RSHIFT(LVON, IND, ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, IND_VON.Value)
        ' IND is cleared so the upper bound does not start from a value left by the first call.
        IND = ""
        KAS113.KAS113_RSHIFT(LVBIS, IND, ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, IND_BIS.Value)

        ' Gesamtsumme 
        Gesamtsumme = 0
        ' Report totals live in form fields and are zeroed here, so a repeated print does not
        ' carry sums over from the previous run.
        GesamtsummeVortrag = 0
        GSOptional = 0

        Dim GST1_ALT As String = ""
        Dim GST1_BEZ As String = ""
        Dim GST2_ALT As String = ""
        Dim GST3_ALT As String = ""
        Dim GST4_ALT As String = ""

        ' Empty bounds are widened: a blank start becomes a key of blank fields, and a blank or
        ' all-blank end becomes all 'zzz', which serves as the upper limit in the string
        ' comparison of the query.
        If LVON = "" Then LVON = "   :   :   :   :   :        :zzz"
        If LVBIS = "" Or LVBIS = "   :   :   :   :   :        :   " Then LVBIS = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"

        ' Trailing separators and blanks are cut from the lower bound only; e.g. '  1:  2:   :   :
        ' :        :   ' becomes '  1:  2', a prefix that still sorts below the keys beginning
        ' with it.
        LVON = LVON.TrimEnd(":"c, " "c)

        Dim CMDASOUB As OdbcCommand = New OdbcCommand
        CMDASOUB.Parameters.Clear()

        Try

            CMDASOUB.Connection = cnnPGMKAIBS

            ' Selects non-stage positions (KZ_STUFE false) in the OZ range that are not flagged
            ' through KZ_MAS_AUS, with NULL counting as not flagged. Rows come in OZ order, and
            ' the header detection below relies on that order.
            CMDASOUB.CommandText = "SELECT * FROM KABPOS WHERE " _
          & "FIRMA = ? AND PROJEKT = ? " _
          & "AND OZ >= ? AND OZ <= ? " _
          & "AND KZ_STUFE = ? " _
          & "AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) ORDER BY OZ"

            ' ODBC binds the ? markers by position, so parameters must be added in exactly the
            ' marker order. For the same reason the repeated name 'OZ' does no harm.
            CMDASOUB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMDASOUB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMDASOUB.Parameters.Add("OZ", OdbcType.Char).Value = LVON
            CMDASOUB.Parameters.Add("OZ", OdbcType.Char).Value = LVBIS
            ' The fifth marker is filled through DBZugriff.MacheCmdParameterBool. This call has to
            ' stay between the OZ bounds and KZ_MAS_AUS to keep the positional order.
            DBZugriff.MacheCmdParameterBool(CMDASOUB, "KZ_STUFE", False)
            CMDASOUB.Parameters.Add("KZ_MAS_AUS", OdbcType.Char).Value = "F"

            CMDASOUB.CommandType = CommandType.Text

            daKABPOS.SelectCommand = CMDASOUB
            dtKABPOS = New DataTable
            ' dtKABPOS holds the positions for the whole print, and every distribution pass walks
            ' this same table.
            daKABPOS.Fill(dtKABPOS)

            ' An empty range ends the print with a warning and returns focus to the start
            ' position, so the user can correct the range.
            If Not dtKABPOS.Rows.Count > 0 Then ' - keine Positionen vorhanden

                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Im angegebenen Positionsbereich (Von/Bis) wurden keine Positionen gefunden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")

                UFModule.PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                BAR_Subs.ASK()
                POS_VON.Focus()
                Exit Sub

            End If

        Catch ex As Exception

            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Fehler beim Einlesen der Positionen!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")

            UFModule.PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            BAR_Subs.ASK()
            ' A read failure calls L_ENDE before leaving. The empty-range case above leaves the
            ' form in input instead.
            L_ENDE()
            Exit Sub

        Finally
            ' Finally also runs on the Exit Sub paths above, so the command is disposed on every
            ' outcome.
            CMDASOUB.Dispose()

        End Try

        ' The progress display is started with the position count, which matches the one
        ' UPB.PerformStep made per position below.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Dim vorzeilen_selektieren As Boolean
        vorzeilen_selektieren = False

        ' drucken_aktiv marks a running print and is checked in the loop to detect a cancel
        ' request. AnzahlHinweise counts the dtPROT entries added during this run.
        drucken_aktiv = True
        AnzahlHinweise = 0

        Verbindung = "Position"
        L_DEF_TAB()

        ' Massenblatt ohne Kostenträger 

        If DD_KTR.Value = "" Then

            ' Without a selected cost center, the search for sheets lacking one is skipped.
            GoTo MB_OK

        End If

        ' Kostenträger Beginn

        Dim CMDMSOUB As OdbcCommand = New OdbcCommand
        CMDMSOUB.Parameters.Clear()

        Try

            CMDMSOUB.Connection = cnnPGMKAIBS

            ' Lists measurement sheets in the H_BLVON to H_BLBIS sheet range that have no cost
            ' center. Unlike the position query, this one is not limited to the OZ range.
            CMDMSOUB.CommandText = "SELECT * FROM KABMED WHERE " _
            & "FIRMA = ? AND PROJEKT = ? " _
            & "AND BLATT >= ? AND BLATT <= ? " _
            & "AND KTR IS NULL ORDER BY OZ ASC"

            CMDMSOUB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMDMSOUB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMDMSOUB.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLVON.Value
            CMDMSOUB.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLBIS.Value

            CMDMSOUB.CommandType = CommandType.Text

            daKABMED.SelectCommand = CMDMSOUB
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then

                Dim ii As Integer
                For ii = 0 To dtKABMED.Rows.Count - 1

                    ' Each such sheet adds one protocol line of the form 'OZ|address<-- ...' and
                    ' raises AnzahlHinweise, so the hint summary is shown later.
                    drPROT = dtPROT.NewRow

                    ' KAS113_LSHIFT splits the stored OZ into the shared G_ fields and the display
                    ' form G_DROZ. The main loop overwrites these fields again for every position.
                    KAS113.KAS113_LSHIFT(dtKABMED.Rows(ii).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPROT("TEXT") = G_DROZ & "|" & dtKABMED.Rows(ii).Item("ADRESSE") & "<-- Kein Kostenträger bei dieser Position|Adresse!"
                    dtPROT.Rows.Add(drPROT)
                    AnzahlHinweise = AnzahlHinweise + 1
                Next ii
            Else
                ' nichts machen
            End If

        Catch exp As Exception

            Dim trace As New StackTrace()
            Dim strSource As String = ""

            ' A failure here is reported through Fehlermeldung and ends the print before the
            ' status, cursor and F7 changes further down.
            Dim fm As Fehlermeldung = New Fehlermeldung(trace, exp, False, strSource)
            Exit Sub

        Finally
            CMDMSOUB.Dispose()

        End Try

' Both paths meet here. From this point F7 acts as the cancel key and the wait cursor is shown.
MB_OK:

        ' Kostenträger (Massenblatt) Ende 

        iBS_SetStatusText("Drucken der Mengenermittlung aktiv...")
        F7.Text = "F7: Abbrechen"
        Cursor.Current = Cursors.WaitCursor

        ' verteiler_nr counts only the distribution rows actually printed, starting at 1, and is
        ' compared with SB_VT.Value to recognise the last one.
        verteiler_nr = 1
        ' dtZUSA is rebuilt empty for each print with eight text columns; this method does not
        ' fill it.
        dtZUSA = New DataTable("ZUSA")
        dtZUSA.Columns.Add("DOZ", GetType(String))
        dtZUSA.Columns.Add("BEZ", GetType(String))
        dtZUSA.Columns.Add("MEN", GetType(String))
        dtZUSA.Columns.Add("DIM", GetType(String))
        dtZUSA.Columns.Add("EP_", GetType(String))
        dtZUSA.Columns.Add("GP_", GetType(String))
        dtZUSA.Columns.Add("VME", GetType(String))
        dtZUSA.Columns.Add("LME", GetType(String))

        For Each drVT As DataRow In dtVT.Rows

            ' With CB_EXL checked, only the first printed distribution is handled: once
            ' verteiler_nr has moved past 1, the loop stops.
            If verteiler_nr > 1 And CB_EXL.Checked Then Exit For

            ' Rows whose DRU is not 'T' are skipped without using up a distribution number.
            If drVT.Item("DRU") = "T" Then

                Verteiler_Name = drVT.Item("BEZ")
                Verteiler_Drucker = drVT.Item("DRA")

                L_DEF_KOP()

                F8.Text = "F8: OK [" & verteiler_nr & "]"

                ' Eine Zeile in LA
                Dim az As Integer
                az = 0

                ' kabmed_zeilen and SummeProzent start at zero for each distribution.
                ' kabmed_zeilen is changed only by the routines called in the loop, and after the
                ' loop it decides whether anything was printed.
                kabmed_zeilen = 0

                SummeProzent = 0

                For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                    UPB.PerformStep()
                    ' DoEvents lets pending UI events run between positions. This is how a cancel
                    ' request can clear drucken_aktiv while this loop holds the UI thread.
                    Application.DoEvents()

                    ' On a cancel request the user must confirm. DollarStatus 1 ends the print
                    ' through L_ENDE; any other answer resumes, with drucken_aktiv set back to
                    ' True.
                    If Not drucken_aktiv Then

                        ASKText = ""
                        UFModule.PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                        UFModule.PutItemID(ASKText, "T1", "")
                        UFModule.PutItemID(ASKText, "T2", "")
                        UFModule.PutItemID(ASKText, "T3", "")
                        UFModule.PutItemID(ASKText, "T4", "")
                        UFModule.PutItemID(ASKText, "T5", "")

                        UFModule.PutItemID(ASKText, "B0", "OK")
                        UFModule.PutItemID(ASKText, "B1", "Nicht abbrechen")
                        UFModule.PutItemID(ASKText, "B2", "")
                        UFModule.PutItemID(ASKText, "B3", "")
                        UFModule.PutItemID(ASKText, "B4", "")
                        UFModule.PutItemID(ASKText, "B5", "")

                        UFModule.PutItemID(ASKText, "BI", "?")

                        DollarStatus = 0
                        BAR_Subs.ASK()

                        If DollarStatus = 1 Then

                            F7.Text = "F7: Ende"

                            drucken_aktiv = False
                            L_PB_ANZ("AUS", 0)

                            Cursor.Current = Cursors.Default

                            L_ENDE()

                            Exit Sub

                        End If

                        drucken_aktiv = True

                    End If

                    Dim REM_ As Integer
                    ' The status line is updated every 100 positions, e.g. at i = 100, 200 and
                    ' 300, but not at i = 0.
                    REM_ = i Mod 100

                    If REM_ = 0 And i > 0 Then

                        iBS_SetStatusText("Drucken der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                        Me.Refresh()

                    End If

                    ' The position's OZ is split into the G_ fields. G_ST5 to G_ST1 feed the
                    ' header detection, and G_DROZ feeds the status line and the protocol.
                    KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    If tsm_OZANZ.Checked Then

                        iBS_SetStatusText("Aktuelle Position: " & G_DROZ)
                        Me.Refresh()

                    End If

                    Dim drKABPOS As DataRow

                    drKABPOS = dtKABPOS.Rows(i)

                    ' L_LESE_ME receives the trimmed DIM unit before this position's quantities
                    ' are gathered.
                    L_LESE_ME(iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim)

                    ' Mengenübernahme von SF nach LV bzw. von VA nach LV
                    If verteiler_nr = 1 Then
                        ' Old quantities are logged only in the first distribution pass, so the
                        ' protocol gets one entry per position. If several transfer options are
                        ' checked, LV takes precedence over SF, and SF over VA.
                        If tsm_MÜ_LV.Checked Or tsm_MÜ_VA.Checked Or tsm_MÜ_SF.Checked Then

                            drPROT = dtPROT.NewRow

                            Dim MÜ_Meldung As String
                            MÜ_Meldung = ""

                            If tsm_MÜ_LV.Checked Then
                                MÜ_Meldung = ": Alte LV Menge = "
                                ' The format '###,###,##0.000' gives three decimals and digit
                                ' grouping; e.g. 1234.5 shows as 1,234.500, using the grouping and
                                ' decimal signs of the current culture.
                                drPROT("TEXT") = G_DROZ & MÜ_Meldung & iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                            ElseIf tsm_MÜ_SF.Checked Then
                                MÜ_Meldung = ": Alte SF Menge = "
                                drPROT("TEXT") = G_DROZ & MÜ_Meldung & iBSDec(dtKABPOS.Rows(i).Item("SF_MENGE")).ToString("###,###,##0.000")
                            Else
                                MÜ_Meldung = ": Alte VA Menge = "
                                drPROT("TEXT") = G_DROZ & MÜ_Meldung & iBSDec(dtKABPOS.Rows(i).Item("VA_MENGE")).ToString("###,###,##0.000")
                            End If

                            dtPROT.Rows.Add(drPROT)
                            AnzahlHinweise = AnzahlHinweise + 1

                        End If
                    End If

                    ' Daten aus KABMED holen
                    Dim Z1 As Decimal
                    Dim Z1_FM As Decimal
                    Z1 = 0
                    Z1_FM = 0
                    Anzahl_ME = 0

                    ' Z1, Z1_FM and Anzahl_ME are zeroed first and read after L_KABMED, so a
                    ' position that L_KABMED leaves untouched counts as empty. The arguments 'P',
                    ' the empty string and 0 are the same for every position.
                    L_KABMED(drKABPOS("OZ"), Z1, "P", "", 0, Z1_FM)

                    ' A position is printed only if it has a nonzero figure or at least one ME
                    ' entry, or if tsm_Menge_0 asks for zero-quantity positions as well.
                    If Z1 <> 0 Or Z1_FM <> 0 Or Anzahl_ME > 0 Or tsm_Menge_0.Checked Then

                        ' Headers are added outermost first (stage 4, then 3, 2, 1), so they come
                        ' before the position's own rows in the POSITION table. Stage 5 never gets
                        ' a header of its own but is part of every key.
                        If tsm_STUFE4.Checked Then

                            ' The key is the full prefix down to this stage, so a header is
                            ' written whenever the stage changes under any higher stage. E.g. keys
                            ' '0102', '0102', '0103' give headers at the first and third position
                            ' only. GST4_ALT keeps the last key written and is not reset between
                            ' distributions.
                            If G_ST4 <> "" And (G_ST5 & G_ST4) <> GST4_ALT Then

                                ' G_DROZ is reused here: KAS113_RSHIFT writes the stage's own OZ
                                ' into it, and L_LESE_ST looks up that stage's text into GST1_BEZ.
                                ' The row then gets GRUPPE '102' with the concatenated stage key
                                ' as its OZ.
                                KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
                                L_LESE_ST(G_DROZ, GST1_BEZ, "", G_DROZ)

                                Dim drLL As DataRow

                                drLL = LLDRUCK.Tables("POSITION").NewRow
                                drLL = LLDRUCK.Tables("POSITION").NewRow

                                drLL("GRUPPE") = "102"
                                drLL("Verbindung") = Verbindung
                                drLL("Verteiler") = verteiler_nr

                                drLL("OZ") = G_ST5 & G_ST4
                                drLL("KURZTEXT") = GST1_BEZ

                                LLDRUCK.Tables("POSITION").Rows.Add(drLL)
                                GST4_ALT = G_ST5 & G_ST4

                            End If

                        End If

                        ' Stage 3 follows the same pattern with GST3_ALT. GST1_BEZ serves as the
                        ' text buffer for every stage.
                        If tsm_STUFE3.Checked Then

                            If G_ST3 <> "" And (G_ST5 & G_ST4 & G_ST3) <> GST3_ALT Then

                                KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
                                L_LESE_ST(G_DROZ, GST1_BEZ, "", G_DROZ)

                                Dim drLL As DataRow

                                drLL = LLDRUCK.Tables("POSITION").NewRow
                                drLL = LLDRUCK.Tables("POSITION").NewRow

                                drLL("GRUPPE") = "102"
                                drLL("Verbindung") = Verbindung
                                drLL("Verteiler") = verteiler_nr

                                drLL("OZ") = G_ST5 & G_ST4 & G_ST3
                                drLL("KURZTEXT") = GST1_BEZ

                                LLDRUCK.Tables("POSITION").Rows.Add(drLL)
                                GST3_ALT = G_ST5 & G_ST4 & G_ST3

                            End If

                        End If

                        If tsm_STUFE2.Checked Then


                            If G_ST2 <> "" And (G_ST5 & G_ST4 & G_ST3 & G_ST2) <> GST2_ALT Then

                                KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
                                L_LESE_ST(G_DROZ, GST1_BEZ, "", G_DROZ)

                                Dim drLL As DataRow

                                drLL = LLDRUCK.Tables("POSITION").NewRow
                                drLL = LLDRUCK.Tables("POSITION").NewRow

                                drLL("GRUPPE") = "102"
                                drLL("Verbindung") = Verbindung
                                drLL("Verteiler") = verteiler_nr

                                drLL("OZ") = G_ST5 & G_ST4 & G_ST3 & G_ST2
                                drLL("KURZTEXT") = GST1_BEZ

                                LLDRUCK.Tables("POSITION").Rows.Add(drLL)
                                GST2_ALT = G_ST5 & G_ST4 & G_ST3 & G_ST2

                            End If

                        End If

                        ' Stage 1 header. Whenever a header was written, G_DROZ afterwards holds a
                        ' stage OZ rather than the position's display OZ.
                        If tsm_STUFE1.Checked Then

                            If G_ST1 <> "" And (G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1) <> GST1_ALT Then

                                KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
                                L_LESE_ST(G_DROZ, GST1_BEZ, "", G_DROZ)

                                Dim drLL As DataRow

                                drLL = LLDRUCK.Tables("POSITION").NewRow
                                drLL = LLDRUCK.Tables("POSITION").NewRow

                                drLL("GRUPPE") = "102"
                                drLL("Verbindung") = Verbindung
                                drLL("Verteiler") = verteiler_nr

                                drLL("OZ") = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1
                                drLL("KURZTEXT") = GST1_BEZ

                                LLDRUCK.Tables("POSITION").Rows.Add(drLL)
                                GST1_ALT = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1

                            End If

                        End If

                        ' AktuellePosition is set to the row index just before L_GR100, which
                        ' receives the position row itself.
                        AktuellePosition = i

                        L_GR100(drKABPOS)

                    End If

                Next

                L_PB_ANZ("AUS", 0)

                ' If this distribution counted no lines, the whole print ends with a notice, even
                ' when earlier distributions have already been output.
                If kabmed_zeilen = 0 Then

                    iBS_SetStatusText("")
                    Me.Refresh()

                    ASKText = ""
                    UFModule.PutItemID(ASKText, "T0", "Nichts zum Drucken im angegebenen Bereich gefunden!")
                    UFModule.PutItemID(ASKText, "T1", "")
                    UFModule.PutItemID(ASKText, "T2", "")
                    UFModule.PutItemID(ASKText, "T3", "")
                    UFModule.PutItemID(ASKText, "T4", "")
                    UFModule.PutItemID(ASKText, "T5", "")

                    UFModule.PutItemID(ASKText, "B0", "OK")
                    UFModule.PutItemID(ASKText, "B1", "")
                    UFModule.PutItemID(ASKText, "B2", "")
                    UFModule.PutItemID(ASKText, "B3", "")
                    UFModule.PutItemID(ASKText, "B4", "")
                    UFModule.PutItemID(ASKText, "B5", "")

                    UFModule.PutItemID(ASKText, "BI", "W")

                    DollarStatus = 0
                    BAR_Subs.ASK()
                    F7.Text = "F7: Ende"
                    drucken_aktiv = False
                    Cursor.Current = Cursors.Default
                    Exit Sub

                End If

                Cursor.Current = Cursors.WaitCursor
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()

                ' In designer mode, L_AUSGABE runs for the first distribution only. The method
                ' then returns without the hint summary or further distributions.
                If LLDesignerAufrufen Then

                    L_AUSGABE()

                    iBS_SetStatusText("")
                    Me.Refresh()

                    Exit Sub

                End If

                ' The hint summary is shown once, after the first distribution's data is collected
                ' and before its output.
                If AnzahlHinweise > 0 And verteiler_nr = 1 Then

                    L_AnzahlHinweise()

                End If

                ' With CB_WARTEN, each distribution is output and the user confirms before the
                ' next one. Without it, distributions follow each other after a fixed pause.
                If CB_WARTEN.Checked Then

                    ' Bei Verteiler aufpassen (OK klicken nacher ein x-mal)
                    L_AUSGABE()

                    ' Reaching SB_VT.Value means the last expected distribution is done; e.g. with
                    ' SB_VT.Value 3, the third printed row ends the print here.
                    If verteiler_nr = SB_VT.Value Then

                        ' Alle Verteiler gedruckt
                        L_ENDE()
                        Exit Sub

                    End If

                    ASKText = ""
                    UFModule.PutItemID(ASKText, "T0", "Der Verteiler '" & iBSStr(drVT.Item("BEZ")).Trim & "' ist gedruckt worden.")
                    UFModule.PutItemID(ASKText, "T1", "")
                    UFModule.PutItemID(ASKText, "T2", "")
                    UFModule.PutItemID(ASKText, "T3", "")
                    UFModule.PutItemID(ASKText, "T4", "")
                    UFModule.PutItemID(ASKText, "T5", "")

                    UFModule.PutItemID(ASKText, "B0", "OK")
                    UFModule.PutItemID(ASKText, "B1", "Druck abbrechen")
                    UFModule.PutItemID(ASKText, "B2", "")
                    UFModule.PutItemID(ASKText, "B3", "")
                    UFModule.PutItemID(ASKText, "B4", "")
                    UFModule.PutItemID(ASKText, "B5", "")

                    UFModule.PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0
                    BAR_Subs.ASK()

                    ' A result above 1 ends the print through L_ENDE, while a result of 1 goes on
                    ' to the next distribution.
                    If DollarStatus > 1 Then

                        L_ENDE()
                        Exit Sub

                    End If

                    Dim DruckenDS As New DataSet
                    ' L_DEF_TAB is called again, so the next distribution collects its rows into
                    ' the tables it sets up.
                    L_DEF_TAB()

                End If

                If Not CB_WARTEN.Checked Then

                    ' Ohne Verteiler durch

                    L_AUSGABE()

                    If verteiler_nr = SB_VT.Value Then

                        ' Alle Verteiler gedruckt
                        If CB_ENDE.Checked Then

                            ' Nur Tabelle löschen und Cursor zurückstellen
                            F7.Text = "F7: Ende"
                            ' With CB_ENDE the form stays open, and only the print state, progress
                            ' display and cursor are reset.
                            drucken_aktiv = False
                            L_PB_ANZ("AUS", 0)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        Else
                            L_ENDE()
                            Exit Sub
                        End If

                    End If

                    ' Pauses between distributions for the number of milliseconds in tst_SLEEP.
                    ' Thread.Sleep blocks the UI thread for that time.
                    System.Threading.Thread.Sleep(iBSInt(tst_SLEEP.Text))

                    Dim DruckenDS As New DataSet
                    L_DEF_TAB()

                End If

                ' The number advances only after a distribution that was actually printed.
                verteiler_nr = verteiler_nr + 1

                L_PB_ANZ("AUS", 0)
                ' The progress display is restarted with the same position count for the next
                ' pass.
                L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

                iBS_SetStatusText("Warten auf Verteiler '" & verteiler_nr & "'")
                Me.Refresh()

            End If

        Next

        ' After a CB_EXL run, the single distribution has already been output inside the loop, so
        ' only L_ENDE remains.
        If verteiler_nr > 1 And CB_EXL.Checked Then

            L_ENDE()
            Exit Sub

        End If

        ' Reached when the loop ends without meeting SB_VT.Value, e.g. when fewer rows have DRU
        ' 'T' than SB_VT.Value. L_AUSGABE is called once more here.
        L_AUSGABE()

        If CB_ENDE.Checked Then

            ' Nur Tabelle löschen und Cursor zurückstellen
            F7.Text = "F7: Ende"
            drucken_aktiv = False
            L_PB_ANZ("AUS", 0)
            Cursor.Current = Cursors.Default

        Else

            ' When the designer is requested the method returns without L_ENDE; otherwise L_ENDE
            ' runs.
            If Not LLDesignerAufrufen Then
                L_ENDE()
                Exit Sub
            End If

            Exit Sub

        End If

    End Sub
#End Region

End Class
