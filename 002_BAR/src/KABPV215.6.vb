' Exports the grid PVEIN to Excel or PDF, closes the form, and deletes marked position variables,
' with tool-strip handlers for the options menu. Every message is built the same way: ASKText is
' cleared, filled through PutItemID under the keys T0–T5, B0–B5 and BI, and then ASK is called,
' after which DollarStatus is read. L_EXCEL writes PVEIN to an .xls and/or .pdf file named after
' the user in TMPDIR and starts a program to open it, optionally passing the PDF on to Word.
' L_LOE_PV, started by F12, runs one KABPOV delete per marked grid row and then calls L_ANZ. F7
' closes with DollarStatus -123, while F8 first runs L_SPEICHERN and L_SETZE_VG and then closes.
Partial Friend Class KABPV215
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Sub L_EXCEL()
        ' Only the empty case is tested here; a non-empty TMPDIR is used as it stands to build
        ' both export file names below.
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
            DollarStatus = 0 : ASK()
            Exit Sub
        End If
        '
        Dim FILEX As String = TMPDIR & AppVar.BENUTZER
        Dim FILEXLS As String = "" : Dim FILEPDF As String = ""
        '
        Cursor.Current = Cursors.WaitCursor
        '
        If tsm_SW.Checked = True Then
            Dim RowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            RowEnumerator = PVEIN.Rows.GetEnumerator()
            While RowEnumerator.MoveNext()
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(RowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                Dim ZSEnumerator As Infragistics.Win.UltraWinGrid.CellEnumerator
                ZSEnumerator = row.Cells.GetEnumerator()
                While ZSEnumerator.MoveNext()
                    Dim zCell As Infragistics.Win.UltraWinGrid.UltraGridCell
                    zCell = CType(ZSEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridCell)
                    zCell.Appearance.ForeColor = Color.Black : zCell.Appearance.BackColor = Color.White
                End While
            End While
        End If
        '
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If
        '
        If tsm_EXART_EXCEL.Checked = True Then
            FILEXLS = FILEX & ".xls"
            ' An old file is removed first. If the delete fails, the message is shown but the
            ' method goes on and still tries to export to the same path.
            Try
                If IO.File.Exists(FILEXLS) = True Then
                    IO.File.Delete(FILEXLS)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FILEXLS & "'kann nicht geöffnet werden!")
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
                DollarStatus = 0 : ASK()
            End Try
            ' Any failure of the grid export or of starting Excel is swallowed here, with no
            ' message and no status reset beyond the method's end.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & FILEXLS & "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(PVEIN, FILEXLS)
                ' The path is passed unquoted, unlike the quoted argument used for Word further
                ' down.
                Process.Start("excel.exe", FILEXLS)
            Catch ex As Exception
            End Try
        End If
        '
        If tsm_EXART_PDF.Checked = True Then
            FILEPDF = FILEX & ".pdf"
            Try
                If IO.File.Exists(FILEPDF) = True Then
                    IO.File.Delete(FILEPDF)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FILEPDF & "'kann nicht geöffnet werden!")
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
                DollarStatus = 0 : ASK()
            End Try
            ' nichts_machen stays True for the whole PDF build and viewer start. It is set back to
            ' False on the normal path and in the final error handler before that handler's Exit
            ' Sub.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & FILEPDF & "]")
            Me.Refresh()
            ' PDF Herstellung!
            Dim objReportDocument As New Infragistics.Documents.Reports.Report.Report
            ' The grid is rendered into this single section. Its page-number footer is therefore
            ' printed on every exported page.
            Dim objReportSection As Infragistics.Documents.Reports.Report.Section.ISection = objReportDocument.AddSection()
            Dim objpNO As Infragistics.Documents.Reports.Report.Section.PageNumbering = objReportSection.PageNumbering
            ' [Page #] and [TotalPages] are placeholders that the report fills in per page.
            ' Date.Today is formatted by the current culture, so the footer reads like
            ' "Positionsvariablen - Seite 2 von 5 - <date> - <PROJEKT_ANZ>".
            objpNO.Template = "Positionsvariablen - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            ' SkipFirst False together with First = 1 numbers the first page as page 1 instead of
            ' leaving it without a number.
            objpNO.SkipFirst = False
            objpNO.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            objpNO.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            objpNO.First = 1
            ' Paper size and orientation are set on the shared exporter component before each
            ' export, so the tsm_QUER choice at the time of the call is the one used.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            ' The exporter fills the section before Publish runs; until Publish, nothing has been
            ' written to FILEPDF.
            UltraGridDocumentExporter.Export(PVEIN, objReportSection)
            ' Set True only after Publish has returned, which lets the Catch below tell a failed
            ' write from a failed viewer start.
            Dim PDF_OK As Boolean = False
            Try
                ' If PDF_Anzeige fails, the Catch opens the same path in AcroRd32.exe.
                ' When Publish itself failed no viewer is started and the final
                ' message is shown.
                objReportDocument.Publish(FILEPDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_OK = True
                PDF_Anzeige("A", FILEPDF)
                ' The Word offer is made only when WORD_Aufruf is set. The same prompt appears
                ' again in the Catch below, so the user is asked whether the PDF was shown by
                ' PDF_Anzeige or by Acrobat.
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
                    DollarStatus = 0 : ASK()
                    ' The prompt lists "Nein" first and "Ja" second, and Word is started only when
                    ' DollarStatus comes back as 2.
                    If DollarStatus = 2 Then
                        Try
                            If FILEPDF.ToLower.IndexOf(".pdf") >= 0 Then
                                ' The path is wrapped in Chr(34) quotes so that a TMPDIR or user
                                ' name containing spaces reaches Word as a single argument.
                                Process.Start("WINWORD.EXE", Chr(34) & FILEPDF & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & FILEPDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is handed to Fehlermeldung together with the
                            ' current stack trace. The PDF has already been written and stays in
                            ' place.
                            Dim ST As New StackTrace()
                            Dim FM As New Fehlermeldung(ST, ex)
                        End Try
                    End If
                End If
            Catch ex As Exception
                Try
                    If PDF_OK = False Then Throw ex
                    ' The fallback viewer is started with the unquoted path, the same way Excel is
                    ' started above.
                    Process.Start("AcroRd32.exe", FILEPDF)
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
                        DollarStatus = 0 : ASK()
                        If DollarStatus = 2 Then
                            Try
                                If FILEPDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & FILEPDF & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & FILEPDF & ".pdf" & Chr(34))
                                End If
                            Catch ey As Exception
                                Dim ST As New StackTrace()
                                Dim FM As New Fehlermeldung(ST, ey)
                            End Try
                        End If
                    End If
                Catch ex2 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & FILEPDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                    DollarStatus = 0 : ASK()
                    ' nichts_machen, the status text and the cursor are reset and the closing
                    ' L_ANZ call is made before this Exit Sub.
                    nichts_machen = False : iBS_SetStatusText("") : Me.Refresh() : Cursor.Current = Cursors.Arrow
                    If tsm_SW.Checked = True Then L_ANZ()
                    Exit Sub
                End Try
            End Try
            ' Normal end of the PDF branch, reached after the PDF has been shown or Word has been
            ' offered.
            nichts_machen = False
        End If
        '
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
        If tsm_SW.Checked = True Then L_ANZ()
        '
    End Sub
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' The button shows F7Farbe for 100 ms as click feedback, with the repaint forced before
        ' the sleep, and is then set to F7_FARBE_H.
        F7.BackColor = F7Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' -123 is the value set when the form is closed through F7. No save routine runs on this
        ' path.
        DollarStatus = -123 : Me.Close()
    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' DollarStatus is set to 0 before saving, and saving and L_SETZE_VG finish before Close is
        ' called.
        DollarStatus = 0
        F8.BackColor = F8Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100)
        L_SPEICHERN() : L_SETZE_VG()
        F8.BackColor = F8_FARBE_H
        Me.Close()
    End Sub
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' After the click, the options menu and then its tsm_GRAD submenu are opened again, so the
        ' menu is shown once more after an option is toggled.
        tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' Reopens tsm_OPTIONEN and then tsm_EXART after a format is clicked, so both format
        ' entries can be set in one visit. The same pair is used by the Excel and landscape
        ' handlers.
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdPGMKAIBS As New Odbc.OdbcCommand
        cmdPGMKAIBS.Parameters.Clear()
        Try
            cmdPGMKAIBS.Connection = cnnPGMKAIBS
            ' Reads the global settings row, stored under PROGRAMM "GLOBAL" and BENUTZER "ALLE",
            ' and takes its DRVOR text.
            cmdPGMKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdPGMKAIBS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdPGMKAIBS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdPGMKAIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdPGMKAIBS
            dtKAVOR.Clear() : daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
            ' With no settings row, the method stops before the info window opens. If several rows
            ' match, only the first is used.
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
                DollarStatus = 0 : ASK()
                Exit Sub
            Else
                DRVOR = dtKAVOR.Rows.Item(0).Item("DRVOR")
            End If
            ' The INFO item from DRVOR, trimmed, is joined with "\Positionsvariable". An INFO
            ' value of "D:\INFO" therefore gives PROGRAMM_INFO "D:\INFO\Positionsvariable".
            PROGRAMM_INFO = GL.iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & "Positionsvariable"
        Catch ex As Exception
        Finally
            If Not (cmdPGMKAIBS Is Nothing) Then
                cmdPGMKAIBS.Dispose()
            End If
        End Try
        Dim ANZ_FORM As New ANZINFO
        ' As an owned form, ANZ_FORM is closed and minimized together with this form and stays on
        ' top of it.
        Me.AddOwnedForm(ANZ_FORM)
        ANZ_FORM.ShowInTaskbar = True
        ANZ_FORM.Text = "Bieterliste"
        Try
            ANZ_FORM.Show()
            ANZ_FORM.Activate()
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
        End Try
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, changes to the Checked state are ignored and L_SCHRIST does
        ' not run.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Hovering switches the caption to FTAbs in bold 8-point FTAfx and moves focus to the
        ' button. MouseLeave restores FTAbi and FTAf0.
        F7.ForeColor = FTAbs : F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi : F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs : F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi : F8.Font = FTAf0
    End Sub
    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_LOE_PV()
    End Sub
    Private Sub L_LOE_PV()
        ASKText = ""
        Dim AGEV As Integer = 0
        Dim RowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        RowEnumerator = PVEIN.Rows.GetEnumerator()
        While RowEnumerator.MoveNext()
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(RowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
            ' Only rows whose MAR cell is True are counted, and the count AGEV is what the
            ' confirmation shows.
            If row.Cells("MAR").Value = True Then
                AGEV += 1
            End If
        End While
        ' With nothing marked, a warning is shown and nothing is deleted or changed.
        If AGEV = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Variabln zum Löschen markiert!")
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
            DollarStatus = 0 : ASK()
            Exit Sub
        End If
        '
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", AGEV)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "markierten Variablen gelöscht werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Variablen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Variablen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' The DollarStatus checks below choose among three outcomes for the dialog answer.
        ASK()
        ' DollarStatus 2 cancels, then unmarks and deselects every marked row, so a later F12
        ' starts with nothing marked.
        If DollarStatus = 2 Then
            Dim RowEnumeratorA As Infragistics.Win.UltraWinGrid.RowEnumerator
            RowEnumeratorA = PVEIN.Rows.GetEnumerator()
            While RowEnumeratorA.MoveNext()
                Dim rowA As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(RowEnumeratorA.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If rowA.Cells("MAR").Value = True Then
                    rowA.Selected = False : rowA.Cells("MAR").Value = False
                End If
            End While
            Exit Sub
        End If
        ' DollarStatus 3 cancels and only deselects; the MAR marks stay set. Any value other than
        ' 2 or 3 falls into the Else and deletes.
        If DollarStatus = 3 Then
            Dim RowEnumeratorA As Infragistics.Win.UltraWinGrid.RowEnumerator
            RowEnumeratorA = PVEIN.Rows.GetEnumerator()
            While RowEnumeratorA.MoveNext()
                Dim rowA As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(RowEnumeratorA.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If rowA.Cells("MAR").Value = True Then
                    rowA.Selected = False
                End If
            End While
        Else
            iBS_SetStatusText("Löschen der Variablen aktiv...") : Me.Refresh()
            ' The F7 caption is changed to "F7: Abbrechen" once deletion starts.
            F7.Text = "F7: Abbrechen"
            ' AGEV is reset so that it counts again in the delete loop, this time with failures
            ' subtracted.
            AGEV = 0
            Dim FEHL As Integer = 0
            Dim RowEnumeratorB As Infragistics.Win.UltraWinGrid.RowEnumerator
            RowEnumeratorB = PVEIN.Rows.GetEnumerator()
            While RowEnumeratorB.MoveNext()
                Dim rowB As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(RowEnumeratorB.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If rowB.Cells("MAR").Value = True Then
                    AGEV += 1
                    ' Each marked row gets its own DELETE, with no surrounding transaction, and a
                    ' failing statement is counted in FEHL. AGEV is raised before the statement runs
                    ' and lowered again on failure, so the summary counts rows removed: two marked
                    ' rows with one failing delete report 1 deleted and 1 not deleted.
                    Dim cmdKABPOV As New Odbc.OdbcCommand
                    Try
                        cmdKABPOV.Connection = cnnPGMKAIBS
                        cmdKABPOV.Parameters.Clear()
                        cmdKABPOV.CommandText = "DELETE FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                        cmdKABPOV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdKABPOV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdKABPOV.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_ORG
                        ' The row key is firm, project and OZ_ORG, which are the same for every
                        ' row, plus the trimmed VNR cell of this grid row.
                        cmdKABPOV.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = GL.iBSStr(rowB.Cells("VNR").Value).Trim
                        cmdKABPOV.CommandType = CommandType.Text
                        cmdKABPOV.ExecuteNonQuery()
                    Catch ex As Exception
                        AGEV -= 1 : FEHL += 1
                    Finally
                        If Not (cmdKABPOV Is Nothing) Then
                            cmdKABPOV.Dispose()
                        End If
                    End Try
                End If
            End While
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden " & AGEV & " Variablen gelöscht!")
            ' The second line of the summary appears only when at least one delete failed.
            PutItemID(ASKText, "T1", If(FEHL > 0, FEHL & " Variablen konnten nicht gelöscht werden!", ""))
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
            DollarStatus = 0 : ASK()
            ' L_ANZ is called once, after the summary, whether or not every delete succeeded.
            L_ANZ()
        End If
        '
    End Sub
End Class
