' Builds a print DataSet from the device records in KASGER for one company, catalog and number
' range, then hands it to List & Label through LLAufruf to produce a preview, a PDF or a file, or
' opens the template designer instead. L_AUSGABE creates a single KOPF header row and one DATEN
' row per record. Each DATEN row is filled by loading the record into the form through L_ANZ and
' then reading form fields back, so L_ANZ must run before each row is built. The shared flag
' DruckenAktiv lets the loop be cancelled while Application.DoEvents runs, and AnzahlHinweise with
' dtPROTO decides whether a log file is written and opened in Notepad. L_LLDESIGNER binds LLDRUCK,
' so it only makes sense once L_AUSGABE has built that DataSet.
Imports System.IO
Imports GL
Imports GL.iBSVariable

Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declaration for Listlabel"

#End Region

#Region " Windows Form-Designer generierter Code "
#End Region

    ''' <summary>
    ''' Drucken der Liste.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_AUSGABE()
        ' B_FONT and F1 stay hidden while the output runs. They are shown again at the normal end
        ' and on several early returns, such as an empty range, a declined viewer close, a failed
        ' output or the designer path.
        B_FONT.Visible = False
        F1.Visible = False

        Call iBS_SetStatusText("")
        Refresh()
        Try
            ' DruckVorlage names the template. It also serves as the DataSet name prefix here and
            ' as the .LST file name used later for both output and the designer.
            DruckVorlage = DD_DV.Text
        Catch ex As Exception
            DruckVorlage = DD_DV.Text
        End Try

        Try
            ' The DataSet takes the name of the template plus ".Druck", so the template "ABC"
            ' gives "ABC.Druck". Its extended properties record List, AsVariables and KOPF, the
            ' same project type, master mode and data member that are later passed to Starten and
            ' to the designer.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            ' mit Verweis auf Auswahl-Vorlage
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            'KopfTabelle + Kopffelder
            Dim _dtKopf As New DataTable("KOPF")
            _dtKopf.Columns.Add("Bezeichnung", GetType(String))
            _dtKopf.Columns.Add("Verbindung", GetType(String))
            _dtKopf.Columns.Add("Firma", GetType(Decimal))
            _dtKopf.Columns.Add("Firma_Bezeichnung", GetType(String))
            _dtKopf.Columns.Add("Datum", GetType(String))
            _dtKopf.Columns.Add("Anzahl", GetType(String))
            _dtKopf.Columns.Add("Verteiler_Drucker", GetType(String))
            LLDRUCK.Tables.Add(_dtKopf)

            'SubTabelle + SubFelder
            Dim _dtDaten As New DataTable("DATEN")
            _dtDaten.Columns.Add("Verbindung", GetType(String))
            _dtDaten.Columns.Add("Gruppe", GetType(String))
            _dtDaten.Columns.Add("Nummer", GetType(String))
            _dtDaten.Columns.Add("Bezeichnung", GetType(String))
            _dtDaten.Columns.Add("ME", GetType(String))
            _dtDaten.Columns.Add("Preis_Gesamt", GetType(String))
            LLDRUCK.Tables.Add(_dtDaten)

            'Variable Relation Datensätze
            LLDRUCK.Relations.Add(New DataRelation("V0", _dtKopf.Columns("Verbindung"), _dtDaten.Columns("Verbindung")))
        Catch ex As Exception
            ' A failure while building the schema is reported, but execution continues with the
            ' data query.
            Dim myST As New StackTrace()
            Dim F As New Fehlermeldung(myST, ex, False)
        End Try

        '******************* Daten für Druck holen *******************
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS

            ' ODBC binds ? placeholders by position, so the order of the four Add calls matters,
            ' while the two parameters sharing the name NUMMER do not conflict. The range is
            ' inclusive and compares trimmed character values, so the ordering is textual: "10"
            ' sorts before "9".
            cmd.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER >= ? AND NUMMER <= ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(GE_VON.Value).Trim
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(GE_BIS.Value).Trim
            cmd.CommandType = CommandType.Text
            daDRUCK.SelectCommand = cmd
            ' A fresh table on each run throws away the rows of any earlier run before Fill loads
            ' the new ones.
            dtDRUCK = New DataTable()
            dtDRUCK.Clear()
            daDRUCK.Fill(dtDRUCK)

            '******************* sind Daten vorhanden *******************
            If dtDRUCK.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Gerät im Von/Bis-Bereich vorhanden!")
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
                PutItemID(ASKText, "BI", "I")                       ' Information
                DollarStatus = 0
                Call ASK()
                GE_VON.Focus()
                B_FONT.Visible = True
                F1.Visible = True
                Exit Sub
            End If

            '******************* Header ohne weitere Info anfügen *******************
            Try
                ' Builds the one header row. It carries the printer, the company number and name,
                ' the date and the record count formatted with "#####0", so 0 records gives "0".
                Dim _drKopf As DataRow = LLDRUCK.Tables("KOPF").NewRow
                With _drKopf
                    .Item("Verbindung") = "Daten"
                    .Item("Verteiler_Drucker") = DD_DRU.Text
                    .Item("Firma") = AppVar.FIRMA.ToString("##0")
                    .Item("Firma_Bezeichnung") = AppVar.BEZ_FIRMA
                    ' A DateTime written into the String column becomes its string form. The next
                    ' line keeps only its first ten characters.
                    .Item("Datum") = System.DateTime.Today
                    .Item("Datum") = .Item("Datum").substring(0, 10)
                    .Item("Anzahl") = iBSInt(dtDRUCK.Rows.Count).ToString("#####0")
                    LLDRUCK.Tables("KOPF").Rows.Add(_drKopf)
                End With
            Catch ex As Exception
                Dim myST As New StackTrace()
                Dim F As New Fehlermeldung(myST, ex, False)
                Exit Sub
            Finally

            End Try

            ' ------------------------------------------------------------------------------------
            ' --------------------------------------------------- hier wird die Ausgabedatei erstellt
            ' ------------------------------------------------------------------------------------
            Cursor.Current = Cursors.WaitCursor
            ' DruckenAktiv is set here and read after each DoEvents call in the loop, so an event
            ' handled during DoEvents can clear it to cancel the run.
            DruckenAktiv = True
            ' The counter is reset here and read after output to choose between the plain summary
            ' and the summary that also opens the log.
            AnzahlHinweise = 0

            Call iBS_SetStatusText("Druckausgabe aktiv...")
            Refresh()

            ' --------------------------------------------- ProgressBar aktiv
            L_PB_ANZ("EIN", dtDRUCK.Rows.Count) ' Aufruf der für die Progressbar aktivieren

            ' ------------------------------------------------ Detailsätze
            ' ----------------------------------------------------------------------------------------------------------------------------
            ' ----------------------------------------------------------------------------------------------------------------------------
            Dim _drDaten As DataRow = LLDRUCK.Tables("DATEN").NewRow
            Dim myNummer As String
            PANEL_VOR.Visible = False
            Call iBS_SetStatusText("Drucken Gerät aktiv...")
            Refresh()
            ' The log table starts empty on every run, and its TEXT rows are written to the log
            ' file when AnzahlHinweise is not zero.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))
            myNummer = ""
            ' For each record, the number goes into GE_VON and H_NUMMER and the description into
            ' LB_VON, then L_ANZ runs. The 20 ms pause alone adds about 10 seconds for 500
            ' records. When the run finishes, GE_VON holds the last printed number.
            For i As Integer = 0 To dtDRUCK.Rows.Count - 1
                UPB.PerformStep()
                System.Threading.Thread.Sleep(20)
                GE_VON.Value = iBSStr(dtDRUCK.Rows(i).Item("NUMMER")).Trim
                LB_VON.Text = iBSStr(dtDRUCK.Rows(i).Item("BEZ")).Trim
                Refresh()
                H_NUMMER.Value = iBSStr(dtDRUCK.Rows(i).Item("NUMMER")).Trim
                Call L_ANZ()
                Application.DoEvents() ' hier nur für die "Cancel"-Möglichkeit
                ' On cancel, the user is told, the progress bar is switched off and the form is
                ' closed, so nothing is sent to output.
                If Not DruckenAktiv Then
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
                    PutItemID(ASKText, "BI", "I")                       ' Information
                    DollarStatus = 0
                    Call ASK()
                    F7.Text = "F7: Ende"
                    DruckenAktiv = False
                    Call L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Me.Close()
                    Exit Sub
                End If

                ' The detail row takes BEZ, A_SUMME and H_ME from the form, so its values are
                ' whatever L_ANZ left in those controls for the current record.
                _drDaten = LLDRUCK.Tables("DATEN").NewRow
                With _drDaten
                    .Item("Verbindung") = "Daten"
                    .Item("Gruppe") = "100"
                    .Item("Nummer") = H_NUMMER.Value
                    .Item("Bezeichnung") = BEZ.Value
                    ' The total is formatted with group separators, for example 1234.5 becomes
                    ' "1.234,50" under a culture that uses a comma for decimals. The blanking on
                    ' the next line matches the literal "0,00", so it only takes effect under such
                    ' a culture.
                    .Item("Preis_Gesamt") = iBSDec(A_SUMME.Value).ToString("###,###,##0.00")
                    If .Item("Preis_Gesamt") = "0,00" Then .Item("Preis_Gesamt") = ""
                    .Item("ME") = H_ME.Value


                    LLDRUCK.Tables("DATEN").Rows.Add(_drDaten)
                End With

            Next

            ' The progress bar is switched off once every record has become a DATEN row.
            Call L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim F As New Fehlermeldung(myST, ex, False)
            DruckenAktiv = False
            Call L_PB_ANZ("AUS", 0)
            Cursor.Current = Cursors.Default
            PANEL_VOR.Visible = True
            B_FONT.Visible = True
            F1.Visible = True
            Exit Sub
        Finally
            ' The Finally block disposes the command on every path, including the early returns
            ' for an empty range and a cancel.
            cmd.Dispose()
        End Try

        PANEL_VOR.Visible = True
        '******************* Ausgabe des Listentittels *******************
        Dim ausgabedat As String = ""
        Try
            ' PDF wins when both boxes are checked. With neither box checked, the output goes to a
            ' file.
            Dim _FORMAT As LLAufruf.CLSAusgabeFormat = LLAufruf.CLSAusgabeFormat.Vorschau
            If CB_PDF.Checked Then
                _FORMAT = LLAufruf.CLSAusgabeFormat.PDFDatei
            ElseIf CB_VOR.Checked Then
                _FORMAT = LLAufruf.CLSAusgabeFormat.Vorschau
            Else
                _FORMAT = LLAufruf.CLSAusgabeFormat.Datei
            End If

            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            Dim _Vorlage As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"
            ' The same per-user path in TMPDIR is passed as the target for every format, for
            ' example "GE022_" plus the user name plus ".PDF".
            ausgabedat = TMPDIR & "GE022_" & AppVar.BENUTZER & ".PDF"

            ' An earlier output file is removed first. If that delete fails, the code looks among
            ' processes that have a main window for one whose name contains "acrord32", or whose
            ' name appears inside PDFVIEWER or PDFVIEWER_USER. For example, a process named
            ' "viewer" matches a PDFVIEWER path that ends in "viewer.exe".
            If File.Exists(ausgabedat) Then
                Try
                    File.Delete(ausgabedat)
                Catch ex1 As Exception
                    ' Datei muss noch im Viewer offen sein, und kann daher hier nicht
                    ' gelöscht werden. Daher Viewerprozesse suchen und killen

                    ' Der Dateiname kann beim Designen "dazuerfunden" worden sein.
                    ' Daher Prozesse aufzählen und nach "Viewer" suchen....

                    For Each Prozess As Process In System.Diagnostics.Process.GetProcesses
                        If (Prozess.MainWindowHandle <> IntPtr.Zero) Then

                            If Prozess.ProcessName.ToLower.IndexOf("acrord32") >= 0 _
                              Or PDFVIEWER.ToLower.IndexOf(Prozess.ProcessName.ToLower) >= 0 _
                              Or PDFVIEWER_USER.ToLower.IndexOf(Prozess.ProcessName.ToLower) >= 0 _
                            Then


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
                                Call ASK()
                                ' Here DollarStatus 1 stands for the first button, "OK, Anzeige
                                ' beenden". Only the first matching process is killed, followed by
                                ' a 500 ms wait so the file lock can be released. Choosing
                                ' "Abbruch" returns without output.
                                If DollarStatus = 1 Then
                                    Prozess.Kill()
                                    System.Threading.Thread.Sleep(500)
                                    Exit For
                                Else
                                    ' B_FONT and F1 are shown again before returning here.
                                    B_FONT.Visible = True
                                    F1.Visible = True
                                    Exit Sub
                                End If

                            End If

                        End If
                    Next


                End Try

                ' nun nochmals prüfen

                Try
                    ' The second delete is the final check. If the file is still locked, the user
                    ' is told and the method returns.
                    File.Delete(ausgabedat)
                Catch ex2 As Exception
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
                    Call ASK()
                    Exit Sub
                End Try
            End If

            Cursor.Current = Cursors.WaitCursor
            ' DruckenAktiv is cleared before the handoff, so the cancel state no longer applies
            ' from this point on.
            DruckenAktiv = False
            Call iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            ' In designer mode, the designer opens on the template with the DataSet just built,
            ' and the method returns without output or summary.
            If LLDesignerAufrufen Then 'Designer aufrufen und Vorlage editieren
                Call L_LLDESIGNER("", _Vorlage)
                B_FONT.Visible = True
                F1.Visible = True
                Exit Sub
            End If

            Call iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            Dim LLRUFEN As New LLAufruf

            ' Starten receives the license, the user, the full template path, the DataSet and its
            ' KOPF data member, the List project type, the AsVariables master mode, the chosen
            ' format and the output path. A False result produces the error message, which
            ' includes the output path.
            If Not LLRUFEN.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, _Vorlage, _
                                   LLDRUCK, "KOPF", combit.Reporting.LlProject.List, _
                                   combit.Reporting.LlAutoMasterMode.AsVariables, _FORMAT, ausgabedat _
                                   ) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                PutItemID(ASKText, "T2", CStr(ausgabedat))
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
                Call ASK()
                B_FONT.Visible = True
                F1.Visible = True
                Exit Sub
            Else
                'Frage, ob die Datei weiterverarbeitet werden soll:
                If CB_PDF.Checked And WORD_Aufruf Then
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
                    Call ASK()

                    If DollarStatus = 2 Then
                        'wenn pdf bearbeitet werden soll
                        Try
                            ' The path is wrapped in quotes so that spaces in it survive. Because
                            ' ausgabedat ends in ".PDF" and the check is done on the lowercased
                            ' string, the first branch runs and the name is passed unchanged.
                            If ausgabedat.ToLower.IndexOf(".pdf") >= 0 Then Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & ausgabedat & Chr(34)) Else Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & ausgabedat & ".pdf" & Chr(34))

                        Catch ex As Exception
                            Dim myST As New StackTrace()
                            Dim F As New Fehlermeldung(myST, ex, False)
                        End Try
                    End If
                End If

            End If
        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim F As New Fehlermeldung(myST, ex, False)
            B_FONT.Visible = True
            F1.Visible = True
            Exit Sub
        End Try

        ' The summary count is the number of rows fetched from KASGER. When AnzahlHinweise is not
        ' zero, a second line gives that count and the log is opened.
        If AnzahlHinweise = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(dtDRUCK.Rows.Count) & "' Gerätedaten gedruckt.")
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
            PutItemID(ASKText, "BI", "I")                       ' Information
            DollarStatus = 0
            Call ASK()
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(dtDRUCK.Rows.Count) & "' Gerätedaten gedruckt.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Bei '" & AnzahlHinweise & "' Geräten wurden Fehler und/oder Hinweise protokolliert!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")                       ' Information
            DollarStatus = 0
            Call ASK()

            ' Protokoll-Datei öffnen, damit man diese sofort sehen kann
            Dim path As String = TMPDIR & "\022_" & AppVar.BENUTZER & ".txt"
            Dim sw As StreamWriter = File.CreateText(path)
            sw.Write("Druckprotokoll: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
            For Each r As DataRow In dtPROTO.Rows
                sw.Write(r("TEXT") & vbNewLine)
            Next

            ' The writer is closed before Notepad is started, so the content is flushed to disk
            ' when Notepad reads it.
            sw.Close()
            Process.Start("notepad.exe", path)
        End If

        ' The hidden controls are shown again only after the whole summary sequence has finished.
        B_FONT.Visible = True
        F1.Visible = True
    End Sub

#Region "Listlabel Designer"
    ''' <summary>
    ''' Opens the List &amp; Label designer on the template path, bound to LLDRUCK with the KOPF
    ''' data member, the AsVariables master mode and the List project type, matching what Starten
    ''' receives. A failure while creating the ListLabel object is reported and the method returns.
    ''' A failure during design is shown in a message that includes the exception text. The Finally
    ''' block disposes the object if it was created.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        ' aufruf der Designers für die Listvorlage
        Dim ll As combit.Reporting.ListLabel = Nothing
        Try
            ' ----------------------------------------------------- Erzeugen des LL-Objekts
            Try
                ll = New combit.Reporting.ListLabel
                ll.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim myST As New StackTrace()
                Dim F As New Fehlermeldung(myST, ex, False)
                Exit Sub
            End Try
            ' Storage compression is switched on before the data binding and the call to Design.
            ll.CompressStorage = True


            ' ----------------------------------------------------- Vorlagen- und Datendatei festlegen
            ll.DataSource = LLDRUCK

            ll.DataMember = "KOPF"

            ll.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
            ll.AutoDialogTitle = "Vorlagen-Name: GE022..."
            ll.AutoProjectType = combit.Reporting.LlProject.List
            ll.AutoProjectFile = _vorlage
            ' Because the file selection dialog is turned off, the designer opens the file given
            ' in AutoProjectFile directly, without letting the user pick another template.
            ll.AutoShowSelectFile = False
            ll.Design()
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
            Call ASK()
        Finally
            If Not ll Is Nothing Then ll.Dispose()
        End Try


    End Sub

#End Region
End Class
