' Exports the price comparison grid OZANZ to an Excel file, a PDF file, or both, and can also
' store a timestamped copy in the BAUAKTE_PROJEKT folder. Each menu handler asks the user through
' the shared ASK dialog and passes either BAUAKTE_PROJEKT or an empty string to the worker
' routine. L_EXCEL builds the base file name, may recolor and truncate grid cells in place, writes
' the files and opens them in Excel, a PDF viewer or Word. Every dialog uses the same pattern:
' fill ASKText with PutItemID keys (T0–T5 for text, B0–B5 for buttons, BI for the icon), clear
' DollarStatus, call ASK, then read DollarStatus, where 1 answers the first button and 2 the
' second.
Imports System.IO
Imports GL
Imports Infragistics.Documents.Reports
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Asks whether the export should also go to the BAUAKTE_PROJEKT folder when one is set. "OK"
    ''' (DollarStatus 1) saves there, "Nein" (2) exports only to the temp folder, and any other
    ''' value, including "Abbruch", exports nothing.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' When no project folder is set, the export goes straight to the temp folder and no
        ' question is asked.
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll der Preisspiegel zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is cleared before ASK so the branches below read only this dialog's
            ' answer.
            DollarStatus = 0

            ASK()

            If DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' _ba is tested only for being empty. When it is not empty, the target folder is read from
    ''' BAUAKTE_PROJEKT, not from _ba.
    ''' </summary>
    Private Sub L_EXCEL(_ba As String)
        ' Without TMPDIR the routine shows an error and stops. This happens even when saving into
        ' BAUAKTE_PROJEKT was requested, because this check comes first.
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis existiert nicht!")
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

        ' This is the base path without an extension. TMPDIR is joined directly to the user name,
        ' so TMPDIR must end with a path separator. For example, "C:\Temp\" and user "ABC" give
        ' "C:\Temp\ABC", and then "C:\Temp\ABC.xls".
        Dim _n As String = TMPDIR + AppVar.BENUTZER
        Dim k1 As String = ""
        Dim k2 As String = ""
        Dim _wort As String

        If _ba = "" Then
            '... nur normal exportieren
        Else
            '... in BAUAKTE/PROJEKT/Preisspiegel speichern
            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Refresh()

            Dim _LE As Integer = 0
            ' The integer is converted implicitly to a string, and single digits get a leading
            ' zero. Month 3 becomes "3", which becomes "03". Day, hour and minute are padded the
            ' same way.
            _wort = Now.Month
            _LE = _wort.Length
            If _LE = 1 Then
                _wort = 0 & _wort
            End If
            Dim _M As String = _wort
            _wort = Now.Day
            _LE = _wort.Length
            If _LE = 1 Then
                _wort = 0 & _wort
            End If
            Dim _D As String = _wort
            _wort = Now.Hour
            _LE = _wort.Length
            If _LE = 1 Then
                _wort = 0 & _wort
            End If
            Dim _HH As String = _wort
            _wort = Now.Minute
            _LE = _wort.Length
            If _LE = 1 Then
                _wort = 0 & _wort
            End If
            Dim _MM As String = _wort
            ' This builds the year, then "_MM_dd__HH_mm". Month 3, day 7 at 9:05 gives
            ' "_03_07__09_05" after the year, so the file names sort by time of creation.
            Dim _ZEIT As String = Now.Year & "_" & _M & "_" & _D & "__" & _HH & "_" & _MM
            ' The file name in the project folder combines the timestamp, the DD_GW selection and
            ' the user name in brackets. It replaces the temp path built above.
            _n = BAUAKTE_PROJEKT & "\" & _ZEIT & "_Preisspiegel_" & DD_GW.Text & "_[" & AppVar.BENUTZER & "]"

            ' The folder must exist before the Excel exporter or Report.Publish writes into it.
            If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If
        End If

        ' With tsm_SW checked, every cell becomes black on white except cells with green or red
        ' text or a DimGray background. Columns are tried from 0 upward, and the first index that
        ' throws ends the loop for that row. This changes OZANZ itself, so both exports below see
        ' it. L_LESE_OZ runs at the end under the same flag.
        If tsm_SW.Checked Then
            For Each ROW As UltraGridRow In OZANZ.Rows
                For idx_c As Integer = 0 To 100
                    Try
                        If ROW.Cells(idx_c).Appearance.ForeColor = Color.Green Then
                            'nix tun
                        ElseIf ROW.Cells(idx_c).Appearance.ForeColor = Color.Red Then
                            'nix tun
                        ElseIf ROW.Cells(idx_c).Appearance.BackColor = Color.DimGray Then
                            'nix tun
                        Else
                            ROW.Cells(idx_c).Appearance.ForeColor = Color.Black
                            ROW.Cells(idx_c).Appearance.BackColor = Color.White
                        End If
                    Catch ex As Exception
                        Exit For
                    End Try
                Next
            Next
        End If

        Cursor.Current = Cursors.WaitCursor

        If tsm_EXART_PDF.Checked Then
            ' StartMerker stays True only while TEX values are being rewritten, and is reset right
            ' after the loop.
            StartMerker = True
            For Each ROW As UltraGridRow In OZANZ.Rows
                ' The first checked width option decides the TEX text length: 40, 30, 20, 10 or
                ' empty. For example, a 55-character text with tsm_TLB_30 keeps its first 30
                ' characters. The grid values themselves are changed, so an Excel export in the
                ' same run also gets the shortened text. Cells whose value has no string length
                ' throw, and the empty Catch skips them.
                If tsm_TLB_40.Checked Then
                    Try
                        If ROW.Cells("TEX").Value.Length > 40 Then
                            ROW.Cells("TEX").Value = ROW.Cells("TEX").Value.Substring(0, 40)
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf tsm_TLB_30.Checked Then
                    Try
                        If ROW.Cells("TEX").Value.Length > 30 Then
                            ROW.Cells("TEX").Value = ROW.Cells("TEX").Value.Substring(0, 30)
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf tsm_TLB_20.Checked Then
                    Try
                        If ROW.Cells("TEX").Value.Length > 20 Then
                            ROW.Cells("TEX").Value = ROW.Cells("TEX").Value.Substring(0, 20)
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf tsm_TLB_10.Checked Then
                    Try
                        If ROW.Cells("TEX").Value.Length > 10 Then
                            ROW.Cells("TEX").Value = ROW.Cells("TEX").Value.Substring(0, 10)
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf tsm_TLB_0.Checked Then
                    Try
                        ROW.Cells("TEX").Value = ""
                    Catch ex As Exception

                    End Try
                End If
            Next
            StartMerker = False
        End If

        ' If no format is chosen, the export falls back to Excel.
        If (tsm_EXART_EXCEL.Checked = False) And (tsm_EXART_PDF.Checked = False) Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then

            k1 = _n & ".xls"

            ' An existing file is removed so the export can write a new one. If deleting fails,
            ' the user sees a message, but execution still continues to the export.
            Try
                If System.IO.File.Exists(k1) = True Then
                    System.IO.File.Delete(k1)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & k1 & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & k1 & "]")
                Refresh()

                ' A failure in the export or in starting excel.exe is reported through Fehlermeldung.
                UltraGridExcelExporter.Export(Me.OZANZ, k1)
                ' The path is wrapped in quote characters so that a path with spaces reaches Excel
                ' as one argument.
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & k1 & Chr(34))

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
            End Try
        End If

        If tsm_EXART_PDF.Checked Then
            k2 = _n & ".pdf"
            ' This works the same as the Excel branch. A PDF that cannot be deleted is reported,
            ' and the export is still attempted.
            Try
                If System.IO.File.Exists(k2) = True Then
                    System.IO.File.Delete(k2)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & k2 & "'kann nicht geöffnet werden!")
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

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & k2 & "]")
            Refresh()

            ' The report has one section, and the grid is exported into it. Its page footer
            ' template contains [Page #] and [TotalPages] placeholders for the report library to
            ' fill. It also holds today's date, the A_PROJEKT value and the DD_GW selection.
            Dim Report1 As New Report.Report
            Dim Section1 As Report.Section.ISection = Report1.AddSection()
            Dim IPN1 As Report.Section.PageNumbering = Section1.PageNumbering
            IPN1.Template = "Preisspiegel - " & "Seite [Page #] " & "von [TotalPages]" & " - " & Today & " - " & "" & A_PROJEKT.Value & " - " & "" & DD_GW.Text
            IPN1.SkipFirst = False
            IPN1.Alignment.Vertical = Report.Alignment.Bottom
            IPN1.Alignment.Horizontal = Report.Alignment.Left
            IPN1.First = 1

            ' The paper is always A4. tsm_QUER selects landscape, and portrait is used otherwise.
            UltraGridDocumentExporter.TargetPaperSize = Report.PageSizes.A4

            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Portrait
            End If

            ' Export only fills Section1. The file is written later, by Publish.
            UltraGridDocumentExporter.Export(Me.OZANZ, Section1)

            Try
                ' If Publish or PDF_Anzeige throws, control moves to the Catch below. That path
                ' tries to open the file in AcroRd32.exe instead.
                Report1.Publish(k2, Report.FileFormat.PDF)

                PDF_Anzeige("A", k2)

                ' The Word question is asked only when WORD_Aufruf is set. Here B0 is "Nein" and
                ' B1 is "Ja", so DollarStatus 2 means the user chose Word.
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
                        ' A failure to start Word is reported through Fehlermeldung. It does not
                        ' trigger the viewer fallback, because it has its own Try.
                        Try
                            If k2.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & k2 & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & k2 & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim FM As New Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' This is the fallback after publishing or displaying failed. It launches
                ' AcroRd32.exe with the quoted path, then asks the same optional Word question.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & k2 & Chr(34))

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
                                If k2.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & k2 & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & k2 & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim FM1 As New Fehlermeldung(New Diagnostics.StackTrace(), ex1, False, "")
                            End Try
                        End If
                    End If
                Catch ex1 As Exception
                    ' If the fallback viewer also fails, the message shows the configured
                    ' PDFVIEWER. Exit Sub then skips the status reset, the cursor reset and
                    ' L_LESE_OZ below.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & k2 & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                End Try
            End Try

        End If

        ' This clears the status text set by the export steps and restores the normal cursor.
        iBS_SetStatusText("")
        Refresh()

        Cursor.Current = Cursors.Arrow

        ' L_LESE_OZ runs only when tsm_SW caused the cell colors to be rewritten above.
        If tsm_SW.Checked Then
            L_LESE_OZ()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same question and DollarStatus mapping as tsm_EXCEL_Click, but for the bidder list.
    ''' "OK" passes BAUAKTE_PROJEKT to L_BILI, "Nein" passes an empty string, and any other answer
    ''' returns without calling it.
    ''' </summary>
    Private Sub tsm_BILI_Click(sender As Object, e As EventArgs) Handles tsm_BILI.Click
        If BAUAKTE_PROJEKT = "" Then
            L_BILI("")
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Bieterliste zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0

            ASK()

            If DollarStatus = 1 Then
                L_BILI(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                L_BILI("")
            Else
                Exit Sub
            End If
        End If
    End Sub

End Class
