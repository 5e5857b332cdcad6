' Copies the rows of the KAANZ and BGEIN grids into a two-table DataSet, links the tables by a
' running number and binds the result to the DRANZ grid, which then serves as the source for the
' output. Control then splits on DRANZ_MERKER: when it is set, the panel holding DRANZ is shown
' for editing and no file is written. Otherwise DRANZ is exported to an Excel file, a PDF file or
' both, named after TMPDIR or, when _ba is non-empty, time-stamped inside BAUAKTE_PROJEKT. Every
' message is built in ASKText through PutItemID and shown by ASK, with DollarStatus cleared before
' each call. After an export run that does not end early, L_RECHNEN is called.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports VS.GLOBAL
Imports VS.USER
Imports VS.BASE
Imports VS.KONST
Imports CYLARIA.ENTW
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Friend Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _ba only chooses the target name: empty writes to TMPDIR plus the user name, and any other
    ''' value writes a time-stamped file into BAUAKTE_PROJEKT. Any error while copying rows is
    ''' reported through Fehlermeldung and leaves the method before DRANZ is rebound, so no partial
    ''' grid is shown or exported.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)
        Dim ds As New DataSet
        Dim dataTable As New DataTable
        ' The names KAANZ and BGEIN are looked up again when the relation is built further down,
        ' so they must stay in step with it.
        dataTable.TableName = "KAANZ"
        ' LNR is the only numeric column; the amount columns are strings because they receive
        ' values already formatted with group separators and two decimals.
        dataTable.Columns.Add("LNR", GetType(Int32))
        dataTable.Columns.Add("KNR", GetType(String))
        dataTable.Columns.Add("BEZ", GetType(String))
        dataTable.Columns.Add("KOS", GetType(String))
        dataTable.Columns.Add("BGP", GetType(String))
        dataTable.Columns.Add("BGB", GetType(String))
        dataTable.Columns.Add("UMP", GetType(String))
        dataTable.Columns.Add("UMB", GetType(String))

        ds.Tables.Add(dataTable)
        Dim dataTable2 As New DataTable
        dataTable2.TableName = "BGEIN"
        dataTable2.Columns.Add("LNR", GetType(Int32))
        dataTable2.Columns.Add("ANZ", GetType(String))
        dataTable2.Columns.Add("BEZ", GetType(String))
        dataTable2.Columns.Add("FAK", GetType(String))
        dataTable2.Columns.Add("ERG", GetType(String))

        ds.Tables.Add(dataTable2)
        Dim _sss As String
        ' Only the first BGEIN row is checked: if its BEZ and FAK together are empty, the whole
        ' output is refused, even when KAANZ holds rows.
        _sss = BGEIN.Rows(0).Cells("BEZ").Value & BGEIN.Rows(0).Cells("FAK").Value
        If _sss = "" Then
            ' ASKText is rebuilt from empty for every dialog: T0 carries the message and B0 the
            ' button caption, and the remaining T and B keys are set to empty explicitly.
            ASKText = ""
            PutItemID(ASKText, "T0", "Nichts zum Drucken vorhanden!")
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
            ' DollarStatus is cleared before ASK so that a value left from an earlier dialog is
            ' not read as this dialog's answer.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        Dim obj As UltraGridRow
        ' ps is 1 before the KAANZ loop and is raised before each row is added, so the first row
        ' gets LNR 2, the second 3, and so on.
        Dim ps As Integer = 0
        ps += 1
        Dim _LNR As String = "", _BEZ As String = "", _KOS As String = "", _BGP As String = "", _BGB As String = "", _UMP As String = "", _UMB As String = ""
        Try
            For Each obj In KAANZ.Rows
                Try
                    ' Grid cells NUMMER and KBEZ feed table columns KNR and BEZ. The numeric cells
                    ' pass through iBSDec and are formatted with ###,###,##0.00 in the current
                    ' culture, so 1234.5 becomes 1.234,50 under German settings and 1,234.50 under
                    ' English ones; 0 becomes 0,00 or 0.00.
                    ps += 1 : _LNR = iBSStr(obj.Cells("NUMMER").Value).Trim : _BEZ = iBSStr(obj.Cells("KBEZ").Value).Trim : _KOS = iBSDec(obj.Cells("KOS").Value).ToString("###,###,##0.00") : _BGP = iBSDec(obj.Cells("BGP").Value).ToString("###,###,##0.00")
                    _BGB = iBSDec(obj.Cells("BGB").Value).ToString("###,###,##0.00") : _UMP = iBSDec(obj.Cells("UMP").Value).ToString("###,###,##0.00") : _UMB = iBSDec(obj.Cells("UMB").Value).ToString("###,###,##0.00")
                    dataTable.Rows.Add(New Object() {ps, _LNR, _BEZ, _KOS, _BGP, _BGB, _UMP, _UMB})
                Catch ex As System.Exception
                    ' Reporting and leaving here also skips the BGEIN copy, the binding and every
                    ' export.
                    Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    Exit Sub
                Finally

                End Try
            Next obj
        Catch ex As System.Exception
            ' Catches errors raised while walking KAANZ.Rows itself, outside a single row; it ends
            ' the method in the same way.
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' _a04, _a01, _a02 and _a03 hold ANZ, BEZ, FAK and ERG; the row array below puts them in
        ' table column order ANZ, BEZ, FAK, ERG.
        Dim _a01, _a02, _a03, _a04 As String
        _a01 = "" : _a02 = "" : _a03 = "" : _a04 = ""
        Try
            For Each obj In BGEIN.Rows
                _sss = obj.Cells("BEZ").Value & obj.Cells("FAK").Value
                ' BGEIN rows whose BEZ and FAK are both empty are skipped, so blank input lines
                ' never reach the output.
                If _sss = "" Then
                Else
                    Try
                        _a04 = iBSStr(obj.Cells("ANZ").Value).Trim : _a01 = iBSStr(obj.Cells("BEZ").Value).Trim : _a02 = iBSStr(obj.Cells("FAK").Value).Trim : _a03 = iBSDec(obj.Cells("ERG").Value).ToString("###,###,##0.00")
                        ' Each BGEIN row takes the current ps, which after the KAANZ loop is the
                        ' LNR of the last KAANZ row, or 1 if KAANZ had no rows. With three KAANZ
                        ' rows numbered 2, 3 and 4, every BGEIN row carries 4 and so hangs under
                        ' the third row; with none, LNR 1 matches no parent.
                        dataTable2.Rows.Add(New Object() {ps, _a04, _a01, _a02, _a03})
                    Catch ex As System.Exception
                        Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    Finally

                    End Try
                End If

            Next obj
        Catch ex As System.Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim dc1(0) As DataColumn
        dc1(0) = ds.Tables("KAANZ").Columns("LNR")

        Dim dc2(0) As DataColumn
        dc2(0) = ds.Tables("BGEIN").Columns("LNR")
        ' The relation makes BGEIN a child band of KAANZ in DRANZ. Passing False for
        ' createConstraints puts no unique key on KAANZ.LNR and no foreign key on BGEIN.LNR, so a
        ' child whose LNR matches no parent is not rejected when the relation is added.
        Dim relCustOrd As New DataRelation("S1_S0", dc1, dc2, False)
        ds.Relations.Add(relCustOrd)

        DRANZ.DataSource = ds
        ' Makes the first grid row active after rebinding.
        Call DRANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
        ' With tsm_SW ticked, each cell of every row in DRANZ.Rows is set to black text on white
        ' before either export reads the grid.
        If tsm_SW.Checked Then
            Dim row As UltraGridRow
            For Each row In DRANZ.Rows
                Dim _cellx As UltraGridCell
                For Each _cellx In row.Cells
                    ' Set the appearance colors.
                    _cellx.Appearance.ForeColor = Color.Black
                    _cellx.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' In this branch the method ends after showing the DRANZ panel at the top-left corner at
        ' 620 by 508 and asking the user to edit the output. No file is written and L_RECHNEN is
        ' not called.
        If DRANZ_MERKER Then
            DRANZ_PANEL.Show()
            DRANZ.Show()
            Me.Refresh()
            DRANZ_PANEL.Width = 620
            DRANZ_PANEL.Height = 508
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
        Else
            ' An empty TMPDIR ends the method before the wait cursor is set, so there is nothing
            ' to reset.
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

            Dim DATEINAME As String
            ' TMPDIR and the user name are joined with no separator, so TMPDIR must end with a
            ' path separator for the file to land inside that folder.
            DATEINAME = TMPDIR & AppVar.BENUTZER
            Dim EXCEL_XLS As String
            EXCEL_XLS = ""
            Dim ADOBE_PDF As String
            ADOBE_PDF = ""
            If _ba = "" Then
            Else
                Dim AKTMONAT, AKTTAG, _S_HH, _S_MM, _DAS As String
                Dim S_HH, S_MM As Integer
                ' Each date and time part is read separately and padded to two digits with a
                ' leading zero: month 3 becomes 03, hour 9 becomes 09 and minute 7 becomes 07. The
                ' parts are then joined as year_MM_dd__HH_mm.
                AKTMONAT = Date.Now.Month.ToString
                Dim l1 As Integer = 0
                l1 = AKTMONAT.Length
                If l1 = 1 Then AKTMONAT = 0 & AKTMONAT
                AKTTAG = Date.Now.Day.ToString
                l1 = AKTTAG.Length
                If l1 = 1 Then AKTTAG = 0 & AKTTAG
                S_HH = Date.Now.Hour
                _S_HH = S_HH.ToString
                l1 = _S_HH.Length
                If l1 = 1 Then _S_HH = 0 & _S_HH
                S_MM = Date.Now.Minute
                _S_MM = S_MM.ToString
                l1 = _S_MM.Length
                If l1 = 1 Then _S_MM = 0 & _S_MM
                _DAS = Date.Now.Year & "_" & AKTMONAT & "_" & AKTTAG & "__" & _S_HH & "_" & _S_MM
                ' The time-stamped name replaces the TMPDIR name entirely, adds the user name in
                ' square brackets, and places the file in BAUAKTE_PROJEKT, which is created first
                ' if it does not exist.
                DATEINAME = BAUAKTE_PROJEKT & "\" & _DAS & "_BGK_Ermittlung_[" & AppVar.BENUTZER & "]"
                If Not IO.Directory.Exists(BAUAKTE_PROJEKT) Then IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If

            Cursor.Current = Cursors.WaitCursor
            ' If neither format is ticked, Excel is ticked here, so at least one format is
            ' selected for this run and stays selected afterwards.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
                tsm_EXART_EXCEL.Checked = True
            End If
            If tsm_EXART_EXCEL.Checked Then
                EXCEL_XLS = DATEINAME & ".xls"
                Try

                    ' An existing file of the same name is deleted first. If the delete fails, the
                    ' message is shown but the method carries on, and the export below tries to
                    ' write over the file.
                    If System.IO.File.Exists(EXCEL_XLS) Then
                        System.IO.File.Delete(EXCEL_XLS)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & EXCEL_XLS & "'" & "kann nicht geöffnet werden!")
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
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCEL_XLS & "]")
                    Me.Refresh()

                    ' Writes the bound grid, child band included, to the .xls path. Excel is then
                    ' started with the path wrapped in Chr(34) quotes, so a path with spaces stays
                    ' one argument.
                    Me.UltraGridExcelExporter.Export(DRANZ, EXCEL_XLS)

                    System.Diagnostics.Process.Start("excel.exe", Chr(34) & EXCEL_XLS & Chr(34))
                Catch ex As Exception
                    ' Any failure in the export or in starting Excel lands here; after the message
                    ' the method continues with the PDF step and L_RECHNEN.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & EXCEL_XLS & "'" & "kann nicht geöffnet werden!")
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
            If tsm_EXART_PDF.Checked Then
                ADOBE_PDF = DATEINAME & ".pdf"
                Try
                    If System.IO.File.Exists(ADOBE_PDF) Then
                        System.IO.File.Delete(ADOBE_PDF)
                    End If

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & ADOBE_PDF & "'" & "kann nicht geöffnet werden!")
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
                ' nichts_machen stays True while the PDF is built. It is set back to False on both
                ' ways out of this block: the error exit in the fallback and the normal end.
                nichts_machen = True
                iBS_SetStatusText("Export-->PDF aktiv...[-->" & ADOBE_PDF & "]")
                Me.Refresh()
                Dim report As New Infragistics.Documents.Reports.Report.Report()
                Dim section As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()

                Dim numbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering
                ' The footer holds the form caption, page x of y through the [Page #] and
                ' [TotalPages] tokens, today's date and A_PROJEKT. It is placed bottom left and
                ' counts from 1, including the first page.
                numbering.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & _
                            A_PROJEKT.Value

                numbering.SkipFirst = False
                numbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
                numbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                numbering.First = 1
                ' Paper is always A4, landscape when tsm_QUER is ticked and portrait otherwise.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                If tsm_QUER.Checked Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If
                ' The grid is rendered into the report's single section; the file is only written
                ' when Publish runs below.
                UltraGridDocumentExporter.Export(DRANZ, section)
                Try
                    report.Publish(ADOBE_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    ' PDF_Anzeige receives 'A' and the file after publishing. An exception from
                    ' Publish, from this call or from the Word prompt falls through to the
                    ' fallback, which opens the file in AcroRd32.exe.
                    Call PDF_Anzeige("A", ADOBE_PDF)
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
                        ' Only a DollarStatus of 2 after ASK opens the PDF in WINWORD.EXE. A
                        ' failure to start Word is reported through Fehlermeldung and does not end
                        ' the export.
                        If DollarStatus = 2 Then
                            Try
                                If ADOBE_PDF.ToLower.IndexOf(".pdf") < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & ADOBE_PDF & ".pdf" & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & ADOBE_PDF & Chr(34))
                                End If

                            Catch ex As Exception
                                Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    Try
                        ' The fallback starts AcroRd32.exe with the quoted path and offers the
                        ' same Word prompt. If this start fails too, the message below names
                        ' PDFVIEWER.
                        System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & ADOBE_PDF & Chr(34))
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
                                    If ADOBE_PDF.ToLower.IndexOf(".pdf") < 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & ADOBE_PDF & ".pdf" & Chr(34))
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & ADOBE_PDF & Chr(34))
                                    End If

                                Catch ex3 As Exception
                                    Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex3, False, "")
                                End Try
                            End If
                        End If
                    Catch ex2 As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & ADOBE_PDF & "'" & " ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                        ' After the viewer error, nichts_machen, the status text and the cursor
                        ' are reset by hand, because Exit Sub skips the common cleanup and
                        ' L_RECHNEN.
                        nichts_machen = False
                        iBS_SetStatusText("")
                        Cursor.Current = Cursors.Arrow
                        Exit Sub
                    End Try
                End Try
                nichts_machen = False
            End If
            iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow
            ' L_RECHNEN runs once the exports are done, including when the Excel step reported an
            ' error, but not after the PDF viewer error exit above.
            Call L_RECHNEN()
        End If

    End Sub
End Class
