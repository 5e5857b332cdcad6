' Configures grids and runs a print action on a form with tabs. The UST1TG grid is laid out as a
' read-only list with seven columns in a fixed order and a filter row. The SB grid hides rows from
' other companies and fills a document marker on its child rows. One right-click handler serves
' three grids and selects the row under the cursor on the grid of the active tab. The print-type
' grid offers one checkbox column with a header checkbox. The print button's MouseDown sets
' LLDesignerAufrufen and then triggers Click, which picks a template, prepares data and prints
' through the shared fields.
Imports System.Data.SqlClient
Imports System.Drawing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS.GLDialog

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on each layout initialization of ugUST1TG. Every column is set up here: only LFDNR,
    ''' XIDENT_ARCHIV, GUELTIG_VON, GUELTIG_BIS, FIN_NR, FIFIAMT_FINANZAMT and STEUER_NR can be
    ''' visible, and XIDENT_ARCHIV only when an archive is configured.
    ''' </summary>
    Private Sub ugUST1TG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugUST1TG.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = AutoFitStyle.None

        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect

        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single

        iBSuGrid_InitializeFilterRow(ugUST1TG)

        ' Passing False as the descending flag sorts GUELTIG_VON in ascending order. The scroll
        ' tip shows the GUELTIG_VON value while the scroll thumb is dragged.
        e.Layout.Bands(0).SortedColumns.Add("GUELTIG_VON", False)
        e.Layout.Bands(0).ScrollTipField = "GUELTIG_VON"

        Dim ValueListArt As New Infragistics.Win.ValueList
        For Each li As Infragistics.Win.ValueListItem In uosFS_ART.ValueList.ValueListItems
            ValueListArt.ValueListItems.Add(li.DataValue, li.DisplayText)
        Next

        ' Maps the data value True to the text "ja" and False to "_", so the document column shows
        ' text instead of a boolean.
        Dim ValueListXA As New Infragistics.Win.ValueList
        With ValueListXA
            .ValueListItems.Add(True, "ja")
            .ValueListItems.Add(False, "_")
        End With

        ' ''ToolTip anzeigen
        For Each clmC As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Every column starts disabled, so no cell in this grid is editable; the Select Case
            ' below only changes appearance. Keys are lowercased, so the comparison does not
            ' depend on the casing of the data source's column names.
            clmC.CellActivation = Activation.Disabled
            Select Case clmC.Key.ToLower
                Case "lfdnr"
                    clmC.Header.Caption = "lfd.Nr."
                    clmC.Width = 50
                    clmC.Format = "0"
                    clmC.CellAppearance.TextHAlign = HAlign.Left
                    clmC.Header.Appearance.TextHAlign = HAlign.Left
                    clmC.Header.ToolTipText = "Lfd.Nr."
                Case "xident_archiv"
                    ' The document column is shown when SDSArchiv is "JA" or the archive system is
                    ' ELO. Otherwise it is hidden and also excluded from the column chooser, so
                    ' the user cannot show it again.
                    If iBSVariable.GLDLLVar.SDSArchiv = "JA" OrElse iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO Then
                        clmC.Header.Caption = "Dok."
                        clmC.Width = 40
                        clmC.ValueList = ValueListXA
                        ' With ELO the cell is drawn as a button that is always visible. Without
                        ' ELO it stays a plain edit-style cell, and it remains disabled by the
                        ' earlier line either way.
                        If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO Then
                            clmC.Style = ColumnStyle.Button
                            clmC.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
                        Else
                            clmC.Style = ColumnStyle.Edit
                        End If
                        clmC.CellAppearance.TextHAlign = HAlign.Center
                        clmC.Header.Appearance.TextHAlign = HAlign.Center
                        clmC.Header.ToolTipText = "archiviertes Dokument"
                    Else
                        clmC.Hidden = True
                        clmC.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End If

                Case "gueltig_von"
                    clmC.Header.Caption = "von"
                    clmC.Width = 80
                    clmC.Format = "dd.MM.yyyy"
                    clmC.CellAppearance.TextHAlign = HAlign.Center
                    clmC.Header.Appearance.TextHAlign = HAlign.Center
                    clmC.Header.ToolTipText = "gültig von"
                Case "gueltig_bis"
                    clmC.Header.Caption = "bis"
                    clmC.Width = 80
                    clmC.Format = "dd.MM.yyyy"
                    clmC.CellAppearance.TextHAlign = HAlign.Center
                    clmC.Header.Appearance.TextHAlign = HAlign.Center
                    clmC.Header.ToolTipText = "gültig bis"
                Case "fin_nr"
                    clmC.Header.Caption = "Fin.Amt"
                    clmC.Width = 60
                    ' The "0000" format pads the office number to four digits, so 91 is shown as
                    ' 0091.
                    clmC.Format = "0000"
                    clmC.CellAppearance.TextHAlign = HAlign.Center
                    clmC.Header.Appearance.TextHAlign = HAlign.Center
                    clmC.Header.ToolTipText = "Finanzamt"
                Case "fifiamt_finanzamt"
                    clmC.Header.Caption = "Bezeichnung"
                    clmC.Width = 160
                    clmC.CellAppearance.TextHAlign = HAlign.Left
                    clmC.Header.Appearance.TextHAlign = HAlign.Left
                    clmC.Header.ToolTipText = "Bezeichnung des Finanzamts"
                Case "steuer_nr"
                    clmC.Header.Caption = "Steuer-Nr."
                    clmC.Width = 120
                    clmC.CellAppearance.TextHAlign = HAlign.Left
                    clmC.Header.Appearance.TextHAlign = HAlign.Left
                    clmC.Header.ToolTipText = "Steuer-Nr."
                ' Any column not listed above is hidden and kept out of the column chooser. The
                ' chooser can therefore never offer more than the seven configured columns.
                Case Else
                    clmC.Hidden = True
                    clmC.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            End Select
        Next

        ' Visible positions are assigned consecutively from 0, giving LFDNR position 0 through
        ' STEUER_NR position 6. These lookups by key assume that all seven keys exist in band 0.
        Dim i As Integer
        i = 0
        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = i
        i = i + 1
        e.Layout.Bands(0).Columns("XIDENT_ARCHIV").Header.VisiblePosition = i
        i = i + 1
        e.Layout.Bands(0).Columns("GUELTIG_VON").Header.VisiblePosition = i
        i = i + 1
        e.Layout.Bands(0).Columns("GUELTIG_BIS").Header.VisiblePosition = i
        i = i + 1
        e.Layout.Bands(0).Columns("FIN_NR").Header.VisiblePosition = i
        i = i + 1
        e.Layout.Bands(0).Columns("FIFIAMT_FINANZAMT").Header.VisiblePosition = i
        i = i + 1
        e.Layout.Bands(0).Columns("STEUER_NR").Header.VisiblePosition = i
        i = i + 1

        ' Translation is applied after the captions and the order above are final.
        iBSTranslateGrid(ugUST1TG)
    End Sub

    ''' <summary>
    ''' In band 0, rows are filtered to the current company when EinReiter is set. In band 1, the
    ''' XIDENT_ARCHIV marker is derived from IDENT_ARCHIV and the configured archive system.
    ''' </summary>
    Private Sub ugSB_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugSB.InitializeRow
        Try
            If e.Row.Band.Index = 0 Then
                '' dmFS_AKTUELLE_FIRMA
                If EinReiter <> "" Then
                    ' A row whose AKTUELLE_FIRMA converts to 0 is hidden. When EinReiter is empty,
                    ' no row is hidden here. Nothing in this handler sets Hidden back to False.
                    If iBSInt(e.Row.Cells("AKTUELLE_FIRMA").Value) = 0 Then
                        e.Row.Hidden = True
                    End If
                End If
            End If
            If e.Row.Band.Index = 1 Then
                ' The branches are tested in order and the first match wins. A return value of 0
                ' from TELLERIO_GetViewerConnection counts as "document available". For example,
                ' with Starke and an IDENT_ARCHIV of "X1", the fourth branch gives "ja"; with
                ' "IBS1" the marker is cleared.
                If iBSVariable.GLDLLVar.SDSArchiv = "JA" AndAlso SDSModule.TELLERIO_GetViewerConnection(iBSVariable.GLDLLVar.SDSHandle, e.Row.Cells("IDENT_ARCHIV").Value.ToString) = 0 Then
                    e.Row.Cells("XIDENT_ARCHIV").Value = "ja"
                ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True AndAlso Not iBSStr(e.Row.Cells("IDENT_ARCHIV").Value).StartsWith("DMS-") AndAlso SDSModule.TELLERIO_GetViewerConnection(iBSVariable.GLDLLVar.SDSHandle, e.Row.Cells("IDENT_ARCHIV").Value.ToString) = 0 Then
                    e.Row.Cells("XIDENT_ARCHIV").Value = "ja"
                ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso DMSDokumentDa(iBSStr(e.Row.Cells("IDENT_ARCHIV").Value)) Then
                    e.Row.Cells("XIDENT_ARCHIV").Value = "ja"
                ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke AndAlso Not iBSStr(e.Row.Cells("IDENT_ARCHIV").Value).StartsWith("IBS") Then
                    e.Row.Cells("XIDENT_ARCHIV").Value = "ja"
                ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke AndAlso iBSStr(e.Row.Cells("IDENT_ARCHIV").Value).StartsWith("IBS") Then
                    e.Row.Cells("XIDENT_ARCHIV").Value = DBNull.Value
                Else
                    e.Row.Cells("XIDENT_ARCHIV").Value = DBNull.Value
                End If
                ' Commits the changed marker cell to the row's underlying data source record.
                e.Row.Update()
            End If

        Catch ex As Exception
            ' The error is reported with its stack trace, and the row keeps whatever values it had
            ' before the failure.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three grids. The grid is chosen from the uppercased key of the active
    ''' tab, not from sender, so the click point is always hit-tested against the grid of the
    ''' current tab. A tab key not listed here ends the handler.
    ''' </summary>
    Private Sub ugFS_UST1TG_SB_MouseDown(sender As Object, e As MouseEventArgs) Handles ugFS.MouseDown, ugSB.MouseDown, ugUST1TG.MouseDown
        Dim ug As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim strTabName As String = utcPGM.ActiveTab.Key.ToUpper

                Select Case strTabName
                    Case "FS"
                        ug = ugFS
                    Case "UST1TG"
                        ug = ugUST1TG
                    Case "SB"
                        ug = ugSB
                    Case Else
                        Exit Sub
                End Select
                ' The mouse coordinates are client coordinates of the control that raised the
                ' event, and they are resolved against the chosen grid's UI elements.
                Dim el As Infragistics.Win.UIElement = ug.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

                If Not el Is Nothing Then
                    ' Passing True makes GetContext search ancestor elements too, so a click on a
                    ' cell or on a row selector still yields its row.
                    Dim roww As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(el.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)

                    ' Filler rows from ShowEmptyRows and summary rows are ignored. Any other row
                    ' under the cursor becomes both active and selected.
                    If Not roww Is Nothing AndAlso Not roww.IsEmptyRow AndAlso Not roww.IsSummaryRow Then
                        roww.Activated = True
                        roww.Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the print-type grid. Only XAW is an editable checkbox column with a checkbox in its
    ''' header; ART and T_ART are read-only, and rows are sorted by T_ART in ascending order.
    ''' </summary>
    Private Sub ugSBdruckenSB_ART_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugSBdruckenSB_ART.InitializeLayout
        Try
            Dim ugSBART As CYLARIA.ENTW.iBS.iBSuGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            Dim AL As New ArrayList
            ' The creation filter receives the list of column keys that should get a header
            ' checkbox, and it is configured before it is attached to the grid.
            AL.Add("XAW") 'CheckBoxOnHeader in Spalte XAW
            ugSBdruckenSB_ART_CheckBoxOnHeader_CreationFilter.Einstellungen(AL)
            ugSBdruckenSB_ART.CreationFilter = ugSBdruckenSB_ART_CheckBoxOnHeader_CreationFilter
            '************************
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = True
            ' ExtendLastColumn stretches the last visible column, T_ART, into the remaining width,
            ' so the Width of 1 set for it below is widened to fill the grid.
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = DefaultableBoolean.True
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn

            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            e.Layout.Bands(0).Override.AllowColSizing = AllowColSizing.Free
            e.Layout.Bands(0).SortedColumns.Add("T_ART", False)

            For Each clmC As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ' Each column is disabled and removed from the tab order. XAW alone is re-enabled
                ' and given a tab stop, so Tab moves only between the checkboxes.
                clmC.CellActivation = Activation.Disabled
                clmC.TabStop = False
                Select Case clmC.Key.ToLower
                    Case "xaw"
                        ' The empty caption leaves the narrow XAW header to the header checkbox
                        ' drawn by the creation filter.
                        clmC.Header.Caption = ""
                        clmC.Width = 25
                        clmC.CellActivation = Activation.AllowEdit
                        clmC.TabStop = True
                        clmC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        clmC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "art"
                        clmC.Header.Caption = ""
                        clmC.Width = 60
                        clmC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        clmC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "t_art"
                        clmC.Header.Caption = "Bescheinigungsart"
                        clmC.Width = 1
                        clmC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        clmC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        clmC.Hidden = True
                End Select
            Next
            ' The visible order becomes XAW at 0, ART at 1 and T_ART at 2; this assumes that all
            ' three keys exist in band 0.
            Dim i As Integer
            i = 0
            e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("T_ART").Header.VisiblePosition = i
            i = i + 1
            iBSTranslateGrid(ugSBART)
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Chooses an output path and prepares the print object and the data. It optionally registers a
    ''' print file, and then runs InitDrucken, Drucken_FS and EndeDrucken in that order.
    ''' </summary>
    Private Sub btnFSdrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFSdrucken.Click
        Dim frmLLMDI As DRLLVorlage = Nothing
        Dim frmXLSMDI As DRXLSVorlage = Nothing
        Dim VorschlagFormat As DRLLVorlage.PGMAusgabeFormat

        Try
            ' SPNR is reset for every run before it is used by DruckDateiNeu.
            SPNR = 0
            ' Excel path: cancelling the template dialog ends the method without printing.
            ' Choosing OK stores XLSPfad and turns print management off.
            If uchkFSExcel.Checked = True Then
                frmXLSMDI = New DRXLSVorlage
                frmXLSMDI.VorlagenAuswahl(iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLSUBVERW_FS")

                If frmXLSMDI.ShowDialog = DialogResult.OK Then
                    XLSPfad = frmXLSMDI.RueckPfad
                    MitDruckVerw = False
                Else
                    Exit Sub
                End If

            Else
                ' When LLDesignerAufrufen is True, this template dialog is skipped. PfadLLVorlage,
                ' AusgabeFormat and MitDruckVerw then keep whatever values they already hold.
                If LLDesignerAufrufen = False Then
                    frmLLMDI = New DRLLVorlage
                    ' The proposed output is preview, or PDF when VoreinPDF is set.
                    VorschlagFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
                    If iBSVariable.GLDLLVar.VoreinPDF Then
                        VorschlagFormat = DRLLVorlage.PGMAusgabeFormat.PDF
                    End If

                    frmLLMDI.MitAuswahlDruVerw(False)
                    frmLLMDI.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLSUBVERW_FS", combit.Reporting.LlProject.List, VorschlagFormat)
                    If frmLLMDI.ShowDialog = DialogResult.OK Then
                        PfadLLVorlage = frmLLMDI.RueckLLPfad
                        ' Only the file name of the chosen template path is kept, so
                        ' Vorlagen\fs.lst becomes fs.lst.
                        LL_LSTName = IO.Path.GetFileName(PfadLLVorlage)
                        AusgabeFormat = frmLLMDI.RueckAusgabeFormat
                        MitDruckVerw = frmLLMDI.RueckMitDruVerw
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' A new print object is created for each run from the connection string, the print
            ' directory, the company, the procedure and the user.
            iBSDruck = New telleRioDruck(iBSVariable.GLDLLVar.cnnStrgDBIBS, iBSVariable.GLDLLVar.PfadDruckDir, iBSVariable.GLDLLVar.Firma, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Benutzer)
            '' alles OK, data einsetzen und drucken
            Mache_LLdsDRUCK()
            ' A print file is registered only with print management. If registration fails, an
            ' error message is shown and printing stops before InitDrucken.
            If MitDruckVerw = True Then
                If iBSDruck.DruckDateiNeu(SPNR, telleRioDruck.enumDruckTyp.Sachbearbeiter, "GLSUBVERW_FS", "", "") = False Then
                    System.Windows.Forms.MessageBox.Show("Druckdatei kann nicht abgestellt werden.", Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the long-running work starts.
            Application.DoEvents()
            ' Drucken_FS and EndeDrucken run only when InitDrucken returns True.
            If InitDrucken() Then
                Drucken_FS()
                EndeDrucken()
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
            iBS_SetStatusText("")
            ' The template dialog is closed and then disposed; the Excel dialog is only disposed.
            If Not frmLLMDI Is Nothing Then
                frmLLMDI.Close()
                frmLLMDI.Dispose()
            End If
            If Not frmXLSMDI Is Nothing Then
                frmXLSMDI.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A right-click sets LLDesignerAufrufen to True and triggers Click, but only when MitDesigner
    ''' is set; otherwise a right-click does nothing. A left-click sets the flag to False and
    ''' triggers Click. The flag keeps its value until the next MouseDown.
    ''' </summary>
    Private Sub btnFSdrucken_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFSdrucken.MouseDown
        Try
            Select Case e.Button
                Case MouseButtons.Right
                    If iBSVariable.GLDLLVar.MitDesigner Then
                        LLDesignerAufrufen = True
                        btnFSdrucken.PerformClick()
                    End If
                Case MouseButtons.Left
                    LLDesignerAufrufen = False
                    btnFSdrucken.PerformClick()
            End Select
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
End Class
