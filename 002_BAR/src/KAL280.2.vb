' Runs the KAL280 print job. L_ABLAUF checks that the chosen template file exists and that at
' least one trade row in GWANZ is marked. It then prints either one neutral pass or one pass per
' bidder, calling L_DRUCKEN for every marked trade and closing each pass with L_DRUCK_ENDE.
' L_DEF_TAB rebuilds the shared LLDRUCK data set and its tables; it runs before the first pass and
' again after every pass, so each pass starts from fresh tables. BIETER.Value doubles as a mode
' marker, and DollarStatus carries both dialog answers from ASK and abort signals from the print
' and address calls.
Imports System.Data.OleDb
Imports System.Math
Imports GL
Imports iBSWindowsControls2
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports combit.ListLabel27


Partial Public Class KAL280
    Inherits iBSForm

#Region "Ablauf"


    ''' <summary>
    ''' Entry point of the print run. Whenever DollarStatus is negative after a print or address
    ''' call, the method returns at once and skips every later step, including the cursor, caption
    ''' and status resets at the end.
    ''' </summary>
    Private Sub L_ABLAUF()

        Dim ss() As String, Pfad As String, Rückmeldung As Integer, F As Integer, Anzahl As Integer, Status_Beendet_Druck As Boolean
        ' Split always yields at least one element, so ss(0) is the text before the first "-->",
        ' or the whole value if there is none. For example, "ABC-->Text" leads to the file ABC.LST
        ' in the DRUCKVORLAGEN folder.
        ss = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
        Pfad = DRUCKVORLAGEN & "\" & ss(0) & ".LST"
        If Not IO.File.Exists(Pfad) Then
            ' ASK shows a dialog built from ASKText. PutItemID fills the text lines T0 to T5, the
            ' button captions B0 to B5 and BI, and empty strings leave a slot unused. DollarStatus
            ' is cleared first because the code reads the dialog answer from it afterwards.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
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
            DollarStatus = 0
            ASK()
        Else
            ' Counts the marked trade rows; printing needs at least one of them.
            Dim Anz% = 0
            For Each zeile As UltraGridRow In GWANZ.Rows
                If zeile.Cells("DRU").Value = True Then
                    Anz% = Anz% + 1
                End If
            Next
            ' jetzt die Bieter untersuchen 
            If Anz% = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine markierten Gewerke zum Drucken gefunden.")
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
                DollarStatus = 0
                ASK()
                ' Focus goes back to the trade grid so the user can mark rows there before trying
                ' again.
                GWANZ.Focus()
                Exit Sub
            End If
            ' BIETER.Value acts as a mode marker: "·" means a bidder row has BCC set, " " means no
            ' bidder is chosen, and "" means print per bidder. Markers left by an earlier call are
            ' cleared first, so the checks below start from empty.
            If BIETER.Value = "·" Or BIETER.Value = " " Then BIETER.Value = ""
            ' The first BIANZ row whose BCC cell passes iBSBool switches to the "·" mode. Any
            ' exception while reading the grid is swallowed, which leaves BIETER as it was.
            Try
                For F = 0 To BIANZ.Rows.Count - 1
                    If iBSBool(BIANZ.Rows(F).Cells("BCC").Value) Then
                        BIETER.Value = "·"
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
            ' In per-bidder mode, Anz% becomes the number of passes: the marked BIANZ rows plus
            ' one if AdressAuswahl(0) is filled. Two marked rows and a filled AdressAuswahl(0)
            ' give 3, shown as "F8: OK [3]". With a count of 0, BIETER becomes " ", which forces
            ' the neutral print below.
            If BIETER.Value = "" Then
                Anz% = 0
                For Each zeile As UltraGridRow In BIANZ.Rows
                    If zeile.Cells("DRU").Value = True Then
                        Anz% = Anz% + 1
                    End If
                Next
                Try
                    ' Any exception from reading AdressAuswahl(0) is ignored and leaves the count
                    ' unchanged.
                    If Not AdressAuswahl(0) = "" Then
                        Anz% = Anz% + 1
                    End If
                Catch ex As Exception
                End Try
                If Anz% = 0 Then
                    BIETER.Value = " "
                End If
            Else
                ' Both non-empty modes print exactly one neutral pass, so the progress bar is
                ' sized for 1.
                Anz% = 1
            End If

            F8.Text = "F8: OK [" & CStr(Anz%) & "]"
            ' Sizes and shows the progress bar before the first pass, using the pass count just
            ' computed.
            L_PB_ANZ("EIN", Anz%)

            iBS_SetStatusText("Drucken der Daten aktiv...")
            F7.Text = "F7: Abbrechen"
            Cursor.Current = Cursors.WaitCursor
            ' Builds fresh tables before the first pass.
            L_DEF_TAB()

            ' Any non-empty BIETER ("·" or " ") takes the neutral branch. Each marked trade is
            ' printed once with bidder number 0, then the UI is reset and the method returns
            ' without running the bidder loops or L_ENDE.
            If BIETER.Value = "" Then
            Else
                For Each zeile As UltraGridRow In GWANZ.Rows
                    If zeile.Cells("DRU").Value = True Then
                        ' DollarStatus is cleared before each print, so a negative value
                        ' afterwards comes from this call.
                        DollarStatus = 0
                        L_DRUCKEN(zeile.Cells("GNR").Value, zeile.Cells("BEZ").Value, 0)
                        If DollarStatus < 0 Then
                            DollarStatus = 0
                            Exit Sub
                        End If
                    End If
                Next
                ' L_DRUCK_ENDE runs once after all trades of the pass. The tables are then
                ' replaced and the view switches from GOANZ back to BIANZ.
                L_DRUCK_ENDE()
                L_DEF_TAB()
                GOANZ.Hide()
                BIANZ.Show()
                L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                drucken_aktiv = False
                F7.Text = "F7: Ende"
                F8.Text = "F8: OK"
                iBS_SetStatusText("")
                Exit Sub
            End If

            ' First source of bidders: the addresses in AdressAuswahl from index 1 up to at most
            ' 100. The loop stops at the first entry equal to Nothing, or on any exception while
            ' reading or loading an entry.
            For F = 1 To 100
                DollarStatus = 0
                Try
                    If AdressAuswahl(F) = Nothing Then
                        Exit For
                    End If
                    ' L_LESE_AD loads the address with kind "BI" before its trades are printed. A
                    ' negative DollarStatus from that call ends the whole method.
                    L_LESE_AD(iBSInt(AdressAuswahl(F)), "BI")
                    Me.Refresh()
                    If DollarStatus < 0 Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Exit For
                End Try
                For Each zeile As UltraGridRow In GWANZ.Rows
                    If zeile.Cells("DRU").Value = True Then
                        ' Each marked trade is printed with the address number as the bidder
                        ' number.
                        L_DRUCKEN(zeile.Cells("GNR").Value, zeile.Cells("BEZ").Value, iBSInt(AdressAuswahl(F)))
                        If DollarStatus < 0 Then
                            DollarStatus = 0
                            Exit Sub
                        End If
                    End If
                Next
                L_DRUCK_ENDE()
                L_DEF_TAB()
                GOANZ.Hide()
                BIANZ.Show()
                ' After each address a confirmation dialog appears. Only answer 1 moves on to the
                ' next address; any other answer leaves this loop, but the marked BIANZ rows below
                ' are still processed.
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Bieter:" & vbCrLf)
                PutItemID(ASKText, "T1", BIETER.Value)
                PutItemID(ASKText, "T2", "ist gedruckt worden.")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbrechen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then
                    ' Alles weiter
                Else
                    Exit For
                End If
            Next

            ' Second source of bidders: the marked rows of BIANZ. The BNR cell serves both as the
            ' address to load and as the bidder number for printing.
            For Each zeile As UltraGridRow In BIANZ.Rows
                ' Steps once per marked row, matching the marked count the bar was sized with.
                If zeile.Cells("DRU").Value = True Then
                    UPB.PerformStep()
                    DollarStatus = 0
                    L_LESE_AD(zeile.Cells("BNR").Value, "BI")
                    Me.Refresh()
                    If DollarStatus < 0 Then
                        DollarStatus = 0
                        Exit Sub
                    End If
                    For Each zeile2 As UltraGridRow In GWANZ.Rows
                        If zeile2.Cells("DRU").Value = True Then
                            L_DRUCKEN(zeile2.Cells("GNR").Value, zeile2.Cells("BEZ").Value, iBSInt(zeile.Cells("BNR").Value))
                            If DollarStatus < 0 Then
                                DollarStatus = 0
                                Exit Sub
                            End If
                            ' For bidder rows only, L_BILI follows each trade print with the same
                            ' GNR and BEZ; the address loop above does not call it.
                            L_BILI(zeile2.Cells("GNR").Value, zeile2.Cells("BEZ").Value)
                        End If
                    Next
                    ' Each bidder row is its own pass: it is closed, the tables are rebuilt, and
                    ' the user confirms before the next row.
                    L_DRUCK_ENDE()
                    L_DEF_TAB()
                    GOANZ.Hide()
                    BIANZ.Show()
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Bieter:" & vbCrLf)
                    PutItemID(ASKText, "T1", BIETER.Value)
                    PutItemID(ASKText, "T2", "ist gedruckt worden.")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    ' BIETER is cleared after every confirmation, whatever the answer.
                    BIETER.Value = ""
                    If DollarStatus = 1 Then
                        ' Alles weiter
                    Else
                        Exit For
                    End If
                Else
                    Continue For
                End If
            Next
            ' The progress bar and UI are reset once both bidder loops have finished or been left
            ' through a non-OK answer.
            L_PB_ANZ("AUS", 0)

            Cursor.Current = Cursors.Default
            drucken_aktiv = False
            F7.Text = "F7: Ende"
            F8.Text = "F8: OK"
            iBS_SetStatusText("")

            ' L_ENDE is called only when tsm_ENDE is unchecked.
            If Not tsm_ENDE.Checked Then
                L_ENDE()
            End If
        End If
    End Sub

#End Region

#Region "Datentabellen"

    ''' <summary>
    ''' Builds the schema of the print data. New DataTable objects replace dtKOPF, dtANSCH,
    ''' dtPOSITION, dtSTUSU and dtPROTO, so data from the previous pass is dropped by replacement;
    ''' dtGW is kept and only cleared. Only KOPF, ANSCHREIBEN and POSITION are added to LLDRUCK.
    ''' </summary>
    Private Sub L_DEF_TAB()
        dtKOPF = New DataTable("KOPF")
        dtANSCH = New DataTable("ANSCHREIBEN")
        dtPOSITION = New DataTable("POSITION")
        dtSTUSU = New DataTable("STUSU")
        dtPROTO = New DataTable("PROTO")

        Dim ausgewählte_Vorlage() As String, ds As New DataSet, einstellung_je_druck_ds As New DataSet

        dtGW.Clear()
        ' Uses the same rule as L_ABLAUF: the template name is the text before the first "-->".
        ausgewählte_Vorlage = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)

        Try

            ' Tabelle Kopfdaten
            LLDRUCK = New DataSet(ausgewählte_Vorlage(0) & ".Druck")
            ' LLDRUCK is a new data set named after the template plus ".Druck", for example
            ' "ABC.Druck". Because it is new on each call, these keys cannot collide with earlier
            ' ones, which would make Add throw. The properties record the template, the project
            ' type "List", the master mode "AsVariables" and KOPF as the data member.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", ausgewählte_Vorlage(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            ' KOPF holds one set of header fields. Every column is a string except Start_Seite and
            ' Firmennummer (Int32) and Ausschreibungstyp (Boolean), so sums, percentages and the
            ' position count are stored as text.
            dtKOPF.Columns.Add("Verbindung", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bezeichnung", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Benutzer_Kurz", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Benutzer_Lang", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Programm_Name", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Druckvorlage", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Druck_Datum", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Start_Seite", Type.GetType("System.Int32"))
            dtKOPF.Columns.Add("Firmennummer", Type.GetType("System.Int32"))
            dtKOPF.Columns.Add("Verteiler_Drucker", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Ausschreibungsüberschrift", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Ausschreibungstyp", Type.GetType("System.Boolean")) ' True = beschränkt | False = öffentlich
            dtKOPF.Columns.Add("Ausführungszeitraum", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Unser_Zeichen", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projektnummer", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projektnummer_Kurzbezeichnung_1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Kurzbezeichnung_1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Kurzbezeichnung_2", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Kurzbezeichnung_3", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Kürzel", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Kalkulator", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bauleiter", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Vergabeart", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Anlagen", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Kommentar", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Auftragsdaten_Text_1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Auftragsdaten_Text_2", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Auftragsdaten_Text_3", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Auftragsdaten_Text_4", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Auftragsdaten_Text_5", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Adresse", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Name1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Name2", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Ort", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Mail", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Telefon", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bieter_Fax", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Absender_Adresse", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Absender_Name1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Absender_Mail", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Absender_Telefon", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Absender_Fax", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bauherr_Adresse", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Bauherr_Name1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Planung_Adresse", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Planung_Name1", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Text_Anfang", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Text_Ende", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projekttext_Anfang", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Projekttext_Ende", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Summe_Netto", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Summe_Brutto", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Summe_MWST", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Summe_MWST_Prozent", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Summe_Anzahl_Positionen", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Nachlass_Prozent", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Nachlass_Betrag", Type.GetType("System.String"))
            dtKOPF.Columns.Add("Nachlass_Neue_Nettosumme", Type.GetType("System.String"))
            ' A DataTable can belong to only one DataSet, so this Add succeeds on repeated calls
            ' only because dtKOPF was newly created above.
            LLDRUCK.Tables.Add(dtKOPF)

            ' Tabelle Anschreiben
            dtANSCH.Columns.Add("Verbindung", Type.GetType("System.String"))
            ' ANSCHREIBEN repeats most header fields and adds submission date and time fields.
            dtANSCH.Columns.Add("Druck_Datum", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Abgabe_Datum", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Ausschreibungsüberschrift", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Ausschreibungstyp", Type.GetType("System.Boolean")) ' True = beschränkt | False = öffentlich
            dtANSCH.Columns.Add("Ausführungszeitraum", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Unser_Zeichen", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Projektnummer", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Projektnummer_Kurzbezeichnung_1", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Kurzbezeichnung_1", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Kurzbezeichnung_2", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Kurzbezeichnung_3", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Kürzel", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Kalkulator", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bauleiter", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bauherr_Name", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Submission", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Submission_Uhr", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Vergabeart", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Anlagen", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Kommentar", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Auftragsdaten_Text_1", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Auftragsdaten_Text_2", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Auftragsdaten_Text_3", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Auftragsdaten_Text_4", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Auftragsdaten_Text_5", Type.GetType("System.String"))

            dtANSCH.Columns.Add("Bieter_Adresse", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bieter_Name1", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bieter_Name2", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bieter_Ort", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bieter_Mail", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bieter_Telefon", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bieter_Fax", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Absender_Adresse", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Absender_Name1", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Absender_Mail", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Absender_Telefon", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Absender_Fax", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bauherr_Adresse", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Bauherr_Name1", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Planung_Adresse", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Planung_Name1", Type.GetType("System.String"))

            dtANSCH.Columns.Add("Text_Anfang", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Text_Ende", Type.GetType("System.String"))

            ' Trades have fixed column slots Gewerk_01 to Gewerk_05, so this table can carry at
            ' most five trade numbers and names per row.
            dtANSCH.Columns.Add("Gewerk_01_Nummer", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_01_Bezeichnung", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_02_Nummer", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_02_Bezeichnung", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_03_Nummer", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_03_Bezeichnung", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_04_Nummer", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_04_Bezeichnung", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_05_Nummer", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Gewerk_05_Bezeichnung", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Summe_Netto", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Summe_Brutto", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Summe_MWST", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Summe_MWST_Prozent", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Nachlass_Prozent", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Nachlass_Betrag", Type.GetType("System.String"))
            dtANSCH.Columns.Add("Nachlass_Neue_Nettosumme", Type.GetType("System.String"))
            LLDRUCK.Tables.Add(dtANSCH)

            ' POSITION holds one row per item. Quantity, unit price and total price are text
            ' columns like the rest, and Verbindung appears here as it does in KOPF and
            ' ANSCHREIBEN.
            dtPOSITION.Columns.Add("Verbindung", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("GRUPPE", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("OZ", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("KURZTEXT", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("LANGTEXT", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("LANGTEXT_CPI", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("LV_MENGE", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("ME", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("EP", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("GP", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("PR", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("POSART", Type.GetType("System.String"))
            dtPOSITION.Columns.Add("Kommentar", Type.GetType("System.String"))
            LLDRUCK.Tables.Add(dtPOSITION)

            ' STUSU and PROTO get their columns here but are not added to LLDRUCK in this method.
            dtSTUSU.Columns.Add("OZ", Type.GetType("System.String"))
            dtSTUSU.Columns.Add("KT", Type.GetType("System.String"))
            dtSTUSU.Columns.Add("GP", Type.GetType("System.String"))
            dtSTUSU.Columns.Add("ST", Type.GetType("System.String"))

            dtPROTO.Columns.Add("TEXT", Type.GetType("System.String"))
        Catch ex As Exception
            ' Any failure while building the schema is passed to Fehlermeldung together with the
            ' current stack trace. The method then returns normally, so callers go on with
            ' whatever tables were built up to that point.
            Dim f As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub


#End Region
End Class
