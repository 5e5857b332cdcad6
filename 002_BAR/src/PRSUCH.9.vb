' Exports the marked rows of the PRANZ grid to an Excel file, a PDF or both and opens them,
' toggles two reference-project buttons, and calls L_PR_LIST whenever one of the column options in
' the menu changes. Every user message is built the same way: BAR_Global.ASKText is cleared,
' PutItemID fills the text lines T0 to T5, the button captions B0 to B5 and the BI entry,
' DollarStatus is set to 0, and BAR_Subs.ASK shows it. Where the answer matters the code reads
' DollarStatus afterwards and takes 2 as the B1 button. The export works on the grid in place and
' removes unmarked rows before anything is written.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports System.Threading
Imports System.Drawing
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports System.Windows.Forms

Partial Public Class PRSUCH
    Inherits iBSForm

    ''' <summary>
    ''' Runs the whole export on the UI thread. It checks the temp directory, makes sure some rows
    ''' are marked and trims the grid to them. It then writes an .xls and/or a .pdf depending on
    ''' tsm_EXART_EXCEL and tsm_EXART_PDF. Both can run in one click, and both use the same base
    ''' name.
    ''' </summary>
    Private Sub B_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_EXCEL.Click

        ' Without a TMPDIR no output path can be built, so the user gets a one-button message and
        ' the method returns before the wait cursor is set.
        If BAR_Global.TMPDIR = "" Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das 'TMP' Verzeichnis '" + TMPDIR + "' existiert nicht!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        Else


            Dim BASE_FILENAME As String
            Dim EXCEL_FILENAME As String
            Dim PDF_FILENAME As String

            ' No separator is inserted, so TMPDIR must already end with one. With TMPDIR
            ' "C:\Temp\" and user "abc" the files become C:\Temp\abc.xls and C:\Temp\abc.pdf, and
            ' each export replaces that user's previous file.
            BASE_FILENAME = (BAR_Global.TMPDIR + AppVar.BENUTZER)

            EXCEL_FILENAME = ""
            PDF_FILENAME = ""
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Counts rows whose MARK cell is True; only zero versus non-zero matters here, and i
            ' is reused as the index of the deletion loop below.
            Dim i As Integer = 0
            For Each Row As UltraGridRow In PRANZ.Rows
                If Row.Cells("MARK").Value = True Then
                    i = i + 1
                End If
            Next

            ' With nothing marked the user decides. DollarStatus 1 leaves without touching the
            ' grid, and 2 (the 'Alle markieren' button) marks every row so the whole list is
            ' exported.
            If i = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Sie haben keine Projekte zum Export markiert!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "Alle markieren")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "!")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                If BAR_Global.DollarStatus = 1 Then
                    Exit Sub
                ElseIf BAR_Global.DollarStatus = 2 Then
                    For Each Row As UltraGridRow In PRANZ.Rows
                        Row.Cells("MARK").Value = True
                    Next
                End If
            End If

            ' Walks from the last index down because Delete takes the row out of the collection;
            ' counting upwards would shift the next row onto the current index and skip it.
            ' Delete(False) removes each row without the grid's confirmation prompt, so afterwards
            ' the grid holds exactly the rows to export.
            For i = (PRANZ.Rows.Count - 1) To 0 Step -1
                If PRANZ.Rows(i).Cells("MARK").Value = False Then
                    PRANZ.Rows(i).Delete(False)
                End If
            Next

            ' The surviving rows are all exported anyway, so their MARK flags are cleared first,
            ' and they stay cleared in the grid after the export.
            For Each Row As UltraGridRow In PRANZ.Rows
                Row.Cells("MARK").Value = False
            Next

            ' With tsm_SW checked, each cell's own appearance is forced to black on white before
            ' either export; L_PR_LIST is called at the end only in this same case.
            If tsm_SW.Checked Then
                For Each row As UltraGridRow In PRANZ.Rows
                    For Each cel As UltraGridCell In row.Cells
                        cel.Appearance.ForeColor = Color.Black
                        cel.Appearance.BackColor = Color.White
                    Next
                Next
            End If

            If tsm_EXART_EXCEL.Checked Then

                EXCEL_FILENAME = (BASE_FILENAME + ".xls")

                Try
                    ' A leftover file of the same name is removed first. If that fails the user is
                    ' warned, but the code still goes on to the export below.
                    If File.Exists(EXCEL_FILENAME) Then File.Delete(EXCEL_FILENAME)
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + EXCEL_FILENAME + "'" + "kann nicht geöffnet werden!")
                    PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                End Try

                Try
                    ' Refresh repaints the form so the status text is visible while the export
                    ' blocks the UI thread.
                    Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" + EXCEL_FILENAME + "]")
                    Me.Refresh()
                    UltraGridExcelExporter.Export(PRANZ, EXCEL_FILENAME)
                    ' Chr(34) wraps the path in double quotes, so a path with spaces reaches Excel
                    ' as one argument. Any failure of export or launch is caught without a
                    ' message, and the method goes on to the PDF branch.
                    Diagnostics.Process.Start("excel.exe", Chr(34) + EXCEL_FILENAME + Chr(34))
                Catch ex As Exception
                End Try

            End If

            If tsm_EXART_PDF.Checked Then
                PDF_FILENAME = (BASE_FILENAME + ".pdf")

                Try
                    ' Same delete-then-warn sequence as for Excel; a failed delete does not stop
                    ' the PDF export.
                    If File.Exists(PDF_FILENAME) Then File.Delete(PDF_FILENAME)
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + PDF_FILENAME + "'" + "kann nicht geöffnet werden!")
                    PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                End Try


                Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" + PDF_FILENAME + "]")
                Me.Refresh()
                ' The grid is exported into a section of a new report, which is then published as
                ' PDF. Page numbering and paper settings must be in place before
                ' UltraGridDocumentExporter.Export fills the section.
                Dim rpt As New Infragistics.Documents.Reports.Report.Report()
                Dim s1 As ISection = rpt.AddSection()

                Dim PageNumbering = s1.PageNumbering
                ' The report engine fills the bracketed placeholders per page. With 3 pages the
                ' second footer reads 'Projektliste - Seite 2 von 3 - ' plus today's date; CStr
                ' gives only the date because Now.Date has a midnight time part.
                PageNumbering.Template = "Projektliste - Seite [Page #] von [TotalPages] - " & CStr(Now.Date())
                PageNumbering.SkipFirst = False
                PageNumbering.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                PageNumbering.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                ' Numbering starts at 1, and SkipFirst False puts a number on the first page too.
                PageNumbering.First = 1

                ' These settings sit on the exporter component and carry over between clicks.
                ' Orientation is assigned on every export, so a changed tsm_QUER always takes
                ' effect: landscape when checked, portrait otherwise, always on A4.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

                If tsm_QUER.Checked Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If

                UltraGridDocumentExporter.Export(PRANZ, s1)

                ' Records whether Publish got through, so the Catch below can tell a failed
                ' publish from a failure after the file exists.
                Dim PDF_PUBLIZIERT As Boolean = False
                Try
                    ' Any exception from publishing, from PDF_Anzeige or from the Word prompt
                    ' falls through to the Catch below. That Catch starts AcroRd32.exe directly
                    ' once the PDF has been published.
                    rpt.Publish(PDF_FILENAME, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    PDF_PUBLIZIERT = True
                    PDF_Anzeige("A", PDF_FILENAME)

                    ' When WORD_Aufruf is set the user may also open the PDF in Word. Only the
                    ' 'Ja' button (DollarStatus 2) starts WINWORD.EXE, with the path quoted like
                    ' the Excel launch.
                    If WORD_Aufruf = True Then
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "Nein")
                        PutItemID(BAR_Global.ASKText, "B1", "Ja")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "?")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        If BAR_Global.DollarStatus = 2 Then
                            Try
                                ' The test looks for '.pdf' anywhere in the lowercased name, not
                                ' just at the end; if it is absent, the extension is appended
                                ' before launch.
                                If PDF_FILENAME.ToLower.IndexOf(".pdf") >= 0 Then
                                    Diagnostics.Process.Start("WINWORD.EXE", "" + Chr(34) + PDF_FILENAME + Chr(34))
                                Else
                                    Diagnostics.Process.Start("WINWORD.EXE", "" + Chr(34) + PDF_FILENAME + ".pdf" + Chr(34))
                                End If
                            Catch ex As Exception
                                ' A failed Word start is passed to Fehlermeldung together with the
                                ' current stack trace; the object is not kept, and the method
                                ' carries on.
                                Dim sk As New Diagnostics.StackTrace
                                Dim fm As New Fehlermeldung(sk, ex, False, "")
                            End Try
                        End If
                    End If

                Catch ex As Exception
                    ' Fallback viewer. It takes the same PDF_FILENAME and is only tried once
                    ' Publish has written the file.
                    If Not PDF_PUBLIZIERT Then
                        ' Publish failed, so there is no file to show. The exception goes to
                        ' Fehlermeldung and no viewer is started.
                        Dim skP As New Diagnostics.StackTrace
                        Dim fmP As New Fehlermeldung(skP, ex, False, "")
                    Else
                    Try
                        ' Repeats the Word prompt of the Try block, so the Word option is still
                        ' offered when the first viewer step fails.
                        Diagnostics.Process.Start("AcroRd32.exe", Chr(34) + PDF_FILENAME + Chr(34))
                        If WORD_Aufruf = True Then
                            BAR_Global.ASKText = ""
                            PutItemID(BAR_Global.ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                            PutItemID(BAR_Global.ASKText, "T1", "")
                            PutItemID(BAR_Global.ASKText, "T2", "")
                            PutItemID(BAR_Global.ASKText, "T3", "")
                            PutItemID(BAR_Global.ASKText, "T4", "")
                            PutItemID(BAR_Global.ASKText, "T5", "")
                            PutItemID(BAR_Global.ASKText, "B0", "Nein")
                            PutItemID(BAR_Global.ASKText, "B1", "Ja")
                            PutItemID(BAR_Global.ASKText, "B2", "")
                            PutItemID(BAR_Global.ASKText, "B3", "")
                            PutItemID(BAR_Global.ASKText, "B4", "")
                            PutItemID(BAR_Global.ASKText, "B5", "")
                            PutItemID(BAR_Global.ASKText, "BI", "?")
                            BAR_Global.DollarStatus = 0
                            BAR_Subs.ASK()
                            If BAR_Global.DollarStatus = 2 Then
                                Try
                                    If PDF_FILENAME.ToLower.IndexOf(".pdf") >= 0 Then
                                        Diagnostics.Process.Start("WINWORD.EXE", "" + Chr(34) + PDF_FILENAME + Chr(34))
                                    Else
                                        Diagnostics.Process.Start("WINWORD.EXE", "" + Chr(34) + PDF_FILENAME + ".pdf" + Chr(34))
                                    End If
                                Catch ex1 As Exception
                                    Dim sk As New Diagnostics.StackTrace
                                    Dim fm As New Fehlermeldung(sk, ex1, False, "")
                                End Try
                            End If
                        End If
                    Catch ex2 As Exception
                        ' Reached when the fallback viewer itself cannot be started. The message
                        ' puts the configured PDFVIEWER between CR LF breaks inside the single T0
                        ' line.
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + PDF_FILENAME + "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + Chr(13) + Chr(10) + _
                        PDFVIEWER + Chr(13) + Chr(10) + "eingestellt!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "F")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        ' Goes on to the status text, cursor and list reset below.
                    End Try
                    End If
                End Try
            End If

            ' Clears the status text and restores the arrow cursor after either or both exports,
            ' including after handled failures.
            Me.iBS_SetStatusText("")
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            ' L_PR_LIST is called only in the tsm_SW case. Otherwise the grid stays reduced to the
            ' exported rows, with MARK cleared.
            If tsm_SW.Checked Then
                L_PR_LIST()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ends the form through L_ENDE, the same routine the FormClosed handler calls.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        L_ENDE()

    End Sub

    ''' <summary>
    ''' Each of the nine menu options below calls L_PR_LIST on every change of its check state, on
    ''' or off. Setting Checked from code raises CheckedChanged too, so changing several options in
    ''' code runs L_PR_LIST once per change.
    ''' </summary>
    Private Sub tsm_STATUS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_STATUS.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_KUBEZ1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KUBEZ1.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_KUBEZ2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KUBEZ2.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_KUBEZ3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KUBEZ3.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_BAUHERR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAUHERR.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_KALKULATOR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KALKULATOR.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_SUBMISSION_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUBMISSION.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_KALKULIERT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KALKULIERT.CheckedChanged
        L_PR_LIST()
    End Sub

    Private Sub tsm_BAULEITER_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAULEITER.CheckedChanged
        L_PR_LIST()
    End Sub
    Private Sub PRSUCH_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Sets F7's BackColor to F7Farbe, repaints, waits 100 ms on the UI thread, then switches
        ' to F7_FARBE_H. Without the Refresh the first colour would never be drawn, because the
        ' sleep blocks painting.
        F7.BackColor = BAR_Global.F7Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100) : F7.BackColor = BAR_Global.F7_FARBE_H
        L_ENDE()

    End Sub

    ''' <summary>
    ''' Toggles the first reference button between its default caption and the NUMMER of the active
    ''' row, then calls L_SETZE_REF in both directions.
    ''' </summary>
    Private Sub B_REF0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_REF0.Click
        Try
            ' With no active row, ActiveRow is Nothing and reading its Cells throws, which lands
            ' in the Catch with the 'no project marked' message. Both paths leave without changing
            ' the caption. The check runs before the toggle, so even resetting the caption needs
            ' an active row.
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End If
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(BAR_Global.ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub


        End Try
        ' The caption itself holds the state, and 'Referenzprojekt' means unset. With an active
        ' row whose NUMMER is 4711, the first click shows '4711' and the next click restores
        ' 'Referenzprojekt', whichever row is active then.
        If B_REF0.Text = "Referenzprojekt" Then
            B_REF0.Text = CStr(PRANZ.ActiveRow.Cells("NUMMER").Value)
        Else
            B_REF0.Text = "Referenzprojekt"

        End If
        L_SETZE_REF()
    End Sub

    ''' <summary>
    ''' Same toggle as B_REF0_Click, for the second reference button. The two buttons keep
    ''' independent values and share L_SETZE_REF.
    ''' </summary>
    Private Sub B_REF1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_REF1.Click
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End If
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(BAR_Global.ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub

        End Try
        ' Only B_REF1 changes here; B_REF0 keeps whatever caption it has.
        If B_REF1.Text = "Referenzprojekt" Then
            B_REF1.Text = CStr(PRANZ.ActiveRow.Cells("NUMMER").Value)
        Else
            B_REF1.Text = "Referenzprojekt"

        End If
        L_SETZE_REF()
    End Sub
End Class
