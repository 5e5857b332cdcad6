' Exports the device list in grid GEANZ to Excel or PDF, and lays out the grid DRANZ that carries
' the export. L_EXCEL walks every GEANZ row and loads each device through L_ANZ by writing its
' number into H_NUMMER. It copies the number, name, unit and summed price into a temporary table,
' binds that table to DRANZ, and hands DRANZ to the Infragistics Excel or document exporter.
' Binding the table raises DRANZ_InitializeLayout, which sets captions, widths, order and font
' size for the four export columns. User messages pass through the shared ASKText and DollarStatus
' fields and ASK, and the menu handlers reopen the options menu after a click.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports GL
Imports BAR_Global
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Printing
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Documents.Reports.Report.Section


Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "EXCEL"
    ''' <summary>
    ''' The method uses H_NUMMER plus L_ANZ as a per-device loader. The number shown before the
    ''' export is saved first and reloaded on both the error path and the normal path. The output
    ''' type comes from tsm_EXART_EXCEL and tsm_EXART_PDF; when both are checked, both files are
    ''' produced one after the other.
    ''' </summary>
    Private Sub L_EXCEL()

        '------------------------------------------------------------------------
        '- EXPORT nach EXCEL                                             
        '- mit der 'UltraGridExcelExporter'-Komponente von 'Infragistics'       
        '------------------------------------------------------------------------

        '== Tabelle mit Anzeigefeldern definieren ===============================
        Dim tmpTableView As New DataTable
        ' The column names GNR, BEZ, ME_ and EP_ must match the keys DRANZ_InitializeLayout looks
        ' for, because any other column is hidden there. All four columns are strings, so the
        ' price is stored already formatted.
        tmpTableView.TableName = "GEANZ"
        tmpTableView.Columns.Add("GNR", GetType(String)) 'Nummer Gerät
        tmpTableView.Columns.Add("BEZ", GetType(String)) 'Bezeichnung
        tmpTableView.Columns.Add("ME_", GetType(String)) 'Mengeneinheit
        tmpTableView.Columns.Add("EP_", GetType(String)) 'Preis

        '== Sicherstellen, dass temp. Ausgabe im .TMP Verzeichnis erfolgen kann =
        If TMPDIR = "" Then
            ' Without a temp directory no path can be built, so a one-button notice is shown and
            ' the export stops before any row is read. ASKText is rebuilt from empty for every
            ' message: T0 to T5 hold the text lines and B0 to B5 the button captions such as OK,
            ' with unused slots left empty. DollarStatus is zeroed before ASK so a value from an
            ' earlier dialog is not read as the answer.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
            Exit Sub
        End If
        Dim Datei As String = TMPDIR & BENUTZER 'siehe auch Sub 'PDF_Anzeige'

        Dim dateiname_XL As String = ""
        Dim dateiname_pdf As String = ""

        ' The wait cursor is reset to the arrow at the end of the method and in the Catch of the
        ' row loop.
        Cursor.Current = Cursors.WaitCursor

        ' This keeps the device that is shown now, because the loop below moves H_NUMMER through
        ' every grid row.
        Dim iGERnr As String = H_NUMMER.Value

        Dim GERnr As String = ""
        Dim GERbez As String = ""
        Dim GERme As String = ""
        Dim GERep As String = ""

        Try
            Dim rEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            rEnumerator = GEANZ.Rows.GetEnumerator()
            ' The rows are visited in grid order. For each row, H_NUMMER gets the trimmed GNR and
            ' L_ANZ is called, after which dtKASGER and A_SUMME are read for that device. Row 0 of
            ' dtKASGER is indexed directly, so a device with no record throws and ends the whole
            ' export in the Catch below.
            While (rEnumerator.MoveNext() = True)

                Dim row As UltraGridRow = CType(rEnumerator.Current, UltraGridRow)
                H_NUMMER.Value = iBSStr(row.Cells("GNR").Value).Trim
                L_ANZ()
                GERnr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
                GERbez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
                GERme = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
                ' The summed price is formatted with grouping and two decimals using the current
                ' culture. For example, 1234.5 gives "1,234.50" under en-US or "1.234,50" under
                ' de-DE, and 0 gives "0.00" because of the "0" placeholders.
                GERep = iBSDec(A_SUMME.Value).ToString("###,###,##0.00")

                ' Values are added by position, so their order must stay GNR, BEZ, ME_, EP_ as
                ' declared above.
                tmpTableView.Rows.Add(GERnr, GERbez, GERme, GERep)

            End While
        Catch ex As System.Exception
            ' A failure while collecting rows is logged, the saved device is reloaded and the
            ' cursor reset. Nothing is exported, and DRANZ keeps whatever data source it had
            ' before.
            Dim db_Err = New GL.Fehlermeldung(New StackTrace, ex, False)
            H_NUMMER.Value = iGERnr
            L_ANZ()
            Cursor.Current = Cursors.Arrow
            Exit Sub
        Finally

        End Try

        ' L_ANZ must run again here, because the last loop pass left the data of the last grid row
        ' loaded.
        H_NUMMER.Value = iGERnr
        L_ANZ()

        '== Daten zurück in die Grid 'DRANZ' schreiben ==========================
        DRANZ.DataSource = tmpTableView

        '== JETZT die Daten grafisch aufbereiten... =============================
        If tsm_SW.Checked Then
            ' These black-on-white cell colors replace whatever colors the layout gave the grid,
            ' and the exporters take the colors from the grid. When this option is set, L_HOLE_GE
            ' is called at the very end.
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In DRANZ.Rows
                For Each zelle As Infragistics.Win.UltraWinGrid.UltraGridCell In zeile.Cells
                    zelle.Appearance.ForeColor = Color.Black
                    zelle.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If neither output type is chosen, Excel is switched on. If both are chosen, both blocks
        ' below run in turn.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True 'Falls Ausgabeart nicht gesetzt, default EXCEL
        '--------------------------------------------------------------
        ' in EXCEL 
        '--------------------------------------------------------------
        If tsm_EXART_EXCEL.Checked Then
            dateiname_XL = Datei & ".xls"

            '== Zieldatei löschen, falls die Datei bereits existiert =========
            Try
                ' The old file is deleted first. If the delete fails, for example because the file
                ' is still open elsewhere, a notice is shown but the export below is still tried,
                ' and any failure there is only logged.
                If System.IO.File.Exists(dateiname_XL) Then System.IO.File.Delete(dateiname_XL)
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & dateiname_XL & "'kann nicht geöffnet werden!")
                PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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

            '== Daten zum Excel senden ===========================================
            Try
                ' The status text and Refresh make the message visible before the export blocks
                ' the UI thread.
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & dateiname_XL & "]")
                Me.Refresh()
                ' The exporter writes the rows bound to DRANZ with their layout and cell colors.
                ' Excel is then started with the path in quotes so that spaces in TMPDIR survive.
                UltraGridExcelExporter.Export(DRANZ, dateiname_XL)

                '== EXCEL Datei starten ===========================================
                System.Diagnostics.Process.Start("excel.exe", """" & dateiname_XL & """")

            Catch ex As Exception
                Dim db_Err = New GL.Fehlermeldung(New StackTrace, ex, False)
            End Try
        End If

        '--------------------------------------------------------------------------------
        ' in PDF - Datei
        '--------------------------------------------------------------------------------
        If tsm_EXART_PDF.Checked Then
            ' The name is the same per-user base name plus ".pdf". A failed delete below is
            ' handled the same way as for Excel.
            dateiname_pdf = Datei & ".pdf"
            '== Zieldateinamen löschen, falls die Datei bereits existiert ===========
            Try
                If System.IO.File.Exists(dateiname_pdf) Then System.IO.File.Delete(dateiname_pdf)
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & dateiname_pdf & "'kann nicht geöffnet werden!")
                PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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

            ' nichts_machen stays True for the whole PDF build and is set back to False on both
            ' ways out of this block.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & dateiname_pdf & "]")
            Me.Refresh()
            '== Report erzeugen =====================================================
            '== Initialisierung von Infragstic's Document ===========================
            Dim Report As New Infragistics.Documents.Reports.Report.Report
            ' The grid is exported into this first section, so the page numbering set on the
            ' section applies to every grid page.
            Dim DocSectionOne As Infragistics.Documents.Reports.Report.Section.ISection = Report.AddSection()
            Dim savePageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = DocSectionOne.PageNumbering

            '== Seitennumerierung einstellen ========================================
            savePageNumbering.Template = "Geräte - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            ' The footer sits at the bottom left and starts at 1 on the first page. The report
            ' fills in [Page #] and [TotalPages], while the template text also carries today's
            ' date as text and PROJEKT_ANZ.
            savePageNumbering.SkipFirst = False
            savePageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            savePageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            savePageNumbering.First = 1

            ' The paper is always A4, and tsm_QUER selects landscape or portrait. These exporter
            ' properties are set before Export so that they take effect for it.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' Export only fills DocSectionOne; nothing is written to disk until Publish.
            UltraGridDocumentExporter.Export(DRANZ, DocSectionOne)

            '== Daten aus Tabelle in das 'PDF-DOC' schreiben ========================
            Try
                ' If publishing, PDF_Anzeige or the Word step throws, the Catch starts
                ' AcroRd32.exe on the path instead. If that also fails, the inner Catch shows a
                ' single message that covers a missing file and a wrong PDFVIEWER setting.
                Report.Publish(dateiname_pdf, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                ' PDF_Anzeige is called with mode "A" and the path, and Word is offered only when
                ' WORD_Aufruf is set.
                PDF_Anzeige("A", dateiname_pdf)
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
                    ' Word is started only when ASK leaves DollarStatus at 2. Any other value,
                    ' including the 0 set before the call, skips Word.
                    If DollarStatus = 2 Then
                        Try
                            If dateiname_pdf.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & dateiname_pdf & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & dateiname_pdf & ".pdf""")
                            End If
                        Catch ex As System.Exception
                            Dim db_Err = New GL.Fehlermeldung(New StackTrace, ex, False)
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' On this fallback path, a successful start of AcroRd32.exe is followed by the
                ' same Word question as above.
                Try
                    '== 'PDF' öffnen ============================================================================
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & dateiname_pdf & """")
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
                                If dateiname_pdf.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & dateiname_pdf & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & dateiname_pdf & ".pdf""")
                                End If
                            Catch ex1 As System.Exception
                                Dim db_Err = New GL.Fehlermeldung(New StackTrace, ex1, False)
                            End Try
                        End If
                    End If
                Catch ex1 As System.Exception
                    ' This runs when AcroRd32.exe cannot be started either, and the message names
                    ' the configured PDFVIEWER. Exit Sub returns at once, so the status reset,
                    ' cursor reset and L_HOLE_GE call at the end of the method do not run on this
                    ' path.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & dateiname_pdf & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & ControlChars.CrLf & PDFVIEWER & ControlChars.CrLf & "eingestellt!")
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
                    BAR_Global.DollarStatus = 0
                    ASK()
                    nichts_machen = False
                    Exit Sub
                End Try
            End Try
            ' This reset covers both a normal PDF run and a successful fallback start.
            nichts_machen = False
        End If

        ' The status text is cleared and the form repainted before the arrow cursor comes back.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        ' L_HOLE_GE runs only after the black-and-white option was used for this export.
        If tsm_SW.Checked Then L_HOLE_GE()

    End Sub
