' Event handlers for a form that shows its data in the grid ZIANZ, with an options menu and a
' toolbar. The handlers keep the tsm_08 to tsm_12 group exclusive and call L_ANZ_ZOZ, export the
' grid to Excel and/or PDF under TMPDIR, write the LANG_Z text back into the active row, reload
' via L_EINLESEN and open an info window. Messages go through one shared protocol: ASKText is
' filled with PutItemID (text lines T0–T5, buttons B0–B5, BI), DollarStatus is set to 0, ASK() is
' called, and DollarStatus is read afterwards. While grid cells are changed from code, or while
' the PDF is built, the nichts_machen flag is set to True and then reset.
Imports System.Windows.Forms
Imports GL
Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Keeps one of tsm_08 to tsm_12 selected. If this item reads unchecked when the handler runs,
    ''' it is checked again and the handler returns without calling L_ANZ_ZOZ. Otherwise the other
    ''' four items are cleared and L_ANZ_ZOZ runs with this item as the only checked one.
    ''' </summary>
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            ' The click closes the menu, so tsm_OPTIONEN and then tsm_GRAD are reopened to keep
            ' the choice visible.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        ' L_ANZ_ZOZ is called only after the other items are cleared, so it never sees two checked
        ' items of this group.
        L_ANZ_ZOZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same exclusive-selection rule as tsm_10_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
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
        L_ANZ_ZOZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same exclusive-selection rule as tsm_10_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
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
        L_ANZ_ZOZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Sets the export item's caption from the chosen formats each time the functions menu is
    ''' entered. If neither format is checked, the caption keeps its previous text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
    ''' <summary>
    ''' Exports ZIANZ to Excel, to PDF, or to both, depending on tsm_EXART_EXCEL and tsm_EXART_PDF.
    ''' Both files are written to the same base path, and each finished file is opened in its
    ''' viewer.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        ' With no temp directory nothing can be written, so the user is told and the export stops.
        ' The message embeds TMPDIR, which is empty here.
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
        ' No separator is inserted, so TMPDIR must end with one. For example, TMPDIR "C:\Temp\"
        ' and user "MUELLER" give "C:\Temp\MUELLER.xls" and "C:\Temp\MUELLER.pdf".
        Dim Dateiname As String = TMPDIR & AppVar.BENUTZER
        Dim Dateiname_Excel As String = ""
        Dim Dateiname_PDF As String = ""
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The PDF clean-up edits the grid cells in place and is never reverted. When both formats
        ' are checked, the Excel export below therefore also gets the flattened, shortened KURZ
        ' texts.
        If tsm_EXART_PDF.Checked = True Then
            nichts_machen = True
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In ZIANZ.Rows
                'Linefeed auf dem PDF funktioniert nicht also löschen.
                ROW.Cells("KURZ").Value = ROW.Cells("KURZ").Value.replace(vbCrLf, " ")
                Try
                    ' Texts longer than 50 characters keep their first 50; for example, a
                    ' 70-character text loses its last 20. An error while reading the length is
                    ' swallowed, so the loop goes on with the next row.
                    If ROW.Cells("KURZ").Value.Length > 50 Then
                        ROW.Cells("KURZ").Value = ROW.Cells("KURZ").Value.Substring(0, 50)
                    End If
                Catch ex As Exception
                End Try
            Next
            nichts_machen = False
        End If

        ' If neither format is checked, Excel is chosen, so a click always produces some output.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            Dateiname_Excel = Dateiname & ".xls"
            Try
                ' If the old file cannot be deleted, the message is shown but the export still
                ' runs. Any error from Export or from starting Excel is reported below.
                If System.IO.File.Exists(Dateiname_Excel) Then System.IO.File.Delete(Dateiname_Excel)
            Catch ex As Exception
                'vermutlich schon geöffnet'
                ASKText = ""
                ' The dialog only informs the user; execution continues with the export
                ' afterwards.
                PutItemID(ASKText, "T0", "Die Datei '" & Dateiname_Excel & "'kann nicht geöffnet werden!")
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
            'Starten von Excel
            Try
                MyBase.iBS_SetStatusText("Starten von Excel aktiv...[-->" & Dateiname_Excel & "]")
                Me.Refresh()
                ' Export writes the grid to the .xls file and excel.exe is started on it. If
                ' either step throws, the error goes to GL.Fehlermeldung instead of reaching the
                ' caller.
                UltraGridExcelExporter.Export(Me.ZIANZ, Dateiname_Excel)
                Process.Start("excel.exe", Dateiname_Excel)
            Catch ex As Exception
                Dim oStack As New System.Diagnostics.StackTrace()
                Dim fm As New GL.Fehlermeldung(oStack, ex, False, "")
            End Try
        End If
        ' The PDF branch runs after the Excel branch when both formats are checked, so both files
        ' can be created by one click.
        If tsm_EXART_PDF.Checked = True Then
            'PDF Parameter...'
            Dateiname_PDF = Dateiname & ".pdf"

            Try
                If System.IO.File.Exists(Dateiname_PDF) Then System.IO.File.Delete(Dateiname_PDF)
            Catch ex As Exception
                'vermutlich schon geöffnet'
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & Dateiname_PDF & "'kann nicht geöffnet werden!")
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
            ' nichts_machen stays True from here until the PDF has been published and the Word
            ' question answered.
            nichts_machen = True
            MyBase.iBS_SetStatusText("Export-->PDF aktiv...[-->" & Dateiname_PDF & "]")
            Me.Refresh()

            Dim myReport As New Infragistics.Documents.Reports.Report.Report()
            Dim sec As Infragistics.Documents.Reports.Report.Section.ISection = myReport.AddSection()
            Dim number As Infragistics.Documents.Reports.Report.Section.PageNumbering = sec.PageNumbering
            ' The report fills in [Page #] and [TotalPages] on each page. For example, page 2 of 5
            ' reads "<form title> - Seite 2 von 5 - <today> - <Z_PROJEKT value>". The date is
            ' concatenated in the current culture's format.
            number.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & Z_PROJEKT.Value
            ' With SkipFirst False and First = 1, numbering starts at 1 on the first page and the
            ' footer appears on every page, bottom left.
            number.SkipFirst = False
            number.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            number.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            number.First = 1

            ' Ausrichtung des Exports ---> Setzen der Papiergröße
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            ' Ausrichtung des Exports ---> Setzen der Page Ausrichtung [Queroformat/Hochformat]

            If tsm_QUER.Checked = True Then
                ' tsm_QUER selects landscape A4; otherwise the page is portrait A4.
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid must be exported into the section before Publish, because Publish writes
            ' only what the report already contains.
            UltraGridDocumentExporter.Export(Me.ZIANZ, sec)

            Try
                ' If Publish or starting AcroRd32.exe throws, control passes to the outer Catch.
                ' That Catch retries with the configured PDFVIEWER and asks the same Word question
                ' there.
                myReport.Publish(Dateiname_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                Process.Start("AcroRd32.exe", Dateiname_PDF)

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
                ' Only a DollarStatus of 2 starts Word. In this dialog B0 is "Nein" and B1 is
                ' "Ja"; any other result skips Word.
                If DollarStatus = 2 Then
                    Try
                        If Dateiname_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                            ' The path is wrapped in quotes so that Word receives it as a single
                            ' argument even if it contains spaces.
                            Process.Start("WINWORD.EXE", ControlChars.Quote & Dateiname_PDF & ControlChars.Quote)
                        Else
                            Process.Start("WINWORD.EXE", ControlChars.Quote & Dateiname_PDF & ".pdf" & ControlChars.Quote)
                        End If
                    Catch oExcep As Exception
                        Dim oStack As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(oStack, oExcep, False, "")
                    End Try
                End If
            Catch ex As Exception
                Try
                    ' This is the fallback viewer path. It is reached whenever the report could
                    ' not be published or the default reader could not be started.
                    Process.Start(PDFVIEWER, Dateiname_PDF)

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
                            If Dateiname_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", ControlChars.Quote & Dateiname_PDF & ControlChars.Quote)
                            Else
                                Process.Start("WINWORD.EXE", ControlChars.Quote & Dateiname_PDF & ".pdf" & ControlChars.Quote)
                            End If
                        Catch oExcep As Exception
                            Dim oStack As New System.Diagnostics.StackTrace()
                            Dim fm As New GL.Fehlermeldung(oStack, oExcep, False, "")
                        End Try
                    End If
                Catch ex1 As Exception
                    ASKText = ""
                    ' This message is shown when the fallback viewer also fails. It covers both a
                    ' missing file and a wrong PDFVIEWER setting, and names the viewer on its own
                    ' line.
                    PutItemID(ASKText, "T0", "Die Datei '" & Dateiname_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
            ' The flag is reset only on the paths that reach this point.
            nichts_machen = False
        End If
        ' Clears the status text and restores the normal cursor after the Excel and/or PDF work.
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Toolbar shortcut for an Excel-only export. It uses the same TMPDIR check and the same
    ''' user-based .xls name as the menu export. There is no delete step and no Try around Export or
    ''' Process.Start, so their exceptions are not handled here.
    ''' </summary>
    Private Sub tsb_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EXCEL.Click
        Dim dateiname As String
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
        dateiname = TMPDIR & AppVar.BENUTZER & ".xls"
        UltraGridExcelExporter.Export(Me.ZIANZ, dateiname)
        Process.Start("excel.exe", dateiname)
    End Sub

    ''' <summary>
    ''' LANG_Z shows the "active" colors while it has focus. Leave swaps them back to the display
    ''' colors.
    ''' </summary>
    Private Sub LANG_Z_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LANG_Z.Enter
        LANG_Z.Appearance.ForeColor = FARBE_AKT_V
        LANG_Z.Appearance.BackColor = FARBE_AKT_H
    End Sub
    Private Sub LANG_Z_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LANG_Z.Leave
        LANG_Z.Appearance.ForeColor = FARBE_ANZ_V
        LANG_Z.Appearance.BackColor = FARBE_ANZ_H
        ' Writes the trimmed text into the active row's LANG cell. Any exception, for example when
        ' no row is active, is swallowed, and the edit is then dropped.
        Try
            ZIANZ.ActiveRow.Cells("LANG").Value() = LANG_Z.Text.Trim
        Catch ex As Exception
        End Try
        ' Focus goes back to the grid after every edit, so the next keystroke acts on ZIANZ.
        ZIANZ.Focus()
    End Sub
    ''' <summary>
    ''' Gives visible feedback for the F8 reload. Refresh paints the highlight color before the
    ''' blocking work, and the 100 ms pause keeps it visible even when L_EINLESEN is fast. The
    ''' button stays highlighted until L_EINLESEN returns, then gets F8_FARBE_H.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        L_EINLESEN()
        F8.BackColor = F8_FARBE_H
    End Sub
    ''' <summary>
    ''' Toggling a format only reopens the menus; the checked state is read later by tsm_EXCEL_Click
    ''' and tsm_FUNKTIONEN_MouseEnter.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Tooltips follow the check state of tsm_TT after each click.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_SOFORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SOFORT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR and takes the
    ''' INFO entry from its DRVOR text. The entry plus a fixed subfolder is stored in PROGRAMM_INFO
    ''' before the ANZINFO window is created and shown.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        Dim strDRVOR As String
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the two Parameters.Add
            ' calls must stay in this order.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            strDRVOR = ""
            ' With no settings row there is no INFO directory, so the user is told and no window
            ' opens. If there are several rows, only the first is used.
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
                ASK()
                Exit Sub
            Else
                strDRVOR = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
            End If
            ' GetItemID extracts the "INFO" item from the DRVOR string. iBSStr and Trim give the
            ' base directory, and "\Kopieren von Positionen" is appended to it.
            PROGRAMM_INFO = iBSStr(GetItemID(strDRVOR, "INFO")).Trim & "\Kopieren von Positionen"

        Catch exp As Exception
            Dim stacktrace As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(stacktrace, exp, False, "")
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub paths above, so the command is disposed whatever
            ' the outcome.
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
        Dim Anzeigen As ANZINFO
        Anzeigen = New ANZINFO()
        ' As an owned form, ANZINFO is minimized and closed together with this form, yet it still
        ' shows its own taskbar entry.
        Me.AddOwnedForm(Anzeigen)
        Anzeigen.ShowInTaskbar = True
        Anzeigen.Text = Me.Text
        Try
            Anzeigen.Show()
            Anzeigen.Activate()
        Catch exp As Exception
            Dim stacktrace As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(stacktrace, exp, False, "")
            Exit Sub
        Finally
        End Try

    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        'Testweise Aufruf des Fastviewers...
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' Like the PDF format item, this only reopens the menus; the checked state is read during
    ''' export.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    ''' <summary>
    ''' The orientation is read when the PDF is built, so this handler only reopens the menus.
    ''' </summary>
    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    ''' <summary>
    ''' The tsm_KAL, tsm_MAS, tsm_AUS, tsm_EP, tsm_OZ, tsm_AUST and tsm_IND handlers each reopen
    ''' tsm_KOOPT, so several options can be set in a row without reopening the menu.
    ''' </summary>
    Private Sub tsm_KAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    Private Sub tsm_MAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MAS.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    Private Sub tsm_AUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    Private Sub tsm_EP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EP.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    Private Sub tsm_OZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_OZ.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    Private Sub tsm_AUST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUST.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    Private Sub tsm_IND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_IND.Click
        tsm_KOOPT.ShowDropDown()
    End Sub
    ''' <summary>
    ''' The toolbar buttons delegate directly to L_KOAB_PR and L_KOAB_ST, with no checks of their
    ''' own.
    ''' </summary>
    Private Sub tsb_KOAB_PR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_KOAB_PR.Click
        L_KOAB_PR()
    End Sub
    Private Sub tsb_KOAB_ST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_KOAB_ST.Click
        L_KOAB_ST()
    End Sub
End Class
