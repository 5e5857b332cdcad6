' Runs a check of the project's stage hierarchy, opens the calculation and other dialogs, and
' handles a few option toggles for the position form. The check reads every non-stage row of
' KABPOS for the current company and project. It splits each row's OZ with KAS113_LSHIFT and
' rebuilds the parent-stage OZ for each stage level with KAS113_RSHIFT. L_OZEIN then looks up that
' parent OZ, and every lookup that fails adds a line to the shared dtPROTO table. The result goes
' to a text file in TMPDIR that opens in Notepad. The form-level DollarStatus carries results in
' both directions: ASK() dialogs report the user's choice through it, and L_OZEIN reports a failed
' lookup to the loop by setting it to -1.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports BAR.KAS113
Imports GL
Imports GL.DBZugriff
Imports GL.UFModule
Imports Infragistics.Win
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.IO

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Fremdformulare und Optionen"
    '----------------------------------------------------------
    Private Sub tsm_STUFENPRUEFUNG_Click(sender As System.Object, e As System.EventArgs) Handles tsm_STUFENPRUEFUNG.Click
        '------------------------------------------------------------------------------
        'Stufenprüfung in der Positionshndl
        '24.11.2022 TTP 51698
        '------------------------------------------------------------------------------
        If G_OZST1 = 0 Then
            ' G_OZST1 = 0 is read as "no stages defined in the project", so the check only reports
            ' this and stops. Each message is built field by field into ASKText, which is cleared
            ' first so fields from an earlier dialog cannot carry over.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Stufen im Projekt definiert!")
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
            ' DollarStatus is reset before ASK() because the code after a dialog reads the user's
            ' choice from it.
            DollarStatus = 0
            ASK()

        Else    'Prüfung starten

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wird geprüft, ob bei jeder Position eine übergeordnete Stufe [Los/Titel...] existiert.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Any value above 1 after the dialog ends the check before the database is touched.
            If DollarStatus > 1 Then Exit Sub
            '---------------------------------------------------
            Dim cmdKABPOS As OdbcCommand = New OdbcCommand

            '------------------------------------------------------------------------------
            'Positionsstamm jetzt einlesen zum prüfen der Posi-Stufen-Hierachie
            '------------------------------------------------------------------------------
            With cmdKABPOS
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Only rows with KZ_STUFE false are loaded, so stage rows are not checked
                ' themselves. Ordering by OZ makes the log list positions in OZ order.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' ODBC binds "?" placeholders by position, not by name, so this parameter must be
                ' added third to match KZ_STUFE in the WHERE clause.
                MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With
            ' daKABPOS and dtKABPOS are form-level fields; the table is replaced here, so any
            ' earlier contents of dtKABPOS are discarded.
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no positions there is nothing to check, and the method leaves before the log
            ' table and progress bar are set up.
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
                Exit Sub
            End If
            '-----------------------------------------------------------------------------------------

            dtPROTO = New DataTable("PROTO")                   'Datatable anlegen
            ' dtPROTO is a form-level table with a single TEXT column, one row per log line.
            ' tsb_REF_Click also writes this same table to a file.
            dtPROTO.Columns.Add("TEXT", GetType(String))
            nrPROTO = 0

            ' Refresh() repaints the form so the status text shows before the long loop starts.
            iBS_SetStatusText("Stufenprüfung aktiv...")
            Refresh()
            Cursor.Current = Cursors.WaitCursor
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)            'Progress Bar anzeigen

            Dim strTEXT As String = ""
            Dim iTEILER As Integer = 0
            Dim iPOSFEHL As Integer = 0
            Dim iPROTOVOR As Integer = 0
            'Datadable-Zeilen bearbeiten
            For ifor = 0 To dtKABPOS.Rows.Count - 1
                '-------------------------------------------------- Progress Bar -----------------------------------------------------------------------------
                If dtKABPOS.Rows.Count < 50 Then
                    ' The step interval grows with the row count to keep progress updates rare.
                    ' For example, with 750 rows the interval is 100, so the bar steps at rows
                    ' 100, 200 … 700, seven steps in all. Below 50 rows, iTEILER stays 0 and every
                    ' row after the first steps.
                    iTEILER = 0             '0   =   Jede Position
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    iTEILER = ifor Mod 10   '10  =   Jede 10. Position
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    iTEILER = ifor Mod 50   '50  =   Jede 50. Position
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    iTEILER = ifor Mod 100  '100 =   Jede 100. Position
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    iTEILER = ifor Mod 200  '200 =   Jede 200. Position
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    iTEILER = ifor Mod 300  '300 =   Jede 300. Position
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    iTEILER = ifor Mod 400  '400 =   Jede 400. Position
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    iTEILER = ifor Mod 500  '500 =   Jede 500. Position
                Else
                    iTEILER = ifor Mod 1000 '1000 =  Jede 1000. Position
                End If
                ' The first row (ifor = 0) never steps, because 0 Mod n is 0 for every interval.
                If iTEILER = 0 And ifor > 0 Then
                    UPB.PerformStep()                           'Prog + 1
                    iBS_SetStatusText("Einlesen der Positionen ['" & ifor & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If
                '---------------------------------------------------------------------------------------------------------------------------------------------
                KAS113_LSHIFT(dtKABPOS.Rows(ifor)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' The position's own OZ is saved here because each KAS113_RSHIFT call below writes
                ' a rebuilt OZ into G_DROZ.
                strTEXT = G_DROZ
                iPROTOVOR = nrPROTO
                '-------------------------------------------------------------------------------------------------
                If G_OZST1 > 0 Then
                    ' Rebuilds the OZ of the stage-1 parent from the stage parts alone, with the
                    ' lower-level parts passed as empty strings. L_OZEIN then sets DollarStatus to
                    ' -1 if no KABPOS row has that OZ.
                    Call KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
                    Call L_OZEIN(G_DROZ)
                    If DollarStatus < 0 Then
                        drPROTO = dtPROTO.NewRow()              'Neue Tabellenzeile anlegen
                        drPROTO.Item("TEXT") = strTEXT & "<-- Die Stufe 1 bei dieser Position ist nicht vorhanden!"
                        dtPROTO.Rows.Add(drPROTO)                 'Tabellenzeile in die Tabelle einfügen
                        ' nrPROTO counts log lines, not distinct positions. A position missing two
                        ' stages adds two; the result dialog shows iPOSFEHL, the number of positions
                        ' affected.
                        nrPROTO = nrPROTO + 1                   'Addition der Anzahl Positionen
                    End If
                End If
                ' Each higher stage blanks one more level. Stage 2 keeps ST5 to ST2, so it looks
                ' up the parent one level above the stage-1 parent.
                If G_OZST2 > 0 Then
                    Call KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
                    Call L_OZEIN(G_DROZ)
                    If DollarStatus < 0 Then
                        drPROTO = dtPROTO.NewRow()              'Neue Tabellenzeile anlegen
                        drPROTO.Item("TEXT") = strTEXT & "<-- Die Stufe 2 bei dieser Position ist nicht vorhanden!"
                        dtPROTO.Rows.Add(drPROTO)                 'Tabellenzeile in die Tabelle einfügen
                        nrPROTO = nrPROTO + 1                   'Addition der Anzahl Positionen
                    End If

                End If
                If G_OZST3 > 0 Then
                    Call KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
                    Call L_OZEIN(G_DROZ)
                    If DollarStatus < 0 Then
                        drPROTO = dtPROTO.NewRow()              'Neue Tabellenzeile anlegen
                        drPROTO.Item("TEXT") = strTEXT & "<-- Die Stufe 3 bei dieser Position ist nicht vorhanden!"
                        dtPROTO.Rows.Add(drPROTO)                 'Tabellenzeile in die Tabelle einfügen
                        nrPROTO = nrPROTO + 1                   'Addition der Anzahl Positionen
                    End If

                End If

                If G_OZST4 > 0 Then
                    Call KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
                    Call L_OZEIN(G_DROZ)
                    If DollarStatus < 0 Then
                        drPROTO = dtPROTO.NewRow()              'Neue Tabellenzeile anlegen
                        drPROTO.Item("TEXT") = strTEXT & "<-- Die Stufe 4 bei dieser Position ist nicht vorhanden!"
                        dtPROTO.Rows.Add(drPROTO)                 'Tabellenzeile in die Tabelle einfügen
                        nrPROTO = nrPROTO + 1                   'Addition der Anzahl Positionen
                    End If

                End If
                ' Stage 5 keeps only ST5, so the lookup is for the outermost stage of the
                ' position.
                If G_OZST5 > 0 Then
                    Call KAS113_RSHIFT(G_DROZ, "", G_ST5, "", "", "", "", "", "")
                    Call L_OZEIN(G_DROZ)
                    If DollarStatus < 0 Then
                        drPROTO = dtPROTO.NewRow()              'Neue Tabellenzeile anlegen
                        drPROTO.Item("TEXT") = strTEXT & "<-- Die Stufe 5 bei dieser Position ist nicht vorhanden!"
                        dtPROTO.Rows.Add(drPROTO)                 'Tabellenzeile in die Tabelle einfügen
                        nrPROTO = nrPROTO + 1                   'Addition der Anzahl Positionen
                    End If

                End If
                ' iPOSFEHL counts positions, not log lines. For example, a position missing both
                ' stage 1 and stage 2 adds two log lines but increases iPOSFEHL by 1.
                If nrPROTO > iPROTOVOR Then iPOSFEHL = iPOSFEHL + 1

            Next        'Datedtable Zeilen bearbeiten

            ' Progress bar, status text and cursor are restored before any result dialog opens.
            L_PB_ANZ("AUS", 0)
            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
            '---------------------------------------------------------------------------
            'Ergebnis anzeigen
            If nrPROTO = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine fehlenden Stufen festgestellt.")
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
            Else            'Fehler gefunden und anzeigen
                ASKText = ""
                ' The message reports iPOSFEHL, the number of positions affected; the file lists
                ' each missing stage separately.
                PutItemID(ASKText, "T0", "Es wurden bei '" & iPOSFEHL & "' Positionen fehlende Stufen festgestellt!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Sie erhalten jetzt eine Auflistung.")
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

                'Proto aufbauen-------------------------------------------------------------------------------------------------------------
                Dim NEWFILE As String
                Dim SW As StreamWriter
                ' The file name includes the user, so each user has one log file in TMPDIR.
                ' File.CreateText overwrites the log from the previous run.
                NEWFILE = TMPDIR & "\Stufenprüfung_" & AppVar.BENUTZER & ".txt"
                SW = File.CreateText(NEWFILE)
                ' The header line records the time and the user's display name before the
                ' collected log lines.
                SW.Write("Protokoll Stufenprüfung vom " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
                For Each drZeile As DataRow In dtPROTO.Rows
                    SW.Write(drZeile("TEXT") & vbNewLine)
                Next drZeile
                SW.Close()

                'Protokoll anzeigen
                System.Diagnostics.Process.Start("notepad.exe", NEWFILE)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up one OZ in KABPOS for the current company and project. It returns its result only
    ''' through DollarStatus: 0 if the row exists, -1 if it does not or if the query throws. The
    ''' caller therefore cannot tell a missing row from a database error. The OZ passed in is not
    ''' changed.
    ''' </summary>
    Private Sub L_OZEIN(ByRef _oz As String)
        '---------------------------------------------------------------------------------------------------------------------
        'Prüfen ob die OZ in der KABPOS exisitert.
        '---------------------------------------------------------------------------------------------------------------------
        DollarStatus = 0
        Dim cmdKABPOS As OdbcCommand = New OdbcCommand
        Try
            With cmdKABPOS
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The three parameters are added in the same order as the three placeholders in
                ' the query, as ODBC binding by position requires.
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
            End With
            daKABPOSx.SelectCommand = cmdKABPOS
            dtKABPOSx = New DataTable
            daKABPOSx.Fill(dtKABPOSx)
            ' An empty result means the OZ does not exist. Only a count of zero is tested, so
            ' duplicate OZ rows still count as found.
            If dtKABPOSx.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

        Catch EX As Exception
            ' Any exception during the query is treated the same as a missing OZ.
            DollarStatus = -1
        Finally
            cmdKABPOS.Dispose()
        End Try

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is true, toggling the item does nothing, so setting the check state in
        ' code does not run L_SCHRIST.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Reopens the Optionen menu after the toggle, so the user can change further options
        ' without opening it again.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_KABZG220_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABZG220.Click
        Dim OZAKT As String = LEPO
        '------------------------------------------------------------------------------------------
        Dim MyHASP As New KABZG220
        MyHASP.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog runs. Finally turns it back on even if
            ' the dialog throws.
            Enabled = False 'Parentseite inaktiv setzen
            MyHASP.ShowDialog()
            MyHASP.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim myFehler As New Fehlermeldung(ST, ex, False, "")
            ' On an exception, Exit Sub skips the position refresh below, but the Finally block
            ' still runs first and re-enables the form.
            Exit Sub
        Finally
            Enabled = True  'Parentseite aktiv setzen
        End Try

        ' Reloads the current position (OZAktuell) after the dialog closes, then returns focus to
        ' H_POS.
        L_ANZ_OZ(OZAktuell)     'Positionsdaten aufbereiten
        '------------------------------------------------------------------------------------------
        H_POS.Focus()
    End Sub

    ''' <summary>
    ''' Copies PROJEKT_NR into PROJEKT_AKT before creating the KABKA111 dialog, then follows the
    ''' same disable, show and refresh steps as the other dialog handlers.
    ''' </summary>
    Private Sub tsm_KABKA111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABKA111.Click
        'Aufruf KABKA111 aufrufen und im Dialog bedienen!
        PROJEKT_AKT = PROJEKT_NR

        Dim MyHASP As New KABKA111
        MyHASP.ShowInTaskbar = False
        Try
            Enabled = False 'Parentseite inaktiv setzen
            MyHASP.ShowDialog()
            MyHASP.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim myFehler As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True  'Parentseite aktiv setzen
        End Try
        L_ANZ_OZ(OZAktuell)     'Positionsdaten aufbereiten
        '-------------------------------------------------------------------------------------------------------
        H_POS.Focus()
    End Sub

    Private Sub tsb_KAL250_Click(sender As Object, e As EventArgs) Handles tsb_KAL250.Click
        ' The toolbar button only triggers the menu item's click, so both run the single handler
        ' below.
        Call tsm_KAL250.PerformClick()
    End Sub
    ''' <summary>
    ''' Shows the wait cursor while KAL250 is created and opened as a modal dialog, then refreshes
    ''' the current position after it closes.
    ''' </summary>
    Private Sub tsm_KAL250_Click(sender As Object, e As EventArgs) Handles tsm_KAL250.Click
        '--------------------------------------------------------------------------------------------------------------
        'Aufruf Kalkulation
        '--------------------------------------------------------------------------------------------------------------
        Cursor.Current = Cursors.WaitCursor

        Dim MyHASP As New KAL250
        MyHASP.ShowInTaskbar = False
        Try
            Enabled = False 'Parentseite inaktiv setzen
            MyHASP.ShowDialog()
            MyHASP.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim myFehler As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True  'Parentseite aktiv setzen
        End Try

        L_ANZ_OZ(OZAktuell)     'Positionsdaten aufbereiten
        H_POS.Focus()

    End Sub

    ''' <summary>
    ''' Writes whatever dtPROTO currently holds to its own file in TMPDIR and opens it in Notepad.
    ''' The table is the one filled by the last routine that built it, such as the stage check
    ''' above.
    ''' </summary>
    Private Sub tsb_REF_Click(sender As System.Object, e As System.EventArgs)
        '-----------------------------------------------------------------------------
        'Text-NEU prüfen!
        '-----------------------------------------------------------------------------
        'Protokoll aufbauen-------------------------------------------------------------------------------------------------------------
        Dim NEWFILE As String
        Dim SW As StreamWriter
        ' The file name includes the user, and File.CreateText overwrites any earlier file with
        ' the same name.
        NEWFILE = TMPDIR & "\RTF_Normierung_" & AppVar.BENUTZER & ".txt"
        SW = File.CreateText(NEWFILE)
        SW.Write("Protokoll Referenzpositionen vom " & Date.Now & vbNewLine & vbNewLine)
        For Each drZeile As DataRow In dtPROTO.Rows
            SW.Write(drZeile("TEXT") & vbNewLine)
        Next
        SW.Close()
        '-------------------------------------------------------------------------------------------
        'Protokoll anzeigen
        System.Diagnostics.Process.Start("notepad.exe", NEWFILE)
    End Sub

    Private Sub CB_SCHRITT_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_SCHRITT.CheckedChanged
        ' Toggling the checkbox moves focus away from H_POS, so focus is returned to it here.
        H_POS.Focus()   'Fokus auf H_POS
    End Sub

#End Region

    Private Sub tsm_POLI_1_Click(sender As Object, e As EventArgs) Handles tsm_POLI_1.Click
        ' POLI_1 and POLI_2 exclude each other only when one is checked. For example, checking
        ' POLI_1 while POLI_2 is checked clears POLI_2, but unchecking one never checks the other,
        ' so both can be off.
        If tsm_POLI_1.Checked Then tsm_POLI_2.Checked = False

        'Text, KB neu anzeigen
        tsm_OPTIONEN.ShowDropDown()
        tsm_POLI.ShowDropDown()

    End Sub

    Private Sub tsm_POLI_2_Click(sender As Object, e As EventArgs) Handles tsm_POLI_2.Click
        ' Mirror of the POLI_1 handler. Both handlers reopen the Optionen menu and its POLI
        ' submenu so they stay open after the click.
        If tsm_POLI_2.Checked Then tsm_POLI_1.Checked = False

        'Text, KB neu anzeigen
        tsm_OPTIONEN.ShowDropDown()
        tsm_POLI.ShowDropDown()

    End Sub

End Class