#End Region
    ''' <summary>
    ''' The handler runs when DRANZ builds its layout, for example when L_EXCEL binds the temporary
    ''' table. With ZEBRA_EIN set, the colors come from iBSuGrid_InitFarben with the POANZ colors;
    ''' otherwise only solid borders and middle alignment are set.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        If BAR_Global.ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(DRANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            Dim iBSGrid As iBSuGrid = Nothing
            ' CType throws if sender is not an iBSuGrid. That leads to the Catch, which returns
            ' without loading a saved layout or translating the grid.
            iBSGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            Dim band As UltraGridBand = iBSGrid.DisplayLayout.Bands(0)
            band.ColHeadersVisible = True
            band.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            band.Layout.Appearance.BackColor = TLANZ_FARBE_H
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            ' These lines replace the Silver border colors set above, so cell and row borders end
            ' up in TLANZ_FARBE_H.
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.Etched
            ' Only the second assignment takes effect, so the grid border is Solid.
            e.Layout.BorderStyle = UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 0
            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.NextRowCell
            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' The font size follows the first checked size item from 9 to 12, so when several are
            ' checked the smallest wins. With none checked, the size is 8.
            If tsm_09.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            DRANZ.AllowDrop = False

            Dim col As UltraGridColumn
            ' Every column starts as Disabled. Only the four keys below are made ActivateOnly and
            ' given captions and widths, and every other column is hidden. Keys are compared in
            ' lowercase, so GNR, BEZ, ME_ and EP_ all match.
            For Each col In band.Columns
                col.CellActivation = Activation.Disabled
                Select Case col.Key.ToLower()
                    Case "gnr"
                        col.Header.Caption = "Nummer"
                        col.Width = 80
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 200
                        col.SortIndicator = SortIndicator.Descending
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending
                    Case "me_"
                        col.Header.Caption = "ME"
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 50
                        col.SortIndicator = SortIndicator.Descending
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending
                    Case "ep_"
                        ' The price column is right-aligned in both header and cells, which suits
                        ' the formatted decimal strings built by L_EXCEL.
                        col.Header.Caption = "Preis €"
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.TextHAlign = HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 100
                        col.SortIndicator = SortIndicator.Descending
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Descending

                    Case Else
                        col.Hidden = True
                End Select
            Next
            ' Visible positions 0 to 3 fix the order Number, Name, ME, Price. Looking up a key
            ' that the bound table lacks throws, which also ends in the silent Catch.
            Dim varVisiblePos As Int32 = 0


            band.Columns("GNR").Header.VisiblePosition = varVisiblePos : varVisiblePos = varVisiblePos + 1
            band.Columns("BEZ").Header.VisiblePosition = varVisiblePos : varVisiblePos = varVisiblePos + 1
            band.Columns("ME_").Header.VisiblePosition = varVisiblePos : varVisiblePos = varVisiblePos + 1
            band.Columns("EP_").Header.VisiblePosition = varVisiblePos : varVisiblePos = varVisiblePos + 1

        Catch ex As Exception
            Exit Sub
        End Try

        ' Loading a stored layout and translating happen after all the settings above, so both are
        ' applied last.
        If DRANZ.iBSLayoutVerwalten Then DRANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(DRANZ)

    End Sub
    ''' <summary>
    ''' The options menu is dropped down again, then its submenu tsm_EXART, parent first, so the
    ''' output-type choice stays open after the click.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub


    ''' <summary>
    ''' The tooltip component follows the item's Checked state, and the options menu is reopened so
    ''' it stays open after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

End Class
