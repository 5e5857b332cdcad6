' Event handlers for a form that shows rows in the grid OZANZ and exports that grid to Excel, PDF
' or both. F8 is the central path. It prepares the grid, writes files named after TMPDIR and the
' user, and opens them. After that it reloads the grid with L_OZ_LESEN and L_OZ_LIST to undo the
' changes made for the export. The tsm_08 to tsm_12 menu items act as a single-choice group that
' also reloads the grid. The other handlers reset window size, mark or clear rows, and highlight
' input fields while they have focus. User messages are built into the shared ASKText string with
' PutItemID and shown by ASK, which reports the chosen button through DollarStatus.
Option Explicit On

Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports GL

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Shows F7 in the F7Farbe colour, then switches it to F7_FARBE_H before closing the form. The
    ''' Refresh paints the first colour before Sleep blocks the UI thread for 100 ms; without it the
    ''' flash would not be seen.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the item reports unchecked on entry, it is checked again and the handler returns without
    ''' reloading, so clicking the current choice cannot leave all five unchecked. Otherwise the
    ''' other four are cleared and the grid is reloaded. Both branches reopen tsm_OPTIONEN and
    ''' tsm_GRAD so the submenu stays open after the click.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = True Then
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_OZ_LESEN()
        Call L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice pattern as tsm_08_Click, with tsm_09 as the kept item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_OZ_LESEN()
        Call L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice pattern, with tsm_10 as the kept item and the other four cleared before
    ''' the reload.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_OZ_LESEN()
        Call L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice pattern, with tsm_11 as the kept item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        Call L_OZ_LESEN()
        Call L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice pattern, with tsm_12 as the kept item. Each of the five handlers must
    ''' clear every other item, so adding a sixth item means editing all of them.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        Call L_OZ_LESEN()
        Call L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Sets the export entry's caption from the two export-type flags each time the menu is
    ''' hovered. If neither flag is checked, the caption stays as it was; F8 then falls back to
    ''' Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' The menu entry and the F8 button share one export path.
        F8.PerformClick()
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' An empty TMPDIR stops the export before any file is touched. Unused message lines and
        ' buttons are set to empty strings, and DollarStatus is reset before ASK so an earlier
        ' answer cannot leak through.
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
            Call ASK()
            Return
        End If

        ' File names are plain concatenation, so TMPDIR must end with a path separator. For
        ' example, TMPDIR "T\" and user "U" give "T\U.xls" and "T\U.pdf". Each export overwrites
        ' the user's previous file.
        Dim fname As String = TMPDIR & AppVar.BENUTZER
        Dim fname_Excel As String = ""
        Dim fname_PDF As String = ""

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' When tsm_SW is checked, every cell is forced to black on white so the export has no
        ' colours. This changes the live grid, and the reload at the end of this method restores
        ' it.
        If tsm_SW.Checked = True Then
            Dim row1 As UltraGridRow
            For Each row1 In OZANZ.Rows
                Dim celli As UltraGridCell
                For Each celli In row1.Cells
                    celli.Appearance.ForeColor = System.Drawing.Color.Black
                    celli.Appearance.BackColor = System.Drawing.Color.White
                Next
            Next
        End If

        ' For PDF, line breaks in KURZ become spaces and the text is cut to its first 40
        ' characters; a 55-character text keeps 40. nichts_machen is held True while cells are
        ' edited. Errors in the length check and cut are swallowed per row, so one bad cell does
        ' not stop the loop.
        If tsm_EXART_PDF.Checked = True Then
            Dim row As UltraGridRow
            nichts_machen = True

            For Each row In OZANZ.Rows
                row.Cells("KURZ").Value = row.Cells("KURZ").Value.replace(vbCrLf, " ")
                Try
                    If row.Cells("KURZ").Value.Length > 40 Then
                        row.Cells("KURZ").Value = row.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex As Exception
                End Try
            Next
            nichts_machen = False
        End If

        ' With neither export type chosen, Excel is checked and used, so F8 always produces at
        ' least one file.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            fname_Excel = fname & ".xls"
            Try
                ' An old file is deleted first; a failure, typically because the file is open,
                ' only shows a message. The export below still runs, and its own error handler
                ' reports any failure.
                If IO.File.Exists(fname_Excel) = True Then
                    IO.File.Delete(fname_Excel)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & fname_Excel & "'kann nicht geöffnet werden!")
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
                Call ASK()
            End Try

            ' Any failure while exporting or starting Excel is reported as an error message. The path
            ' is wrapped in quotes so that spaces in it survive as a single argument.
            Try
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & fname_Excel & "]")
                ' The Refresh paints the status text before the blocking export starts.
                Me.Refresh()
                UltraGridExcelExporter.Export(OZANZ, fname_Excel)
                ' Excel is started by name, so it must be findable by the system. The file has
                ' already been written by the exporter at this point.
                Call System.Diagnostics.Process.Start("excel.exe", Chr(34) & fname_Excel & Chr(34))
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fhm As New Fehlermeldung(st, ex, False, "")
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            ' PDF Ausgabe
            fname_PDF = fname & ".pdf"

            Try
                ' Same delete-then-warn step as for Excel, for the PDF file.
                If IO.File.Exists(fname_PDF) = True Then
                    IO.File.Delete(fname_PDF)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & fname_PDF & "'kann nicht geöffnet werden!")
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
                Call ASK()
            End Try

            ' nichts_machen stays True for the whole PDF build and is cleared only after all
            ' viewer attempts.
            nichts_machen = True
            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & fname_PDF & "]")
            Me.Refresh()

            Dim myReport As New Infragistics.Documents.Reports.Report.Report()
            Dim sect As Infragistics.Documents.Reports.Report.Section.ISection
            ' The grid is exported into a single section of a new report. Its page-numbering
            ' template prints the page number and total, today's date and A_PROJEKT's value.
            ' SkipFirst False with First 1 numbers every page starting at 1.
            sect = myReport.AddSection
            Dim hf As Infragistics.Documents.Reports.Report.Section.PageNumbering
            hf = sect.PageNumbering
            hf.Template = "Globaländerung Positionen - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value
            hf.SkipFirst = False
            hf.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Center
            hf.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            hf.First = 1
            ' Paper is always A4; tsm_QUER selects landscape, otherwise portrait. These settings
            ' must be made before Export lays out the pages.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            UltraGridDocumentExporter.Export(OZANZ, sect)

            Try
                ' Publish writes the file and PDF_Anzeige displays it. If either throws, the catch
                ' below retries by starting Acrobat Reader directly on the same path.
                myReport.Publish(fname_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                Call PDF_Anzeige("A", fname_PDF)

                ' The Word question appears only when WORD_Aufruf is set. Word is started only
                ' when ASK returns DollarStatus 2, which the code pairs with the 'Ja' button set
                ' as B1.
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
                    Call ASK()

                    If DollarStatus = 2 Then

                        Try
                            If fname_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & fname_PDF & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & fname_PDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim fhm As New Fehlermeldung(st, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                Try
                    ' Fallback viewer, followed by the same optional Word step as the main path.
                    ' Word failures are reported through Fehlermeldung and do not reach the outer
                    ' catch.
                    Call System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & fname_PDF & Chr(34))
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
                        Call ASK()

                        If DollarStatus = 2 Then
                            Try
                                If fname_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & fname_PDF & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & fname_PDF & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim st As New StackTrace()
                                Dim fhm As New Fehlermeldung(st, ex1, False, "")
                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    ' Reached only when the fallback viewer also fails. The message names the
                    ' configured PDFVIEWER.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & fname_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
            nichts_machen = False
        End If

        ' Clears the status text and restores the cursor. The grid is reloaded only when
        ' black-and-white or PDF export changed cell colours or KURZ values, so its original data
        ' and look return.
        Me.iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        If tsm_SW.Checked = True Or tsm_EXART_PDF.Checked = True Then
            Call L_OZ_LESEN()
            Call L_OZ_LIST()
        End If
    End Sub

    ''' <summary>
    ''' Reloads and redraws the list with the same two-step call used after each menu choice.
    ''' </summary>
    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        'Umschalter Zebra <-> SW 
        Call L_OZ_LESEN()
        Call L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' Flips Activated on each row but sets MARK to True on every row. After F2, all rows are
    ''' marked whatever their previous state.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        Dim row As UltraGridRow
        For Each row In OZANZ.Rows
            If row.Activated = True Then
                row.Activated = False
            Else
                row.Activated = True
            End If
            row.Cells("MARK").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears selection and MARK on every row, undoing F2's marking.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        Dim row As UltraGridRow
        For Each row In OZANZ.Rows
            row.Selected = False
            row.Cells("MARK").Value = False
        Next
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' StartMerker blocks the reset, so this handler does nothing while that flag is set.
        If StartMerker = True Then
            Return
        End If
        ' Resets the form to 1100 by 900 at the desktop origin with the splitter at 630.
        ' WindowState is set to Normal before SetDesktopBounds so the bounds apply to the shown
        ' window rather than only to its restore size. L_SETZE_VG runs last, after the new size is
        ' in place.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1100
        Me.Height = 900
        SPLITTER_VER.SplitterDistance = 630
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        Call L_SETZE_VG()

    End Sub


    Private Sub B_NN_Click(sender As Object, e As EventArgs) Handles B_NN.Click
        Call L_NN()
    End Sub

    Private Sub B_ZIEL_Click(sender As Object, e As EventArgs) Handles B_ZIEL.Click
        Call L_Z0()
    End Sub

    ''' <summary>
    ''' Field highlighting is paired. Enter sets the FARBE_AKT colours and a status hint, and Leave
    ''' restores the FARBE_WIF colours and clears the hint. Refresh paints the change at once.
    ''' </summary>
    Private Sub I_Enter(sender As Object, e As EventArgs) Handles SCHRITTWEITE.Enter
        SCHRITTWEITE.ForeColor = FARBE_AKT_V
        SCHRITTWEITE.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Zuschlagsgruppe A,B,...,Z")
        Me.Refresh()
    End Sub

    Private Sub I_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SCHRITTWEITE.KeyDown
    End Sub

    Private Sub I_Leave(sender As Object, e As EventArgs) Handles SCHRITTWEITE.Leave
        SCHRITTWEITE.ForeColor = FARBE_WIF_V
        SCHRITTWEITE.BackColor = FARBE_WIF_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub B_GR_Click(sender As Object, e As EventArgs) Handles B_GR.Click
        Call L_GR()
    End Sub

    ''' <summary>
    ''' DD_GR and PROZENT use Appearance colours instead of ForeColor and BackColor, but follow the
    ''' same Enter/Leave pairing.
    ''' </summary>
    Private Sub DD_GR_Enter(sender As Object, e As EventArgs) Handles DD_GR.Enter
        DD_GR.Appearance.ForeColor = FARBE_AKT_V
        DD_GR.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Zuschlagsgruppe A,B,...,Z der Positionen")
        Me.Refresh()
    End Sub

    Private Sub DD_GR_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DD_GR.KeyDown
    End Sub

    Private Sub DD_GR_Leave(sender As Object, e As EventArgs) Handles DD_GR.Leave
        DD_GR.Appearance.ForeColor = FARBE_WIF_V
        DD_GR.Appearance.BackColor = FARBE_WIF_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub PROZENT_Enter(sender As Object, e As EventArgs) Handles PROZENT.Enter
        PROZENT.Appearance.ForeColor = FARBE_AKT_V
        PROZENT.Appearance.BackColor = FARBE_AKT_H
        ' The hint shows that a negative value gives a reduction instead of a surcharge.
        Me.iBS_SetStatusText("Prozentualer Zuschlag/Nachlass [=negative Eingabe] auf die markierten Positionen")
        Me.Refresh()
    End Sub

    Private Sub PROZENT_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles PROZENT.KeyDown
    End Sub

    Private Sub PROZENT_Leave(sender As Object, e As EventArgs) Handles PROZENT.Leave
        PROZENT.Appearance.ForeColor = FARBE_WIF_V
        PROZENT.Appearance.BackColor = FARBE_WIF_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub B_NL_Click(sender As Object, e As EventArgs) Handles B_NL.Click
        Call L_NL()
    End Sub

    Private Sub B_PA_Click(sender As Object, e As EventArgs) Handles B_PA.Click
        Call L_PA()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Tooltips follow the check state of tsm_TT. The menus are reopened afterwards so several
        ' options can be changed in one visit.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' Reopens the export-type submenu after a click so PDF and Excel can both be ticked. Only
        ' the PDF item has this handler here.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

End Class
