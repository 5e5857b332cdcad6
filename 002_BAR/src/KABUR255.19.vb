' Exports the calculation grids of this form either to an Excel workbook or to PDF files, and
' opens the result. Excel export takes only DRANZ. PDF export writes up to three files, from
' DRANZ, ZFANZ and KAANZ in that order, each shown through PDF_Anzeige. Before exporting, the code
' can recolour every cell black on white and shorten the BEZ, RAF and RAL texts, and it does this
' in the live grids. After a black-and-white or PDF export, L_ANZ is therefore called at the end,
' or through L_EXCEL_Abbruch when an error ends the export early. nichts_machen is held True while
' the grids are rewritten and while the PDFs are built, and is reset on both exit paths.
Imports System.IO
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win

Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Excel

Imports Infragistics.Documents.Reports.Report.Section


Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "LISTING"

    ''' <summary>
    ''' Builds the base file name, without an extension, from _ba and then exports by the format
    ''' options. The extensions are added later: ".xls", ".pdf", "ZUF.pdf" or "SUM.pdf". Dialogs go
    ''' through ASKText, PutItemID and ASK, with DollarStatus reset to 0 before each ASK call.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)

        Dim datei As String = TMPDIR & BENUTZER
        Dim xxx As String = ""
        Dim pdatei As String = ""

        ' An empty _ba gives a fixed name in BAUAKTE_PROJEKT, so each such export replaces the
        ' previous file. Any other value gives a name with a timestamp, so earlier exports are
        ' kept side by side.
        If _ba = "" Then
            datei = BAUAKTE_PROJEKT & "\Kalkulationsanalyse_[" & BENUTZER & "]"
        Else

            ' Refresh makes the status text appear before the work that follows.
            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Me.Refresh()

            Dim length As Integer


            Dim xmonat As String
            Dim xtag, xstd, xmin, xsek, xdatum As String

            ' Each date part is padded to two digits when CStr yields one digit, so month 3
            ' becomes "03" and second 7 becomes "07". The stamp then reads year_MM_dd__HH_mm_ss,
            ' with a double underscore between the date and the time.
            Dim jetzt As DateTime = DateTime.Now
            length = 0
            xmonat = CStr(jetzt.Month)
            length = xmonat.Length
            If length = 1 Then
                xmonat = "0" & xmonat
            End If

            xtag = CStr(jetzt.Day)
            length = xtag.Length
            If length = 1 Then
                xtag = "0" & xtag
            End If

            xstd = CStr(jetzt.Hour)
            length = xstd.Length
            If length = 1 Then
                xstd = "0" & xstd
            End If
            xmin = CStr(jetzt.Minute)
            length = xmin.Length
            If length = 1 Then
                xmin = "0" & xmin
            End If

            xsek = CStr(jetzt.Second)
            length = xsek.Length
            If length = 1 Then
                xsek = "0" & xsek
            End If

            xdatum = CStr(jetzt.Year) & "_" & xmonat & "_" & xtag & "__" & xstd & "_" & xmin & "_" & xsek


            ' Example result: BAUAKTE_PROJEKT, a backslash, the stamp, then "_Urkalkulation_[" +
            ' BENUTZER + "]". No extension is added yet.
            datei = BAUAKTE_PROJEKT & "\" & xdatum & "_Urkalkulation_[" & BENUTZER & "]"



            ' The folder is created only in the timestamped branch, before any file is written
            ' into it.
            If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
                System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If

        End If

        ' The wait cursor is set back to the arrow at the end of the method, or in L_EXCEL_Abbruch
        ' on an early exit.
        Cursor.Current = Cursors.WaitCursor

        ' For black-and-white output, every cell in all three grids is forced to black text on
        ' white. The change stays in the grids until L_ANZ rebuilds them after the export.
        If tsm_SW.Checked = True Then
            nichts_machen = True
            For Each row As UltraGridRow In DRANZ.Rows
                For Each cell As UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next

            For Each row As UltraGridRow In ZFANZ.Rows
                For Each cell As UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next

            For Each row As UltraGridRow In KAANZ.Rows
                For Each cell As UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
            nichts_machen = False
        End If

        ' For PDF, the text columns of DRANZ alone are shortened, so wide texts fit the page. The
        ' first checked tsm_TLB option wins, tested in the order 40, 30, 20, 10, 0. For example, a
        ' 45-character BEZ with the 30 option keeps its first 30 characters. If no option is
        ' checked, nothing is shortened.
        If tsm_EXART_PDF.Checked = True Then

            nichts_machen = True


            For Each row As UltraGridRow In DRANZ.Rows

                If tsm_TLB_40.Checked = True Then
                    Try
                        ' Value is accessed late-bound, so a cell whose value has no Length, such
                        ' as a null one, throws. The separate Try around each column means such a
                        ' cell is skipped while the other columns of the row are still shortened.
                        If row.Cells("BEZ").Value.Length > 40 Then
                            row.Cells("BEZ").Value = row.Cells("BEZ").Value.Substring(0, 40)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAF").Value.Length > 40 Then
                            row.Cells("RAF").Value = row.Cells("RAF").Value.Substring(0, 40)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAL").Value.Length > 40 Then
                            row.Cells("RAL").Value = row.Cells("RAL").Value.Substring(0, 40)
                        End If
                    Catch ex As Exception
                    End Try

                ElseIf tsm_TLB_30.Checked = True Then

                    Try
                        If row.Cells("BEZ").Value.Length > 30 Then
                            row.Cells("BEZ").Value = row.Cells("BEZ").Value.Substring(0, 30)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAF").Value.Length > 30 Then
                            row.Cells("RAF").Value = row.Cells("RAF").Value.Substring(0, 30)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAL").Value.Length > 30 Then
                            row.Cells("RAL").Value = row.Cells("RAL").Value.Substring(0, 30)
                        End If
                    Catch ex As Exception
                    End Try

                ElseIf tsm_TLB_20.Checked = True Then

                    Try
                        If row.Cells("BEZ").Value.Length > 20 Then
                            row.Cells("BEZ").Value = row.Cells("BEZ").Value.Substring(0, 20)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAF").Value.Length > 20 Then
                            row.Cells("RAF").Value = row.Cells("RAF").Value.Substring(0, 20)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAL").Value.Length > 20 Then
                            row.Cells("RAL").Value = row.Cells("RAL").Value.Substring(0, 20)
                        End If
                    Catch ex As Exception
                    End Try

                ElseIf tsm_TLB_10.Checked = True Then

                    Try
                        If row.Cells("BEZ").Value.Length > 10 Then
                            row.Cells("BEZ").Value = row.Cells("BEZ").Value.Substring(0, 10)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAF").Value.Length > 10 Then
                            row.Cells("RAF").Value = row.Cells("RAF").Value.Substring(0, 10)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAL").Value.Length > 10 Then
                            row.Cells("RAL").Value = row.Cells("RAL").Value.Substring(0, 10)
                        End If
                    Catch ex As Exception
                    End Try

                ElseIf tsm_TLB_0.Checked = True Then
                    ' With option 0, BEZ is emptied completely, while RAF and RAL are cut to 10
                    ' characters as with option 10.
                    Try
                        row.Cells("BEZ").Value = ""
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAF").Value.Length > 10 Then
                            row.Cells("RAF").Value = row.Cells("RAF").Value.Substring(0, 10)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If row.Cells("RAL").Value.Length > 10 Then
                            row.Cells("RAL").Value = row.Cells("RAL").Value.Substring(0, 10)
                        End If
                    Catch ex As Exception
                    End Try

                End If
            Next

            nichts_machen = False

        End If

        ' When neither format is selected, the export falls back to Excel. The PDF text shortening
        ' above was skipped in that case, because PDF was unchecked.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then

            xxx = datei & ".xls"

            ' An existing file of the same name is deleted first. If the delete fails, for example
            ' because the file is still open, the user only gets a notice, and the export below is
            ' still attempted.
            Try
                If File.Exists(xxx) Then
                    File.Delete(xxx)
                End If
            Catch ex As Exception
                ' The dialog is described by keyed entries. T0 to T5 are text lines, B0 to B5 are
                ' button captions, and BI is set to "F" for this error notice.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & xxx & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            End Try

            Try

                iBS_SetStatusText("Starten von Excel aktiv...[-->" & xxx & "]")
                Me.Refresh()

                ' Only DRANZ goes into the workbook, which is then opened by starting excel.exe
                ' with the path in quotes. Any failure here, in the export or in starting Excel,
                ' is swallowed without a message.
                UltraGridExcelExporter.Export(DRANZ, xxx)
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & xxx & Chr(34))


            Catch ex As Exception

            End Try

        End If


        If tsm_EXART_PDF.Checked = True Then

            ' pdatei is reassigned to the "ZUF" and "SUM" names further down. Each PDF step
            ' therefore uses the name set just before it.
            pdatei = datei & ".pdf"

            Try
                If File.Exists(pdatei) Then
                    File.Delete(pdatei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & pdatei & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            End Try

            ' Stays True through all three PDF exports. It is reset at the end of this block, or
            ' in L_EXCEL_Abbruch if a viewer error ends the export.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & pdatei & "]")
            Me.Refresh()

            ' Each grid gets its own Report and section and is published as a separate PDF.
            Dim report As New Infragistics.Documents.Reports.Report.Report
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            Dim pn As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering

            ' [Page #] and [TotalPages] are placeholders that the report library fills in per
            ' page. The footer also carries the current date, the project value and BEZ_FIRMA.
            pn.Template = "Kalkulation - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & A_PROJEKT.Value & " - " & BEZ_FIRMA
            pn.SkipFirst = False
            pn.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pn.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pn.First = 1

            ' UltraGridDocumentExporter is one shared component, so paper size and orientation are
            ' set again before each Export call. Only this first report follows tsm_QUER.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If


            UltraGridDocumentExporter.Export(DRANZ, section)
            Try
                ' If publishing or PDF_Anzeige throws, the Catch below tries AcroRd32.exe directly
                ' on the same path. If that also fails, the user is told and the export ends
                ' before the ZUF and SUM files are made.
                report.Publish(pdatei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", pdatei)
                If WORD_Aufruf = True Then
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
                    ' DollarStatus 2 is taken as the answer that opens Word, matching the "Ja"
                    ' caption in B1, while "Nein" sits in B0.
                    If DollarStatus = 2 Then
                        Try
                            ' Word gets the quoted path, and ".pdf" is appended only when the name
                            ' does not already contain it.
                            If pdatei.ToLower.IndexOf(".pdf") < 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & pdatei & ".pdf" & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & pdatei & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace()


                            ' A failure to start Word is handed to GL.Fehlermeldung together with
                            ' the current stack trace, and the export goes on to the next report.
                            Dim e3 As New GL.Fehlermeldung(st, ex, False, "")

                        End Try
                    End If
                End If
            Catch ex As Exception

                Try
                    ' This fallback names AcroRd32.exe directly, while the error text below quotes
                    ' the configured PDFVIEWER. It then asks the same Word question as the main
                    ' path.
                    System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & pdatei & Chr(34))
                    If WORD_Aufruf = True Then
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
                                If pdatei.ToLower.IndexOf(".pdf") < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & pdatei & ".pdf" & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & pdatei & Chr(34))
                                End If
                            Catch ex2 As Exception
                                Dim st As New StackTrace()


                                Dim e3 As New GL.Fehlermeldung(st, ex2, False, "")

                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pdatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                    ' The cleanup must run before Exit Sub, so that the flag, the status text, the
                    ' cursor and the altered grids are restored.
                    L_EXCEL_Abbruch()
                    Exit Sub

                End Try

            End Try

            ' Second report, for ZFANZ, with its own page footer.
            Dim report0 As New Infragistics.Documents.Reports.Report.Report
            Dim section0 As Infragistics.Documents.Reports.Report.Section.ISection = report0.AddSection()
            Dim pn0 As Infragistics.Documents.Reports.Report.Section.PageNumbering = section0.PageNumbering

            pn0.Template = "Zuschlagsfaktoren - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & A_PROJEKT.Value & " - " & BEZ_FIRMA
            pn0.SkipFirst = False
            pn0.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pn0.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pn0.First = 1

            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            ' Both branches set portrait, so tsm_QUER does not change this report.
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            UltraGridDocumentExporter.Export(ZFANZ, section0)

            ' The suffix is appended with no separator, so a base name ending in "[" + BENUTZER +
            ' "]" becomes "...]ZUF.pdf".
            pdatei = datei & "ZUF.pdf"
            Try
                report0.Publish(pdatei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", pdatei)
            Catch ex As Exception
                ' Here the fallback starts the configured PDFVIEWER rather than a fixed program.
                ' The message then names PDFVIEWER_USER if set, else PDFVIEWER, else "Acrord32".
                Try
                    System.Diagnostics.Process.Start(PDFVIEWER, Chr(34) & pdatei & Chr(34))
                Catch ex1 As Exception
                    ASKText = ""
                    Dim ide As String = ""
                    If PDFVIEWER_USER <> "" Then
                        ide = "Die Datei '" & pdatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER_USER & vbCrLf & "eingestellt!"
                    ElseIf PDFVIEWER <> "" Then
                        ide = "Die Datei '" & pdatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!"
                    Else
                        ide = "Die Datei '" & pdatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & "Acrord32" & vbCrLf & "eingestellt!"
                    End If

                    PutItemID(ASKText, "T0", ide)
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

                    ' Leaving here skips the totals report, and the cleanup call restores the form
                    ' as at the normal end.
                    L_EXCEL_Abbruch()
                    Exit Sub

                End Try

            End Try

            'SUMMEN 
            Dim report1 As New Infragistics.Documents.Reports.Report.Report
            ' Third report, for KAANZ, with the same footer layout headed "Gesamtsummen".
            Dim section1 As Infragistics.Documents.Reports.Report.Section.ISection = report1.AddSection()
            Dim pn1 As Infragistics.Documents.Reports.Report.Section.PageNumbering = section1.PageNumbering

            pn1.Template = "Gesamtsummen - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & A_PROJEKT.Value & " - " & BEZ_FIRMA
            pn1.SkipFirst = False
            pn1.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pn1.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pn1.First = 1


            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            ' Portrait in both branches, as for the ZFANZ report.
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            UltraGridDocumentExporter.Export(KAANZ, section1)

            ' Gives the name base + "SUM.pdf", built the same way as the ZUF file.
            pdatei = datei & "SUM.pdf"
            Try
                report1.Publish(pdatei, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                PDF_Anzeige("A", pdatei)

            Catch ex As Exception

                Try
                    ' The viewer fallback and its message use the same priority as before:
                    ' PDFVIEWER_USER, then PDFVIEWER, then a fixed text about AcroRd32.exe.
                    System.Diagnostics.Process.Start(PDFVIEWER, Chr(34) & pdatei & Chr(34))
                Catch ex1 As Exception
                    ASKText = ""
                    Dim mst As String = ""
                    If PDFVIEWER_USER <> "" Then
                        mst = "Das PDF Anzeigeprogramm '" & PDFVIEWER_USER & "' wurde nicht gefunden!"
                    ElseIf PDFVIEWER <> "" Then
                        mst = "Das PDF Anzeigeprogramm '" & PDFVIEWER & "' wurde nicht gefunden!"
                    Else
                        mst = "Kann den Acrobat Reader (=AcroRd32.exe) nicht finden!"
                    End If
                    PutItemID(ASKText, "T0", mst)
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

                    L_EXCEL_Abbruch()
                    Exit Sub
                End Try
            End Try
            ' Reached only when all three PDF steps completed without an early exit.
            nichts_machen = False
        End If

        ' Clears the status line and restores the arrow cursor that was replaced by the wait
        ' cursor at the start.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        ' The colours and the truncated texts were overwritten in the grids themselves, so
        ' L_ANZ is called after a black-and-white or PDF export. The Exit Sub paths above call
        ' L_EXCEL_Abbruch, which does the same.
        If tsm_SW.Checked = True Or tsm_EXART_PDF.Checked = True Then
            L_ANZ("", "ZZZZZZZZZZ")
        End If

    End Sub

    ''' <summary>
    ''' Used by the early exits in the PDF branch. It does the same final steps as the normal end of
    ''' L_EXCEL, and additionally resets nichts_machen, which the PDF branch had set to True.
    ''' </summary>
    Private Sub L_EXCEL_Abbruch()
        nichts_machen = False
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
        ' The same condition as at the end of L_EXCEL, so the grids are rebuilt exactly when they
        ' were recoloured or had texts shortened.
        If tsm_SW.Checked = True Or tsm_EXART_PDF.Checked = True Then
            L_ANZ("", "ZZZZZZZZZZ")
        End If
    End Sub

#End Region

End Class
