' Event handlers for the address form. They cover Alt+F2 bank-code and BIC lookups in the
' bank-connection grid, and handing the chosen address or addresses back to the caller, with an
' optional XML hand-off to Arriba. They also open the helper dialogs, set up the Branche and
' Taetig selection grids, and export ugAnzeige to Excel. Each helper dialog is created, shown
' modally, then closed and disposed in a Finally block, so it is released even after an error. The
' two Excel menu handlers set xlsAusgabeOhneAP before calling Export, and xlsAusgabe_ExportStarted
' reads that flag during the export to decide whether band 1 is written. Edits in the Branche,
' Taetig and XIWerte grids raise iBSEbene to 2, unless KeineEvents or NurAnzeigen is set.
Imports iBSWindowsControls2

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinEditors
Imports System.Security.Principal
Imports System.Windows.Forms

Imports Infragistics.Win.UltraWinMaskedEdit
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Documents.Excel

Imports CL
Imports Infragistics.Shared


Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird benötigt, wenn vom "Neuen Arriba" (CL/NewCL) aus aufgerufen wird

    Private Sub ugBANKVERB_InitializeTemplateAddRow(sender As Object, e As InitializeTemplateAddRowEventArgs) Handles ugBANKVERB.InitializeTemplateAddRow

        Try
            ' The new-row template gets the text "berechnen>" in the X2BICIBAN cell, so every row
            ' the user starts to add already shows that text in that column.
            e.TemplateAddRow.Cells("X2BICIBAN").Value = "berechnen>"

        Catch ex As Exception
            ' Exceptions are caught here and handed to Fehlermeldung, so a failure while preparing
            ' the template row does not escape the grid event.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Alt+F2 on a BLZ or BIC cell opens the matching search dialog, prefilled with the cell's
    ''' trimmed text. Values are written back only when the dialog returns OK and supplies a result
    ''' row. Column keys are upper-cased before comparing, so the key's case does not matter.
    ''' </summary>
    Private Sub ugBANKVERB_KeyDown(sender As Object, e As KeyEventArgs) Handles ugBANKVERB.KeyDown

        ' Both dialog variables start as Nothing outside the Try so the Finally block can dispose
        ' whichever one was created; a single key press creates at most one of them.
        Dim objGLBLZSuchen As GLBLZSuchen = Nothing
        Dim objGLSWIFTSuchen As GLSWIFTSuchen = Nothing

        Try
            If ugBANKVERB.ActiveCell IsNot Nothing Then
                If ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BLZ" Then
                    ' Modifiers must equal exactly Keys.Alt, so Ctrl+Alt+F2 or Shift+Alt+F2 do not
                    ' open the dialog.
                    If e.KeyCode = Keys.F2 AndAlso e.Modifiers = Keys.Alt Then
                        objGLBLZSuchen = New GLBLZSuchen
                        objGLBLZSuchen.EinSuchArt = "F2"
                        objGLBLZSuchen.EinBLZ = ugBANKVERB.ActiveCell.Text.ToString().Trim
                        If objGLBLZSuchen.ShowDialog() = DialogResult.OK Then
                            If objGLBLZSuchen.RueckdrGLBANKDB IsNot Nothing Then
                                Dim drGLBANKDB As DataRow = objGLBLZSuchen.RueckdrGLBANKDB
                                ' The chosen row fills three cells: BLZ, its running number
                                ' BLZ_LFDNR, and the display text T_BLZ. For example, VKBEZ
                                ' "Sparkasse   " and ORT "Köln " give "Sparkasse Köln"; an empty
                                ' ORT leaves a trailing blank after the name.
                                ugBANKVERB.ActiveCell.Value = drGLBANKDB("BLZ").ToString.TrimEnd
                                ugBANKVERB.ActiveRow.Cells("BLZ_LFDNR").Value = drGLBANKDB("LFDNR").ToString.TrimEnd
                                ugBANKVERB.ActiveRow.Cells("T_BLZ").Value = drGLBANKDB("VKBEZ").ToString.TrimEnd & " " & drGLBANKDB("ORT").ToString.TrimEnd
                            End If
                        End If
                    End If
                ElseIf ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BIC" Then
                    If e.KeyCode = Keys.F2 AndAlso e.Modifiers = Keys.Alt Then
                        objGLSWIFTSuchen = New GLSWIFTSuchen
                        objGLSWIFTSuchen.EinSuchArt = "F2"
                        objGLSWIFTSuchen.EinSWIFT = ugBANKVERB.ActiveCell.Text.ToString().Trim
                        If objGLSWIFTSuchen.ShowDialog() = DialogResult.OK Then
                            If objGLSWIFTSuchen.RueckdrFISWIFT IsNot Nothing Then
                                Dim drFISWIFT As DataRow = objGLSWIFTSuchen.RueckdrFISWIFT
                                ' Only the BIC cell itself is updated; no other column of the row
                                ' is touched by the SWIFT lookup.
                                ugBANKVERB.ActiveCell.Value = drFISWIFT("SWIFT").ToString.TrimEnd
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally

            ' Finally runs after OK, Cancel or an exception, so the search dialogs are always
            ' closed and disposed here rather than by the caller.
            If objGLBLZSuchen IsNot Nothing Then
                objGLBLZSuchen.Close()
                objGLBLZSuchen.Dispose()
            End If

            If objGLSWIFTSuchen IsNot Nothing Then
                objGLSWIFTSuchen.Close()
                objGLSWIFTSuchen.Dispose()
            End If
        End Try

    End Sub

    Private Sub btnAdresseZuruek_Click(sender As Object, e As EventArgs) Handles btnAdresseZuruek.Click

        Try
            ' In multi-return mode the IDENT of every selected band-0 row is appended, each
            ' followed by ";". For example, IDENT 17 and 42 give "17;42;". Child-band rows are
            ' skipped. The string is appended to and not cleared here, and OK is set even when
            ' nothing is selected.
            If EinMehrfachRueckgabe = True Then
                Dim row As UltraGridRow
                For Each row In ugAnzeige.Selected.Rows
                    If row.Band.Index = 0 Then
                        RueckIDENTmehrfach &= iBSStr(row.Cells("IDENT").Value) & ";"
                    End If
                Next
                Me.DialogResult = DialogResult.OK

            Else
                ' In single-return mode nothing happens, and the dialog stays open, unless the
                ' active row exists and belongs to band 0.
                If ugAnzeige.ActiveRow IsNot Nothing Then
                    If ugAnzeige.ActiveRow.Band.Index = 0 Then
                        EinRueckIDENT = iBSLng(ugAnzeige.ActiveRow.Cells("IDENT").Value)
                        Dim DV As DataView
                        DV = New DataView(dtHIADRES)
                        ' The filter is built as text, e.g. IDENT 4711 gives "IDENT=4711".
                        ' RueckdrGLADRES is set only when exactly one row of dtHIADRES matches;
                        ' otherwise it keeps its previous value.
                        DV.RowFilter = "IDENT=" & EinRueckIDENT
                        If DV.Count = 1 Then
                            RueckdrGLADRES = DV.Item(0).Row
                        End If

                        ' When called from Arriba, one "Adresse" row is filled from the active
                        ' grid row. Each value has its trailing blanks trimmed, and PLZ is taken
                        ' from PLZ_STR. The row must be added to the table before WriteXml, or it
                        ' would be missing from the output file.
                        If AufrufAusARRIBA Then
                            'CL....Adresse
                            Dim drARRIBA_OUT As DataRow
                            drARRIBA_OUT = dsArribaOUT.Tables("Adresse").NewRow
                            drARRIBA_OUT("ADRESSE") = iBSLng(ugAnzeige.ActiveRow.Cells("IDENT").Value).ToString
                            drARRIBA_OUT("NAMEFIRMA") = iBSStr(ugAnzeige.ActiveRow.Cells("NAME1").Value).TrimEnd
                            drARRIBA_OUT("STRASSE") = iBSStr(ugAnzeige.ActiveRow.Cells("STR").Value).TrimEnd
                            drARRIBA_OUT("LKZ") = iBSStr(ugAnzeige.ActiveRow.Cells("LKZ").Value).TrimEnd
                            drARRIBA_OUT("PLZ") = iBSStr(ugAnzeige.ActiveRow.Cells("PLZ_STR").Value).TrimEnd
                            drARRIBA_OUT("ORT") = iBSStr(ugAnzeige.ActiveRow.Cells("ORT").Value).TrimEnd
                            drARRIBA_OUT("TELEFONMOBIL") = iBSStr(ugAnzeige.ActiveRow.Cells("HANDY1").Value).TrimEnd
                            drARRIBA_OUT("EMAIL") = iBSStr(ugAnzeige.ActiveRow.Cells("E_MAIL1").Value).TrimEnd
                            drARRIBA_OUT("TELEFON") = iBSStr(ugAnzeige.ActiveRow.Cells("TEL").Value).TrimEnd
                            drARRIBA_OUT("TELEFAX") = iBSStr(ugAnzeige.ActiveRow.Cells("FAX").Value).TrimEnd
                            dsArribaOUT.Tables("Adresse").Rows.Add(drARRIBA_OUT)

                            ' WriteXml writes the whole dsArribaOUT dataset to ARRIBA_PfadOut,
                            ' including any rows already in it, and overwrites the file's
                            ' contents.
                            dsArribaOUT.WriteXml(ARRIBA_PfadOut)

                        End If
                        ' If building the row or writing the XML throws, the Catch skips this
                        ' line, so the dialog stays open without a result.
                        Me.DialogResult = DialogResult.OK
                    End If
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

    End Sub

    Private Sub btnSUBVERW_Click(sender As Object, e As EventArgs) Handles btnSUBVERW.Click
        Dim objGLSUBVERW As GLSUBVERW = Nothing
        Try
            objGLSUBVERW = New GLSUBVERW
            ' The sub-administration dialog receives the current record's IDENT, converted with
            ' iBSLng, and the tab key "FS". Its result is not read afterwards.
            objGLSUBVERW.EinIDENT = iBSLng(uneIDENT.Value)
            objGLSUBVERW.EinReiter = "FS"
            objGLSUBVERW.ShowDialog()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If objGLSUBVERW IsNot Nothing Then
                objGLSUBVERW.Close()
                objGLSUBVERW.Dispose()
            End If
        End Try

    End Sub

    Private Sub tsmiGLLKZEinlesen_Click(sender As Object, e As EventArgs) Handles tsmiGLLKZEinlesen.Click
        Dim objGLLKZEINLESEN As GLLKZEINLESEN = Nothing
        Try
            objGLLKZEINLESEN = New GLLKZEINLESEN
            ' The country-code import dialog is only shown. Nothing on this form is reloaded
            ' afterwards by this handler.
            objGLLKZEINLESEN.ShowDialog()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If objGLLKZEINLESEN IsNot Nothing Then
                objGLLKZEINLESEN.Close()
                objGLLKZEINLESEN.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsmiGLBLZEinlesen_Click(sender As Object, e As EventArgs) Handles tsmiGLBLZEinlesen.Click
        Dim objGLBLZEINLESEN As GLBLZEINLESEN = Nothing
        Try
            objGLBLZEINLESEN = New GLBLZEINLESEN
            ' Like the country-code import, the bank-code import dialog is shown modally, and no
            ' data is refreshed here when it closes.
            objGLBLZEINLESEN.ShowDialog()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If objGLBLZEINLESEN IsNot Nothing Then
                objGLBLZEINLESEN.Close()
                objGLBLZEINLESEN.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the Taetig, Branche and XIWerte grids. The first cell change on a saved
    ''' record, meaning IDENT &gt; 0, raises the edit level to 2 and calls Ebene(). Later changes,
    ''' new records with IDENT 0 and display-only mode leave the level unchanged.
    ''' </summary>
    Private Sub ugFelder_CellChange(sender As Object, e As CellEventArgs) Handles ugTaetig.CellChange, ugBranche.CellChange, ugXIWerte.CellChange
        Try
            ' This guard stops the level from changing while events are suppressed or before any
            ' address row is loaded into dtGLADRES.
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen Then Exit Sub
            If iBSEbene < 2 Then
                If CLng(uneIDENT.Value) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else

                End If

            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

    Private Sub ugBranche_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugBranche.InitializeLayout
        Dim intCol As Integer

        ' Layout for the Branche checklist. Only the XAW column is editable and reachable by Tab,
        ' and headers are hidden. In display-only mode, AllowUpdate False blocks updates in every
        ' cell, XAW included.
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = AllowAddNew.Yes
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        If NurAnzeigen Then
            'KEIN bearbeiten und löschen bei NurAnzeigen
            e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        Else
            e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        End If
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        iBSuGrid_InitializeFilterRow(ugGruppen)
        e.Layout.Bands(0).Override.AllowColSizing = AllowColSizing.Free
        ' The sort is ascending by BRANCHE_NR, because the second argument, descending, is False.
        e.Layout.Bands(0).SortedColumns.Add("BRANCHE_NR", False)
        e.Layout.Bands(0).ColHeadersVisible = False
        ' Every column is first made read-only and skipped by Tab. The Select then re-enables only
        ' XAW, and any column not named below is hidden.
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Activation.NoEdit
            col.TabStop = False
            Select Case col.Key.ToLower
                Case "xaw"
                    col.Header.Caption = ""
                    col.Width = 25
                    col.CellActivation = Activation.AllowEdit
                    col.TabStop = True
                    col.CellAppearance.TextHAlign = HAlign.Center
                    col.Header.Appearance.TextHAlign = HAlign.Center
                Case "branche_nr"
                    col.Header.Caption = ""
                    col.Width = 50
                    ' Format "000" pads numbers to three digits, e.g. 7 is shown as "007".
                    col.Format = "000"
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case "branche_bez"
                    col.Header.Caption = ""
                    ' Width 1 is only a minimum: with AutoFitStyle.ExtendLastColumn this last
                    ' visible column stretches to fill the remaining grid width.
                    col.Width = 1
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        Next col
        intCol = 0
        ' Visible positions are set explicitly to 0, 1 and 2, so the column order does not depend
        ' on the order in the data source.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = intCol : intCol += 1
        e.Layout.Bands(0).Columns("BRANCHE_NR").Header.VisiblePosition = intCol : intCol += 1
        e.Layout.Bands(0).Columns("BRANCHE_BEZ").Header.VisiblePosition = intCol : intCol += 1
        iBSTranslateGrid(ugBranche)

    End Sub

    ''' <summary>
    ''' Same layout as the Branche grid, keyed on TAETIG_NR and TAETIG_BEZ. A change to one of the
    ''' two layouts usually has to be repeated in the other.
    ''' </summary>
    Private Sub ugTaetig_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugTaetig.InitializeLayout
        Dim intCol As Integer

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = AllowAddNew.Yes
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        If NurAnzeigen Then
            'KEIN bearbeiten und löschen bei NurAnzeigen
            e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        Else
            e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        End If
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        iBSuGrid_InitializeFilterRow(ugGruppen)
        e.Layout.Bands(0).Override.AllowColSizing = AllowColSizing.Free
        ' The rows are sorted ascending by TAETIG_NR, matching the BRANCHE_NR sort in the Branche
        ' layout.
        e.Layout.Bands(0).SortedColumns.Add("TAETIG_NR", False)
        e.Layout.Bands(0).ColHeadersVisible = False
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Activation.NoEdit
            col.TabStop = False
            Select Case col.Key.ToLower
                Case "xaw"
                    col.Header.Caption = ""
                    col.Width = 25
                    col.CellActivation = Activation.AllowEdit
                    col.TabStop = True
                    col.CellAppearance.TextHAlign = HAlign.Center
                    col.Header.Appearance.TextHAlign = HAlign.Center
                Case "taetig_nr"
                    col.Header.Caption = ""
                    col.Width = 50
                    ' As in Branche, numbers are padded to three digits, e.g. 12 is shown as
                    ' "012".
                    col.Format = "000"
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case "taetig_bez"
                    col.Header.Caption = ""
                    col.Width = 1
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        Next col
        intCol = 0
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = intCol : intCol += 1
        e.Layout.Bands(0).Columns("TAETIG_NR").Header.VisiblePosition = intCol : intCol += 1
        e.Layout.Bands(0).Columns("TAETIG_BEZ").Header.VisiblePosition = intCol : intCol += 1
        iBSTranslateGrid(ugTaetig)

    End Sub

    Private Sub tsmiEinstellungen_Click(sender As Object, e As EventArgs) Handles tsmiEinstellungen.Click
        Dim objEINSTADRESSEN As EINST_ADRESSEN = Nothing
        Try
            objEINSTADRESSEN = New EINST_ADRESSEN
            ' The dialog gets a copy of dtLKZ, so edits made there cannot change this form's
            ' country table.
            objEINSTADRESSEN.dtLKZ = dtLKZ.Copy
            objEINSTADRESSEN.ShowDialog()
            ' Settings are reloaded and reapplied after the dialog closes, whatever the dialog
            ' result, so changes saved in it take effect on this form at once.
            m_PrgEinst.Laden()
            InitProgrammeinstellungen()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            ' Exit Sub in the Catch still lets the Finally block close and dispose the dialog.
            Exit Sub
        Finally
            If objEINSTADRESSEN IsNot Nothing Then
                objEINSTADRESSEN.Close()
                objEINSTADRESSEN.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsmiAusgabeExcel_Click(sender As Object, e As EventArgs) Handles tsmiAusgabeExcel.Click
        Dim xlsBook As New Infragistics.Documents.Excel.Workbook
        Dim xlsSheet As Infragistics.Documents.Excel.Worksheet = Nothing
        Dim exportedFile As String

        Try
            Me.Cursor = Cursors.WaitCursor

            ' False makes xlsAusgabe_ExportStarted leave band 1 visible, so child rows are written
            ' as well.
            xlsAusgabeOhneAP = False

            ' All rows are expanded first so the exporter writes the child rows too. The expansion
            ' stays visible on screen after the export.
            ugAnzeige.Rows.ExpandAll(False)
            xlsAusgabe.Export(ugAnzeige, xlsBook)

            ' The exporter's first worksheet is renamed "Adressen" before saving.
            CType(xlsBook.Worksheets(0), Worksheet).Name = "Adressen"

            exportedFile = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(exportedFile)
            ' GetTempFileName creates an empty .tmp file, which is deleted again; only its name is
            ' reused with an .XLS extension, e.g. "C:\Temp\tmp1A2B.tmp" becomes "C:\Temp\tmp1A2B.XLS".
            exportedFile = System.IO.Path.GetDirectoryName(exportedFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(exportedFile) & ".XLS"

            xlsBook.Save(exportedFile)
            ' Process.Start on the .XLS path opens the file with whatever program the system
            ' associates with that extension.
            System.Diagnostics.Process.Start(exportedFile)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            xlsSheet = Nothing
            xlsBook = Nothing
            ' The cursor is reset in Finally, so it does not stay a wait cursor after a failed
            ' export or save.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub tsmiAusgabeExcelOhneAP_Click(sender As Object, e As EventArgs) Handles tsmiAusgabeExcelOhneAP.Click
        Dim xlsBook As New Infragistics.Documents.Excel.Workbook
        Dim xlsSheet As Infragistics.Documents.Excel.Worksheet = Nothing
        Dim exportedFile As String

        Try
            Me.Cursor = Cursors.WaitCursor

            ' True makes xlsAusgabe_ExportStarted hide band 1, so only the top-level address rows
            ' end up in the workbook. The rows are not expanded here because the child band is
            ' left out anyway.
            xlsAusgabeOhneAP = True

            xlsAusgabe.Export(ugAnzeige, xlsBook)

            CType(xlsBook.Worksheets(0), Worksheet).Name = "Adressen"

            exportedFile = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(exportedFile)
            ' The name is built the same way as in the full export, so both exports save to a
            ' temporary-folder path with an .XLS extension.
            exportedFile = System.IO.Path.GetDirectoryName(exportedFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(exportedFile) & ".XLS"

            xlsBook.Save(exportedFile)
            System.Diagnostics.Process.Start(exportedFile)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            xlsSheet = Nothing
            xlsBook = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    Private Sub tsmiAdressenLoeschenMulti_Click(sender As Object, e As EventArgs) Handles tsmiAdressenLoeschenMulti.Click
        Dim objGLADRESSENLOESCHENMULTI As GLADRESSENLOESCHENMULTI = Nothing

        Try
            objGLADRESSENLOESCHENMULTI = New GLADRESSENLOESCHENMULTI
            ' The multi-delete dialog is shown modally, and this handler does not refresh
            ' ugAnzeige afterwards.
            objGLADRESSENLOESCHENMULTI.ShowDialog()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If objGLADRESSENLOESCHENMULTI IsNot Nothing Then
                objGLADRESSENLOESCHENMULTI.Close()
                objGLADRESSENLOESCHENMULTI.Dispose()
            End If
        End Try

    End Sub

    Private Sub xlsAusgabe_ExportStarted(sender As Object, e As ExportStartedEventArgs) Handles xlsAusgabe.ExportStarted


        Try
            ' e.Layout is the layout the exporter works on, so hiding band 1 here affects only the
            ' workbook, not the grid on screen. The value comes from the flag set by the menu
            ' handler that started the export.
            e.Layout.Bands(1).Hidden = xlsAusgabeOhneAP

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

    End Sub

End Class
