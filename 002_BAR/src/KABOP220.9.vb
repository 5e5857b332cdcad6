' Event handlers for a form that shows a grid named OZANZ. They switch display options, export the
' grid to Excel and/or PDF, restore the window size, open an info form and restyle the F5, F7 and
' F8 buttons on hover. Several option items reopen their menus after a click so the user can keep
' choosing, and they rebuild the grid through L_OZ_LIST. All messages go through one protocol:
' fill ASKText with the text keys T0–T5, the button keys B0–B5 and the key BI, reset DollarStatus
' to 0, call ASK, then read DollarStatus. The export sets nichts_machen while it changes grid
' cells and clears it afterwards.
Option Strict Off
Option Explicit On

Imports GL
Imports iciEigeneFunktionen
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports iciWordEinfuegen
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents
Imports Infragistics.Win.UltraWinToolTip
Imports CYLARIA.ENTW.iBS
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Partial Friend Class KABOP220
    Inherits iBSForm


    ''' <summary>
    ''' tsm_08 to tsm_12 act as one option group. If the clicked item is unchecked when the handler
    ''' runs, it is only set checked and the menus are reopened, and nothing else happens. Only when
    ''' it is already checked are the other four cleared and the grid rebuilt.
    ''' </summary>
    Private Sub tsm_08_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tsm_08.Click

        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        ' Clearing the other items keeps at most one item of the group checked before L_OZ_LIST
        ' reads the choice.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_OZ_LIST()

        ' The menu is reopened from the outside in, first tsm_OPTIONEN and then its submenu
        ' tsm_GRAD, so the submenu stays visible after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub


    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tsm_09.Click

        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub


    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tsm_10.Click

        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub


    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tsm_11.Click

        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()


    End Sub


    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tsm_12.Click

        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub


    ''' <summary>
    ''' Updates the export item's caption just before the Functions menu opens, so it names the
    ''' formats that are checked. If neither format is checked, the caption keeps its last text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub


    ''' <summary>
    ''' Exports the grid as it is on screen into TMPDIR. The file name is the user name with .xls
    ''' and/or .pdf appended. Excel output is opened in excel.exe. PDF output is built as a report
    ''' and shown through PDF_Anzeige, with AcroRd32 as the fallback.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tsm_EXCEL.Click

        ' With no temp directory set there is no place to write to, so the user is told and the
        ' export stops before any grid cell is changed.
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
            ' DollarStatus is reset before each ASK call, so a result left over from an earlier
            ' dialog cannot be read as an answer to this one.
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If

        ' No separator is inserted, so TMPDIR must end with one. For example, a TMPDIR of
        ' "C:\Tmp\" and the user "ABC" give "C:\Tmp\ABC", which becomes "C:\Tmp\ABC.xls" or
        ' "C:\Tmp\ABC.pdf".
        Dim strDateiName As String = TMPDIR & AppVar.BENUTZER
        Dim strDateiNameXLS As String = ""
        Dim strDateiNamePDF As String = ""


        Cursor.Current = Cursors.WaitCursor

        ' In black-and-white mode every cell is forced to black on white before export. L_OZ_LIST
        ' at the end of this handler rebuilds the grid, which brings the normal colors back.
        If tsm_SW.Checked Then
            For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In dr.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
        End If


        ' Prepares the short text column for the fixed page width of the PDF. Line breaks become
        ' spaces, the text is trimmed and then cut to 40 characters. A value that cannot be
        ' converted becomes empty, and an error while cutting is ignored. The changed values stay
        ' in the grid unless L_OZ_LIST runs at the end.
        If tsm_EXART_PDF.Checked Then
            nichts_machen = True
            For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                Try
                    dr.Cells("KURZ").Value = iBSStr(dr.Cells("KURZ").Value.replace(vbCrLf, " ")).Trim()

                Catch ex As Exception
                    dr.Cells("KURZ").Value = ""
                End Try
                Try
                    If dr.Cells("KURZ").Value.Length > 40 Then
                        dr.Cells("KURZ").Value = dr.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex1 As Exception

                End Try
            Next
            nichts_machen = False
        End If


        'Excel
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
        ' The line above turns Excel on when no format is checked, so this point is reached with
        ' at least one export format checked.
        If tsm_EXART_EXCEL.Checked Then
            strDateiNameXLS = strDateiName & ".xls"
            Try
                If File.Exists(strDateiNameXLS) Then
                    File.Delete(strDateiNameXLS)
                End If
            Catch ex As Exception
                For Each aProzess As Process In Process.GetProcesses()
                    If aProzess.MainWindowHandle <> IntPtr.Zero Then
                        If aProzess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(aProzess.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(aProzess.ProcessName.ToLower) >= 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                            PutItemID(ASKText, "B1", "Abbruch")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            Call ASK()
                            ' The code reads a result of 1 as the first button, B0 ("OK, Anzeige
                            ' beenden"). The process is killed, and the 500 ms pause gives the
                            ' system time to release the file. Any other answer cancels the whole
                            ' export. If no process matches, the export simply continues.
                            If DollarStatus = 1 Then
                                aProzess.Kill()
                                Call System.Threading.Thread.Sleep(500)
                                Exit For
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & strDateiNameXLS & "]")
                Me.Refresh()

                ' The export overwrites the file, and excel.exe gets the path in quotes so spaces
                ' survive. Errors in either step are silently ignored.
                UltraGridExcelExporter.Export(OZANZ, strDateiNameXLS)
                System.Diagnostics.Process.Start("excel.exe", """" & strDateiNameXLS & """")
            Catch ex As Exception

            End Try
        End If


        'PDF
        If tsm_EXART_PDF.Checked Then
            strDateiNamePDF = strDateiName & ".pdf"
            Try
                If File.Exists(strDateiNamePDF) Then
                    File.Delete(strDateiNamePDF)
                End If
            Catch ex As Exception
                ' Same recovery as for Excel, but only processes whose name contains "acrord32"
                ' are offered for closing.
                For Each aProzess As Process In Process.GetProcesses()
                    If aProzess.MainWindowHandle <> IntPtr.Zero Then
                        If aProzess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                            PutItemID(ASKText, "B1", "Abbruch")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            Call ASK()
                            If DollarStatus = 1 Then
                                aProzess.Kill()
                                Call System.Threading.Thread.Sleep(500)
                                Exit For
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End Try

            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & strDateiNamePDF & "]")
            Me.Refresh()

            Dim report As Infragistics.Documents.Reports.Report.Report
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection
            Dim pageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering


            ' Create a report
            report = New Infragistics.Documents.Reports.Report.Report()

            ' Add a section to the report
            section = report.AddSection()

            ' Add a page numbering object to the section so you can
            ' get the total page count from it (when exporting the grid)
            ' and this way the TotalPages tags will be replaced with the correct values
            pageNumbering = section.PageNumbering
            ' The placeholders [Page #] and [TotalPages] are filled in per page by the report. The
            ' header also holds the form caption, today's date and the project value from
            ' A_PROJEKT.
            pageNumbering.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value
            pageNumbering.SkipFirst = False
            pageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
            pageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pageNumbering.First = 1


            Dim MyFehlermeldung As GL.Fehlermeldung
            Dim myLF As String = ""

            ' Paper size and orientation must be set on the exporter before Export so the grid is
            ' laid out for A4 portrait or landscape, depending on tsm_QUER.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid is rendered into the section first. Publish then writes the finished report
            ' as a PDF file.
            UltraGridDocumentExporter.Export(OZANZ, section)
            Dim strMyDatei As String
            Try
                report.Publish(strDateiNamePDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                ' Shows the published file. The offer to open it in Word follows only when the
                ' global switch WORD_Aufruf is set.
                Call PDF_Anzeige("A", strDateiNamePDF)

                If BAR.BAR_Global.WORD_Aufruf = True Then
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
                    ' Here B0 is "Nein" and B1 is "Ja", so a result of 2 means the user chose
                    ' Word. A failure to start Word is passed with a stack trace to
                    ' GL.Fehlermeldung.
                    If DollarStatus = 2 Then
                        Try
                            strMyDatei = strDateiNamePDF
                            If strMyDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & strMyDatei & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & strMyDatei & ".pdf" & """")
                            End If
                        Catch pdfex As Exception
                            'Datei kann nicht bearbeitet werden!
                            Dim ST As New System.Diagnostics.StackTrace()
                            MyFehlermeldung = New GL.Fehlermeldung(ST, pdfex, False, myLF)
                        End Try
                    End If

                End If

            Catch pdfex As Exception
                ' If publishing or PDF_Anzeige throws, the file is started directly in
                ' AcroRd32.exe and the same Word question follows.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & strDateiNamePDF & """")
                    If BAR.BAR_Global.WORD_Aufruf = True Then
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
                                strMyDatei = strDateiNamePDF
                                If strMyDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & strMyDatei & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & strMyDatei & ".pdf" & """")
                                End If
                            Catch pdfex1 As Exception
                                'Datei kann nicht bearbeitet werden!
                                Dim ST As New System.Diagnostics.StackTrace()
                                MyFehlermeldung = New GL.Fehlermeldung(ST, pdfex1, False, myLF)
                            End Try
                        End If

                    End If
                Catch Exi2 As Exception
                    ' When AcroRd32 cannot start either, the message names both the file and the
                    ' configured PDFVIEWER, since either one may be the cause.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & strDateiNamePDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & BAR_Global.PDFVIEWER & vbCrLf & "eingestellt!")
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

            ' This reset is reached whether the PDF steps succeed or fail, because every exception
            ' in this PDF block is caught.
            nichts_machen = False
        End If


        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        ' Rebuilding the grid undoes the black-and-white colors and the cut short texts, which are
        ' only meant for the export.
        If tsm_SW.Checked Then
            Call L_OZ_LIST()
        End If
    End Sub


    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_NORM.Click
        ' PerformClick sends the toolbar button through the menu handler, so both share the
        ' StartMerker guard.
        tsm_NORM.PerformClick()
    End Sub


    ''' <summary>
    ''' Does nothing while StartMerker is set. Otherwise the window moves to the top left corner of
    ''' the desktop, and X_POS and Y_POS are reset to 0.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then
            Exit Sub
        End If
        X_POS = 0
        Y_POS = 0


        ' Sets a fixed size of 1280 x 998 pixels. SetDesktopBounds below reads these values back
        ' through Width and Height.
        Me.Width = 1280
        Me.Height = 998

        ' The window leaves the maximized or minimized state before the bounds are applied, then
        ' L_SETZE_VG runs with the new size.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Width, Height)

        Call L_SETZE_VG()
    End Sub


    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click


        ' The tooltip component follows the check state of the menu item, which is read after the
        ' click.
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub


    ''' <summary>
    ''' Clicking an export format only reopens the menus, so the user can combine PDF and Excel. The
    ''' export reads these check states later.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub


    ''' <summary>
    ''' Loads the global settings row, builds the folder path of the info files from its DRVOR value
    ''' and then opens ANZINFO as an owned form.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdDB As New OdbcCommand
        Dim strDRVOR As String

        Dim ex As Exception
        Dim MyFehlermeldung As GL.Fehlermeldung
        Dim myLF As String = ""


        Dim frmAnzInfo As ANZINFO


        With cmdDB

            ' An error in the query is reported and the info form is not opened. Finally disposes
            ' the command, also on the early Exit Sub.
            Try
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' ODBC uses positional ? placeholders, so the parameters must be added in the same
                ' order as in the SQL text. Their names do not matter.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text

                daKAVOR.SelectCommand = cmdDB
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)


                ' Without a global row the info folder cannot be found, so the user is told and
                ' the form is not opened.
                If dtKAVOR.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                    Exit Sub
                End If


                ' Only the first row is used. Under Option Strict Off the field is converted to a
                ' string implicitly, and a failed conversion lands in the Catch below.
                strDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                ' GetItemID reads the INFO entry from the DRVOR value. The fixed subfolder
                ' "\Angebotsoptimierung" is appended, and the result goes into the shared
                ' PROGRAMM_INFO.
                PROGRAMM_INFO = iBSStr(GetItemID(strDRVOR, "INFO")).Trim & "\Angebotsoptimierung"

            Catch ex
                Dim ST As New System.Diagnostics.StackTrace()
                MyFehlermeldung = New GL.Fehlermeldung(ST, ex, False, myLF)
                Exit Sub
            Finally
                cmdDB.Dispose()

            End Try

        End With

        frmAnzInfo = New ANZINFO
        ' As an owned form, ANZINFO is minimized and closed together with this form. It also shows
        ' its own taskbar entry under the same caption.
        Me.AddOwnedForm(frmAnzInfo)
        frmAnzInfo.ShowInTaskbar = True
        frmAnzInfo.Text = Me.Text


        Try
            frmAnzInfo.Show()
            frmAnzInfo.Activate()
        Catch ex1 As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            MyFehlermeldung = New GL.Fehlermeldung(ST, ex1, False, myLF)
        Finally
        End Try


    End Sub


    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub


    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Does nothing while StartMerker is set. Otherwise L_SCHRIST is applied and the options menu
    ''' is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker Then
            Exit Sub
        End If
        Call L_SCHRIST()

        tsm_OPTIONEN.ShowDropDown()

    End Sub


    Private Sub tsm_SAANZ_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SAANZ.Click

        ' Sets the grid row height value to 25 before the rebuild, so L_OZ_LIST draws the rows
        ' with that height.
        ozanz_zh = 25
        L_OZ_LIST()

    End Sub


    ''' <summary>
    ''' The F5 button starts the calculation in L_RECHNEN.
    ''' </summary>
    Private Sub F5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F5.Click
        Call L_RECHNEN()
    End Sub


    ''' <summary>
    ''' Only keeps the options menu open. The checked state of tsm_DYRE is read elsewhere.
    ''' </summary>
    Private Sub tsm_DYRE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_DYRE.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    ''' <summary>
    ''' On hover the button gets the highlight color, a new bold 8 pt font and the input focus. A
    ''' new Font is created on every enter.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As Object, e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub


    Private Sub F5_MouseLeave(sender As Object, e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        ' The hover font is kept so it can be disposed after the shared font FTAf0 is restored.
        ' The IsNot check makes sure FTAf0 itself is never disposed, while each hover font's
        ' handle is freed.
        Dim fntHover As Font = F5.Font
        F5.Font = FTAf0
        If fntHover IsNot FTAf0 Then fntHover.Dispose()
    End Sub


    ''' <summary>
    ''' Same hover styling as F5_MouseEnter, applied to F7.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub


    ''' <summary>
    ''' Same restore and disposal as F5_MouseLeave, applied to F7.
    ''' </summary>
    Private Sub F7_MouseLeave(sender As Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        Dim fntHover As Font = F7.Font
        F7.Font = FTAf0
        If fntHover IsNot FTAf0 Then fntHover.Dispose()
    End Sub


    ''' <summary>
    ''' Same hover styling as F5_MouseEnter, applied to F8.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    ''' <summary>
    ''' Same restore and disposal as F5_MouseLeave, applied to F8.
    ''' </summary>
    Private Sub F8_MouseLeave(sender As Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        Dim fntHover As Font = F8.Font
        F8.Font = FTAf0
        If fntHover IsNot FTAf0 Then fntHover.Dispose()
    End Sub


End Class
