' Produces the invoice printout for the KAL380 form and then runs the follow-up steps that the
' form's check boxes select. L_AUSGABE first links the header table dtRKOPF to the position table
' dtRPOSI inside the print data set LLDRUCK. It then either opens the report designer or hands
' LLDRUCK to GL.LLAufruf.Starten, which sends the output to a PDF file, a preview or the default
' printer. After a successful run it can open the PDF in a word processor, finish
' ZUGFeRD/XRechnung output, and, for one customer abbreviation, copy the PDF into the document
' directory and open the KABBU300 booking form. Every user dialog goes through the shared
' ASKText/DollarStatus pair and ASK.
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.IO
Imports System.Data.SqlClient
Imports GL
Imports GL.iBSVariable



Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm



    ''' <summary>
    ''' Runs the whole output chain in order: set up the relation, choose the format and template,
    ''' print, run the follow-up steps, then write the optional hand-over protocol.
    ''' </summary>
    Private Sub L_AUSGABE()

        ' Header and position rows are joined on the column "Rechnungsnummer.Verteiler". If adding
        ' the relation fails, the error is logged and nothing is printed.
        Try
            'Beziehungs Definition
            LLDRUCK.Relations.Add("Rechnungskopf-->Rechnungsdaten", _
                                     dtRKOPF.Columns("Rechnungsnummer.Verteiler"), _
                                     dtRPOSI.Columns("Rechnungsnummer.Verteiler"))

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
            'kann bei erneutem Aufruf passieren
        End Try
        Dim _Ausgabe As GL.LLAufruf.CLSAusgabeFormat

        Dim LogoPath As String, TiteltextPDF As String
        Dim us As String()

        Try


            ' Default output is PDF. In the branch below, PDF wins when both check boxes are
            ' ticked, and the default printer is used when neither is.
            _Ausgabe = GL.LLAufruf.CLSAusgabeFormat.PDF

            'neu lt. Anfrage Dokument für Linux!
            If CB_PDF.Checked = True Then
                _Ausgabe = GL.LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked = True Then
                _Ausgabe = GL.LLAufruf.CLSAusgabeFormat.Vorschau
            Else
                _Ausgabe = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker
            End If

            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

            ' The template name is the part of the dropdown value before "-->". For example,
            ' "RECHNUNG-->Rechnung A4" gives DRUCKVORLAGEN\RECHNUNG.LST. A value without the
            ' separator is used whole.
            us = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            LogoPath = DRUCKVORLAGEN & "\" & us(0) & ".LST"


            '-----------------------------------------
            TiteltextPDF = ""

            'hier setzen, sonst keine Sanduhr
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            ' In designer mode the tables and LLDRUCK are disposed and the method returns at once.
            ' The status text set above is not cleared on this path.
            If LLDesignerAufrufen = True Then
                L_LLDESIGNER("", LogoPath)

                'Dieses Objekt wurde im Sub L_LLDESIGNER forciert geöffnet
                dtRKOPF.Dispose()
                dtRPOSI.Dispose()
                LLDRUCK.Dispose()
                Exit Sub
            End If

            '-------------------------------------------
            Dim LL As New GL.LLAufruf
            'nur beim Kunden SOLDEVEL
            If GLDLLVar.KundenKuerzel = "SOLDEVEL" And TiteltextPDF = "" And CB_PDF.Checked = True Then
                TiteltextPDF = TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF"
            End If

            ' PDF output always goes to TMPDIR\KAL380_<user>.PDF, so every user writes over their
            ' own previous print. For example, user MUSTER gets TMPDIR\KAL380_MUSTER.PDF.
            If TiteltextPDF = "" And CB_PDF.Checked = True Then
                TiteltextPDF = TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF"  'Alle Pg. = DruckDat.

            End If

            ' The old PDF is deleted so that Starten writes a fresh file. If deletion fails, for
            ' example because the file is locked, a time stamp is added to the name instead. If
            ' building that name fails too, the old name is kept.
            If File.Exists(TiteltextPDF) = True Then
                Try
                    'PDF-Datei löschen
                    File.Delete(TiteltextPDF)
                Catch exTITEL As Exception
                    Try
                        '---- Name der PDF-Datei ohne Erweiterung: 
                        Dim Idx As Integer = TiteltextPDF.ToLower.IndexOf(".pdf")
                        Dim Sdum As String = TiteltextPDF.Substring(0, Idx)
                        'Zeitmarke anfügen:
                        Dim Zeitmarke As String = GLModule.ZeitMarke()
                        ' Colons and spaces are not allowed in a file name, so a stamp part like
                        ' "14:05:09" becomes "14.05.09" and a space becomes "_".
                        Zeitmarke = Zeitmarke.Replace(":", ".")
                        Zeitmarke = Zeitmarke.Replace(" ", "_")
                        TiteltextPDF = Sdum & "_" & Zeitmarke & ".PDF"
                    Catch exidx As Exception

                    End Try
                End Try
            End If
            '-----------------------------------------------------------------------------
            ' Neuter Speicherort für PDF-Datei, Prüfung auf Existenz des Pfadstrings
            ' ist im Sub erfolgt - Rückgabe durch TiteltextPDF (Byref)

            If LL.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, _
                            LogoPath, LLDRUCK, _
                            "RKOPF", _
                            combit.Reporting.LlProject.List, _
                            combit.Reporting.LlAutoMasterMode.AsVariables, _
                            _Ausgabe, TiteltextPDF) = False Then

                ' Starten failed. The dialog lists the PDF path, and Exit Try then jumps past the
                ' word-processor, ZUGFeRD and document-directory steps straight to clearing the
                ' status text. ASKText is filled with keyed items: T0–T5 are text lines, B0–B5 are
                ' button captions and BI is the icon code. DollarStatus is reset to 0 before ASK.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                PutItemID(ASKText, "T2", TiteltextPDF)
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
                Exit Try


            Else

                'mit der Frage 'ZUGFeRD' wird schon vorher bearbeitet!
                If CB_PDF.Checked = True And CB_ZUG.Checked = False And CB_XRECHNUNG.Checked = False And WORD_Aufruf = True Then
                    '---------------------------------------übernahme direkt  in WORD zur Weiterbearbeitung.
                    ASKText = ""
                    ' This offer appears only for a plain PDF, with no ZUGFeRD or XRechnung
                    ' output, and only when WORD_Aufruf is set.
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
                    ' A value of 2 is taken as the second button, "Ja". The later dialog treats 1
                    ' as its first button in the same way.
                    If DollarStatus = 2 Then

                        Try
                            ' Adds ".pdf" if it is missing. The path is quoted so that folders
                            ' with spaces reach the program as one argument. A failed start is
                            ' only logged.
                            If TiteltextPDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & TiteltextPDF & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & TiteltextPDF & ".pdf""")
                            End If

                        Catch exwinw As Exception
                            Dim st As New StackTrace(True)
                            Dim f As New Fehlermeldung(st, exwinw)
                        End Try
                    End If
                End If
            End If

            ''----------------------------------------------------------------------------
            If CB_ZUG.Checked = True Or CB_XRECHNUNG.Checked = True Then
                ' The e-invoice finishing step runs only after a successful print.
                L_ZUGFeRD_Ende(BAUAKTE)
            End If


            ' Only for this customer abbreviation and PDF output. An empty directory setting shows
            ' a note. A directory that does not exist is skipped without a message, and any
            ' exception while checking it shows the "kein Verzeichnis" dialog.
            If GLDLLVar.KundenKuerzel = "SOLDEVEL" And CB_PDF.Checked = True Then
                'BEI ELO: in das ELO-Dokumentenverzeichnis übernehmen.
                If iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das 'ELO' DokumentenVerzeichnis ist nicht definiert!")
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
                    Try

                        If Directory.Exists(iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim) = True Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Soll der Rechnungsdruck in das ELO-Dokumentenverzeichnis übernommen werden?")
                            PutItemID(ASKText, "T1", "Anschließend kann ein Buchungssatz erstellt werden.")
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
                                Try
                                    ' Removes an earlier copy first, ignoring errors, because
                                    ' File.Copy without overwrite fails when the target exists.
                                    ' The target name is the trimmed NUMMER of the first dtKABRKO
                                    ' row plus "_ALF.PDF", so " 4711 " gives 4711_ALF.PDF.
                                    File.Delete(iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_ALF.PDF")
                                Catch ex As Exception
                                End Try

                                ' Makes sure the source path ends in a PDF extension before
                                ' copying.
                                If TiteltextPDF.ToLower.IndexOf(".pdf") >= 0 Then
                                Else
                                    TiteltextPDF = TiteltextPDF & ".PDF"
                                End If

                                File.Copy(TiteltextPDF, iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_ALF.PDF")
                                '----------------übergabeString
                                PutItemID(VerbindungsOffizier, "RN", iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim)
                                ' VerbindungsOffizier passes the invoice number (RN) and the
                                ' copied file path (PF) to KABBU300. It is cleared again once the
                                ' form closes.
                                PutItemID(VerbindungsOffizier, "PF", iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_ALF.PDF")

                                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                                BKR_300 = KABRK300_BKR
                                Dim frm As New KABBU300
                                With frm
                                    .ShowInTaskbar = False
                                    Try
                                        ' The form is disabled while the modal booking form is
                                        ' open. Finally re-enables it even if showing the dialog
                                        ' throws.
                                        Me.Enabled = False
                                        .ShowDialog()
                                        .Dispose()
                                    Catch ex As Exception
                                        Dim st As New StackTrace(True)
                                        Dim f As New Fehlermeldung(st, ex)
                                        Exit Sub
                                    Finally
                                        Me.Enabled = True
                                    End Try
                                End With
                                VerbindungsOffizier = ""
                            End If
                        End If

                        '-----------------------


                    Catch exdir As Exception
                        Dim st As New StackTrace(True)
                        Dim f As New Fehlermeldung(st, exdir)

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das 'ELO' DokumentenVerzeichnis ist kein Verzeichnis!!")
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
                    End Try
                End If
            End If

            '----------------------------

        Catch ex As Exception
            ' Any unexpected error is logged and the method ends, so the status text stays set and
            ' the protocol below is not written.
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        iBS_SetStatusText("")
        Refresh()

        ' This step also runs after a failed print, because Exit Try lands just above it.
        ' File.CreateText overwrites TMPDIR\KAL380_OUTLOOK<user>.txt, with no separator before the
        ' user name. Each TEXT value from dtPROTO is written on its own line, and the file is then
        ' opened in the text editor.
        If CB_EMAIL.Checked = True And tsm_Proto.Checked = True Then
            Dim DText As String
            DText = TMPDIR & "\KAL380_OUTLOOK" & AppVar.BENUTZER & ".txt"
            Dim SR As StreamWriter = File.CreateText(DText)
            SR.Write("Protokoll Outlookübergabe: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            For Each row As DataRow In dtPROTO.Rows
                SR.Write(row.Item("TEXT") & vbCrLf)
            Next
            SR.Close()
            System.Diagnostics.Process.Start("notepad.exe", DText)
        End If
    End Sub
End Class
