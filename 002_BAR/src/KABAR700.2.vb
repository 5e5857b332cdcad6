' Archives every project row marked in the PRANZ grid through a chain of ASK dialogs, and can then
' delete the archived projects and shut the PC down. Each dialog is built by filling ASKText with
' PutItemID slots T0–T5 (text lines), B0–B5 (buttons) and BI, then calling ASK, which leaves the
' choice in the shared DollarStatus. The checks below read 1 as the first button (B0), 2 as B1 and
' 3 as B2. Per project, a modal ARCHIV form does the archiving, and VerbindungsOffizier carries
' the resulting archive path on to the building-file copy and the mail offer. Every step is logged
' in dtPROTO, which ends up as a text file opened in Notepad.
Imports GL

Partial Friend Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_ARCHIV()

        ' Refresh repaints the form so the status text is visible before the long-running work
        ' starts.
        iBS_SetStatusText("Archivierung aktiv...")
        Refresh()

        ASKText = ""
        Dim intANZAHL As Integer = 0
        Dim PROJEKTNR As String
        Dim LOESCH As String
        Dim intARCHIV As Integer
        Dim intLOESCH As Integer
        Dim intNICHTLOESCH As Integer
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rows As Infragistics.Win.UltraWinGrid.RowsCollection = PRANZ.Rows

        For Each row In rows
            ' The first pass only counts marked rows; intANZAHL drives the empty check, the
            ' confirmation text, the summary without deletion and the single-project mail offer.
            If row.Cells("MARK").Value = True Then
                intANZAHL = intANZAHL + 1
            End If
        Next row

        ' With nothing marked the user gets an info dialog with one OK button, focus returns to
        ' the grid, and nothing else runs.
        If intANZAHL = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Projekt(e) zum Archivieren markiert!")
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
            PRANZ.Focus()
            Exit Sub
        End If

        LOESCH = ""
        ' The shutdown warning goes into slot T5 only when both the checkbox and AutoArchiv are
        ' set. The same double condition later suppresses the summary dialogs and triggers the
        ' shutdown.
        If CB_SHUTDOWN.Checked = True And AutoArchiv = True Then
            LOESCH = "Der PC wird nach der Archivierung ausgeschaltet! Bitte alle offenen Anwendungen schließen!"
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die '" & CStr(intANZAHL) & "' markierten Projekt(e) jetzt archiviert werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "Verzeichnis: " & ARCHIV.Value)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", LOESCH)
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Projekte entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Projekte 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' 2 (B1) unselects the marked rows and clears their marks. 3 (B2) only unselects them and
        ' leaves the marks in place. Either way the method ends before any archiving.
        If DollarStatus > 1 Then
            Dim rowDESEL As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim rowsDESEL As Infragistics.Win.UltraWinGrid.RowsCollection = PRANZ.Rows
            For Each rowDESEL In rowsDESEL
                If rowDESEL.Cells("MARK").Value = True Then
                    rowDESEL.Selected = False
                    If DollarStatus = 2 Then
                        rowDESEL.Cells("MARK").Value = False
                    End If
                End If
            Next rowDESEL
            Exit Sub
        End If

        'Prüfen, ob das ARCHIVVerzeichnis existiert
        If System.IO.Directory.Exists(CStr(ARCHIV.Value)) = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Archivverzeichnis '" & ARCHIV.Value & "' existiert (noch) nicht!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Jetzt Anlegen")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Only "Jetzt Anlegen" creates the folder. Abbruch, or a failed CreateDirectory, ends
            ' the method with nothing archived; a failure is shown and then passed to
            ' Fehlermeldung.
            If DollarStatus = 1 Then
                Try
                    System.IO.Directory.CreateDirectory(CStr(ARCHIV.Value))
                Catch ex As System.Exception
                    'Meldung anzeigen:
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Anlegen des neuen Verzeichnisses!")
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
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()

                    'Fehlermeldung:
                    Dim st As New StackTrace()
                    Dim EMText As String = ""
                    Dim objFehlerMeldung As New Fehlermeldung(st, ex, False, EMText)
                    Exit Sub
                End Try
            Else
                Exit Sub
            End If
        End If

        ' This warning comes before any archiving. Cancelling it (DollarStatus 2) ends the method
        ' with all marks still set.
        If CB_LOE.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Nach dem Archivieren werden die Projekte gelöscht!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Hinweis: Es werden nur Projekte gelöscht, die 'keine' Löschsperre haben!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus > 1 Then
                Exit Sub
            End If
        End If


        PROJEKTNR = ""
        intARCHIV = 0
        intLOESCH = 0
        intNICHTLOESCH = 0

        'Protokoll anlegen:
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))

        AnzahlHinweise = 0

        ' The second pass reuses the same rows collection. intARCHIV counts each marked row that
        ' is handed to the archive dialog.
        For Each row In rows
            If row.Cells("MARK").Value = True Then
                intARCHIV = intARCHIV + 1

                Try
                    ' A value CStr cannot convert, such as DBNull, leaves an empty project number.
                    ' The archive dialog still runs with it.
                    PROJEKTNR = CStr(row.Cells("NUMMER").Value)
                Catch ex As System.Exception
                    PROJEKTNR = ""
                End Try

                iBS_SetStatusText("Das Projekt '" & PROJEKTNR & "' wird archiviert...")
                Refresh()

                ' DollarStatus is reset before each archive dialog, so the deletion check after
                ' the loop sees whatever the last marked row's steps left in it.
                DollarStatus = 0

                'ARCHIV-Verzeichnis aufbereiten:
                Try
                    ' Ensures a trailing backslash so the dialog receives a directory prefix, e.g.
                    ' "D:\Arch" becomes "D:\Arch\". An empty value makes Substring throw, and the
                    ' empty catch leaves the path unchanged.
                    If ARCHIV.Value.substring(ARCHIV.TextLength - 1, 1) <> "\" Then
                        ARCHIV.Value = ARCHIV.Value & "\"
                    End If
                Catch ex As Exception

                End Try

                ' The form is disabled while the modal ARCHIV dialog runs, and Finally re-enables
                ' it. If the dialog throws, the error is logged and the whole method ends, so no
                ' protocol file is written and nothing is deleted.
                Dim objARCHIV1 As New ARCHIV
                objARCHIV1.ShowInTaskbar = False
                objARCHIV1.PRO_NR = PROJEKTNR
                objARCHIV1.AR_DAT = ARCHIV.Value
                objARCHIV1.AR_ART = "A"
                objARCHIV1.CB_KAL = CBool(CB_KAL.CheckState)
                objARCHIV1.CB_MAS = CBool(CB_MAS.CheckState)
                objARCHIV1.CB_AUS = CBool(CB_AUS.CheckState)
                objARCHIV1.CB_ADR = CBool(CB_ADR.CheckState)
                Try
                    Enabled = False
                    objARCHIV1.ShowDialog()
                    objARCHIV1.Dispose()
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim EMText As String = ""
                    Dim objFehlerMeldung As New Fehlermeldung(st, ex, False, EMText)
                    Exit Sub
                Finally
                    Enabled = True
                End Try

                'Protokoll fortschreiben:
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Das Projekt '" & PROJEKTNR & "' wurde archiviert nach '" & ARCHIV.Value & "'."
                dtPROTO.Rows.Add(drPROTO)


                'Baubakte-Projekt anlegen:
                Try
                    ' The copy depends on BAUAKTE_PROJEKT and VerbindungsOffizier as they stand
                    ' after L_HOLE_BA. The copy runs only if a building-file folder is set and the
                    ' archive path contains the project number.
                    L_HOLE_BA(PROJEKTNR)
                    ' VerbindungsOffizier holds the last archive path without ".zip". The file
                    ' name starts at the first occurrence of the project number after the last
                    ' backslash, e.g. "D:\Arch\4711\4711_A" with "4711" gives "4711_A.zip".
                    If BAUAKTE_PROJEKT <> "" And VerbindungsOffizier.IndexOf(PROJEKTNR) >= 0 Then
                        If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                        Dim ZIPDATEI As String
                        Dim my_IX As Integer = VerbindungsOffizier.IndexOf(PROJEKTNR, VerbindungsOffizier.LastIndexOf("\") + 1)
                        Dim my_Laenge As Integer = VerbindungsOffizier.Length - my_IX
                        ZIPDATEI = VerbindungsOffizier.Substring(my_IX, my_Laenge) & ".zip"
                        ' An existing zip in the building file is replaced. Any failure is
                        ' reported and written to the log.
                        System.IO.File.Copy(VerbindungsOffizier & ".zip", BAUAKTE_PROJEKT & "\" & ZIPDATEI, True)
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = "Das Projekt '" & PROJEKTNR & "' wurde in die Projektbauakte '" & BAUAKTE_PROJEKT & "' archiviert."
                        dtPROTO.Rows.Add(drPROTO)
                    End If
                Catch ex As Exception
                    ' A failure here is logged in the protocol and reported, but it does not stop
                    ' the loop; the next project is still archived.
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = "Das Projekt '" & PROJEKTNR & "' wurde 'nicht' in die Projektbauakte '" & BAUAKTE_PROJEKT & "' archiviert."
                    dtPROTO.Rows.Add(drPROTO)
                    Dim st As New StackTrace()
                    Dim EMText As String = ""
                    Dim objFehlerMeldung As New Fehlermeldung(st, ex, False, EMText)
                End Try
            End If

            ' With deletion on, marks stay set so the delete loop can find the rows again.
            ' Otherwise every row, marked or not, is unselected and unmarked here.
            If CB_LOE.Checked = True Then

            Else
                'Markierung und Selektierung entfernen:
                row.Selected = False
                row.Cells("MARK").Value = False
            End If
        Next row



        ' Deletion needs the checkbox and DollarStatus still 0. A non-zero value left by the last
        ' archive step skips the whole delete block and its summary.
        If CB_LOE.Checked = True And DollarStatus = 0 Then
            'Connection schließen:
            cnnPGMKAIBS.Close()

            Dim loeschrow As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim loeschrows As Infragistics.Win.UltraWinGrid.RowsCollection = PRANZ.Rows
            For Each loeschrow In loeschrows
                If loeschrow.Cells("MARK").Value = True Then

                    Try
                        PROJEKTNR = CStr(loeschrow.Cells("NUMMER").Value)
                    Catch ex As System.Exception
                        PROJEKTNR = ""
                    End Try

                    ' Rows without a usable number are skipped silently, are not counted, and get
                    ' no protocol line. Their marks are still cleared below.
                    If PROJEKTNR = "" Then
                    Else
                        ' ODBC binds "?" placeholders by position, so FIRMA must be added before
                        ' NUMMER to match the SQL.
                        Dim cmdKABPRO As New Odbc.OdbcCommand
                        cmdKABPRO.Parameters.Clear()

                        Try
                            cmdKABPRO.Connection = cnnPGMKAIBS
                            cmdKABPRO.CommandText = "SELECT LOESCHSPERRE FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                            cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = CStr(PROJEKTNR)

                            cmdKABPRO.CommandType = CommandType.Text
                            daKABPRO.SelectCommand = cmdKABPRO
                            dtKABPRO = New DataTable
                            daKABPRO.Fill(dtKABPRO)

                            ' Deletion is allowed only when the lock column trimmed is "F" or
                            ' empty. Any other value, or no KABPRO row at all, counts as locked.
                            ' For example, "T " blocks the deletion, while " F" allows it.
                            If dtKABPRO.Rows.Count > 0 AndAlso (iBSStr(dtKABPRO.Rows(0).Item("LOESCHSPERRE")).Trim = "F" Or iBSStr(dtKABPRO.Rows(0).Item("LOESCHSPERRE")).Trim = "") Then

                                'Projekt löschen:
                                iBS_SetStatusText("Das Projekt '" & PROJEKTNR & "' wird gelöscht...")
                                Refresh()
                                Call KAS111.KAS111_LOEPRO(PR_FIRMA, PROJEKTNR)
                                ' A negative DollarStatus after the delete stops the loop at once.
                                ' That row and all later rows keep their marks, and the counts
                                ' cover only the projects handled so far.
                                If DollarStatus < 0 Then
                                    Exit For
                                End If

                                intLOESCH = intLOESCH + 1

                                'Protokoll fortschreiben:
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = "Das Projekt '" & PROJEKTNR & "' wurde gelöscht."
                                dtPROTO.Rows.Add(drPROTO)
                            Else
                                'Projekt hat eine Löschsperre:
                                intNICHTLOESCH = intNICHTLOESCH + 1

                                'Protokoll fortschreiben:
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = "Das Projekt '" & PROJEKTNR & "' wurde 'nicht' gelöscht (Grund: Die Löschsperre ist gesetzt)."
                                dtPROTO.Rows.Add(drPROTO)
                            End If
                        Finally
                            If cmdKABPRO IsNot Nothing Then cmdKABPRO.Dispose()
                        End Try
                    End If
                End If

                'Markierung und Selektierung entfernen:
                loeschrow.Selected = False
                loeschrow.Cells("MARK").Value = False
            Next loeschrow

            ' The summary reports three separate counts. Archived plus locked need not equal
            ' deleted plus locked when rows had no number.
            If CB_SHUTDOWN.Checked = True And AutoArchiv = True Then
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden '" & CStr(intARCHIV) & "' Projekt(e) archiviert.")
                PutItemID(ASKText, "T1", "Es wurden '" & CStr(intLOESCH) & "' Projekt(e) gelöscht.")
                PutItemID(ASKText, "T2", "'" & CStr(intNICHTLOESCH) & "' Projekt(e) haben eine Löschsperre.")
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


        ' Without deletion the summary uses intANZAHL. After the dialog, DollarStatus is forced to
        ' -1.
        If CB_LOE.Checked = False Then
            If CB_SHUTDOWN.Checked = True And AutoArchiv = True Then
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden '" & CStr(intANZAHL) & "' Projekt(e) archiviert.")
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
                DollarStatus = -1
            End If

            ' Mail is offered only for exactly one marked project, even in shutdown mode. It
            ' attaches VerbindungsOffizier plus ".zip", i.e. the archive the last ARCHIV dialog
            ' produced, and PROJEKTNR in the subject is that same project.
            If intANZAHL = 1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll das archivierte Projekt jetzt per Mail über Outlook versandt werden?")
                PutItemID(ASKText, "T1", "Archivdatei: " & VerbindungsOffizier)
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Nein")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then
                    Dim strRET As String = ""
                    Call KASOUT.OUTMAIL("kontakt@archiv.example", VerbindungsOffizier & ".zip", "", "", "Projekt: " & PROJEKTNR, strRET)
                End If
            End If

        End If

        Dim PROTODATEI As String

        ' One file per user in TMPDIR; CreateText overwrites the previous run's protocol. The
        ' header carries the current time and user name, followed by one line per dtPROTO row in
        ' insertion order.
        PROTODATEI = TMPDIR & "\ARCHIV_" & AppVar.BENUTZER & ".txt"
        Dim objSW1 As System.IO.StreamWriter
        objSW1 = System.IO.File.CreateText(PROTODATEI)
        objSW1.Write("Protokoll Archivierung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)

        For Each protoRow As System.Data.DataRow In dtPROTO.Rows
            objSW1.Write(protoRow("TEXT") & vbNewLine)
        Next
        objSW1.Close()

        ' Notepad is started without waiting, so the shutdown below may follow while the protocol
        ' is still open.
        Process.Start("notepad.exe", PROTODATEI)

        If CB_SHUTDOWN.Checked = True And AutoArchiv = True Then
            'Jetzt wird der PC runtergefahren:
            Process.Start("shutdown", "-s -t 05")
        End If

        ' Clearing the shared archive path keeps a later run from reusing this run's archive, and
        ' then the form closes.
        VerbindungsOffizier = ""
        Close()
    End Sub

End Class
