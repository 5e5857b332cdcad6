' Sets up the UMANZ grid when it is bound, then exports it to Excel and/or PDF. The layout shows
' seven fixed columns in a set order and hides every other column. Font size, colour mode and
' export choices all come from the `tsm_*` menu check states and the `ZEBRA_EIN` flag. Both export
' files are named from `TMPDIR` plus `AppVar.BENUTZER`, and `nichts_machen` stays set while the
' PDF is built. `L_PB_ANZ` shows or hides the progress bar `UPB`, and the two sort handlers keep
' the date/number sort items paired and reopen the menu.
Imports Infragistics
Imports GL

Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub UMANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UMANZ.InitializeLayout
        ' The status text is set and the form refreshed first, so the message is painted before
        ' the layout and export work starts.
        iBS_SetStatusText("Aufbereiten ...")
        Me.Refresh()

        ' In zebra mode `iBSuGrid_InitFarben` colours the grid. Otherwise the borders are solid,
        ' cells are vertically centred, and each visible column gets the `OZANZ_FARBE_V`/`_H`
        ' colours further down.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(UMANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            UMANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            UMANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            UMANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is configured here; child bands, if any, are touched only by the
            ' active-row colouring below.
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' One level and one group `T1` with its header hidden: every column is moved into `T1`
            ' at level 0, so the grid looks like a plain flat list.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' At most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Win.ShowInkButton.Always
            UMANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            UMANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            UMANZ.DisplayLayout.Override.DefaultRowHeight = azanz_zh

            ' The first checked item of `tsm_09` to `tsm_12` wins and 8 points is the default. For
            ' example, with `tsm_10` and `tsm_11` both checked the size is 10, and with none
            ' checked it is 8.
            If tsm_09.Checked = True Then
                UMANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                UMANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                UMANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                UMANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                UMANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            Dim reihenf As Integer

            ' Every column is made read-only before its key decides whether it is shown.
            For Each column In band.Columns
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                column.Group = band.Groups.Item("T1")

                ' The key is lowercased, so a bound key such as "BENR" matches "benr". Exactly
                ' seven keys get a caption, width, alignment and level 0, and row filtering is
                ' switched off for each of them.
                Select Case column.Key.ToLower
                    Case "benr"
                        column.Header.Caption = "Beleg"
                        column.Width = 60
                        column.Header.Appearance.TextHAlign = Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "rsum"
                        column.Header.Caption = "Betrag €"
                        column.Width = 120
                        column.Header.Appearance.TextHAlign = Win.HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "rvom"
                        column.Header.Caption = "Vom"
                        column.Width = 60
                        column.Header.Appearance.TextHAlign = Win.HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "prnr"
                        column.Header.Caption = "Kennung"
                        column.Width = 100
                        column.Header.Appearance.TextHAlign = Win.HAlign.Left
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
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "abez"
                        column.Header.Caption = "Auftraggeber"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "konr"
                        column.Header.Caption = "Kst-Nr"
                        column.Width = 100
                        column.Header.Appearance.TextHAlign = Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    ' Any key not listed is hidden and removed from the column chooser, so extra
                    ' fields in the data source never show up.
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next

            ' The seven visible columns get visible positions 0 to 6 in this order: BENR, RSUM,
            ' RVOM, PRNR, PRBE, ABEZ, KONR. `reihenf` is bumped after each assignment.
            reihenf = 0
            e.Layout.Bands(0).Columns("BENR").Header.VisiblePosition = reihenf : reihenf += 1
            e.Layout.Bands(0).Columns("RSUM").Header.VisiblePosition = reihenf : reihenf += 1
            e.Layout.Bands(0).Columns("RVOM").Header.VisiblePosition = reihenf : reihenf += 1
            e.Layout.Bands(0).Columns("PRNR").Header.VisiblePosition = reihenf : reihenf += 1
            e.Layout.Bands(0).Columns("PRBE").Header.VisiblePosition = reihenf : reihenf += 1
            e.Layout.Bands(0).Columns("ABEZ").Header.VisiblePosition = reihenf : reihenf += 1
            e.Layout.Bands(0).Columns("KONR").Header.VisiblePosition = reihenf : reihenf += 1

        Catch ex As Exception
            ' Any exception in the layout block is reported through `Fehlermeldung` and the
            ' handler returns. Saved layout, translation and both exports are then skipped.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' Active-row colours are set on every band, but only in zebra mode; in the other mode the
        ' per-column colours apply instead.
        If ZEBRA_EIN = True Then
            Try
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each band In UMANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded after the layout built in code, so what it loads is applied
        ' on top of the widths and positions set above.
        If UMANZ.iBSLayoutVerwalten = True Then UMANZ.iBSLayoutLaden()
        iBS_SetStatusText("")
        Me.Refresh()
        'Übersetzung +++++++++++++++++++++++++++++++++
        Call iBSTranslate.iBSTranslateGrid(UMANZ)
        '
        ' Excel + PDF
        '
        If TMPDIR = "" Then
            ' With an empty `TMPDIR` no export file name can be built, so a message is shown and
            ' the handler exits before any export. `ASKText` is rebuilt from scratch with text
            ' items T0–T5, buttons B0–B5 and BI, and `DollarStatus` is cleared before `ASK` runs.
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
            DollarStatus = False : ASK()
            Exit Sub
        End If

        Dim AUSGDATEI As String
        ' No separator is inserted between the directory and the user name, so `TMPDIR` must end
        ' in one. For example, "C:\tmp\" and user "abc" give "C:\tmp\abc", then ".xls" or ".pdf"
        ' is appended.
        AUSGDATEI = TMPDIR & AppVar.BENUTZER
        Dim EXCELDATEI As String
        Dim PDFDATEI As String

        EXCELDATEI = ""
        PDFDATEI = ""
        ' The wait cursor stays on through both exports and is reset to the arrow near the end.
        Cursor.Current = Cursors.WaitCursor

        ' In this mode every cell is forced to black on white before exporting, so both files come
        ' out without the grid colours. `L_ANZ(1)` is called once the exports finish.
        If tsm_SW.Checked = True Then
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each row In UMANZ.Rows
                For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
        End If
        ' The Excel and PDF exports are independent checks, so both files can be produced in one
        ' pass.
        If tsm_EXART_EXCEL.Checked = True Then
            EXCELDATEI = AUSGDATEI & ".xls"
            Try
                ' An old file is deleted first. If the delete fails a message is shown, but the
                ' export below is still attempted and reports its own error.
                If IO.File.Exists(EXCELDATEI) = True Then IO.File.Delete(EXCELDATEI)
            Catch ex1 As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCELDATEI & "'kann nicht geöffnet werden!")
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
                DollarStatus = False : ASK()
            End Try

            Try
                ' The status bar shows the target file while the export and the Excel start run.
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCELDATEI & "]")
                Me.Refresh()
                ' Any failure while exporting or starting Excel is caught here and reported.
                ' The path is quoted so that spaces in it survive as one argument.
                UltraGridExcelExporter.Export(UMANZ, EXCELDATEI)
                Process.Start("excel.exe", """" & EXCELDATEI & """")
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex)
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            ' The PDF file takes the same base name as the Excel file, with ".pdf" appended.
            PDFDATEI = AUSGDATEI & ".pdf"
            Try
                If IO.File.Exists(PDFDATEI) = True Then IO.File.Delete(PDFDATEI)
            Catch ex1 As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFDATEI & "'kann nicht geöffnet werden!")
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
                DollarStatus = False : ASK()
            End Try
            ' `nichts_machen` is set for the whole PDF block and cleared again at its end.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDATEI & "]")
            Me.Refresh()
            Dim report As New Infragistics.Documents.Reports.Report.Report
            Dim section1 As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()

            Dim pageNumbers As Infragistics.Documents.Reports.Report.Section.PageNumbering = section1.PageNumbering

            ' The footer shows the period `DatumVon`–`DatumBis` formatted by `iBSDate`, then page
            ' X of Y and today's date. "[Page #]" and "[TotalPages]" are placeholders that the
            ' report engine fills in, and the date is turned into text by implicit conversion.
            pageNumbers.Template = "Umsatzliste [Zeitraum:" & GL.GLModule.iBSDate(DatumVon) & "-" & GL.GLModule.iBSDate(DatumBis) & "] - Seite [Page #] von [TotalPages] - " & Date.Today

            pageNumbers.SkipFirst = False
            pageNumbers.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pageNumbers.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            ' Numbering starts at 1 and, since `SkipFirst` is off, also appears on the first page
            ' at the bottom left.
            pageNumbers.First = 1

            ' A4 is fixed; `tsm_QUER` chooses landscape, otherwise portrait.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' `pdfOk` records whether export and publish both succeeded, so the viewer is only
            ' started when a file was just written.
            Dim pdfOk As Boolean = True
            Try
                UltraGridDocumentExporter.Export(UMANZ, section1)
                report.Publish(PDFDATEI, Infragistics.Documents.Reports.Report.FileFormat.PDF)
            Catch ex2 As Exception
                pdfOk = False
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex2)
            End Try
            Try
                ' If the configured display fails, AcroRd32.exe is tried directly.
                ' Only if that also fails is a message naming PDFVIEWER shown.
                If pdfOk = True Then PDF_Anzeige("A", PDFDATEI)
            Catch ex1 As Exception
                ' Fallback viewer start with the quoted path, used when `PDF_Anzeige` throws.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & PDFDATEI & """")
                Catch ex44 As Exception
                    ' Reached only when both the configured display and the fallback fail; the
                    ' message names `PDFVIEWER` and the file.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFDATEI & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                    DollarStatus = False : ASK()
                    Exit Try
                End Try
            End Try
            nichts_machen = False
        End If

        ' Status, cursor and repaint are reset after the exports. The black-and-white mode then
        ' hands over to `L_ANZ(1)`.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
        If tsm_SW.Checked = True Then
            Call L_ANZ(1)
        End If
    End Sub

    ''' <summary>
    ''' Pass "AUS" to hide the bar. Any other `ART` resets it to 0, shows it 200 wide with `Maximum
    ''' = V_MAX` and step 1. Callers that show the bar should pass `V_MAX`, because with the default
    ''' 0 the bar has no range to step through.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, Optional ByVal V_MAX As Integer = 0)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 200
            UPB.Maximum = V_MAX
            ' With `UPB_WiN` set, the themed fill is used. Otherwise the alpha level is used and
            ' the fill colours come from `UPB_FARBE_V`/`_H`.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Whatever `Checked` holds when the click arrives, `tsm_SORT_DATUM` ends up checked.
    ''' `tsm_SORT_NUMMER` is cleared only in the branch where the date item was already checked. The
    ''' two dropdowns are then reopened so the menu stays visible after the click.
    ''' </summary>
    Private Sub tsm_SORT_DATUM_Click(sender As Object, e As EventArgs) Handles tsm_SORT_DATUM.Click
        If tsm_SORT_DATUM.Checked = True Then
            tsm_SORT_NUMMER.Checked = False
        Else
            tsm_SORT_DATUM.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_OP.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Mirror of the date handler: `tsm_SORT_NUMMER` always ends checked, `tsm_SORT_DATUM` is
    ''' cleared only when the number item was already checked, and the menu is reopened.
    ''' </summary>
    Private Sub tsm_SORT_NUMMER_Click(sender As Object, e As EventArgs) Handles tsm_SORT_NUMMER.Click
        If tsm_SORT_NUMMER.Checked = True Then
            tsm_SORT_DATUM.Checked = False
        Else
            tsm_SORT_NUMMER.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_OP.ShowDropDown()

    End Sub

End Class
