' Handles the function keys, toolbar buttons and menu items of the KABPR111 form. F8 either
' exports the current grid to PDF and/or Excel while the print display (DRANZ_MERKER) is active,
' or otherwise saves the record and returns to level 1. The other handlers open helper tools,
' reset the window layout, switch to the list view, open the PRSUCH and POSUCH search dialogs, and
' make F5 load the project from the row above in the active grid. All message dialogs share
' BAR_Global.ASKText and BAR_Global.DollarStatus. StartMerker keeps handlers from acting while
' view options are being changed, and PROZUF_NR carries the selection back from a search dialog.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.IO
Imports Aloaha.ZUGFeRD
Imports Aloaha.ZUGFeRD.Invoice
Imports Aloaha.ZUGFeRD.TradeParties


Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' DRANZ_MERKER chooses the mode. When it is set, the grid is exported. Otherwise the record is
    ''' saved through L_SPEICHERN_PRO and the form drops back to level 1. The export branch ends by
    ''' clearing DRANZ_MERKER and disabling F8, so the next press goes to the save branch.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        If DRANZ_MERKER = True Then
            ' If neither export format is checked, Excel is switched on so that the export always
            ' produces at least one file.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
                tsm_EXART_EXCEL.Checked = True
            End If
            ' Both output files share the base path TMPDIR & BENUTZER, so each user overwrites
            ' their own previous export. Because this is plain string concatenation, TMPDIR has to
            ' end with a path separator for the file to land inside that folder.
            Dim TEXT1 As String = BAR_Global.TMPDIR & BENUTZER
            Dim PDFDATEI As String = ""
            Dim EXCELDATEI As String = ""
            If tsm_EXART_PDF.Checked = True Then
                PDFDATEI = TEXT1 & ".pdf"
                Try
                    ' The old file is removed first. If it is locked, for example because it is
                    ' still open in a viewer, a message is shown and the PDF export is skipped.
                    If System.IO.File.Exists(PDFDATEI) Then
                        System.IO.File.Delete(PDFDATEI)
                    End If
                Catch ex As Exception
                    ' Every ASK dialog in this file is built the same way. ASKText is cleared, and
                    ' the text slots T0 to T5 and button slots B0 to B5 are written with
                    ' PutItemID, with unused ones set to empty strings. BI is set, and
                    ' DollarStatus is reset to 0 before ASK, so any check made afterwards reads
                    ' the result of this call.
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & PDFDATEI & "' kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    ASK()
                    ' Leaves the PDF block without exporting and continues at the Excel section,
                    ' so an Excel export still runs if that option is also checked.
                    GoTo Excel_Export
                End Try
                ' nichts_machen stays True while the PDF is built, published and handed to the
                ' viewer or Word, and is set back to False at the end of this block.
                nichts_machen = True
                iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDATEI & "]")
                Me.Refresh()
                ' One report section receives the grid. Its page numbering prints the form title,
                ' "Seite x von y" and today's date at the bottom left. Numbering starts at 1, and
                ' because SkipFirst is False the first page is numbered too.
                Dim T_report As New Infragistics.Documents.Reports.Report.Report
                Dim T_rSec As Infragistics.Documents.Reports.Report.Section.ISection = T_report.AddSection()
                Dim sections As Infragistics.Documents.Reports.Report.Section.PageNumbering = T_rSec.PageNumbering
                With sections
                    .Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today
                    .SkipFirst = False
                    .Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
                    .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                    .First = 1
                End With
                ' The paper size is always A4. Only the orientation follows the tsm_QUER menu
                ' option.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                If tsm_QUER.Checked Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If
                ' The source grid follows the current view. List or group view (tsm_ANZ_LI or
                ' tsm_ANZ_GR) exports PRANZ, and every other view exports STANZ. The same test
                ' picks the grid in F5_Click and tsb_Umschalten_Click.
                If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
                    UltraGridDocumentExporter.Export(PRANZ, T_rSec)
                Else
                    UltraGridDocumentExporter.Export(STANZ, T_rSec)
                End If
                Try
                    iBS_SetStatusText("Starten von PDF aktiv...[-->" & PDFDATEI & "]")
                    Me.Refresh()
                    ' Publish writes the PDF file. After a 100 ms pause, the file is passed to
                    ' BAR_Subs.PDF_Anzeige with mode "A". If WORD_Aufruf is set, the user is then
                    ' offered to open the file in Word.
                    T_report.Publish(PDFDATEI, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    Thread.Sleep(100)
                    BAR_Subs.PDF_Anzeige("A", PDFDATEI)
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
                        ASK()
                        ' Word is started only when ASK has left DollarStatus at 2.
                        If BAR_Global.DollarStatus = 2 Then
                            Try
                                ' IndexOf is applied to the lowercased path, so ".pdf" in any
                                ' letter case takes the first branch. Since PDFDATEI is always
                                ' built ending in ".pdf", the second branch, which appends the
                                ' extension, is not reached from here. The path is wrapped in
                                ' quotes so that spaces stay one argument.
                                If Not PDFDATEI.ToLower.IndexOf(".pdf") < 0 Then
                                    Process.Start("WINWORD.EXE", """" & PDFDATEI & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & PDFDATEI & ".pdf""")
                                End If
                            Catch ex As Exception
                                Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                                ' Failures are handed to GL.Fehlermeldung together with the
                                ' current stack trace, after which the handler carries on. The
                                ' same pattern is used throughout this file.
                                Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex, False, "")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    Try
                        Process.Start("AcroRd32.exe", """" & PDFDATEI & """")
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
                            ASK()
                            If BAR_Global.DollarStatus = 2 Then
                                Try
                                    If Not PDFDATEI.ToLower.IndexOf(".pdf") < 0 Then
                                        Process.Start("WINWORD.EXE", """" & PDFDATEI & """")
                                    Else
                                        Process.Start("WINWORD.EXE", """" & PDFDATEI & ".pdf""")
                                    End If
                                Catch ex1 As Exception
                                    Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                                    Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex1, False, "")
                                End Try
                            End If
                        End If
                    Catch ex1 As Exception
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & PDFDATEI & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & BAR_Global.PDFVIEWER & vbCrLf & "eingestellt!")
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
                        ASK()
                    End Try
                End Try
                nichts_machen = False
            End If
