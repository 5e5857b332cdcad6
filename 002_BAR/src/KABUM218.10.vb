' Builds a two-level dataset from the OZANZ position grid and the KAANZ account grid, keeping only
' rows whose amount is non-zero, and binds it to the DRANZ grid. Depending on DRANZ_MERKER, it
' either shows DRANZ for editing and stops, or exports the grid to Excel, to PDF, or to both.
' Every message goes through the same protocol: fill ASKText with PutItemID, reset DollarStatus to
' 0, call ASK, then read DollarStatus. The nichts_machen flag is raised while the bound cells are
' rewritten and while the PDF is produced, and it is cleared afterwards.
Imports CYLARIA.ENTW.iBS.iBSConstants
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Imports System.Diagnostics
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports BAR.BAR_Forms

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only whether _ba is empty is checked. When it is empty, the output goes to TMPDIR plus the
    ''' user name. Otherwise a timestamped name in BAUAKTE_PROJEKT is used.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)
        ' D1 holds both tables and their relation, and it becomes DRANZ's DataSource.
        Dim D1 As New DataSet

        ' Amounts are stored as preformatted strings, so the exports receive text, not numbers.
        ' LNR is the only Int32 column because it serves as the relation key.
        Dim OZANZ_DATA As New DataTable
        OZANZ_DATA.TableName = "OZANZ"
        OZANZ_DATA.Columns.Add("LNR", GetType(System.Int32))            ' LFD. NUMMER
        OZANZ_DATA.Columns.Add("DOZ", GetType(System.String))
        OZANZ_DATA.Columns.Add("LVM", GetType(System.String))           ' LISTEN
        OZANZ_DATA.Columns.Add("DIM", GetType(System.String))
        OZANZ_DATA.Columns.Add("KTE", GetType(System.String))           ' KURZ-TEXT 
        OZANZ_DATA.Columns.Add("PUB", GetType(System.String))
        D1.Tables.Add(OZANZ_DATA)


        ' This is the child table. Its LNR must match an existing OZANZ LNR, or adding the
        ' relation fails.
        Dim KAANZ_DATA As New DataTable
        KAANZ_DATA.TableName = "KAANZ"
        KAANZ_DATA.Columns.Add("LNR", GetType(System.Int32))            ' LFD. NUMMER
        KAANZ_DATA.Columns.Add("KNR", GetType(System.String))           ' KONTO NUMMER
        KAANZ_DATA.Columns.Add("BEZ", GetType(System.String))           ' KONTO Bez
        KAANZ_DATA.Columns.Add("UMB", GetType(System.String))           ' Umlagebetrage
        D1.Tables.Add(KAANZ_DATA)

        Dim S2 As String = ""
        Dim S3 As String = ""
        Dim S4 As String = ""
        Dim S5 As String = ""
        Dim S8 As String = ""

        ' LNR counts the kept position rows. If it is still 0 after the loop, there is nothing to
        ' output.
        Dim LNR As Int32 = 0

        Dim KNR, BEZ, LVM, UMB As String

        Try

            For Each ROW As UltraGridRow In OZANZ.Rows

                ' Rows with a zero total jump to Next without incrementing LNR, so numbering has
                ' no gaps. For example, totals 5, 0, 7 get LNR 1 and 2.
                If iBSDec(ROW.Cells("GPUM").Value) = 0 Then GoTo NPA

                LNR += 1

                S2 = iBSStr(ROW.Cells("DROZ").Value).Trim  'DEZ
                ' Three decimals with group separators: 1234.5 becomes "1,234.500". The separator
                ' characters follow the current culture.
                S3 = iBSDec(ROW.Cells("LVME").Value).ToString("###,###,##0.000") 'ANGE
                S4 = iBSStr(ROW.Cells("ME__").Value).Trim  'Einh
                S5 = iBSStr(ROW.Cells("KURZ").Value).Trim 'Bez
                ' The total uses two decimals, so 1234.5 becomes "1,234.50".
                S8 = iBSDec(ROW.Cells("GPUM").Value).ToString("###,###,##0.00") ' Gesamt-Umlagebetrag

                OZANZ_DATA.Rows.Add(New Object() {LNR, S2, S3, S4, S5, S8})

NPA:
            Next
        Catch ex As Exception
            ' Any failure while reading the grid is reported and the method leaves before anything
            ' is bound.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' No position had a non-zero total. The user sees a single OK message and nothing is
        ' exported.
        If LNR = 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Positionen mit Umlagebeträgen vorhanden!")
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

            ' DollarStatus must be 0 before ASK, because ASK reports the pressed button through
            ' it. Later code treats 2 as the B1 button.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        KNR = ""
        BEZ = ""
        LVM = ""
        UMB = ""

        Try

            For Each ROW As UltraGridRow In KAANZ.Rows

                ' Accounts with a zero UMB are skipped, just like positions with a zero GPUM.
                If iBSDec(ROW.Cells("UMB").Value) = 0 Then GoTo NPAK

                Try

                    KNR = iBSStr(ROW.Cells("NUMMER").Value).Trim  'KONTO NUMMER
                    BEZ = iBSStr(ROW.Cells("KBEZ").Value).Trim  'KONTO BEZEICHNUNG 
                    UMB = iBSDec(ROW.Cells("UMB").Value).ToString("###,###,##0.00") ' KONTO-UMLAGEBEtrag
                    ' LNR still holds its final value from the first loop. Every account row
                    ' therefore carries the last position's number, and the relation shows all
                    ' accounts under that last position.
                    KAANZ_DATA.Rows.Add(New Object() {LNR, KNR, BEZ, UMB})

                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                    ' The inner handler also leaves the whole method, so the outer catch only sees
                    ' errors raised by the loop itself.
                    Exit Sub
                End Try

NPAK:

            Next

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try


        ' The relation links OZANZ.LNR as parent to KAANZ.LNR as child. DataRelation adds a unique
        ' constraint on the parent and a foreign key on the child by default. Both hold here:
        ' parent numbers are 1..LNR, and every child uses LNR.
        Dim DRJ_EIDOZ_KOPF As DataColumn() = New DataColumn(0) {D1.Tables("OZANZ").Columns("LNR")}
        Dim DRJ_EIDOZ_KIND As DataColumn() = New DataColumn(0) {D1.Tables("KAANZ").Columns("LNR")}
        Dim DRJ_EIDOZ As New DataRelation("S1_S0", DRJ_EIDOZ_KOPF, DRJ_EIDOZ_KIND)
        D1.Relations.Add(DRJ_EIDOZ)

        ' Binding the dataset gives DRANZ a root band of positions and a child band of accounts.
        DRANZ.DataSource = D1

        ' This ends any open edit before the cells are restyled or read.
        DRANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
        ' The black-on-white styling touches only the root-band rows, because DRANZ.Rows does not
        ' include the child rows.
        If tsm_SW.Checked Then
            For Each ROWR As UltraGridRow In DRANZ.Rows
                For Each zelle As UltraGridCell In ROWR.Cells

                    zelle.Appearance.ForeColor = Color.Black
                    zelle.Appearance.BackColor = Color.White

                Next
            Next
        End If

        ' In edit mode the panel is shown at a fixed size in the form's corner. The user is asked
        ' to edit and then confirm, and the method returns without exporting.
        If DRANZ_MERKER Then

            DRANZ_PANEL.Show()
            DRANZ.Show()
            Refresh()

            DRANZ_PANEL.Width = 600
            DRANZ_PANEL.Height = 590
            DRANZ_PANEL.Location = New Point(0, 0)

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

        Dim DATEINAME As String
        Dim AUSGABE As String
        Dim PDFDATEINAME As String

        ' An empty TMPDIR stops the export. The message therefore quotes an empty directory name.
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
        Else
            ' The user name is appended without a separator, so TMPDIR needs a trailing path
            ' separator for the file to land inside it.
            DATEINAME = TMPDIR & AppVar.BENUTZER
        End If

        AUSGABE = ""
        PDFDATEINAME = ""

        ' Without _ba, the TMPDIR name built above is kept.
        If _ba = "" Then GoTo nopr
        Dim L As Int32 = 0
        ' Each part is padded to two digits: month 3 becomes "03" and minute 7 becomes "07". The
        ' name reads year_MM_DD__HH_mm.
        Dim S1 As String = Now.Month
        L = S1.Length
        If L = 1 Then S1 = 0 & S1
        Dim S7 As String = Now.Day
        L = S7.Length
        If L = 1 Then S7 = 0 & S7
        Dim S11 As String = Now.Hour
        L = S11.Length
        If L = 1 Then S11 = 0 & S11
        Dim S12 As String = Now.Minute
        L = S12.Length
        If L = 1 Then S12 = 0 & S12

        Dim S13 As String = Now.Year & "_" & S1 & "_" & S7 & "__" & S11 & "_" & S12


        ' The file is named after the timestamp, "_Positionsumlagen_", and the user in brackets.
        ' The extension is added per format below.
        DATEINAME = BAUAKTE_PROJEKT & "\" & S13 & "_Positionsumlagen_" & "[" & AppVar.BENUTZER & "]"
        ' The project folder is created on demand so the export cannot fail because the folder is
        ' missing.
        If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
            System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
        End If

nopr:


        ' The wait cursor is reset to an arrow at the end. Only paths that get past this point
        ' reach that reset.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ' For PDF, line breaks in KTE become spaces and the text is cut to 40 characters. These
        ' edits change the bound dataset, so an Excel export in the same run also gets the
        ' shortened text.
        If tsm_EXART_PDF.Checked Then
            nichts_machen = True
            For Each ROWR As UltraGridRow In DRANZ.Rows
                ROWR.Cells("KTE").Value = ROWR.Cells("KTE").Value.replace(ControlChars.CrLf, " ")
                Try
                    If ROWR.Cells("KTE").Value.Length > 40 Then ROWR.Cells("KTE").Value = ROWR.Cells("KTE").Value.Substring(0, 40)
                Catch ex As Exception
                End Try
            Next
            nichts_machen = False
        End If


        ' If neither format is selected, Excel is chosen.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            AUSGABE = DATEINAME & ".xls"


            Try
                ' If the old file cannot be deleted, the user is told, but the export below is
                ' still attempted.
                If System.IO.File.Exists(AUSGABE) = True Then System.IO.File.Delete(AUSGABE)
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & AUSGABE & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & AUSGABE & "]")
                Refresh()

                ' Export or launch errors here are reported with an error message.
                UltraGridExcelExporter.Export(DRANZ, AUSGABE)

                ' The path is wrapped in quotes (Chr 34) so spaces in folder or user names survive
                ' on the command line.
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & AUSGABE & Chr(34))


            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try


        End If


        If tsm_EXART_PDF.Checked Then

            ' PDFDATEINAME always ends in ".pdf", so the Word calls below always take their first
            ' branch.
            PDFDATEINAME = DATEINAME & ".pdf"

            Try
                ' This follows the same delete-then-warn pattern as the Excel file. The PDF is
                ' still produced if the delete fails.
                If System.IO.File.Exists(PDFDATEINAME) = True Then System.IO.File.Delete(PDFDATEINAME)
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFDATEINAME & "'kann nicht geöffnet werden!")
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

            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDATEINAME & "]")
            Refresh()


            ' A report with one section receives the grid. The page footer combines the form
            ' title, "page X of Y", today's date and the project.
            Dim reportExcel As New Infragistics.Documents.Reports.Report.Report

            Dim section As Infragistics.Documents.Reports.Report.Section.ISection = reportExcel.AddSection()

            Dim sectionPageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering
            sectionPageNumbering.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Today() & " - " & A_PROJEKT.Value


            sectionPageNumbering.SkipFirst = False
            sectionPageNumbering.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            sectionPageNumbering.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
            sectionPageNumbering.First = 1

            ' The page is A4. Landscape is used when tsm_QUER is checked, portrait otherwise.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' This call is outside any Try, so an export failure here propagates out of the
            ' method. When that happens, nichts_machen stays set and the cursor is not reset.
            UltraGridDocumentExporter.Export(DRANZ, section)
            Try
                ' If publishing or displaying fails, the catch below tries AcroRd32.exe on the
                ' same path.
                reportExcel.Publish(PDFDATEINAME, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", PDFDATEINAME)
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
                    ASK()
                    ' 2 means the user pressed "Ja" (B1), so Word is started with the PDF.
                    If DollarStatus = 2 Then
                        Try
                            If PDFDATEINAME.ToLower().IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & PDFDATEINAME & Chr(34))

                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & PDFDATEINAME & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim FMsg As New Fehlermeldung(New StackTrace, ex, False, "")

                        End Try
                    End If
                End If

            Catch ex As Exception

                ' This is the fallback viewer. If Publish itself failed, the file may not exist,
                ' and starting the viewer leads to the message below.
                Try
                    Process.Start("AcroRd32.exe", Chr(34) & PDFDATEINAME & Chr(34))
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
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                If PDFDATEINAME.ToLower().IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & PDFDATEINAME & Chr(34))

                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & PDFDATEINAME & ".pdf" & Chr(34))
                                End If
                            Catch ex2 As Exception
                                Dim FMsg As New Fehlermeldung(New StackTrace, ex2, False, "")

                            End Try
                        End If
                    End If


                Catch ex_pdf As Exception

                    ' This message names the file and the configured PDFVIEWER on separate lines.
                    ASKText = ""
                    ' Shown when AcroRd32.exe could not be started either; the status and
                    ' cursor are reset below.
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFDATEINAME & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & Chr(13) + Chr(10) & PDFVIEWER & Chr(13) + Chr(10) & "eingestellt!")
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

            ' The flag is cleared after either display path has finished.
            nichts_machen = False


        End If

        ' The status text and the cursor are reset for both formats once the export is done.
        iBS_SetStatusText("")
        Refresh()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

    End Sub

End Class
