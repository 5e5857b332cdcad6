' Exports the calculation grid OZANZ to Excel, PDF or both, and handles several menu and button
' events of the same form. L_EXCEL picks a base file name, either in the temp folder or
' timestamped in the project file folder, then optionally turns all cells black on white, writes
' and opens the Excel file, and for PDF flattens the cell texts before building and publishing a
' report. Because those passes change the grid in place, L_OZ_LIST reloads it at the end. Every
' user message is built the same way: ASKText is cleared, its text and button slots are filled
' with PutItemID, DollarStatus is reset to 0, and ASK shows the message and leaves the chosen
' answer in DollarStatus. The remaining handlers read the info folder from the KAVOR settings,
' cycle the edit font size, open modal sub-dialogs and reopen the options menu so that several
' options can be toggled in a row.
Imports System.IO
Imports System.Data.OleDb
Imports WINDOWSCONTROL.NET
Imports CYLARIA.ENTW.iBS
Imports System.Threading.Thread
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Reports.Report
Imports System.Data.Odbc
Imports GL

Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ' ODBC 



    Private Sub L_EXCEL(ByVal _ba As String)
        ' Without a temp folder there is no base path at all, so the method stops before touching
        ' the grid or any file. The message quotes TMPDIR, which at this point is empty.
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
            Return
        End If

        ' Default base name, without extension. The user name is appended directly with no
        ' separator, so the file lands inside TMPDIR only if TMPDIR ends with a backslash. For
        ' example, "C:\TMP\" and user "ABC" give "C:\TMP\ABC".
        Dim _EXDN As String = TMPDIR & AppVar.BENUTZER
        Dim _EXFI As String = ""
        Dim _PDFI As String = ""

        ' The text of _ba is never read, only whether it is empty. An empty value keeps the temp
        ' path, and any other value switches to a timestamped name in the project file folder.
        If _ba = "" Then

        Else
            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Refresh()

            ' Each date part shorter than two digits gets a leading zero, so the names sort by
            ' time. Month 3, day 5, hour 9 and minute 7 become "YYYY_03_05__09_07".
            Dim wdatum As Integer = 0
            Dim SP1 As String = CStr(Date.Now.Month)
            wdatum = SP1.Length
            If wdatum = 1 Then
                SP1 = "0" & SP1
            End If
            Dim SP2 As String = CStr(Date.Now.Day)
            wdatum = SP2.Length
            If wdatum = 1 Then
                SP2 = "0" & SP2
            End If
            Dim SP3 As String = CStr(Date.Now.Hour)
            wdatum = SP3.Length
            If wdatum = 1 Then
                SP3 = "0" & SP3
            End If
            Dim SP4 As String = CStr(Date.Now.Minute)
            wdatum = SP4.Length
            If wdatum = 1 Then
                SP4 = "0" & SP4
            End If

            Dim _IDAT As String = Date.Now.Year & "_" & SP1 & "_" & SP2 & "__" & SP3 & "_" & SP4

            ' The name has no seconds, so two exports by the same user in the same minute get the
            ' same name, and the file-delete step below removes the earlier file.
            _EXDN = BAUAKTE_PROJEKT & "\" & _IDAT & "_Schnellkalkulation_[" & AppVar.BENUTZER & "]"

            ' Only BAUAKTE_PROJEKT itself is created. In the temp-folder branch no folder is
            ' checked or created.
            If (Not System.IO.Directory.Exists(BAUAKTE_PROJEKT)) Then
                System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If

        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Monochrome mode overwrites the colour of every cell in place before any export reads the
        ' grid, so the Excel file gets black on white too. nichts_machen is raised around the
        ' change and lowered afterwards, the same bracket the PDF pass uses.
        If tsm_SW.Checked = True Then
            nichts_machen = True

            ' Zurücksetzen der Farbe
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                For Each Zelle As Infragistics.Win.UltraWinGrid.UltraGridCell In zeile.Cells
                    Zelle.Appearance.ForeColor = Color.Black
                    Zelle.Appearance.BackColor = Color.White
                Next
            Next

            nichts_machen = False
        End If

        ' Excel and PDF are independent flags, and both may be set. Excel runs first, so it still
        ' sees the full KURZ and LTEX texts that the PDF pass strips further down.
        If tsm_EXART_EXCEL.Checked = True Then
            _EXFI = _EXDN & ".xls"

            Try
                ' The old file is deleted so the export writes a fresh one. If the delete fails,
                ' only a message is shown and the export is still attempted, which then usually
                ' fails with the second message.
                If System.IO.File.Exists(_EXFI) = True Then
                    System.IO.File.Delete(_EXFI)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & _EXFI & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & _EXFI & "]")
                Refresh()
                ' The path is wrapped in Chr(34) quotes so that folders with spaces reach Excel as
                ' one argument.
                UltraGridExcelExporter.Export(OZANZ, _EXFI)
                Process.Start("excel.exe", Chr(34) & _EXFI & Chr(34))
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & _EXFI & "'kann nicht geöffnet werden!")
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

        End If

        If tsm_EXART_PDF.Checked = True Then

            nichts_machen = True

            ' Ersetzen der LF durch Leerzeichen
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                ' The PDF path rewrites the grid cells themselves, not a copy: CR/LF becomes a
                ' space and LTEX is blanked, so "ab" CR LF "cd" becomes "ab cd". The Excel export
                ' above has already been written, and the list is reloaded at the end.
                zeile.Cells("KURZ").Value = zeile.Cells("KURZ").Value.replace(Chr(13) & Chr(10), " ")
                zeile.Cells("LTEX").Value = ""

                ' Texts longer than 40 characters are cut to their first 40. Any exception from
                ' this check is swallowed, so the loop goes on with the next row.
                Try
                    If zeile.Cells("KURZ").Value.Length > 40 Then
                        zeile.Cells("KURZ").Value = zeile.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex As Exception

                End Try

            Next

            nichts_machen = False

        End If

        ' A second check of the same flag. By now the grid holds the shortened one-line texts that
        ' the PDF export reads.
        If tsm_EXART_PDF.Checked = True Then
            _PDFI = _EXDN & ".pdf"

            Try
                If System.IO.File.Exists(_PDFI) = True Then
                    System.IO.File.Delete(_PDFI)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & _PDFI & "'kann nicht geöffnet werden!")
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

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & _PDFI & "]")
            Refresh()

            ' The report gets a single section. The grid is exported into it and nothing is
            ' written to disk until Publish.
            Dim rep As New Infragistics.Documents.Reports.Report.Report
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection

            section = rep.AddSection()
            Dim pn As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering
            ' The footer combines the form title, the page and total-page placeholders that the
            ' report fills in, today's date and the project value. For example, page 2 of 5 reads
            ' "… - Seite 2 von 5 - …".
            pn.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value

            pn.SkipFirst = False
            pn.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            pn.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)

            ' With SkipFirst False and First = 1, numbering starts at 1 on the very first page.
            pn.First = 1

            ' Paper size and orientation are set on the exporter before Export, because the layout
            ' is computed during Export.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If


            UltraGridDocumentExporter.Export(OZANZ, section)

            Try
                ' An exception from Publish, from PDF_ANZEIGE or from the Word question goes to
                ' the catch below. That catch opens the file directly in AcroRd32.exe, even if
                ' Publish never wrote it.
                rep.Publish(_PDFI, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                PDF_ANZEIGE("A", _PDFI)

                ' WORD_AUFRUF decides whether the Word question is asked at all. Otherwise the
                ' method goes on straight to the reload.
                If WORD_AUFRUF = True Then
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
                    ' The buttons are B0 "Nein" and B1 "Ja", and the code starts Word only when
                    ' DollarStatus comes back as 2.
                    If DollarStatus = 2 Then
                        Try
                            If _PDFI.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & _PDFI & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & _PDFI & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is handed to Fehlermeldung with the current
                            ' stack trace. It does not reach the outer catch, so the Acrobat
                            ' fallback is not tried.
                            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                        End Try
                    End If
                End If

            Catch ex1 As Exception
                Try
                    ' This fallback repeats the Word question, so a user with WORD_AUFRUF set is
                    ' asked once, whichever path succeeds.
                    Process.Start("AcroRd32.exe", Chr(34) & _PDFI & Chr(34))
                    If WORD_AUFRUF = True Then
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
                                If _PDFI.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & _PDFI & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & _PDFI & ".pdf" & Chr(34))
                                End If
                            Catch ex As Exception
                                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    ASKText = ""
                    ' The message names the configured PDFVIEWER as a likely cause, although the
                    ' fallback always calls AcroRd32.exe.
                    PutItemID(ASKText, "T0", "Die Datei '" & _PDFI & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & Chr(13) & Chr(10) & PDFVIEWER & Chr(13) & Chr(10) & "eingestellt!")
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
                    Return
                End Try
            End Try

        End If

        ' The monochrome pass overwrote every cell colour and the PDF pass the texts, so the list
        ' is reloaded to bring them back. The early Return after a failed PDF viewer start skips
        ' this reload.
        If tsm_SW.Checked = True Or tsm_EXART_PDF.Checked = True Then
            ' wieder anzeigen....
            ' 20.12.12
            L_OZ_LIST()

        End If
    End Sub
    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") to set PROGRAMM_INFO,
    ''' then opens the ANZINFO window. Only an empty result stops the method. Any other exception
    ''' during the lookup is swallowed, and the window opens with PROGRAMM_INFO unchanged.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS

                ' ODBC binds "?" placeholders by position, not by name, so the two Parameters.Add
                ' calls must stay in this order.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                ' 16.01.09
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                .CommandType = CommandType.Text

            End With

            daKAVOR.SelectCommand = cmdKAVOR
            ' Fill adds rows to what is already there, so the table is cleared first. Otherwise
            ' rows from an earlier click would remain.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim drKAVOR As DataRow

            Dim DRVOR As String = ""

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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Return

            Else
                ' If several rows match, only the first one is used.
                drKAVOR = dtKAVOR.Rows(0)
                DRVOR = drKAVOR("DRVOR")
            End If

            ' GetItemID takes the "INFO" entry out of the DRVOR text, which is trimmed before the
            ' fixed subfolder "\210 Schnellkalkulation" is appended.
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\210 Schnellkalkulation"

        Catch ex As Exception
        Finally
            ' Finally also runs after the Return for a missing settings row, so the command is
            ' always disposed.
            If Not IsNothing(cmdKAVOR) Then
                cmdKAVOR.Dispose()
            End If
        End Try

        ' The window is owned by this form but shown modeless, so this form stays usable while the
        ' info window is open.
        Dim anzinfo_mdi As New ANZINFO
        AddOwnedForm(anzinfo_mdi)

        anzinfo_mdi.ShowInTaskbar = True
        anzinfo_mdi.Text = Me.Text

        Try
            anzinfo_mdi.Show()
            anzinfo_mdi.Activate()
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return
        Finally

        End Try
    End Sub
    Private Sub B_FONT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FONT.Click
        ' The button text names the size that the next click applies. Each click sets that size
        ' and moves the text on one step: 10 → 12 → 8 → 10. Any text other than "Font 10" or "Font
        ' 12" falls into the 8 branch.
        If B_FONT.Text = "Font 10" Then
            KURZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        Else
            If B_FONT.Text = "Font 12" Then
                KURZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                B_FONT.Text = "Font 8"
            Else
                KURZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                B_FONT.Text = "Font 10"
            End If
        End If
    End Sub
    Private Sub tsm_KABPO113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPO113.Click
        ' The form is disabled while the dialog runs, and Finally enables it again even after an
        ' exception.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim _laPO As New KABPO113

        _laPO.ShowInTaskbar = False

        Try
            Enabled = False
            _laPO.ShowDialog()
            ' Dispose is skipped if ShowDialog throws. In that case Return also skips the reload,
            ' although Finally still runs.
            _laPO.Dispose()

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return
        Finally
            Enabled = True
        End Try

        ' The list is reloaded because the dialog may have changed data that the grid shows.
        L_OZ_LIST()

        OZANZ.Focus()

    End Sub
    Private Sub tsm_KABA8730_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABA8730.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim _laPO As New KABA8730

        _laPO.ShowInTaskbar = False

        Try
            ' Same pattern as the dialog above, but no reload follows, so the grid keeps its
            ' current data.
            Enabled = False
            _laPO.ShowDialog()
            _laPO.Dispose()

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return
        Finally
            Enabled = True
        End Try

        OZANZ.Focus()

    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_EPF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EPF.Click
        ' Clicking a menu item closes the drop-down, so the menu is reopened to let the user keep
        ' setting options.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_NL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Besides reopening the menu, this reloads the list so that the grid reflects the changed
        ' option at once.
        tsm_OPTIONEN.ShowDropDown()
        L_OZ_LIST()
    End Sub
    Private Sub tsm_AUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' Both levels are reopened so that the export-type submenu stays visible after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub CB_KZ_LI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reloads the list whenever the check state changes, in either direction.
        L_OZ_LIST()
    End Sub
    Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON.Click
        ' The message only informs the user. The sound call below runs whether or not output was
        ' turned off at login.
        If SoundOnOff = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
        End If
        KASOUT.SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

End Class
