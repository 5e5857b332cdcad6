' Exports whichever grid is active to Excel, to PDF or to both, writing files named after the
' current user into the TMP directory and opening them. The project grid PRANZ is used when the
' list or group view is checked, otherwise the statistics grid STANZ; the recoloring and both
' exports all make this same choice. Every message goes through ASK: PutItemID fills the keyed
' fields of ASKText, DollarStatus is reset first, and afterwards it holds the button that was
' pressed. When black and white was applied, a list routine for the current view is called again
' at the end.
Option Strict Off
Imports GL
Imports System.IO
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    '******************************************************************************************************************
    '*                             Projektebearbeitung für Barbetriebe                                                *
    '*                                                                                                                *
    '******************************************************************************************************************
    'Neudeklarierung für Lokale Bearbeitung

#Region "Eigene Menüanbindung"

    ''' <summary>
    ''' Runs its steps in a fixed order: TMP check, optional recoloring, Excel, PDF, then cleanup.
    ''' The GoTo labels let a failed file deletion skip just one export. Both labels lead to the
    ''' cleanup, so the status text and cursor are still reset.
    ''' </summary>
    Private Sub tsm_PRANZ_Click(sender As Object, e As EventArgs) Handles tsm_PRANZ.Click
        '****************************************
        '*        Bearbeiten --> ANZEIGEN         *
        '*                                        *
        '******************************************
        If TMPDIR = "" Then
            ' With an empty TMPDIR only a one-button message is shown, and nothing is exported or
            ' recolored. The quoted directory name in the text is empty here.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
            ' Every ASK call fills all of T0 to T5 and B0 to B5 plus BI. Unused fields are set to
            ' empty, so no text from an earlier dialog stays in ASKText.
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
            ' Reset before each ASK call, so a check made afterwards sees only this dialog's
            ' answer.
            DollarStatus = 0
            ASK()
        Else
            Dim SDatei, XDatei, PDFDatei As String

            ' TMPDIR and the user name are joined with no separator added, so TMPDIR has to end
            ' with one. For example, "C:\Temp\" and user "ABC" give "C:\Temp\ABC", which becomes
            ' "C:\Temp\ABC.xls" or "C:\Temp\ABC.pdf".
            SDatei = TMPDIR & AppVar.BENUTZER
            XDatei = ""
            PDFDatei = ""

            ' The wait cursor stays on through both exports and is set back to the arrow only at
            ' the end.
            Cursor.Current = Cursors.WaitCursor

            'Alle Zeilen neu black und Backcolor weiss darstellen
            Dim newsel As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator

            ' Black and white is written into every cell's own appearance so that the exporters
            ' pick it up. The grid that is exported is recolored: the project grid for the list
            ' and group views, otherwise the statistics grid.
            If tsm_SW.Checked = True Then
                'Schwarzweiß
                If Not (tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True) Then
                    ' This is the statistics grid branch, taken when neither the list view nor the
                    ' group view is checked.
                    rowEnumerator = STANZ.Rows.GetEnumerator()
                    While rowEnumerator.MoveNext
                        newsel = rowEnumerator.Current
                        Dim cellEnumerator As Infragistics.Win.UltraWinGrid.CellEnumerator
                        Dim cellobj As Infragistics.Win.UltraWinGrid.UltraGridCell
                        cellEnumerator = newsel.Cells.GetEnumerator()
                        While cellEnumerator.MoveNext
                            cellobj = cellEnumerator.Current()
                            cellobj.Appearance.ForeColor = Color.Black
                            cellobj.Appearance.BackColor = Color.White
                        End While
                    End While
                Else
                    ' Each cell of each row is visited, including rows that are not visible.
                    rowEnumerator = PRANZ.Rows.GetEnumerator()
                    While rowEnumerator.MoveNext
                        newsel = rowEnumerator.Current
                        Dim cellEnumerator As Infragistics.Win.UltraWinGrid.CellEnumerator
                        Dim cellobj As Infragistics.Win.UltraWinGrid.UltraGridCell
                        cellEnumerator = newsel.Cells.GetEnumerator()
                        While cellEnumerator.MoveNext
                            cellobj = cellEnumerator.Current()
                            cellobj.Appearance.ForeColor = Color.Black
                            cellobj.Appearance.BackColor = Color.White
                        End While
                    End While
                End If
            End If

            ' If no export type is chosen, Excel is switched on. The menu item stays checked for
            ' later calls.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True

            'EXCEL
            If tsm_EXART_EXCEL.Checked = True Then
                ' The same file name is reused on every call, so each export replaces the user's
                ' previous one.
                XDatei = SDatei & ".xls"

                ' Deleting first makes a file that is still open and locked show up here as a
                ' message. The export is then skipped.
                Try
                    'Wenn Datei vorhanden schon einmal löschen
                    If File.Exists(XDatei) Then
                        File.Delete(XDatei)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & XDatei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    ' Only the Excel export is skipped; the PDF step below still runs if it is
                    ' checked.
                    GoTo Excel_Ende
                End Try

                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & XDatei & "]")
                    ' Refresh paints the status text before the export blocks the UI thread.
                    Refresh()
                    If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
                        UltraGridExcelExporter.Export(PRANZ, XDatei)
                    Else
                        UltraGridExcelExporter.Export(STANZ, XDatei)
                    End If

                    ' The path is wrapped in quotes, so a TMP directory with spaces still reaches
                    ' Excel as one argument.
                    System.Diagnostics.Process.Start("excel.exe", """" & XDatei & """")
                Catch ex As Exception
                    ' A failure in exporting or in starting Excel is handed to Fehlermeldung with
                    ' the stack trace. The handler then goes on to the PDF step.
                    Dim st As New StackTrace()
                    Dim err As New Fehlermeldung(st, ex, False, "")
                End Try

            End If
Excel_Ende:

            If tsm_EXART_PDF.Checked = True Then
                ' Same base name as the Excel file, with a different extension, so both can exist
                ' side by side.
                PDFDatei = SDatei & ".pdf"

                Try
                    'Wenn Datei vorhanden schon einmal löschen
                    If File.Exists(PDFDatei) Then
                        File.Delete(PDFDatei)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFDatei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    ' The jump comes before nichts_machen is set, so the flag does not stay True
                    ' when the PDF step is skipped.
                    GoTo PDF_Ende
                End Try

                ' Stays True for the whole PDF build and viewing, and is cleared after the outer
                ' Try.
                nichts_machen = True
                iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDatei & "]")
                Refresh()

                ' One report with a single section receives the grid; its page numbering serves as
                ' the footer.
                Dim pdfReport As New Report()
                Dim pdfSection As ISection = pdfReport.AddSection()

                'Setup Pagenumber
                Dim footer As PageNumbering = pdfSection.PageNumbering

                ' The report engine fills the placeholders on each page, so page 2 of 5 reads
                ' "Seite 2 von 5". Today's date is appended in the current culture's default
                ' format.
                footer.Template = "P r o j e k t l i s t e - Seite [Page #] von [TotalPages] - " & Date.Today

                'stating from the first page (and not skipping the first page)
                footer.SkipFirst = False

                footer.Alignment.Vertical = Alignment.Middle
                footer.Alignment.Horizontal = Alignment.Left

                'starting from 1
                footer.First = 1

                'Legt bei mir die Papiergröße fest
                UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4

                'Legt bei mir die Ausrichtung fest
                If tsm_QUER.Checked = True Then
                    ' Paper size and orientation are set on the shared exporter component, so they
                    ' also apply to its later exports.
                    UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
                End If

                If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
                    ' The grid is written into the section before publishing, so the page
                    ' numbering counts the exported rows.
                    UltraGridDocumentExporter.Export(PRANZ, pdfSection)
                Else
                    UltraGridDocumentExporter.Export(STANZ, pdfSection)
                End If

                Try
                    ' If publishing or displaying throws, control moves to the catch below, which
                    ' tries Acrobat Reader by executable name.
                    pdfReport.Publish(PDFDatei, FileFormat.PDF)


                    ' Display happens before the Word question, so the user has seen the PDF
                    ' before answering.
                    PDF_Anzeige("A", PDFDatei)

                    'PDF in 'WORD' weiter bearbeiten ja/nein
                    If WORD_Aufruf = True Then
                        ' Asked only when WORD_Aufruf is set. B0 is "Nein" and B1 is "Ja".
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

                        ' The code reads DollarStatus 2 as the "Ja" button, B1.
                        If DollarStatus = 2 Then
                            Try
                                ' The lowercased path is searched for ".pdf" anywhere in it;
                                ' ".pdf" is appended only when it is absent.
                                If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & ".pdf" & """")
                                End If
                            Catch ex As Exception
                                ' A failed Word start is only reported, and the PDF that was
                                ' produced is kept.
                                Dim st As New StackTrace()
                                Dim err As New Fehlermeldung(st, ex, False, "")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    '****************************************************
                    'Kein 'WORD' oder 'Acrobat Reader' vorhanden --> ENDE
                    '****************************************************
                    Try
                        ' This branch opens the file in Acrobat Reader by executable name. If that
                        ' also fails, a message naming the configured PDFVIEWER is shown and the
                        ' PDF step ends there.
                        System.Diagnostics.Process.Start("AcroRd32.exe", """" & PDFDatei & """")

                        'PDF in 'WORD' weiter bearbeiten ja/nein
                        If WORD_Aufruf = True Then
                            ' The same Word question as on the normal path, so it is still offered
                            ' when only the fallback viewer could open the file.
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
                                    If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & """")
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & ".pdf" & """")
                                    End If
                                Catch ex1 As Exception
                                    Dim st As New StackTrace()
                                    Dim err As New Fehlermeldung(st, ex1, False, "")
                                End Try
                            End If
                        End If

                    Catch ex1 As Exception
                        'Nicht vorhanden bzw. falsch eingestellt
                        ASKText = ""
                        ' The configured PDFVIEWER is shown on its own line, between the file name
                        ' and the closing words. This lets the user compare it with the viewer
                        ' that failed.
                        PutItemID(ASKText, "T0", "Die Datei '" & PDFDatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                        ' After this message the PDF step ends; nothing further is tried for the
                        ' file.
                        ASK()
                    End Try
                End Try

                ' Reached whether publishing succeeded or ended in one of the catches above.
                nichts_machen = False
            End If
PDF_Ende:

            ' Clearing the status text and refreshing removes the export note on every path,
            ' including the paths from both GoTo labels.
            iBS_SetStatusText("")
            Refresh()

            ' Arrow is set directly, not the cursor that was active before the wait cursor.
            Cursor.Current = Cursors.Arrow

            ' Cells keep the black and white appearance after the export, so the routine for the
            ' current view is called again. The view is read here from tsm_ANZ_ST and tsm_ANZ_AG:
            ' L_PR_ST runs for ST, L_PR_AG for AG, and L_PR_LIST for any other view. The grid
            ' choice above used the list and group flags instead.
            If tsm_SW.Checked = True Then
                If tsm_ANZ_ST.Checked = True Then : L_PR_ST()
                ElseIf tsm_ANZ_AG.Checked = True Then : L_PR_AG()
                Else : L_PR_LIST()
                End If
            End If

        End If
    End Sub

#End Region

End Class
