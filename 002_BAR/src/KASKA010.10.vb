' Exports the records listed in the KAANZ grid to Excel, PDF or both. The toolbar button, the F11
' button, B_Excel and the tsm_EXCEL menu item all end in L_EXCEL. For each KAANZ row, L_EXCEL
' moves the form's detail view to that record by setting H_NUMMER and calling L_ANZ. It then
' copies the shown values into a nine-column table bound to the DRANZ grid, and DRANZ is what gets
' exported. The checked states of tsm_EXART_EXCEL, tsm_EXART_PDF, tsm_SW and tsm_QUER choose the
' export kinds, the cell colors and the page orientation.
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors

Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL.UFModule
Imports GL.GLModule
Imports GL.NBTL
Imports Infragistics.Win
Imports CYLARIA.ENTW.STYLE
Imports Infragistics.Documents.Excel
Imports GL
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Shared
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Friend Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets the caption of tsm_EXCEL to match the checked export kinds each time the pointer enters
    ''' the functions menu. If neither kind is checked, the caption keeps its previous text, even
    ''' though L_EXCEL then falls back to Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' tsb_380 and F11 both route through B_Excel, so every trigger reaches L_EXCEL through a
    ''' single handler.
    ''' </summary>
    Private Sub tsb_380_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_380.Click
        B_Excel.PerformClick()
    End Sub
    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        B_Excel.PerformClick()
    End Sub

    Private Sub tsm_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub

    Private Sub B_Excel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_Excel.Click
        L_EXCEL()
    End Sub

    ''' <summary>
    ''' Builds the export table by walking the form through every KAANZ record, restores the record
    ''' shown before, and then writes the Excel and/or PDF file for the current user in TMPDIR. Any
    ''' failure while collecting rows aborts the whole export, so no file is written from partial
    ''' data.
    ''' </summary>
    Private Sub L_EXCEL()

        ' Every column is a string, so values are exported exactly as formatted below, with fixed
        ' decimals and a blank for a zero amount, rather than as numeric cells.
        Dim dtACC As New DataTable
        dtACC.TableName = "KAANZ"

        dtACC.Columns.Add("KNR", GetType(String))
        dtACC.Columns.Add("BEZ", GetType(String))
        dtACC.Columns.Add("ML_", GetType(String))
        dtACC.Columns.Add("KFA", GetType(String))
        dtACC.Columns.Add("ZFA", GetType(String))
        dtACC.Columns.Add("BGK", GetType(String))
        dtACC.Columns.Add("AGK", GetType(String))
        dtACC.Columns.Add("WUG", GetType(String))
        dtACC.Columns.Add("BFA", GetType(String))

        ' An empty TMPDIR stops the export before any record is touched. Each prompt in this
        ' method rebuilds ASKText from keyed items: T0 to T5 are text lines, B0 to B5 are button
        ' labels, and BI is a further item. DollarStatus is set to 0 before ASK is called.
        If TMPDIR = "" Then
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
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' No separator is inserted, so the file name is TMPDIR followed directly by the user name.
        ' Each user therefore has one .xls and one .pdf file that is replaced on every export.
        Dim s_filename As String = TMPDIR & AppVar.BENUTZER
        Dim s_Datei As String
        Dim s_pdf_Datei As String

        s_Datei = ""
        s_pdf_Datei = ""

        Cursor.Current = Cursors.WaitCursor

        ' Holds the record number the form shows now, because the loop below changes H_NUMMER for
        ' every row and the display must be put back afterwards.
        Dim s_save_NR As String = CType(H_NUMMER.Value, String)

        Dim s_KNR As String = ""
        Dim s_KBEZ As String = ""
        Dim s_KML_ As String = ""
        Dim s_KFA As String = ""
        Dim s_ZFA As String = ""
        Dim s_BGK As String = ""
        Dim s_AGK As String = ""
        Dim s_WUG As String = ""
        Dim s_BFA As String = ""

        Try

            ' Rows are added to dtACC in the order of KAANZ, so the exported grid keeps the order
            ' of the on-screen list.
            For Each KA_Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows

                H_NUMMER.Value = iBSStr(KA_Zeile.Cells("NUMMER").Value).Trim

                ' The values read below come from dtKASKOA and the MLB, KFAK, ZFAK, BGK, AGK, WUG
                ' and BFAK controls. They therefore reflect whatever L_ANZ loaded for the H_NUMMER
                ' just set.
                L_ANZ()

                ' If dtKASKOA has no rows after L_ANZ, Rows(0) throws, and the catch below ends
                ' the export.
                s_KNR = iBSStr(dtKASKOA.Rows(0)("NUMMER")).Trim

                s_KBEZ = iBSStr(dtKASKOA.Rows(0)("BEZ")).Trim

                ' Two decimals with group separators. For example, 1234.5 becomes "1,234.50" when
                ' the current culture uses comma grouping and a point for decimals. The separators
                ' follow the current culture.
                s_KML_ = iBSDec(MLB.Value).ToString("###,##0.00")

                ' Only an exact zero is blanked. A value such as 0.001 still shows as "0.00".
                If iBSDec(MLB.Value) = 0 Then s_KML_ = ""

                ' The factor columns use six fixed decimals and no grouping. For example, 0.5
                ' becomes "0.500000" and 12.3456789 is rounded to "12.345679".
                s_KFA = iBSDec(KFAK.Value).ToString("##0.000000")

                s_ZFA = iBSDec(ZFAK.Value).ToString("##0.000000")

                s_BGK = iBSDec(BGK.Value).ToString("##0.000000")

                s_AGK = iBSDec(AGK.Value).ToString("##0.000000")

                s_WUG = iBSDec(WUG.Value).ToString("##0.000000")

                s_BFA = iBSDec(BFAK.Value).ToString("##0.000000")

                dtACC.Rows.Add(New Object() {s_KNR, s_KBEZ, s_KML_, s_KFA, s_ZFA, s_BGK, s_AGK, s_WUG, s_BFA})

            Next

        Catch ex As Exception
            ' The error is reported, the form is returned to the saved record, and the cursor is
            ' reset. DRANZ is not rebound, so nothing is exported.
            Dim f As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex)
            H_NUMMER.Value = s_save_NR
            L_ANZ()
            Cursor.Current = Cursors.Arrow
            Exit Sub
        End Try

        ' Binding replaces whatever DRANZ showed before with one row per KAANZ record.
        DRANZ.DataSource = dtACC

        '============================================
        If tsm_SW.Checked = True Then

            For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In DRANZ.Rows
                For Each Zel As UltraGridCell In Zeile.Cells()
                    Zel.Appearance.ForeColor = Color.Black
                    Zel.Appearance.BackColor = Color.White
                Next Zel
            Next Zeile

        End If

        ' Restoring the saved number and calling L_ANZ again puts the detail view back on the
        ' record the user had open before the export.
        H_NUMMER.Value = s_save_NR
        L_ANZ()

        ' With no export kind chosen, Excel is checked and used as the default. The change to the
        ' menu state persists after the export.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then

            s_Datei = s_filename & ".xls"

            Try
                ' A failed delete only shows a message. The export below is still attempted, and
                ' any error it raises is reported there.
                If System.IO.File.Exists(s_Datei) = True Then
                    System.IO.File.Delete(s_Datei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & s_Datei & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & s_Datei & "]")
                Me.Refresh()
                ' Errors from the export or from starting Excel are reported, and
                ' the PDF step still runs.
                UltraGridExcelExporter.Export(DRANZ, s_Datei)
                ' The path is wrapped in quotes so that a TMPDIR or user name containing spaces
                ' reaches Excel as one argument.
                System.Diagnostics.Process.Start("excel.exe", """" & s_Datei & """")
            Catch ex As Exception
                Dim f As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex)
            End Try

        End If

        ' The PDF branch runs independently of the Excel branch, so both files are produced when
        ' both kinds are checked.
        If tsm_EXART_PDF.Checked = True Then

            s_pdf_Datei = s_filename & ".pdf"

            Try
                If System.IO.File.Exists(s_pdf_Datei) = True Then
                    System.IO.File.Delete(s_pdf_Datei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & s_pdf_Datei & "'kann nicht geöffnet werden!")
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

            ' nichts_machen stays True while the report is built, published and shown. It is reset
            ' only at the end of this branch.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & s_pdf_Datei & "]")
            Me.Refresh()

            Dim drep As Infragistics.Documents.Reports.Report.Report = New Infragistics.Documents.Reports.Report.Report
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection = drep.AddSection

            Dim pageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering

            ' The [Page #] and [TotalPages] placeholders are filled in per page by the report
            ' engine. For example, the second of three pages reads "Stammkostenarten - Seite 2 von
            ' 3 - " followed by today's date. The date is converted to text once, with the current
            ' culture, when the template is set.
            pageNumbering.Template = "Stammkostenarten - Seite [Page #] von [TotalPages] - " & Date.Today
            pageNumbering.SkipFirst = False
            pageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
            pageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pageNumbering.First = 1

            ' Paper is always A4. Only the orientation depends on tsm_QUER: checked gives
            ' landscape, otherwise portrait.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid, including any black-and-white appearance set above, is rendered into the
            ' single section that carries the page numbering.
            UltraGridDocumentExporter.Export(DRANZ, section)
            'END: Setup the report layout and formatting

            Try
                ' A failure in publishing or in PDF_Anzeige skips to the catch, which tries to
                ' open the file with AcroRd32.exe instead.
                drep.Publish(s_pdf_Datei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", s_pdf_Datei)
                ' Word is offered only when WORD_Aufruf is set, and it is started only if ASK
                ' leaves DollarStatus at 2. A failure to start Word is reported without affecting
                ' the rest of the export.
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
                            If s_pdf_Datei.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & s_pdf_Datei & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & s_pdf_Datei & ".pdf" & """")
                            End If
                        Catch ex As Exception
                            Dim f As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex)
                        End Try
                    End If
                End If

            Catch ex As Exception

                ' This fallback viewer path repeats the same optional Word prompt as the normal
                ' path, so the user gets the same choice whichever viewer opened the file.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & s_pdf_Datei & """")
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
                                If s_pdf_Datei.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & s_pdf_Datei & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & s_pdf_Datei & ".pdf" & """")
                                End If
                            Catch ex2 As Exception
                                Dim f As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex2)
                            End Try
                        End If
                    End If

                Catch ex3 As Exception
                    ASKText = ""
                    ' The message includes the configured PDFVIEWER so the user can check that
                    ' setting.
                    PutItemID(ASKText, "T0", "Die Datei '" & s_pdf_Datei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
                    ' Leaving here skips the reset of nichts_machen, the clearing of the status
                    ' text and the cursor reset that follow.
                    Exit Sub
                End Try

            End Try

            nichts_machen = False

        End If

        ' Clears the progress text set before the exports and returns the cursor once both
        ' branches have finished.
        iBS_SetStatusText("")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow

        ' L_HOLE_KA is called only in the tsm_SW case, after the color overrides were applied to
        ' DRANZ and the files were written.
        If tsm_SW.Checked = True Then
            L_HOLE_KA()
        End If

    End Sub


End Class
