' Builds the closing rows of a print data set and sends it to the report engine. It adds total
' rows for net, VAT and gross (or blank lines to fill in), and can add a cover-letter section. It
' links the header table to the position rows and chooses an output format and file name. The file
' goes to a temporary or project folder, and a viewer that still holds an old copy can be closed.
' After printing it shows the result, can pass the PDF on for editing, and can hand it to a mail
' routine with recipients taken from the BIANZ grid.
Imports System.Math
Imports GL
Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Druck"
    Private Sub L_DRUCK_ENDE()
        Dim dra As DataRow
        Dim strDruckname As String
        Dim gpmwst As Decimal

        ' ASKText is the shared buffer for every ASK dialog below, and each dialog refills all
        ' T0–T5, B0–B5 and BI keys before ASK is called.
        ASKText = ""

        ' VAT is rounded to two decimals with midpoints away from zero. For example, gpn 1234.56
        ' at mwst_satz 19 gives 234.5664, which rounds to 234.57, so gpb is 1469.13. The fields
        ' gpn, gpm and gpb are changed only when CB_AUFTRAG is checked.
        If CB_AUFTRAG.Checked = True Then
            gpmwst = Math.Round((gpn * mwst_satz) / 100, 2, MidpointRounding.AwayFromZero)
            gpb = gpn + gpmwst
            gpm = gpmwst
        End If

        ' Each summary row is tagged with the current Verbindung so the later relation can attach
        ' it to its header row. GRUPPE 450, 460 and 470 carry net, VAT (with rate in PR) and
        ' gross.
        dra = LLDRUCK.Tables("POSITION").NewRow
        dra("Verbindung") = Verbindung
        dra("GRUPPE") = "450"
        If CB_AUFTRAG.Checked = True Then
            ' The "###,###,##0.00" format always shows at least one integer digit and two
            ' decimals, so zero prints as 0.00. Group and decimal separators follow the current
            ' culture.
            dra("GP") = gpn.ToString("###,###,##0.00")
        Else
            ' Without an order amount, a line of underscores goes into GP in place of a number,
            ' and the same happens for the 460 and 470 rows.
            dra("GP") = "____________________"
        End If
        LLDRUCK.Tables("POSITION").Rows.Add(dra)

        dra = LLDRUCK.Tables("POSITION").NewRow
        dra("Verbindung") = Verbindung
        dra("GRUPPE") = "460"
        If CB_AUFTRAG.Checked = True Then
            dra("GP") = gpm.ToString("###,###,##0.00")
            dra("PR") = mwst_satz.ToString("##0.00")
        Else
            dra("GP") = "____________________"
        End If
        LLDRUCK.Tables("POSITION").Rows.Add(dra)

        dra = LLDRUCK.Tables("POSITION").NewRow
        dra("Verbindung") = Verbindung
        dra("GRUPPE") = "470"
        If CB_AUFTRAG.Checked = True Then
            dra("GP") = gpb.ToString("###,###,##0.00")
        Else
            dra("GP") = "____________________"
        End If
        LLDRUCK.Tables("POSITION").Rows.Add(dra)

        ' The 490 row is added in every case and only Verbindung and GRUPPE are set.
        dra = LLDRUCK.Tables("POSITION").NewRow
        dra("Verbindung") = Verbindung
        dra("GRUPPE") = "490"
        LLDRUCK.Tables("POSITION").Rows.Add(dra)

        ' The cover-letter section is built when CB_ANSCH is checked or when CB_AUFTRAG is
        ' unchecked. Verbindung must be set before L_DEF_KOP and L_DEF_ANS are called.
        If CB_ANSCH.Checked = True Or CB_AUFTRAG.Checked = False Then
            Verbindung = "Anschreiben"
            L_DEF_KOP()
            L_DEF_ANS()

            Try
                ' If adding relation "V1" throws, for instance because a relation of that name
                ' already exists in LLDRUCK, the error is reported and the whole print is
                ' abandoned.
                LLDRUCK.Relations.Add(New DataRelation("V1", dtKOPF.Columns("Verbindung"), dtANSCH.Columns("Verbindung")))
            Catch ex As Exception
                Dim strFTÜbersetzen As New System.Diagnostics.StackTrace
                Dim imyobjFehler As New GL.Fehlermeldung(strFTÜbersetzen, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Verbindung is reset to "Position" after the letter section so the next L_DEF_KOP call
        ' runs with the value used for the position link "V0".
        Verbindung = "Position"
        L_DEF_KOP()

        Try
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSITION.Columns("Verbindung")))
        Catch ex As Exception
            Dim strFTÜbersetzen As New System.Diagnostics.StackTrace
            Dim imyobjFehler As New GL.Fehlermeldung(strFTÜbersetzen, ex, False, "")
            Exit Sub
        End Try
        ' L_ANZFE runs only when anzfe is positive, after both relations are in place.
        If anzfe > 0 Then L_ANZFE()
        strDruckname = ""
        Try
            ' The check order sets the precedence: PDF, then CB_VOR (file), then spreadsheet, then
            ' CB_DRW (user-defined), and otherwise the printer. The Standard start value is always
            ' overwritten.
            Dim prozessart As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.Standard
            If CB_PDF.Checked = True Then
                prozessart = GL.LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked = True Then
                prozessart = GL.LLAufruf.CLSAusgabeFormat.Datei
            ElseIf CB_EXL.Checked = True Then
                prozessart = GL.LLAufruf.CLSAusgabeFormat.EXCEL
            ElseIf CB_DRW.Checked = True Then
                prozessart = GL.LLAufruf.CLSAusgabeFormat.UserDefinedOutput
            Else
                prozessart = GL.LLAufruf.CLSAusgabeFormat.Drucker
            End If
            ' The template folder is stored in the shared GL variable before the engine is
            ' started.
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' Only the text before the first "-->" names the template. For example, "ABC-->Text"
            ' gives DRUCKVORLAGEN\ABC.LST, and a value without "-->" is used whole.
            Dim innenbez() As String = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
            Dim strVorlage As String = DRUCKVORLAGEN & "\" & innenbez(0) & ".LST"


            ' BEZ becomes part of a file name, so "/" and "|" are replaced with "-" (for example
            ' "A/B|C" becomes "A-B-C"). The cleaned value is written back into the grid cell
            ' itself.
            If GWANZ.ActiveRow.Cells("BEZ").Value.IndexOf("/") >= 0 Or GWANZ.ActiveRow.Cells("BEZ").Value.IndexOf("|") >= 0 Then
                GWANZ.ActiveRow.Cells("BEZ").Value = GWANZ.ActiveRow.Cells("BEZ").Value.Replace("/", "-").Replace("|", "-")  'ist wegen der Nutzung zum benennen von Dateien und Ordnern (NICHT ERLAUBTDES ZEICHEN)
            End If

            ' The temporary folder is used unless a project folder is set and CB_BA is checked.
            ' The temporary name is fixed per GNR, BEZ and user, so an older file of the same name
            ' must be removed first.
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                strDruckname = TMPDIR & "KAL280_" & GWANZ.ActiveRow.Cells("GNR").Value & "_" & GWANZ.ActiveRow.Cells("BEZ").Value & "_" & AppVar.BENUTZER & ".PDF"
                If System.IO.File.Exists(strDruckname) = True Then
                    ' Deleting fails while another program holds the file open. That is handled by
                    ' the search below for a viewer window.
                    Try
                        System.IO.File.Delete(strDruckname)
                    Catch ex As Exception

                        ' Only processes with a main window are checked. A process matches when
                        ' its name contains "acrord32" or appears as a substring of PDFVIEWER or
                        ' PDFVIEWER_USER.
                        For Each prozess As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses
                            If prozess.MainWindowHandle <> IntPtr.Zero Then
                                If prozess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(prozess.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(prozess.ProcessName.ToLower) >= 0 Then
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
                                    ' DollarStatus is cleared before ASK, and ASK sets it from the
                                    ' chosen button. Here 1 (first button) kills the process and
                                    ' anything else cancels the whole print.
                                    DollarStatus = 0
                                    ASK()
                                    If DollarStatus = 1 Then
                                        prozess.Kill()
                                        ' The half-second pause gives the killed viewer time to
                                        ' release the file before the second delete attempt. Only
                                        ' the first matching process is asked about.
                                        System.Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next

                    End Try
                    ' A second delete attempt runs whether or not a viewer was found. If it still
                    ' fails, the print stops with an error dialog.
                    Try
                        System.IO.File.Delete(strDruckname)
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
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End Try
                End If
            Else

                ' Each part of the timestamp is padded to two digits (month 3 becomes "03"),
                ' giving the form year_MM_DD__HH_mm_ss. Names therefore sort by time and repeated
                ' prints do not collide unless they fall in the same second.
                Dim n As Integer = 0
                Dim jetzt As DateTime = DateTime.Now

                Dim mstr As String = jetzt.Month
                n = mstr.Length
                If n = 1 Then mstr = 0 & mstr
                Dim dstr As String = jetzt.Day
                n = dstr.Length
                If n = 1 Then dstr = 0 & dstr
                Dim hstr As String = jetzt.Hour
                n = hstr.Length
                If n = 1 Then hstr = 0 & hstr
                Dim minstr As String = jetzt.Minute
                n = minstr.Length
                If n = 1 Then minstr = 0 & minstr
                Dim sstr As String = jetzt.Second
                n = sstr.Length
                If n = 1 Then sstr = 0 & sstr
                Dim strZeitStempel As String = jetzt.Year & "_" & mstr & "_" & dstr & "__" & hstr & "_" & minstr & "_" & sstr
                ' With tsm_BIEBA checked, bi_name1 with all dots removed is added after BEZ. This
                ' project-folder name has no extension, unlike the temporary name.
                If tsm_BIEBA.Checked = True Then
                    Dim gcn = bi_name1.Replace(".", "")
                    strDruckname = BAUAKTE_PROJEKT & "\" & strZeitStempel & "_Ausschreibung_[280]_" & GWANZ.ActiveRow.Cells("GNR").Value & "_" & GWANZ.ActiveRow.Cells("BEZ").Value & "_" & gcn & "_" & "[" & AppVar.BENUTZER & "]"
                Else
                    strDruckname = BAUAKTE_PROJEKT & "\" & strZeitStempel & "_Ausschreibung_[280]__" & GWANZ.ActiveRow.Cells("GNR").Value & "_" & GWANZ.ActiveRow.Cells("BEZ").Value & "_" & "[" & AppVar.BENUTZER & "]"
                End If

                ' If the project folder cannot be created, strDruckname is left empty and printing
                ' continues with that empty name.
                If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                    Try
                        System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                    Catch ex As Exception
                        strDruckname = ""
                    End Try
                End If
            End If

            ' A path typed in BA_ANZ overrides either name chosen above. An existing "<path>.pdf"
            ' must be deletable, otherwise the print stops.
            If CB_PFAD.Checked = True And BA_ANZ.Value <> "" Then
                If System.IO.File.Exists(BA_ANZ.Value & ".pdf") Then
                    Try
                        System.IO.File.Delete(BA_ANZ.Value & ".pdf")
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Ausgabendatei existiert bereits und konnte nicht gelöscht werden (Anzeige aktiv?).")
                        PutItemID(ASKText, "T1", "Löschen Sie die Datei bitte manuell oder beenden Sie die Anzeige.")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Dateiname: " & BA_ANZ.Value & ".PDF")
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
                        Exit Sub
                    End Try

                End If
                strDruckname = BA_ANZ.Value & ".PDF"
            End If

            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode the template opens for editing instead of printing, and the tables
            ' and data set are disposed afterwards.
            If LLDesignerAufrufen = True Then
                L_LLDESIGNER("", strVorlage)
                dtKOPF.Dispose()
                dtPOSITION.Dispose()
                LLDRUCK.Dispose()
            Else
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()

                Dim myLLAufruf As New GL.LLAufruf
                ' The engine's own mail dialog is set up only when CB_EM is checked and
                ' tsm_OUTLOOK is not. The other mail path runs after printing, further down.
                If CB_EM.Checked = True And tsm_OUTLOOK.Checked = False Then
                    Try
                        Dim strEmailBetreff As String
                        Dim Emailversand As GL.LLAufruf.structEmailVersand

                        Emailversand = New GL.LLAufruf.structEmailVersand
                        Emailversand.EmailCC = ""
                        Emailversand.EmailBCC = ""
                        Emailversand.EmailVersand = True
                        Emailversand.EmailEmpfaenger = mail_an
                        ' The subject reads the first row of dtKABPRO, so that table needs at
                        ' least one row here. Otherwise the outer handler below shows its message.
                        strEmailBetreff = "Preisanfrage: " & GLModule.iBSStr(PROJEKT_NR).Trim() & " - " & GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim()
                        Emailversand.EmailBetreff = strEmailBetreff

                        Try
                            ' A missing or unreadable letter file is reported, and mail setup
                            ' continues with no body text.
                            Emailversand.EmailText = System.IO.File.ReadAllText(PfadnameMail)
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!")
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
                            Emailversand.EmailText = Nothing
                        End Try

                        Emailversand.EmailMitDialog = True 'True ruft nach dem druck den mail dialog auf
                        myLLAufruf.InitEmailVersand(Emailversand)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!")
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
                    End Try
                End If

                ' Starten receives the data set with "KOPF" as the master table, the chosen output
                ' format and the target name. False means no output was produced, and the name is
                ' shown to help locate the problem.
                If myLLAufruf.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo, GL.iBSVariable.GLDLLVar.Benutzer, strVorlage, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsFields, prozessart, strDruckname) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(ASKText, "T2", strDruckname)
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
                    ' The name is wrapped in quotes so paths with spaces reach PDF_Anzeige as a
                    ' single argument.
                    PDF_Anzeige("A", """" & strDruckname & """")

                    ' The offer to open the PDF for further editing appears only for PDF output
                    ' when WORD_Aufruf is set. In this dialog the second button ("Ja") returns 2.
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
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                ' Names without ".pdf" anywhere in them, such as project-folder
                                ' names, get ".pdf" appended so the editor receives the file name
                                ' with its extension.
                                If strDruckname.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", """" & strDruckname & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & strDruckname & ".pdf""")
                                End If
                            Catch ex As Exception
                                Dim strFTÜbersetzen As New System.Diagnostics.StackTrace
                                Dim imyobjFehler As New GL.Fehlermeldung(strFTÜbersetzen, ex, False, "")
                            End Try
                        End If
                    End If
                End If

                ' For the second mail path the PDF must exist before it is handed on, so the code
                ' first waits for the file.
                If CB_EM.Checked = True And tsm_OUTLOOK.Checked = True Then
                    Dim verzz_z As Integer = 0
                    Dim pdffile As String = ""
                    ' ".pdf" in any case is recognised. Any other name gets ".pdf" appended.
                    If strDruckname.ToLower.IndexOf(".pdf") >= 0 Then
                        pdffile = strDruckname
                    Else
                        pdffile = strDruckname & ".pdf"
                    End If


                    ' The file is checked about once a second. After eleven failed checks (roughly
                    ' 11 s) a timeout message is shown, the loop ends and mailing still continues.
                    Do
                        If System.IO.File.Exists(pdffile) Then
                            Exit Do
                        Else
                            System.Threading.Thread.Sleep(1000)
                            verzz_z += 1
                            If verzz_z > 10 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Zeitüberschreitung beim Überprüfen auf Vorhandensein von:")
                                PutItemID(ASKText, "T1", pdffile)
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
                                Exit Do
                            End If
                        End If
                    Loop

                    'jetzt wird geguckt ob in der liste Empfänger eingetragen sind, diese werden in BCC eingetragen.
                    Try
                        ' The first row flagged BCC becomes the main recipient mail_an, and its
                        ' flag is cleared so the next loop leaves it out. With rows a(BCC), b and
                        ' c(BCC), mail_an is a and mailBCC is c. The cleared flag stays in the
                        ' grid.
                        For v As Integer = 0 To BIANZ.Rows.Count - 1
                            If GLModule.iBSBool(BIANZ.Rows(v).Cells("BCC").Value) = True Then
                                mail_an = GLModule.iBSStr(BIANZ.Rows(v).Cells("mai").Value).Trim
                                BIANZ.Rows(v).Cells("BCC").Value = False
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                    End Try

                    Dim mailBCC As String = ""
                    Try
                        ' All remaining flagged addresses are joined with ";". Errors in either
                        ' loop are swallowed, so mailing continues with whatever was collected.
                        For v As Integer = 0 To BIANZ.Rows.Count - 1
                            If BIANZ.Rows(v).Cells("BCC").Value = True Then
                                If mailBCC = "" Then
                                    mailBCC = BIANZ.Rows(v).Cells("mai").Value
                                Else
                                    mailBCC = mailBCC & ";" & BIANZ.Rows(v).Cells("mai").Value
                                End If
                            End If
                        Next
                    Catch ex As Exception
                    End Try

                    ' OUTMAIL reports problems through DollarStatus. In the checks below, -1 means
                    ' the letter file, -2 the PDF attachment and -3 the extra attachment
                    ' PfadnameAnhang.
                    KASOUT.OUTMAIL(mail_an, strDruckname, PfadnameMail, PfadnameAnhang, "Projekt: " & GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim(), mailBCC)
                    If DollarStatus = -1 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!")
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
                    ElseIf DollarStatus = -2 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Kann den Mailanhang:" & vbCrLf & strDruckname & ".PDF" & vbCrLf & "nicht finden!")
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
                    ElseIf DollarStatus = -3 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zusatzdatei für den eMailanhang '" & PfadnameAnhang & "' ist nicht vorhanden!")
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
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception not handled earlier in the print path ends here, where it is passed to
            ' the shared error reporter with a stack trace.
            Dim strFTÜbersetzen As New System.Diagnostics.StackTrace
            Dim imyobjFehler As New GL.Fehlermeldung(strFTÜbersetzen, ex, False, "")
        End Try
    End Sub
#End Region
End Class