Excel_Export:
            ' This section is reached either after the PDF block or through the GoTo above. As
            ' with the PDF, any existing file is deleted first, so a locked file is reported
            ' before anything is written.
            If tsm_EXART_EXCEL.Checked = True Then
                EXCELDATEI = TEXT1 & ".xls"
                Try
                    If System.IO.File.Exists(EXCELDATEI) Then
                        System.IO.File.Delete(EXCELDATEI)
                    End If
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & EXCELDATEI & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    ASK()
                    ' On a locked Excel file the export is skipped, but the jump still lands on
                    ' the shared cleanup at Export_Ende.
                    GoTo Export_Ende
                End Try
                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCELDATEI & "]")
                    Me.Refresh()
                    ' The Excel export reads the DRANZ grid, not PRANZ or STANZ as the PDF export
                    ' does. The file is then opened with excel.exe, and a failure in either step
                    ' is only reported.
                    UltraGridExcelExporter.Export(DRANZ, EXCELDATEI)
                    Process.Start("excel.exe", """" & EXCELDATEI & """")
                Catch ex As Exception
                    Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                    Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex, False, "")
                End Try
            End If
Export_Ende:
            ' Every export path ends here. The form leaves export mode, hides the print panel and
            ' grid, restores the vertical splitter to the position saved in RSplitter_VER, and
            ' disables F8.
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()
            SPLITTER_VER.SplitterDistance = RSplitter_VER
            F8.Enabled = False
        Else
            ' F8 is recoloured and the form repainted, then paused for 100 ms before the save
            ' starts, so the highlight shows while L_SPEICHERN_PRO runs. Afterwards the colour is
            ' set to F8_FARBE_H.
            F8.BackColor = BAR_Global.F8Farbe
            Me.Refresh()
            Thread.Sleep(100)
            L_SPEICHERN_PRO()
            F8.BackColor = BAR_Global.F8_FARBE_H
            ' Setting ebene to 1 and then calling L_SCHALTEN is the same pair F5 uses to return
            ' the form to its first level.
            ebene = 1
            L_SCHALTEN()
            H_NUMMER.Focus()
        End If
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' The End menu item does exactly what the F7 button does.
        F7.PerformClick()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsb_HardCopy_Click(sender As Object, e As EventArgs) Handles tsb_HardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click
        ' While StartMerker is True, handlers that begin with this test return at once. This lets
        ' the code below change view options and call L_SETZE_VG without starting a second run.
        If StartMerker = True Then Exit Sub
        ' If the list or group view is already active, the user is only told so and nothing is
        ' changed.
        If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Listanzeige ist schon aktiviert!")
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
            ASK()
        Else
            ' Switches to the list view by clearing the other three view options and checking
            ' tsm_ANZ_LI. L_SETZE_VG runs with StartMerker held, and L_PR_LIST then fills the list
            ' after the guard is released.
            StartMerker = True
            tsm_ANZ_ST.Checked = False
            tsm_ANZ_AG.Checked = False
            tsm_ANZ_GR.Checked = False
            tsm_ANZ_LI.Checked = True
            L_SETZE_VG()
            StartMerker = False
            L_PR_LIST()
            Dim T_Row As UltraGridRow
            Dim T_Enum As Infragistics.Win.UltraWinGrid.RowEnumerator
            ' Walks the PRANZ rows in order and stops at the first row for which L_ZEIGE_PR
            ' returns True. If no row returns True, the loop simply ends.
            T_Enum = PRANZ.Rows.GetEnumerator()
            While T_Enum.MoveNext
                T_Row = T_Enum.Current
                If L_ZEIGE_PR(T_Row) Then Exit Sub
            End While
        End If
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        ' Resets the window to a fixed layout: position 0,0, a 1280 by 1024 size, maximized, with
        ' set splitter distances. The row heights PVANZ_ZH and SAANZ_ZH and the stored
        ' RSplitter_HLI are also reset before L_SETZE_VG applies the settings.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 1024
        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        SPLITTER_VER.SplitterDistance = 608
        SPLITTER_HLI.SplitterDistance = 476
        SPLITTER_RV1.SplitterDistance = 154
        SPLITTER_RV2.SplitterDistance = 250
        SPLITTER_RV3.SplitterDistance = 94
        SPLITTER_VRE.SplitterDistance = 780
        SPLITTER_HRE.SplitterDistance = 380
        PVANZ_ZH = 40
        SAANZ_ZH = 36
        RSplitter_HLI = 580
        L_SETZE_VG()
    End Sub

    Private Sub tsm_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsm_PRSUCH.Click
        ' The menu item runs the same code as the toolbar button.
        tsb_PRSUCH.PerformClick()
    End Sub

    Private Sub tsb_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsb_PRSUCH.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' With tsm_Programmauswahl checked, the user may delete their stored KAVOR default record
        ' for PRSUCH before the dialog opens.
        If tsm_Programmauswahl.Checked = True Then
            System.Windows.Forms.MessageBox.Show("Das Programm 'PRSUCH' wird aktiv!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'PRSUCH' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()
            If BAR_Global.DollarStatus = 2 Then
                Dim KommandoS As New Odbc.OdbcCommand
                Try
                    KommandoS.Connection = cnnPGMKAIBS
                    KommandoS.Parameters.Clear()
                    ' ODBC binds "?" placeholders by position, not by name, so the parameters must
                    ' be added in the order BENUTZER, then PROGRAMM.
                    KommandoS.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    KommandoS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
                    KommandoS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PRSUCH"
                    KommandoS.CommandType = CommandType.Text
                    KommandoS.ExecuteNonQuery()
                Catch ex As Exception
                    Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                    Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex, False, "")
                Finally
                    ' Only the command is disposed here. The connection cnnPGMKAIBS must already
                    ' be open and stays open for later use.
                    If KommandoS IsNot Nothing Then KommandoS.Dispose()
                End Try
            End If
        End If
        Dim AProgramm As New PRSUCH
        With AProgramm
            .ShowInTaskbar = False
            ' PROZUF_NR is preset to the marker text "PROZUF_NR" before the dialog opens. If it is
            ' still that marker or is empty afterwards, it counts as no selection and is reset to
            ' "".
            PROZUF_NR = "PROZUF_NR"
            Try
                ' The form stays disabled while the modal dialog is open, and the Finally block
                ' re-enables it even after an error. On an error the handler exits without reading
                ' PROZUF_NR.
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
                PROZUF_NR = ""
            Else
                ' A chosen number becomes the current project and the value of H_NUMMER. When
                ' tsm_ENTER is checked, L_PR_AKT("N") runs before L_ANZ_PRO displays the project.
                PROJEKT_NR = PROZUF_NR
                H_NUMMER.Value = PROZUF_NR
                If tsm_ENTER.Checked = True Then
                    L_PR_AKT("N")
                End If
                L_ANZ_PRO(H_NUMMER.Value)
                H_NUMMER.Focus()
            End If
        End With
    End Sub

    Private Sub tsm_POSUCHF_Click(sender As Object, e As EventArgs) Handles tsm_POSUCHF.Click
        ' Both menu items route to the toolbar button, so all three entry points share one
        ' handler.
        tsb_POSUCH.PerformClick()
    End Sub

    Private Sub tsm_POSUCH_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH.Click
        tsb_POSUCH.PerformClick()
    End Sub

    Private Sub tsb_POSUCH_Click(sender As Object, e As EventArgs) Handles tsb_POSUCH.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Offers the same optional deletion of the user's KAVOR default record as the project
        ' search, here for the program POSUCH.
        If tsm_Programmauswahl.Checked = True Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'POSUCH' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()
            If BAR_Global.DollarStatus = 2 Then
                Dim KommandoS As New Odbc.OdbcCommand
                Try
                    KommandoS.Connection = cnnPGMKAIBS
                    KommandoS.Parameters.Clear()
                    KommandoS.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    KommandoS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
                    KommandoS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "POSUCH"
                    KommandoS.CommandType = CommandType.Text
                    KommandoS.ExecuteNonQuery()
                Catch ex As Exception
                    Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                    Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex, False, "")
                Finally
                    If KommandoS IsNot Nothing Then KommandoS.Dispose()
                End Try
            End If
        End If
        Dim AProgramm As New POSUCH
        With AProgramm
            .ShowInTaskbar = False
            PROZUF_NR = "PROZUF_NR"
            ' PROJEKT_ANZ joins the project number and name with a single space. For example,
            ' H_NUMMER "4711" and A_PROJEKT "Halle" give "4711 Halle". PROZUF_NR is preset but not
            ' read back after this dialog.
            PROJEKT_ANZ = H_NUMMER.Value & " " & A_PROJEKT.Value
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
                .MinimizeBox = False
            Catch ex As Exception
                Dim CODEZEILE As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                Dim EINEMELDUNG As New GL.Fehlermeldung(CODEZEILE, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        ' Whatever happens in the dialog, focus returns to the project number field.
        H_NUMMER.Focus()
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' Collapses the active grid, ends any cell edit and moves one row up. The key read
        ' afterwards therefore comes from the row above the one that was active.
        SOUND("Page_Turn", 0)
        Dim MOINR As String = ""
        If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
            PRANZ.PerformAction(UltraGridAction.CollapseAll, False, False)
            PRANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
            PRANZ.PerformAction(UltraGridAction.AboveRow, False, False)
            Try
                ' The key column depends on the grid: NUMMER in PRANZ, TNR in STANZ. If there is
                ' no active row, reading the cell throws and the handler exits without changing
                ' anything.
                MOINR = GL.iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
            Catch ex As Exception
                Exit Sub
            End Try
        Else
            STANZ.PerformAction(UltraGridAction.CollapseAll, False, False)
            STANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
            STANZ.PerformAction(UltraGridAction.AboveRow, False, False)
            Try
                MOINR = GL.iBSStr(STANZ.ActiveRow.Cells("TNR").Value).Trim
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        ' An empty key also ends the handler. Otherwise the search box is cleared, the form
        ' returns to level 1 and that project is displayed.
        If MOINR = "" Then Exit Sub
        tstb_SUEIN.Text = ""
        ebene = 1
        L_SCHALTEN()
        L_ANZ_PRO(MOINR)
    End Sub

End Class
