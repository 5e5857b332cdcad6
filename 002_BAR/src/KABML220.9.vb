' Builds a printable wage summary from the MLEIN and ZLEIN grids and several total fields on the
' form, shows it in the DRANZ grid, then exports that grid to an Excel file, a PDF, or both, and
' opens the result. All rows are collected into one string-typed DataTable before DRANZ is bound,
' so a failure while reading either grid leaves DRANZ showing its earlier data. Messages go
' through the shared ASKText and DollarStatus pair and ASK. DRANZ_MERKER turns the call into an
' edit-only preview that stops before any file is written. nichts_machen is raised while the PDF
' path runs.
Imports System.IO
Imports GL
Imports Infragistics.Win
Imports iBS = CYLARIA.ENTW.iBS

Partial Friend Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' An empty _ba writes to TMPDIR under the user's name; any other value writes a timestamped
    ''' file into BAUAKTE_PROJEKT, and only the emptiness of _ba is tested.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)

        ' All five columns are String, so formatted numbers and deliberately blank cells can share
        ' a column; every value is turned into text before it is added.
        Dim ds As New DataSet : Dim dt As DataTable

        dt = New DataTable

        dt.TableName = "MLANZ"

        dt.Columns.Add("BEZ", GetType(String))
        dt.Columns.Add("ANZ", GetType(String))
        dt.Columns.Add("FAK", GetType(String))
        dt.Columns.Add("PRO", GetType(String))
        dt.Columns.Add("ERG", GetType(String))

        ds.Tables.Add(dt)

        ' Only the first MLEIN row is tested; if its BEZ and ANZ are both empty nothing is
        ' printed, even when later rows hold data, since & turns Nothing into an empty string.
        Dim TMP_BEZ As String = MLEIN.Rows(0).Cells("BEZ").Value & MLEIN.Rows(0).Cells("ANZ").Value

        If TMP_BEZ = "" Then
            ' ASKText is rebuilt from scratch for each dialog, with T keys carrying the message
            ' text and B keys the button captions; empty values fill the unused slots.
            ASKText = ""
            PutItemID(ASKText, "T0", "Nichts zum Drucken vorhanden!")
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
            ' DollarStatus is reset before ASK so that whatever it holds afterwards belongs to
            ' this dialog.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' These holders are reused by both grid loops; each is reassigned for every row that is
        ' kept, so no value leaks from one row into the next.
        Dim BEZ As String = "" : Dim ANZ As String = "" : Dim FAK As String = "" : Dim PRO As String = "" : Dim ERG As String = ""

        Try
            For Each rtZ As UltraWinGrid.UltraGridRow In MLEIN.Rows
                Try
                    ' Rows whose BEZ is empty or only whitespace are skipped entirely, both here
                    ' and in the ZLEIN loop.
                    If iBSStr(rtZ.Cells("BEZ").Value).Trim = "" Then Continue For
                    BEZ = iBSStr(rtZ.Cells("BEZ").Value).Trim
                    ' ANZ uses no group separator while the other columns do; with comma decimals
                    ' and dot grouping, 1234.5 becomes "1234,50" here but "1.234,50" in FAK and
                    ' ERG.
                    ANZ = iBSDec(rtZ.Cells("ANZ").Value).ToString("##0.00")
                    FAK = iBSDec(rtZ.Cells("FAK").Value).ToString("###,##0.00")
                    ERG = iBSDec(rtZ.Cells("ERG").Value).ToString("###,##0.00")
                    ' Wage rows leave PRO empty; only the ZLEIN rows fill that column.
                    dt.Rows.Add(BEZ, ANZ, FAK, "", ERG)
                Catch ex As System.Exception
                    ' Any failing row reports through Fehlermeldung and leaves the whole method,
                    ' so no partial table is ever bound to DRANZ.
                    Dim st As New System.Diagnostics.StackTrace
                    Dim er As New Fehlermeldung(st, ex)
                    Exit Sub
                Finally
                End Try
            Next
        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim er As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        ' The summary block follows a blank spacer row; Lohnsumme and Nettomittellohn put their
        ' value in the ERG column, while Anzahl uses the FAK column.
        dt.Rows.Add("", "", "", "", "")
        dt.Rows.Add("Lohnsumme", "", "", "", iBSDec(SUM_ERG.Value).ToString("###,##0.00"))
        dt.Rows.Add("Anzahl", "", iBSDec(SUM_ANZ.Value).ToString("###,##0.00"), "", "")
        dt.Rows.Add("Nettomittellohn", "", "", "", iBSDec(ML_N1.Value).ToString("###,##0.00"))

        dt.Rows.Add("", "", "", "", "")
        dt.Rows.Add("Lohnzusatzkosten:", "", "", "", "")

        Try
            For Each rtZ As UltraWinGrid.UltraGridRow In ZLEIN.Rows
                Try
                    If iBSStr(rtZ.Cells("BEZ").Value).Trim = "" Then Continue For
                    BEZ = iBSStr(rtZ.Cells("BEZ").Value).Trim
                    ANZ = iBSDec(rtZ.Cells("ANZ").Value).ToString("###,##0.00")
                    ' Zero values are blanked by comparing with the text "0,00", which only
                    ' matches when the current culture formats zero with a decimal comma; under a
                    ' dot culture, zeros stay visible.
                    If ANZ = "0,00" Then ANZ = ""
                    FAK = iBSDec(rtZ.Cells("FAK").Value).ToString("###,##0.00")
                    If FAK = "0,00" Then FAK = ""
                    PRO = iBSDec(rtZ.Cells("PRO").Value).ToString("###,##0.00")
                    If PRO = "0,00" Then PRO = ""
                    ERG = iBSDec(rtZ.Cells("ERG").Value).ToString("###,##0.00")
                    If ERG = "0,00" Then ERG = ""
                    dt.Rows.Add(BEZ, ANZ, FAK, PRO, ERG)
                Catch ex As System.Exception
                    Dim st As New System.Diagnostics.StackTrace
                    Dim er As New Fehlermeldung(st, ex)
                    Exit Sub
                Finally
                End Try
            Next
        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim er As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        dt.Rows.Add("", "", "", "", "")
        ' Both footer rows take their value from ML_B.
        dt.Rows.Add("Sozialkostenanteil in %", "", "", "", iBSDec(ML_B.Value).ToString("###,##0.00"))
        dt.Rows.Add("Kalkulatorischer ML [Ohne BGK, AGK und W+G]", "", "", "", iBSDec(ML_B.Value).ToString("###,##0.00"))

        ' Binding happens only once the table is complete, and FitColumnsToGrid then sizes the
        ' columns to the grid width.
        DRANZ.DataSource = ds
        DRANZ.PerformAction(UltraWinGrid.UltraGridAction.FitColumnsToGrid, False, False)

        ' The black-on-white override is applied per cell after binding, so it reaches whatever
        ' the export below writes.
        If tsm_SW.Checked = True Then
            For Each rtZ As UltraWinGrid.UltraGridRow In DRANZ.Rows
                For Each ceZ As UltraWinGrid.UltraGridCell In rtZ.Cells
                    ceZ.Appearance.ForeColor = Color.Black
                    ceZ.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' In preview mode the panel is shown at the top-left, 620 by 518, and the call ends after
        ' the prompt; no file is written and the cursor and status text are left unchanged.
        If DRANZ_MERKER = True Then
            DRANZ_PANEL.Width = 620
            DRANZ_PANEL.Height = 518
            DRANZ_PANEL.Location = New Point(0, 0)
            DRANZ_PANEL.Show()
            DRANZ.Show()
            Me.Refresh()
            ASKText = ""
            PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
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

        ' Only an empty TMPDIR is caught here; the message therefore shows empty quotes, and
        ' whether the folder exists is not checked.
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

        ' This is a base name without an extension; each export format appends its own extension.
        Dim TMP_FILE_ARB As String = TMPDIR & AppVar.BENUTZER
        Dim FexcelSTR As String = "" : Dim FpdfSTR As String = ""

        If _ba = "" Then
        Else
            Dim Founds As Integer = 0
            ' Month, day, hour and minute are each padded to two digits; for example, month 3, day
            ' 7, 9:05 gives Year_03_07__09_05.
            Dim ffM As String = DateTime.Now.Month
            Founds = ffM.Length
            If Founds = 1 Then
                ffM = 0 & ffM
            End If
            Dim ffD As String = DateTime.Now.Day
            Founds = ffD.Length
            If Founds = 1 Then
                ffD = 0 & ffD
            End If
            Dim ffh As String = DateTime.Now.Hour
            Founds = ffh.Length
            If Founds = 1 Then
                ffh = 0 & ffh
            End If
            Dim ffmin As String = DateTime.Now.Minute
            Founds = ffmin.Length
            If Founds = 1 Then
                ffmin = 0 & ffmin
            End If
            Dim fTextname As String
            fTextname = DateTime.Now.Year & "_" & ffM & "_" & ffD & "__" & ffh & "_" & ffmin

            ' The user name in brackets keeps files from different users apart even within the
            ' same minute.
            TMP_FILE_ARB = BAUAKTE_PROJEKT & "\" & fTextname & "_Mittellohnermittlung_[" & AppVar.BENUTZER & "]"

            ' CreateDirectory also creates any missing parent folders of BAUAKTE_PROJEKT.
            If Directory.Exists(BAUAKTE_PROJEKT) = False Then
                Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If
        End If

        ' The wait cursor stays until the end of the export branches and is reset to the arrow
        ' further down.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' With neither format ticked, Excel is chosen by ticking its menu item, and that tick
        ' remains set for later calls.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True

        If tsm_EXART_EXCEL.Checked = True Then
            ' Excel output is written in the legacy .xls format, so FexcelSTR always ends with
            ' that extension.
            FexcelSTR = TMP_FILE_ARB & ".xls"
            Try
                ' If the delete fails, the message is shown but the export still runs. Its own
                ' failure is then reported by the Catch below.
                If File.Exists(FexcelSTR) Then File.Delete(FexcelSTR)
            Catch outEx As System.Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FexcelSTR & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & FexcelSTR & "]")
                Me.Refresh()

                ' The exporter writes DRANZ as it currently stands, including any cell colours set
                ' above and any edits made earlier in the preview.
                UltraGridExcelExporter.Export(Me.DRANZ, FexcelSTR)
                ' Any export or launch error is reported; the status text is
                ' cleared further down.
                Process.Start("excel.exe", """" & FexcelSTR & """")

            Catch outEx As System.Exception
                Dim st As New System.Diagnostics.StackTrace
                Dim er As New Fehlermeldung(st, outEx)
            End Try
        End If


        ' This is a separate If rather than an Else, so both files are produced when both menu
        ' items are ticked.
        If tsm_EXART_PDF.Checked = True Then

            FpdfSTR = TMP_FILE_ARB & ".pdf"

            Try
                If File.Exists(FpdfSTR) Then File.Delete(FpdfSTR)
            Catch outEx As System.Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FpdfSTR & "'kann nicht geöffnet werden!")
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

            ' nichts_machen stays True from here until the end of the PDF branch.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & FpdfSTR & "]")
            Me.Refresh()

            Dim report As New Infragistics.Documents.Reports.Report.Report

            Dim section1 As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            Dim pagenum As Infragistics.Documents.Reports.Report.Section.PageNumbering = section1.PageNumbering
            ' The page footer combines page numbering, today's date in the current culture's
            ' format, and the A_PROJEKT value.
            pagenum.Template = "Mittellohnberechnung - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value
            pagenum.SkipFirst = False
            pagenum.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pagenum.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pagenum.First = 1

            ' Paper size and orientation are set on the shared exporter component just before it
            ' is used, so the tsm_QUER choice applies to this export.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid is rendered into section1, so the page numbering configured above applies
            ' to every exported page.
            UltraGridDocumentExporter.Export(Me.DRANZ, section1)

            Try
                ' A failure in publishing, in PDF_Anzeige, or in the Word prompt all fall through
                ' to the Catch below, which tries another viewer.
                report.Publish(FpdfSTR, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", FpdfSTR)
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
                    ' Word is started only when ASK leaves DollarStatus at 2; the captions offered
                    ' are Nein as B0 and Ja as B1.
                    If DollarStatus = 2 Then
                        Try
                            ' FpdfSTR was built with .pdf appended, so the first branch runs here;
                            ' the path is wrapped in quotes so that spaces in folder names
                            ' survive.
                            If FpdfSTR.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", """" & FpdfSTR & """")
                            Else
                                Process.Start("WINWORD.EXE", """" & FpdfSTR & ".pdf" & """")
                            End If
                        Catch ex As System.Exception
                            Dim st As New System.Diagnostics.StackTrace
                            Dim er As New Fehlermeldung(st, ex)
                        End Try
                    End If
                End If
            Catch outEx As System.Exception
                Try
                    ' As a fallback, the PDF is opened through AcroRd32.exe, and the same Word
                    ' question follows if WORD_Aufruf is set.
                    Process.Start("AcroRd32.exe", """" & FpdfSTR & """")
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
                                If FpdfSTR.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", """" & FpdfSTR & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & FpdfSTR & ".pdf" & """")
                                End If
                            Catch ex As System.Exception
                                Dim st As New System.Diagnostics.StackTrace
                                Dim er As New Fehlermeldung(st, ex)
                            End Try
                        End If
                    End If
                Catch viewEx As System.Exception
                    ASKText = ""
                    ' This message is shown only when launching the fallback reader fails, and it
                    ' names the configured PDFVIEWER.
                    PutItemID(ASKText, "T0", "Die Datei '" & FpdfSTR & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine &
                              PDFVIEWER & vbNewLine &
                              "eingestellt!")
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
                End Try
            End Try
            ' This reset is reached after both the normal path and the fallback path, because
            ' their errors are caught above.
            nichts_machen = False
        End If

        ' The status text is cleared even when only Excel ran or when an export reported an error.
        iBS_SetStatusText("")
        Me.Refresh()

        System.Windows.Forms.Cursor.Current = Cursors.Arrow

        ' L_ANZ is called again only in black-and-white mode, after the exports have finished.
        If tsm_SW.Checked = True Then L_ANZ()

    End Sub

End Class
