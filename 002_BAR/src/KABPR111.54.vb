' Builds an address overview in the grid DRANZ from an ODBC query, then either leaves it on screen
' for editing or exports it to PDF and/or Excel. The click handler first asks whether the output
' should be edited. It then loads each address with its linked descriptions and splits the flat
' result into a parent table ADANZ (one row per address) and a child table GWANZ (one row per
' address and description), linked by IDT in one DataSet bound to DRANZ. Shared form state steers
' the run: DRANZ_MERKER holds the edit choice, tsm_EXART_PDF and tsm_EXART_EXCEL pick the formats,
' and TMPDIR plus the user name form the file names. Every prompt goes through ASKText, ASK and
' DollarStatus.
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.MODULE_Release
Imports GL.GLModule
Imports GL.UFModule
Imports BAR.BAR_Subs
Imports BAR.BAR_Global

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'module-field in partial class:
    '+++
    '+++

    Private Sub tsm_AD_ADR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_AD_ADR.Click
        '+++ Für Dranz (AdrAdresse/Neue Anfragen)
        DRANZ_MERKER = False
        ' DRANZ_MERKER has just been cleared so an edit choice from an earlier click cannot carry
        ' over; it is set again only when the dialog below returns 2. DRANZ_AUSGABE records "ADR"
        ' in shared state.
        DRANZ_AUSGABE = "ADR"
        ' The dialog is described by filling ASKText through PutItemID with keyed entries: T0 to
        ' T5 carry text lines and B0 to B5 button captions, with unused keys written as empty
        ' strings. The same block recurs before each ASK call in this method.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Ausgabe anschließend bearbeitet werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "Ja")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is zeroed before ASK so the value tested afterwards comes from this dialog
        ' only. The code treats 1 as export without editing, 2 as edit first, and any other value,
        ' including 0, as cancel.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
        ElseIf DollarStatus = 2 Then
            DRANZ_MERKER = True
        Else
            Exit Sub
        End If
        '+++ create DataSet
        Dim ds_RES As New DataSet
        '+++ create DataTable ADR
        Dim dt_ADR As New DataTable
        ' ADANZ is the parent table with one row per address; its IDT must stay unique because the
        ' relation built after the loop uses it as the key.
        dt_ADR.TableName = "ADANZ"
        dt_ADR.Columns.Add("IDT", GetType(System.Int32))
        dt_ADR.Columns.Add("BEZ", GetType(System.String))
        dt_ADR.Columns.Add("TEL", GetType(System.String))
        dt_ADR.Columns.Add("EM1", GetType(System.String))
        ds_RES.Tables.Add(dt_ADR)
        '+++ create DataTable GE
        Dim dt_GW As New DataTable
        ' GWANZ is the child table, with one row per pair of address IDT and description BEZ, so
        ' an address can have several rows here.
        dt_GW.TableName = "GWANZ"
        dt_GW.Columns.Add("IDT", GetType(System.Int32))
        dt_GW.Columns.Add("BEZ", GetType(System.String))
        ds_RES.Tables.Add(dt_GW)
        '+++ ds_RES soll noch ein zweites Child bekommen -->
        Dim dt_RES As New DataTable
        '+++
        Dim MyOdbcCommand As New System.Data.Odbc.OdbcCommand
        Dim MyOdbcDataAdapter As New System.Data.Odbc.OdbcDataAdapter
        ' Refresh repaints the form so the status text is visible before the query blocks the UI
        ' thread.
        iBS_SetStatusText("Abfrage der Adressen aktiv...")
        Refresh()
        Dim intGEID As Integer
        Dim intADRID As Integer
        Dim strGE As String
        Dim strNAME1 As String
        Dim strNAME2 As String
        Dim strTEL As String
        Dim strMAIL As String
        Try
            MyOdbcCommand.Parameters.Clear()
            MyOdbcCommand.Connection = cnnPGMDBIBS
            ' The joins through GLADKLZW yield one row per address and linked GLADKLW entry, and
            ' DISTINCT drops repeated pairs. Sorting by NAME1 then IDENT keeps all rows of one
            ' address adjacent, which the grouping loop below relies on.
            MyOdbcCommand.CommandText = "SELECT DISTINCT GLADRES.IDENT,GLADRES.NAME1,GLADRES.TEL,GLADRES.E_MAIL1,GLADKLW.BEZ from DBIBS.GLADRES,DBIBS.GLADKLZW,DBIBS.GLADKLW WHERE GLADRES.IDENT = GLADKLZW.IDENT AND GLADKLZW.NR_GLADKLW = GLADKLW.LFDNR ORDER BY GLADRES.NAME1,GLADRES.IDENT"
            MyOdbcCommand.CommandType = CommandType.Text
            MyOdbcDataAdapter.SelectCommand = MyOdbcCommand
            '+++ Impliziert, das die Connection Open ist
            dt_RES = New DataTable
            dt_RES.Clear()
            MyOdbcDataAdapter.Fill(dt_RES)
            ' With no rows the user gets a notice and the method ends before the grid or the
            ' DataSet is touched.
            If dt_RES.Rows.Count = 0 Then
                '+++ Keine Adressen vorhanden
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine Adressen vorhanden!")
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
                Exit Sub
            End If
        Catch ex As Exception
            ' Any query failure is handed to GL.Fehlermeldung with the current stack trace and the
            ' method ends; the Finally block still disposes the command on this path too.
            Dim myStackTrace As New System.Diagnostics.StackTrace()
            Dim myFehlermeldung As New GL.Fehlermeldung(myStackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not MyOdbcCommand Is Nothing Then
                MyOdbcCommand.Dispose()
            End If
        End Try
        '+++ ok - anzeigen und wählen:
        '+++
        L_PB_ANZ("EIN", dt_RES.Rows.Count)
        '+++ Aufbau Gewerke-abhängiger Verteiler
        intADRID = 0
        ' intGEID holds the IDENT of the last address written to ADANZ. Starting at 0 makes the
        ' first row count as a new address unless its IDENT is 0.
        intGEID = 0
        strGE = ""
        strNAME1 = ""
        strNAME2 = ""
        strTEL = ""
        strMAIL = ""
        '---------------------------------------------------------------------------------
        For x As Integer = 0 To dt_RES.Rows.Count - 1 Step 1
            ' L_PB_ANZ is called with "EIN" and the row count before the loop and with "AUS" and 0
            ' after it. UPB.PerformStep runs once per row, so the step count matches the rows
            ' processed.
            UPB.PerformStep()
            '+++ Erst GW
            intADRID = iBSInt(dt_RES.Rows(x).Item("IDENT"))
            strGE = iBSStr(dt_RES.Rows(x).Item("BEZ"))
            dt_GW.Rows.Add(intADRID, strGE)
            If intGEID = intADRID Then Continue For
            '+++ neue Adresse
            strNAME1 = iBSStr(dt_RES.Rows(x).Item("NAME1")).Trim
            strTEL = iBSStr(dt_RES.Rows(x).Item("TEL")).Trim
            strMAIL = iBSStr(dt_RES.Rows(x).Item("E_MAIL1")).Trim
            dt_ADR.Rows.Add(intADRID, strNAME1, strTEL, strMAIL)
            intGEID = intADRID
            ' x is zero-based, so with 10 rows the first address shows as "0 von 10". Line breaks
            ' in the name are replaced by spaces to keep the status text on one line.
            iBS_SetStatusText(x & " von " & dt_RES.Rows.Count & " : " & strNAME1.Replace(vbNewLine, " "))
            Refresh()
        Next x '---------------------------------------------------------------------
        L_PB_ANZ("AUS", 0)
        Try
            Dim col_p1(0) As DataColumn
            col_p1(0) = ds_RES.Tables("ADANZ").Columns("IDT")
            Dim col_f1(0) As DataColumn
            col_f1(0) = ds_RES.Tables("GWANZ").Columns("IDT")
            ' S2_S1 links ADANZ.IDT as parent to GWANZ.IDT as child. Adding it makes the DataSet
            ' enforce unique parent keys and a parent for each child IDT. The loop meets both
            ' rules because each child's IDT is written to ADANZ on its first occurrence; a
            ' violation would throw and be reported by the Catch below.
            Dim myRel As New DataRelation("S2_S1", col_p1, col_f1)
            ds_RES.Relations.Add(myRel)
            ' The DataSet is bound only after the relation exists, so DRANZ shows address rows
            ' with their descriptions as a child band.
            DRANZ.DataSource = ds_RES
            ' When tsm_SW is checked, each cell reached through DRANZ.Rows gets black text on a
            ' white background.
            If tsm_SW.Checked Then
                Dim myRowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = DRANZ.Rows.GetEnumerator
                While myRowEnumerator.MoveNext
                    Dim myUltraGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow = myRowEnumerator.Current
                    Dim myCellEnumerator As Infragistics.Win.UltraWinGrid.CellEnumerator = myUltraGridRow.Cells.GetEnumerator()
                    While myCellEnumerator.MoveNext
                        Dim myCell As Infragistics.Win.UltraWinGrid.UltraGridCell = myCellEnumerator.Current
                        myCell.Appearance.ForeColor = System.Drawing.Color.Black
                        myCell.Appearance.BackColor = System.Drawing.Color.White
                    End While
                End While
            End If
        Catch ex As Exception
            Dim myStackTrace As New System.Diagnostics.StackTrace()
            Dim myFehlermeldung As New GL.Fehlermeldung(myStackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
        '+++ ds_RES ist abgefüllt:
        If DRANZ_MERKER = True Then
            ' The current splitter distance is kept in RSplitter_VER before it is changed to 800,
            ' so the earlier layout can be restored later. The panel is then moved to the top-left
            ' corner at 1280 by 1024.
            RSplitter_VER = SPLITTER_VER.SplitterDistance
            SPLITTER_VER.SplitterDistance = 800
            DRANZ_PANEL.Show()
            DRANZ.Show()
            Refresh()
            DRANZ_PANEL.Width = 1280
            DRANZ_PANEL.Height = 1024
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
            ' In the edit branch this method writes no file; after the prompt it only enables F8.
            F8.Enabled = True
        Else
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
            Dim DATEI1 As String
            Dim DATEI2 As String
            ' Output files are named from TMPDIR and AppVar.BENUTZER plus an extension, so each
            ' user overwrites their own previous export. For example, the PDF goes to TMPDIR &
            ' user & ".pdf" and the Excel file to the same base with ".xls".
            DATEI1 = TMPDIR & AppVar.BENUTZER
            '+++ Wohin mit Knall und Fall:
            DATEI2 = ""
            Dim DATEI3 As String
            DATEI3 = ""
            Cursor.Current = Cursors.WaitCursor
            If tsm_EXART_PDF.Checked = True Then
                DATEI3 = DATEI1 & ".pdf"
                Try
                    ' An existing output file is deleted first. If deletion fails, the user is
                    ' warned but the method continues, so the later Publish call meets the same
                    ' file and its own Catch handles any error.
                    If IO.File.Exists(DATEI3) Then
                        IO.File.Delete(DATEI3)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DATEI3 & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                End Try
                ' nichts_machen is set True for the duration of the PDF export and reset after the
                ' viewer and Word steps.
                nichts_machen = True
                iBS_SetStatusText("Export-->PDF aktiv...[-->" & DATEI3 & "]")
                Refresh()
                Dim MyReport As New Infragistics.Documents.Reports.Report.Report()
                Dim MyRSECT As Infragistics.Documents.Reports.Report.Section.ISection = MyReport.AddSection()
                With MyRSECT.PageNumbering
                    ' [Page #] and [TotalPages] are placeholders filled in by the report. The date
                    ' comes from CStr(Date.Today), so it follows the current culture's short date
                    ' format.
                    .Template = "Gewerke - Seite [Page #] von [TotalPages] - " & CStr(Date.Today)
                    .SkipFirst = False
                    .Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                    .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                    .First = 1 ' The default value is 1.
                End With
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                ' Paper size and orientation are set on the exporter before its Export call writes
                ' the grid into MyRSECT. tsm_QUER chooses landscape, otherwise portrait.
                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If
                'TargetPaperOrientation is overridden by TargetPrinter settings. 
                'So if you want to print in Landscape make sure you set the TargetPrinter.DefaultPageSettings.Landscape to true.
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                UltraGridDocumentExporter.Export(DRANZ, MyRSECT)
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                Try
                    iBS_SetStatusText("Starten von PDF aktiv...[-->" & DATEI3 & "]")
                    Refresh()
                    ' Export has only filled the section; nothing exists on disk until Publish
                    ' writes DATEI3. Publish, the 100 ms pause and PDF_Anzeige share one Try. If
                    ' any of them throws, the Catch below starts AcroRd32.exe directly on the same
                    ' path and then asks the same Word question.
                    MyReport.Publish(DATEI3, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    System.Threading.Thread.Sleep(100)
                    PDF_Anzeige("A", DATEI3)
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
                        ' Only a return of 2 opens Word. The path is always passed in quotes so
                        ' spaces in TMPDIR or the user name survive. ".pdf" is appended only when
                        ' the name lacks it, checked case-insensitively, and DATEI3 already ends
                        ' in .pdf here.
                        If DollarStatus = 2 Then
                            Try
                                If DATEI3.ToLower.IndexOf(".pdf") < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & DATEI3 & ".pdf" & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & DATEI3 & """")
                                End If
                            Catch ex As Exception
                                Dim myStackTrace As New System.Diagnostics.StackTrace()
                                Dim myFehlermeldung As New GL.Fehlermeldung(myStackTrace, ex, False, "")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    Try
                        System.Diagnostics.Process.Start("AcroRd32.exe", """" & DATEI3 & """")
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
                                    If DATEI3.ToLower.IndexOf(".pdf") < 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & DATEI3 & ".pdf" & """")
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & DATEI3 & """")
                                    End If
                                Catch ex3 As Exception
                                    Dim myStackTrace As New System.Diagnostics.StackTrace()
                                    Dim myFehlermeldung As New GL.Fehlermeldung(myStackTrace, ex3, False, "")
                                End Try
                            End If
                        End If
                    Catch ex2 As Exception
                        ' When the fallback viewer also fails, the message names DATEI3 and
                        ' PDFVIEWER and the method ends without running the Excel step.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & DATEI3 & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
                nichts_machen = False
            End If
            ' If neither format is checked, Excel is switched on, so this branch always exports at
            ' least one file. With both checked, the PDF is written first, then the Excel file.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
            If tsm_EXART_EXCEL.Checked = True Then
                DATEI2 = DATEI1 & ".xls"
                Try
                    If IO.File.Exists(DATEI2) Then
                        IO.File.Delete(DATEI2)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DATEI2 & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                End Try
                Try
                    ' Both the grid export to DATEI2 and the start of excel.exe on the quoted path
                    ' sit in one Try, so Excel is started only after the export returned without
                    ' an exception.
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & DATEI2 & "]")
                    Refresh()

                    ' Any failure while exporting or starting Excel is caught and reported
                    ' here.
                    UltraGridExcelExporter.Export(DRANZ, DATEI2)

                    '+++
                    System.Diagnostics.Process.Start("excel.exe", """" & DATEI2 & """")
                Catch ex As Exception
                    Dim myStackTrace As New System.Diagnostics.StackTrace()
                    Dim myFehlermeldung As New GL.Fehlermeldung(myStackTrace, ex, False, "")
                End Try
            End If
            ' Clearing the status text and restoring the arrow cursor closes the export path that
            ' switched to the wait cursor above.
            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
        End If
        '---------------------------------------------------------------------
    End Sub
End Class
