' Exports the RKANZ grid to an Excel workbook, a PDF report, or both, and then opens each result
' in an outside program. B_Excel_Click drives the whole path. It checks TMPDIR, builds a file name
' from the current user, picks the formats from the tsm_EXART menu items, deletes any old file and
' passes the grid to the Infragistics Excel or document exporter. When OP_Liste is set, the Excel
' path first copies five columns of RKANZ into a new DataTable bound to OPANZ, exports that grid
' instead and clears the flag. User messages are built through the ASKText, PutItemID and ASK
' sequence, with ExportFehler wrapping it for Excel export failures, while the other handlers
' switch the horizontal splitter and show or hide the GB_REBU input group.
Imports GL
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid.Summaries
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Both formats can be checked at once; Excel runs first, then PDF, and both share the base
    ''' path TMPDIR &amp; AppVar.BENUTZER, so a user 'ab' gives '&lt;TMPDIR&gt;ab.xlsx' and
    ''' '&lt;TMPDIR&gt;ab.pdf'.
    ''' </summary>
    Private Sub B_Excel_Click(sender As Object, e As EventArgs) Handles B_Excel.Click

        ' Without a temp directory no output path can be built, so the click shows a message and
        ' stops before the wait cursor is set.
        If TMPDIR = "" Then
            ' ASKText is emptied and then filled key by key; T0 carries the message and B0 the
            ' 'OK' caption, and every other T and B key is written as an empty string.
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
            ' DollarStatus is cleared before ASK so that any value read afterwards comes from this
            ' dialog.
            DollarStatus = System.Windows.Forms.DialogResult.None
            ASK()
            Exit Sub
        End If

        Dim tag1 As String = TMPDIR & AppVar.BENUTZER
        Dim excel As String = ""
        Dim pdf As String = ""

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' With neither format chosen the export falls back to Excel, and the menu item stays
        ' checked for later clicks.
        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then tsm_EXART_EXCEL.Checked = True

        If tsm_EXART_EXCEL.Checked Then             'Ausgabe nach EXCEL!

            excel = tag1 & ".xlsx"

            Try
                ' The old workbook is removed first; if it is locked, the message below is shown
                ' but the export is still attempted.
                If IO.File.Exists(excel) Then IO.File.Delete(excel)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & excel & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                DollarStatus = System.Windows.Forms.DialogResult.None
                ASK()
            End Try

            Try

                ' OP_Liste selects an export of a reduced list: only RENR, TE01, RSUM, RDAT and
                ' TAGE are copied into a new table that replaces the data source of OPANZ.
                If OP_Liste Then

                    Dim dtab As New DataTable
                    Dim dRow As DataRow = dtab.NewRow
                    dtab.Columns.Add("RENR", GetType(System.String))
                    dtab.Columns.Add("TE01", GetType(System.String))
                    dtab.Columns.Add("RSUM", GetType(System.String))
                    dtab.Columns.Add("RDAT", GetType(System.String))
                    dtab.Columns.Add("TAGE", GetType(System.String))

                    Dim i As Integer = 0

                    ' With zero rows in RKANZ the table keeps its five columns but no rows, and
                    ' the grid is still bound and exported.
                    For i = 0 To RKANZ.Rows.Count - 1
                        dRow = dtab.NewRow
                        ' Each cell goes through iBSStr and Trim, and all five columns are typed
                        ' String, so RSUM and RDAT reach the sheet as text, not as numbers or
                        ' dates.
                        dRow.Item("RENR") = iBSStr(RKANZ.Rows(i).Cells("RENR").Value).Trim
                        dRow.Item("TE01") = iBSStr(RKANZ.Rows(i).Cells("TE01").Value).Trim
                        dRow.Item("RSUM") = iBSStr(RKANZ.Rows(i).Cells("RSUM").Value).Trim
                        dRow.Item("RDAT") = iBSStr(RKANZ.Rows(i).Cells("RDAT").Value).Trim
                        dRow.Item("TAGE") = iBSStr(RKANZ.Rows(i).Cells("TAGE").Value).Trim
                        dtab.Rows.Add(dRow)
                    Next

                    Try
                        OPANZ.DataSource = dtab
                        iBS_SetStatusText("Starten von Excel aktiv...[-->" & excel & "]")
                        Me.Refresh()
                        ' The OPANZ grid bound to the new table is exported here, not RKANZ.
                        UltraGridExcelExporter.Export(OPANZ, excel)
                        Try
                            ' A failure to start Excel is swallowed, so the written file stays
                            ' without a message; failures while binding or exporting go to
                            ' ExportFehler.
                            Process.Start("excel.exe", """" & excel & """")
                        Catch ex2 As Exception
                        End Try
                    Catch ex As Exception
                        ExportFehler(excel)
                    End Try

                    ' The flag is reset so the next click exports RKANZ in full; Exit Sub returns
                    ' before the PDF branch and before the status text and cursor are reset at the
                    ' end.
                    OP_Liste = False

                    Exit Sub

                End If

                iBS_SetStatusText("Starten von Excel aktiv...[-->" & excel & "]")
                Me.Refresh()
                ' The whole RKANZ grid is exported; unlike the OP_Liste branch, a failure to start
                ' Excel also lands in ExportFehler.
                UltraGridExcelExporter.Export(RKANZ, excel)
                Process.Start("excel.exe", """" & excel & """")
            Catch ex As Exception
                ExportFehler(excel)
            End Try
        End If

        If tsm_EXART_PDF.Checked Then       'Ausgabe nach PDF!

            pdf = tag1 & ".pdf"

            Try
                ' As with the workbook, a locked PDF only produces a message and generation goes
                ' on.
                If IO.File.Exists(pdf) Then IO.File.Delete(pdf)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & pdf & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                DollarStatus = System.Windows.Forms.DialogResult.None
                ASK()
            End Try

            ' nichts_machen is held True while the report is built and published and is set back
            ' to False only when this branch reaches its end.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & pdf & "]")
            Me.Refresh()

            ' The report gets one section, which the grid exporter fills; the footer text comes
            ' from that section's PageNumbering.
            Dim myReport As New Infragistics.Documents.Reports.Report.Report

            ' Add a section to the report.
            Dim Abschnitt1 As Infragistics.Documents.Reports.Report.Section.ISection = myReport.AddSection()

            Dim pagenumber1 As Infragistics.Documents.Reports.Report.Section.PageNumbering = Abschnitt1.PageNumbering

            ' DD_TYP picks the footer title, with 'A' and 'W' getting their own wording and any
            ' other value the general invoice list; each adds today's date and the DD_BKR text,
            ' and [Page #] and [TotalPages] are filled in by the report.
            If DD_TYP.Value = "A" Then
                pagenumber1.Template = "Liste der Angebote - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & DD_BKR.Text
            ElseIf DD_TYP.Value = "W" Then
                pagenumber1.Template = "Liste der Wartesaalrechnungen - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & DD_BKR.Text
            Else
                pagenumber1.Template = "Liste der Rechnungen - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & DD_BKR.Text
            End If

            ' For one specific user account the template is replaced entirely by a fixed list
            ' title with today's date.
            If AppVar.BENUTZER = "km" Then pagenumber1.Template = "OP Liste K.Musterfeld per '" & CStr(Date.Today) & "'"

            ' SkipFirst False together with First 1 numbers every page starting at 1, with the
            ' footer placed at the bottom left.
            pagenumber1.SkipFirst = False

            pagenumber1.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pagenumber1.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pagenumber1.First = 1

            ' Call Export
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            ' tsm_QUER selects landscape, otherwise the A4 page is portrait.
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' Paper size and orientation must be set before this call, since the exporter uses
            ' them to lay RKANZ into Abschnitt1.
            UltraGridDocumentExporter.Export(RKANZ, Abschnitt1)

            Try
                ' If Publish or PDF_Anzeige throws, the Catch below tries to open the file
                ' directly in AcroRd32.exe instead.
                myReport.Publish(pdf, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", pdf)
                Try
                    ' For one specific user account the PDF is also passed to KASOUT.OUTMAIL; any
                    ' error there is only recorded through Fehlermeldung and does not stop the
                    ' steps that follow.
                    If AppVar.BENUTZER = "km" Then KASOUT.OUTMAIL("k_muster@mail.example", pdf, "c:\bau\dotnet\druckvorlagen\Anschreiben_Outlook\Mail_380_OP.txt", "", "OP Liste K. Musterfeld", "")
                Catch ex As Exception
                    Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                End Try

                ' WORD_Aufruf enables a follow-up question, and only a DollarStatus of 2 after ASK
                ' starts Word with the file.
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
                    DollarStatus = System.Windows.Forms.DialogResult.None
                    ASK()

                    If DollarStatus = 2 Then
                        Try
                            ' pdf is always built ending in '.pdf' above, so the path is handed to
                            ' Word quoted as it stands.
                            If pdf.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", """" & pdf & """")
                            Else
                                Process.Start("WINWORD.EXE", """" & pdf & ".pdf""")
                            End If
                        Catch ex As Exception
                            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                        End Try
                    End If

                End If

            Catch ex As Exception


                Try
                    ' Fallback after a failed publish or display: the file is opened in
                    ' AcroRd32.exe by name, and if that start also fails, the message names the
                    ' PDFVIEWER setting and the handler exits.
                    Process.Start("AcroRd32.exe", """" & pdf & """")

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
                        DollarStatus = System.Windows.Forms.DialogResult.None
                        ASK()

                        If DollarStatus = 2 Then
                            Try
                                If pdf.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", """" & pdf & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & pdf & ".pdf""")
                                End If
                            Catch ex10 As Exception
                                Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex10, False, "")
                            End Try
                        End If

                    End If

                Catch ex1 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pdf & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCr & vbCr & PDFVIEWER & vbCr & vbCr & "eingestellt!")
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
                    DollarStatus = System.Windows.Forms.DialogResult.None
                    ASK()
                    Exit Sub
                End Try

            End Try

            ' Reached only when the PDF branch finishes without the early exit above.
            nichts_machen = False

        End If

        ' Reached after the full Excel export or the PDF branch; clears the status text set during
        ' export and restores the arrow cursor.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow

    End Sub
    ''' <summary>
    ''' Shared failure message for the Excel export paths; datei is put into the text so the user
    ''' sees which file could not be written or opened.
    ''' </summary>
    Private Sub ExportFehler(datei As String)
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Datei '" & datei & "' konnte nicht erstellt oder geöffnet werden!")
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
        DollarStatus = System.Windows.Forms.DialogResult.None
        ASK()
    End Sub
    'SPLITTER   OBENUNTEN auf und zuklappen

    Private Sub tsb_HOTI_Click(sender As Object, e As EventArgs) Handles tsb_HOTI.Click
        ' mima_hob records which state is active: one click sets SplitterDistance to a fixed 200
        ' and shows the down icon, the next restores the distance kept in mima_hor and the up
        ' icon.
        If Not mima_hob Then
            mima_hob = True
            Me.tsb_HOTI.CheckState = System.Windows.Forms.CheckState.Checked
            Me.tsb_HOTI.Image = My.Resources.down_16
            Me.SPLITTER_HOR.SplitterDistance = 200
        Else
            mima_hob = False
            Me.tsb_HOTI.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.tsb_HOTI.Image = My.Resources.up_16
            Me.SPLITTER_HOR.SplitterDistance = mima_hor
        End If

    End Sub

    ''' <summary>
    ''' After an info message, GB_REBU is docked to fill its panel in place of RBANZ, and REBU_VON
    ''' receives its start date.
    ''' </summary>
    Private Sub tsm_REBUCH_Click(sender As Object, e As EventArgs) Handles tsm_REBUCH.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Eingaben für das Rechnungsausgangsbuch werden jetzt aktiviert [-->Rechts Unten]!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Hinweis:")
        PutItemID(ASKText, "T3", "Eventuell müssen Sie den Splitter (Verteiler), rechts, ganz unten nach links ziehen!)")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = System.Windows.Forms.DialogResult.None
        ASK()

        Me.GB_REBU.Location = New System.Drawing.Point(0, 0)
        Me.GB_REBU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_REBU.Show()
        ' REBU_VON is set from MonatErsterTag(Date.Now) each time the group opens, overwriting any
        ' earlier entry.
        REBU_VON.Value = iBSDate(MonatErsterTag(Date.Now))
        Me.RBANZ.Hide()
        ' A group narrower than 100 pixels is widened to the upper splitter's distance and
        ' SPLITTER_URE is set to 200, matching the hint about dragging the splitter.
        If Me.GB_REBU.Width < 100 Then
            Me.GB_REBU.Width = Me.SPLITTER_HOR.SplitterDistance
            Me.SPLITTER_URE.SplitterDistance = 200
        End If
        Me.REBU_VON.Focus()
    End Sub

    ''' <summary>
    ''' Hides the input group and moves focus to H_RNR.
    ''' </summary>
    Private Sub REBU_AB_Click(sender As Object, e As EventArgs) Handles REBU_AB.Click

        GB_REBU.Hide()
        Me.H_RNR.Focus()
    End Sub
End Class
