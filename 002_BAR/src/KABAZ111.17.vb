' Lays out the OPANZ grid when it initializes its layout and, in the same event, exports the grid
' to an Excel and/or PDF file under TMPDIR, named after the current user. Form state drives the
' styling. ZEBRA_EIN picks between shared zebra colours and per-column colours, and the tsm_09 to
' tsm_12 items set the font size. tsm_SW recolours every cell black on white before export, and
' tsm_QUER sets the PDF orientation. Errors go to GL.Fehlermeldung or to the ASK dialog, which is
' filled through PutItemID before each call. The three menu handlers reopen the options menu after
' a click.
Imports GL

Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OPANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OPANZ.InitializeLayout
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim intI As Integer
        Dim columns As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim spalten_name As String
        Dim Datei As String
        Dim XLDatei As String
        Dim PDFDatei As String

        ' Status text and Refresh come first so the message is painted before the layout and
        ' export work runs on the UI thread.
        iBS_SetStatusText("Aufbereiten ...")
        Me.Refresh()

        ' ZEBRA_EIN decides who colours the cells. When it is on, iBSuGrid_InitFarben receives the
        ' four POANZ colours. When it is off, solid cell and row borders are set here and each
        ' shown column gets the OZANZ colours in the loop below.
        If ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(OPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            With e.Layout
                ' Only band 0 is configured. LevelCount 1 and the single group T1 put every column
                ' in one row, and the group header is hidden so only column headers show.
                band = e.Layout.Bands.Item(0)
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False 'Gruppenkopfzeilen anzeigem
                band.Groups.Add("T1")

                'GroupBoxen ausblenden
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns fits the columns to the grid width, so the Width values below
                ' act as relative shares. They add up to 215, so Baumaßnahme at 60 gets about 28%
                ' and Vom at 15 about 7%.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors number rows by their index, and at most one row can be selected at
                ' a time.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                OPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' azanz_zh becomes the default height of every row in the grid.
                OPANZ.DisplayLayout.Override.DefaultRowHeight = azanz_zh

                ' The first checked size item wins, tested in the order 9, 10, 11, 12; with none
                ' of them checked the cell font falls back to 8 points.
                If tsm_09.Checked = True Then
                    OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked = True Then
                    OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked = True Then
                    OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked = True Then
                    OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    OPANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                ' Every column is set to Disabled activation and placed in group T1 before its key
                ' decides the rest, so even the hidden columns end up non-activatable.
                columns = band.Columns.GetEnumerator()
                Do Until columns.MoveNext = False
                    column = columns.Current
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    column.Group = band.Groups.Item("T1")

                    ' Keys are lower-cased, so the cases match however the data source capitalises
                    ' the column names.
                    spalten_name = column.Key.ToLower

                    Select Case spalten_name
                        ' The eight known keys differ only in caption, width and alignment. The
                        ' three amount columns centre their header and right-align their cells,
                        ' all others are left-aligned. Row filtering is off for each of them.
                        Case "abez"
                            column.Header.Caption = "Auftraggeber"
                            column.Width = 40
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "prnr"
                            column.Header.Caption = "Kennung"
                            column.Width = 20
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "prbe"
                            column.Header.Caption = "Baumaßnahme"
                            column.Width = 60
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "benr"
                            column.Header.Caption = "Beleg"
                            column.Width = 20
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "rvom"
                            column.Header.Caption = "Vom"
                            column.Width = 15
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "rsum"
                            column.Header.Caption = "Rechnung €"
                            column.Width = 20
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "zsum"
                            column.Header.Caption = "Zahlung €"
                            column.Width = 20
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "dsum"
                            column.Header.Caption = "Saldo €"
                            column.Width = 20
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        ' Any column not named above is hidden and excluded from the column
                        ' chooser, so the user cannot show it again.
                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Loop

                ' Positions 0 to 7 are handed out in this order, which fixes the column order
                ' regardless of the source. If any of these eight keys is missing, the lookup
                ' throws, the error is shown and the handler exits before any export.
                intI = 0
                e.Layout.Bands(0).Columns("ABEZ").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("PRNR").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("PRBE").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("BENR").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("RVOM").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("RSUM").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("ZSUM").Header.VisiblePosition = intI : intI = intI + 1
                e.Layout.Bands(0).Columns("DSUM").Header.VisiblePosition = intI : intI = intI + 1
            End With
        Catch ex As Exception
            ' A failure anywhere in the layout setup is reported and ends the handler, so the
            ' export part below never runs on a partly configured grid.
            Dim st As New StackTrace()
            Dim err As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active-row colours AKT_ZEILE_V and AKT_ZEILE_H are set on every band,
        ' not only on band 0; the loop reuses the band variable.
        If ZEBRA_EIN = True Then
            Try
                For Each band In OPANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim err As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded only when layout management is on, and only after all
        ' settings above, so whatever it applies comes on top of them.
        If OPANZ.iBSLayoutVerwalten Then OPANZ.iBSLayoutLaden()
        iBS_SetStatusText("")
        Me.Refresh()
        ' Translation runs after the German captions have been assigned above, so it works on
        ' those captions.
        GL.iBSTranslate.iBSTranslateGrid(OPANZ)

        'TMP Verzeichnis testen
        If TMPDIR = "" Then
            ' The ASK dialog is filled the same way everywhere in this file: all twelve T and B
            ' keys plus BI are written, the unused ones empty, and DollarStatus is set to 0 before
            ' ASK is called.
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
            ' Exiting here leaves the grid laid out but writes no file and leaves the status text
            ' unchanged.
            ASK()
            Exit Sub
        End If

        Datei = TMPDIR & AppVar.BENUTZER
        XLDatei = ""
        PDFDatei = ""

        ' The wait cursor stays until the end of the handler, where it is set back to the arrow.
        Cursor.Current = Cursors.WaitCursor

        ' Black/white mode overwrites each cell's own appearance before either export, so both
        ' files get black text on white.
        If tsm_SW.Checked = True Then     'Schwarz/Weiß ausgedruckt
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OPANZ.Rows
                For Each zelle As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                    zelle.Appearance.ForeColor = Color.Black
                    zelle.Appearance.BackColor = Color.White
                Next
            Next
        End If

        '######################################### Excel ######################################
        If tsm_EXART_EXCEL.Checked = True Then
            ' Each run uses the same file name per user, so the previous export is deleted first.
            XLDatei = Datei & ".xls"

            Try
                If IO.File.Exists(XLDatei) = True Then IO.File.Delete(XLDatei)
            Catch ex As Exception
                ' If the old file cannot be deleted, the user is told, but the export below is
                ' still attempted and its own failure is reported through GL.Fehlermeldung.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & XLDatei & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & XLDatei & "]")
                Me.Refresh()
                ' The grid is exported with its current appearance. Excel is then started with the
                ' path in double quotes, so a path containing spaces arrives as one argument.
                UltraGridExcelExporter.Export(Me.OPANZ, XLDatei)

                System.Diagnostics.Process.Start("excel.exe", """" & XLDatei & """")
            Catch ex As Exception
                iBS_SetStatusText("")
                Me.Refresh()
                Dim st As New StackTrace()
                Dim err As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        End If

        '######################################### PDF ######################################
        If tsm_EXART_PDF.Checked = True Then
            ' Same delete-then-write pattern as the Excel branch, with the same message when
            ' deletion fails and no stop afterwards.
            PDFDatei = Datei & ".pdf"

            Try
                If IO.File.Exists(PDFDatei) = True Then IO.File.Delete(PDFDatei)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFDatei & "'kann nicht geöffnet werden!")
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

            ' nichts_machen is True only while the PDF is built and shown, and is set back to
            ' False at the end of this branch.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDatei & "]")
            Me.Refresh()

            ' The grid goes into a single section of a new report, whose page numbering sits
            ' bottom-left and starts at 1 on the first page because SkipFirst is False.
            Dim report = New Infragistics.Documents.Reports.Report.Report
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection
            Dim PageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering

            ' Date.Today has no time part, so VB's string concatenation appends only the date in
            ' the current culture's short format. [Page #] and [TotalPages] are filled per page,
            ' e.g. "OP Liste - Seite 2 von 5 - " followed by the date.
            PageNumbering.Template = "OP Liste - Seite [Page #] von [TotalPages] - " & Date.Today
            PageNumbering.SkipFirst = False
            PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            PageNumbering.First = 1

            ' The paper size is A4 in every case; tsm_QUER picks landscape, otherwise portrait.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' This call only fills the section in memory; nothing reaches the disk until Publish
            ' below.
            UltraGridDocumentExporter.Export(Me.OPANZ, section)

            ' If publishing fails, the error is reported and no viewer is started. If the
            ' configured viewer fails, the PDF is tried in AcroRd32.exe. The final message covers
            ' a missing file or a wrong viewer setting.
            Dim pdfErstellt As Boolean = False
            Try
                report.Publish(PDFDatei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                ' pdfErstellt is set between Publish and PDF_Anzeige, which is how the Catch tells
                ' a failed write from a failed viewer start.
                pdfErstellt = True
                PDF_Anzeige("A", PDFDatei)
            Catch ex As Exception
                If pdfErstellt = False Then
                    Dim st As New StackTrace()
                    Dim err As New GL.Fehlermeldung(st, ex, False, "")
                Else
                Try
                    ' The fallback viewer also gets the quoted path; if it cannot start either,
                    ' the message names the PDFVIEWER setting.
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & PDFDatei & """")
                Catch ex1 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFDatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                End If
            End Try

            nichts_machen = False
        End If

        ' Reached after both exports, whether they succeeded or their errors were handled.
        iBS_SetStatusText("")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow
        ' L_ANZ(1) is called only in black/white mode, and only after both exports have read the
        ' recoloured cells.
        If tsm_SW.Checked = True Then L_ANZ(1)
    End Sub

    ''' <summary>
    ''' Clicking a menu item closes its dropdown chain. Reopening tsm_OPTIONEN and then its child
    ''' tsm_EXART puts the user back in the export-type submenu.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The orientation item reopens the same two menus, parent first so the child has somewhere to
    ''' open.
    ''' </summary>
    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' While StartMerker is True, check-state changes are ignored. Otherwise L_SCHRIST runs and
    ''' only the options menu is reopened, not the export-type submenu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

End Class
