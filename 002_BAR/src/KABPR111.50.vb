' Exports the address grid ADANZ to a PDF file, an Excel file or both, then opens each result in
' an outside program. The click handler checks TMPDIR, optionally recolours every cell black on
' white, runs the PDF branch, and then falls through the label Excel_Export into the Excel branch.
' Export_Ende clears the status text and the wait cursor. Problems are shown to the user through
' the shared ASKText and DollarStatus pair, which PutItemID fills and ASK displays, or are handed
' to Fehlermeldung. nichts_machen is True only while the PDF branch runs past its file deletion.
Imports System.IO
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_AD_AKT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_AD_AKT.Click
        Dim Datei As String
        Dim PDF_Datei As String
        Dim xls_Datei As String

        ' With no temp directory, a message is shown and the handler returns before the wait
        ' cursor is set or any file is touched, so nothing needs resetting on this path.
        If TMPDIR = "" Then
            ' ASKText is cleared and every key from T0 to T5, B0 to B5 and BI is written, so no
            ' text or button from an earlier dialog carries over; here only T0 and the single OK
            ' button B0 hold text.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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

            ' DollarStatus is zeroed before each ASK call because the code reads the answer from
            ' it afterwards, as at the Word prompt.
            DollarStatus = 0

            Call ASK()
            Exit Sub
        End If
        ' The base name is TMPDIR joined directly to the user name, so TMPDIR must end in a path
        ' separator; for example "C:\tmp\" and "USER1" give "C:\tmp\USER1.pdf" and
        ' "C:\tmp\USER1.xls".
        Datei = TMPDIR & AppVar.BENUTZER
        xls_Datei = ""
        PDF_Datei = ""
        Cursor.Current = Cursors.WaitCursor
        ' The recolouring writes to the grid's own cell appearances and is not undone later, so
        ' the on-screen grid stays black on white after the export.
        If tsm_SW.Checked Then
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell
            For Each row In ADANZ.Rows
                For Each cell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
        End If
        If tsm_EXART_PDF.Checked Then
            PDF_Datei = Datei & ".pdf"

            Try
                ' An old file of the same name is deleted first. If that fails, for instance
                ' because a viewer still holds it, the PDF step is skipped but the Excel step
                ' still runs.
                If File.Exists(PDF_Datei) Then
                    File.Delete(PDF_Datei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDF_Datei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                GoTo Excel_Export
            End Try
            ' This is set only after the delete check succeeds; when the jump to Excel_Export is
            ' taken, the flag is never touched.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDF_Datei & "]")
            Me.Refresh()
            Dim rep As Infragistics.Documents.Reports.Report.Report
            Dim hs As Infragistics.Documents.Reports.Report.Section.ISection
            Dim page_nume As Infragistics.Documents.Reports.Report.Section.PageNumbering

            rep = New Infragistics.Documents.Reports.Report.Report
            hs = rep.AddSection()

            page_nume = hs.PageNumbering
            ' [Page #] and [TotalPages] are placeholders filled by the Infragistics report; the
            ' current date is appended as fixed text.
            page_nume.Template = "Adressen - Seite [Page #] von [TotalPages] - " & Today
            page_nume.SkipFirst = False
            page_nume.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            page_nume.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            page_nume.First = 1

            ' Paper is always A4; only the orientation follows the tsm_QUER menu item.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid is rendered into section hs in memory. Nothing reaches the disk until
            ' Publish writes the report below.
            UltraGridDocumentExporter.Export(ADANZ, hs)

            ' Any exception from Publish, PDF_Anzeige or the Word prompt leads to the Catch below,
            ' which retries by starting AcroRd32.exe directly.
            Try  'Bei der Installation 'Acrobat Reader' als PDF Viewer einstellen
                iBS_SetStatusText("Starten von PDF aktiv...[-->" & PDF_Datei & "]")
                Me.Refresh()
                rep.Publish(PDF_Datei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                ' There is a short pause between writing the file and handing it to the viewer.
                System.Threading.Thread.Sleep(100)

                PDF_Anzeige("A", PDF_Datei)
                ' The Word prompt is offered only when WORD_Aufruf is set. B0 is "Nein" and B1 is
                ' "Ja".
                If WORD_Aufruf Then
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
                    ' The code treats a DollarStatus of 2 after ASK as the answer that opens Word.
                    If DollarStatus = 2 Then
                        Try
                            If PDF_Datei.ToLower.IndexOf(".pdf") >= 0 Then
                                ' The path is wrapped in quotes so that a temp directory
                                ' containing spaces reaches Word as one argument.
                                Process.Start("WINWORD.EXE", """" & PDF_Datei & """")
                            Else
                                Process.Start("WINWORD.EXE", """" & PDF_Datei & ".pdf""")
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is handed to Fehlermeldung with the current
                            ' stack trace, and the handler carries on.
                            Dim st As System.Diagnostics.StackTrace
                            st = New StackTrace
                            Dim fm As Fehlermeldung
                            fm = New Fehlermeldung(st, ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' This fallback repeats the viewer start and the Word prompt with Acrobat Reader
                ' named explicitly.
                Try  'Werden Dos-Programme abgewickelt [z.B. Text-->pdf] so kann es sein, daß die Datei noch nicht da ist!
                    Process.Start("AcroRd32.exe", """" & PDF_Datei & """")
                    If WORD_Aufruf Then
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
                            Try
                                If PDF_Datei.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", """" & PDF_Datei & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & PDF_Datei & ".pdf""")
                                End If
                            Catch ex1 As Exception
                                Dim st As System.Diagnostics.StackTrace
                                st = New StackTrace
                                Dim fm As Fehlermeldung
                                fm = New Fehlermeldung(st, ex1, False, "")
                            End Try
                        End If
                    End If
                Catch ex2 As Exception
                    ASKText = ""
                    ' This is reached only when both the configured display and the direct Acrobat
                    ' start have failed; the message shows the configured PDFVIEWER.
                    PutItemID(ASKText, "T0", "Die Datei '" & PDF_Datei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
                End Try

            End Try
            ' This is reset after both the success path and the failure path of the PDF display.
            nichts_machen = False
        End If
Excel_Export:

        ' When neither format is ticked, Excel is switched on. The PDF branch has already been
        ' passed by then, so that click exports Excel only, and the menu item stays ticked for
        ' later clicks.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked Then
            ' Same delete-first rule as for the PDF. A locked old file ends the export by jumping
            ' straight to Export_Ende.
            xls_Datei = Datei & ".xls"
            Try
                If File.Exists(xls_Datei) Then
                    File.Delete(xls_Datei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & xls_Datei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                GoTo Export_Ende
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & xls_Datei & "]")
                Me.Refresh()
                ' The workbook is written and then opened in Excel with a quoted path. An error in
                ' either step goes to Fehlermeldung rather than to a dialog.
                UltraGridExcelExporter.Export(ADANZ, xls_Datei)
                Process.Start("excel.exe", """" & xls_Datei & """")
            Catch ex As Exception
                Dim st As System.Diagnostics.StackTrace
                st = New StackTrace
                Dim fm As Fehlermeldung
                fm = New Fehlermeldung(st, ex, False, "")
            End Try
        End If
' Every path except the early TMPDIR return ends here, so the status text and the cursor are
' always restored.
Export_Ende:
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
    End Sub
End Class
