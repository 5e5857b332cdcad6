' Exports the positions shown in grid OZANZ to an Excel sheet, a PDF or both. The menu handler
' tsm_EXCEL_Click can ask whether to also file the output in the project's Bauakte folder, or to
' edit it first, and then calls L_EXCEL. L_EXCEL copies OZANZ into a DataTable whose columns are
' all strings and binds it to grid DRANZ. The export then reads DRANZ, not OZANZ, so what DRANZ
' holds is what reaches the files. Every dialog goes through the shared ASKText, ASK() and
' DollarStatus, and DRANZ_MERKER carries the edit choice from the handler into L_EXCEL.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSControlXP
Imports CYLARIA.ENTW.iBS.iBSCom
Imports CYLARIA.ENTW.iBS.iBSFilter
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports IBS = CYLARIA.ENTW.iBS.iBSFilter.iBSFilter.FilterParam.iBSFilterSearchOperator

Partial Friend Class KABPF220
    Inherits iBSForm
#Region "Locale Variablen"

#End Region

    ''' <summary>
    ''' DRANZ_MERKER is cleared first so an edit request from an earlier click cannot carry over
    ''' into this export. Without a Bauakte project the export runs at once with an empty folder
    ''' argument; otherwise the user is asked first.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        DRANZ_MERKER = False
        If BAUAKTE_PROJEKT = "" Then
            Call L_EXCEL("")
        Else
            ' The prompt is built in ASKText as keyed items: T0 to T5 are text lines, with T2
            ' carrying the project path, and B0 to B5 are button captions. Because DollarStatus is
            ' zeroed before ASK(), a dialog that sets no status falls into the final Else and
            ' returns.
            ASKText = "" : PutItemID(ASKText, "T0", "Soll die Positionen mit den Neuen EP's zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", BAUAKTE_PROJEKT) : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Nein") : PutItemID(ASKText, "B2", "Ausgabe bearbeiten") : PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : DollarStatus = 0 : ASK()
            ' Status 1 passes the project folder, so L_EXCEL also writes into the Bauakte. Status
            ' 2 exports to TMPDIR only. Status 3 also sets DRANZ_MERKER, which makes L_EXCEL show
            ' the grid for editing instead of exporting.
            If DollarStatus = 1 Then
                Call L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                Call L_EXCEL("")
            ElseIf DollarStatus = 3 Then
                DRANZ_MERKER = True
                Call L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' _ba is only tested for being empty; when it is not, the folder and file name are built from
    ''' BAUAKTE_PROJEKT itself. The method always rebuilds DRANZ from OZANZ first, then either opens
    ''' the edit panel or writes the files.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)
        ' Every column is a String, so numbers are fixed in their display format here: Excel and
        ' PDF receive text with fixed decimals rather than numeric cells, and the KURZ cells later
        ' accept string members such as Length.
        Dim TA As New DataTable
        TA.TableName = "POANZ"
        TA.Columns.Add("DROZ", GetType(String))
        TA.Columns.Add("LVME", GetType(String))
        TA.Columns.Add("ME__", GetType(String))
        TA.Columns.Add("KURZ", GetType(String))
        TA.Columns.Add("EPK_", GetType(String))
        TA.Columns.Add("FAK_", GetType(String))
        TA.Columns.Add("EPZ_", GetType(String))
        TA.Columns.Add("GP__", GetType(String))
        TA.Columns.Add("NEP_", GetType(String))

        Dim L_DROZ As String : L_DROZ = ""
        Dim L_ME__ As String : L_ME__ = ""
        Dim L_KURZ As String : L_KURZ = ""
        Dim L_NEP_ As String : L_NEP_ = ""
        Dim L_LVME As Decimal : L_LVME = 0
        Dim L_EPK_ As Decimal : L_EPK_ = 0
        Dim L_FAK_ As Decimal : L_FAK_ = 0
        Dim L_EPZ_ As Decimal : L_EPZ_ = 0
        Dim L_GP__ As Decimal : L_GP__ = 0

        Dim ROW As UltraGridRow
        For Each ROW In OZANZ.Rows
            ' Each row is activated and selected while it is read and released afterwards, so the
            ' loop leaves no OZANZ row selected by this code.
            ROW.Activated = True : ROW.Selected = True
            L_DROZ = iBSStr(ROW.Cells("DROZ").Value).Trim
            L_ME__ = iBSStr(ROW.Cells("ME__").Value).Trim
            L_KURZ = iBSStr(ROW.Cells("KURZ").Value).Trim
            L_NEP_ = iBSStr(ROW.Cells("NEP_").Value).Trim

            L_LVME = iBSDec(ROW.Cells("LVME").Value)
            L_EPK_ = iBSDec(ROW.Cells("EPK_").Value)
            L_FAK_ = iBSDec(ROW.Cells("FAK_").Value)
            L_EPZ_ = iBSDec(ROW.Cells("EPZ_").Value)
            L_GP__ = iBSDec(ROW.Cells("GP__").Value)

            ' Formats follow the current culture's separators. An LVME of 1234.5 becomes 1,234.500
            ' with English symbols or 1.234,500 with German ones, and a FAK_ of 1.25 becomes
            ' 1.250000. Zero still prints as 0.000 because the digit before the decimal point is a
            ' 0 placeholder.
            TA.Rows.Add(New Object() {L_DROZ, L_LVME.ToString("###,###,##0.000"), L_ME__, L_KURZ, L_EPK_.ToString("###,###,##0.00"), L_FAK_.ToString("#0.000000"), L_EPZ_.ToString("###,###,##0.00"), L_GP__.ToString("###,###,##0.00"), L_NEP_})
            ROW.Activated = False : ROW.Selected = False
        Next

        ' Binding replaces whatever DRANZ showed before, so each call starts from the current
        ' OZANZ contents.
        DRANZ.DataSource = TA

        ' With tsm_SW checked, every cell of DRANZ is forced to black text on white before any
        ' output.
        If tsm_SW.Checked Then
            Dim UGR As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim UGC As Infragistics.Win.UltraWinGrid.UltraGridCell
            For Each UGR In DRANZ.Rows
                For Each UGC In UGR.Cells
                    UGC.Appearance.ForeColor = Color.Black
                    UGC.Appearance.BackColor = Color.White
                Next UGC
            Next UGR
        End If

        ' In edit mode the panel is enlarged to 844 by 565 at the form's top-left corner and only
        ' an information dialog is shown. Nothing is written to disk in this branch, because the
        ' export steps sit only in the Else part.
        If DRANZ_MERKER Then
            DRANZ_PANEL.Width = 844
            DRANZ_PANEL.Height = 565
            DRANZ_PANEL.Location = New Point(0, 0)
            DRANZ_PANEL.Show()
            DRANZ.Show()
            Refresh()

            ASKText = "" : PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I") : DollarStatus = 0 : ASK()
        Else
            ' An empty TMPDIR stops the export with an error dialog, even when a Bauakte target
            ' was chosen, because this check comes before the target is decided.
            If TMPDIR = "" Then
                ASKText = "" : PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
            Else
                ' TMPDIR is joined directly to the user name, so it must end in a path separator
                ' for the file to land inside that directory. With no Bauakte target, this
                ' per-user name is reused and overwritten on each export.
                Dim FILENAME_Basis As String : FILENAME_Basis = TMPDIR & AppVar.BENUTZER
                Dim FILENAME_XLS As String : FILENAME_XLS = ""
                Dim FILENAME_PDF As String : FILENAME_PDF = ""

                If _ba = "" Then
                Else
                    'Bauakte zusätzlich mit neuen Einheitspreisen
                    iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...") : Refresh()

                    Dim LAENGE As Integer = 0
                    ' Month, day, hour and minute are padded to two digits by prefixing 0 when the
                    ' text has one character. Month 3 gives 03, hour 9 gives 09 and minute 45
                    ' stays 45, so the stamp reads year_MM_DD__HH_MI and sorts by time.
                    Dim MONAT As String = Date.Now.Month : LAENGE = MONAT.Length : If LAENGE = 1 Then MONAT = 0 & MONAT
                    Dim TAG As String = Date.Now.Day : LAENGE = TAG.Length : If LAENGE = 1 Then TAG = 0 & TAG
                    Dim STUNDE As String = Date.Now.Hour : LAENGE = STUNDE.Length : If LAENGE = 1 Then STUNDE = 0 & STUNDE
                    Dim MINUTE As String = Date.Now.Minute : LAENGE = MINUTE.Length : If LAENGE = 1 Then MINUTE = 0 & MINUTE

                    Dim DATHHMI As String = Date.Now.Year & "_" & MONAT & "_" & TAG & "__" & STUNDE & "_" & MINUTE
                    ' The base name has no extension; .xls or .pdf is added per output, so both
                    ' files of one export share the same stamp and the user suffix in brackets.
                    ' Two exports in the same minute produce the same name, and the earlier file
                    ' is deleted below.
                    FILENAME_Basis = BAUAKTE_PROJEKT & "\" & DATHHMI & "_Positionsliste_mit_Faktoren_[" & AppVar.BENUTZER & "]"
                    ' The folder is created only when it is missing, so the first export into a
                    ' new project also creates its Bauakte folder.
                    If Not IO.Directory.Exists(BAUAKTE_PROJEKT) Then IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' If neither output type is ticked, Excel is switched on, so the export never runs
                ' with no format chosen.
                If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then tsm_EXART_EXCEL.Checked = True

                'Ausgabe Excel
                If tsm_EXART_EXCEL.Checked Then
                    FILENAME_XLS = FILENAME_Basis & ".xls"
                    Try
                        ' An existing file with the same name is removed first. If that fails, the
                        ' user is warned but the export below is still attempted, and any failure
                        ' there goes to Fehlermeldung with the current stack trace.
                        If IO.File.Exists(FILENAME_XLS) Then IO.File.Delete(FILENAME_XLS)
                    Catch ex As Exception

                        ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" & FILENAME_XLS & "'kann nicht geöffnet werden!")
                        PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
                    End Try
                    Try
                        iBS_SetStatusText("Starten von Excel aktiv...[-->" & FILENAME_XLS & "]") : Refresh()
                        UltraGridExcelExporter.Export(DRANZ, FILENAME_XLS)
                        ' The path is wrapped in quote characters (Chr(34)) so that spaces in
                        ' TMPDIR, the project folder or the user name do not split it into several
                        ' arguments.
                        Diagnostics.Process.Start("excel.exe", Chr(34) & FILENAME_XLS & Chr(34))
                    Catch ex As Exception
                        Dim Fehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    End Try
                End If

                'Ausgabe PDF
                If tsm_EXART_PDF.Checked Then
                    FILENAME_PDF = FILENAME_Basis & ".pdf"

                    Try
                        If IO.File.Exists(FILENAME_PDF) Then IO.File.Delete(FILENAME_PDF)
                    Catch ex As Exception

                        ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" & FILENAME_PDF & "'kann nicht geöffnet werden!")
                        PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
                    End Try

                    ' nichts_machen is held True from here while the PDF steps run and is set back
                    ' to False at the end of this block.
                    nichts_machen = True
                    iBS_SetStatusText("Export-->PDF aktiv...[-->" & FILENAME_PDF & "]") : Refresh()

                    Dim REPORT As New Infragistics.Documents.Reports.Report.Report()
                    Dim Section As Infragistics.Documents.Reports.Report.Section.ISection = REPORT.AddSection()

                    Dim pginfo As Infragistics.Documents.Reports.Report.Section.PageNumbering = Section.PageNumbering
                    ' [Page #] and [TotalPages] are placeholders that the report engine fills in
                    ' for each page; the footer also carries today's date and the value of
                    ' A_PROJEKT.
                    pginfo.Template = "Positionsfaktoren - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value
                    ' SkipFirst False together with First 1 numbers every page, starting at 1 on
                    ' the first page.
                    pginfo.SkipFirst = False
                    pginfo.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                    pginfo.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                    pginfo.First = 1

                    ' Paper size and orientation are set on the exporter before Export runs:
                    ' landscape when tsm_QUER is checked, otherwise portrait.
                    UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                    If tsm_QUER.Checked Then
                        UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                    Else
                        UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                    End If
                    Dim UGR As Infragistics.Win.UltraWinGrid.UltraGridRow
                    For Each UGR In DRANZ.Rows
                        ' For the PDF, line breaks in the short text become spaces, and the text is
                        ' cut to 40 characters so each position stays on one line. The spreadsheet
                        ' above and the grid shown by "Ausgabe bearbeiten" keep the full text.
                        UGR.Cells("KURZ").Value = UGR.Cells("KURZ").Value.replace(vbNewLine, " ")

                        Try
                            ' The Try ignores any error from a cell value that has no usable
                            ' Length or Substring, leaving that cell unchanged.
                            If UGR.Cells("KURZ").Value.Length > 40 Then UGR.Cells("KURZ").Value = UGR.Cells("KURZ").Value.Substring(0, 40)
                        Catch ex As Exception
                        End Try

                    Next UGR
                    ' hier wird das Grid exportiert
                    UltraGridDocumentExporter.Export(DRANZ, Section)
                    ' Publish writes the section, with the grid rows exported into it, to
                    ' FILENAME_PDF and then hands the path to PDF_Anzeige. If either call throws,
                    ' the Catch falls back to opening the file with AcroRd32.exe directly.
                    Try
                        REPORT.Publish(FILENAME_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                        PDF_Anzeige("A", FILENAME_PDF)

                        ' The Word offer appears only when WORD_Aufruf is set. Status 2 starts
                        ' WINWORD.EXE with the quoted PDF path; any other answer leaves the PDF as
                        ' it is.
                        If WORD_Aufruf Then
                            ASKText = "" : PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Nein") : PutItemID(ASKText, "B1", "Ja") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : DollarStatus = 0 : ASK()

                            If DollarStatus = 2 Then
                                Try
                                    ' Start WinWord 
                                    If FILENAME_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                        Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FILENAME_PDF & Chr(34))
                                    Else
                                        Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FILENAME_PDF & ".pdf" & Chr(34))
                                    End If
                                Catch ex As Exception
                                    Dim Fehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                                End Try
                            End If
                        End If
                    Catch ex As Exception

                        ' The fallback repeats the Word offer, so the user gets the same choice
                        ' whichever viewer opened the file.
                        Try
                            ' Acrobat-Reader öffnen und die Druckdatei übergeben
                            Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & FILENAME_PDF & Chr(34))
                            If WORD_Aufruf Then
                                ASKText = "" : PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                                PutItemID(ASKText, "B0", "Nein") : PutItemID(ASKText, "B1", "Ja") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : DollarStatus = 0 : ASK()

                                If DollarStatus = 2 Then
                                    Try
                                        ' Start WinWord 
                                        If FILENAME_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                            Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FILENAME_PDF & Chr(34))
                                        Else
                                            Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FILENAME_PDF & ".pdf" & Chr(34))
                                        End If
                                    Catch ex1 As Exception
                                        Dim Fehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex1, False, "")
                                    End Try
                                End If
                            End If
                        Catch ex1 As Exception
                            ' This is reached only when both the normal display and the
                            ' AcroRd32.exe start fail; the message names the configured PDFVIEWER
                            ' alongside the file path.
                            ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" & FILENAME_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine _
                                                   & PDFVIEWER & vbNewLine & "eingestellt!")
                            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
                        End Try
                    End Try

                    ' The flag is reset after every PDF path that returns normally, including the
                    ' fallback and the error dialog, because those are caught inside the Try
                    ' blocks above.
                    nichts_machen = False
                End If
            End If
        End If

    End Sub
End Class
