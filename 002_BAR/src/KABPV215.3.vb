' Configures and drives the PVEIN grid on this form. The grid's rows carry a delete mark (MAR) and
' the editable columns VNR, VWE, BEZ and FOR. InitializeLayout sets colours, fonts, one hidden
' group, column formats and a fixed column order, and hides every other column. It then loads a
' saved layout and translates the grid. Activating a cell, KeyDown and ClickCell keep the cursor
' in edit mode and toggle the MAR mark, and a sort request on MAR inverts the marks.
' AfterRowRegionScroll sets the nichts_machen flag and MouseClick clears it; StartMerker blocks
' the activation handler while it is set.
Imports CYLARIA.ENTW

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPV215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Activating one of the four data columns shows a caption in the status bar and opens the
    ''' editor at once, so the user can type without clicking again. MAR and any other column are
    ''' not put into edit mode.
    ''' </summary>
    Private Sub PVEIN_AfterCellActivate(sender As Object, e As EventArgs) Handles PVEIN.AfterCellActivate
        ' While StartMerker is True, activation is ignored, so no status text changes and no
        ' editor opens.
        If StartMerker Then Exit Sub

        ' With no active cell, ActiveCell is Nothing and reading its Column throws; the Try turns
        ' that into a quiet exit.
        Try
            ' In VB a String compared with = to Nothing is also True for an empty string, so an
            ' empty key exits here too.
            If PVEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case PVEIN.ActiveCell.Column.Key
            Case "VNR"
                iBS_SetStatusText("Variable")
                ' The two False arguments to PerformAction are the Shift and Ctrl states passed
                ' along with the action.
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "VWE"
                iBS_SetStatusText("Wert")
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "BEZ"
                iBS_SetStatusText("Bezeichnung")
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "FOR"
                iBS_SetStatusText("Formel")
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            ' MAR and unknown columns fall through with no status text and no edit mode.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Replaces part of the grid's key handling so that vertical moves keep the editor open. Keys
    ''' not listed here, and the empty cases at the end, are left to the grid's own handling because
    ''' e.Handled is not set for them.
    ''' </summary>
    Private Sub PVEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles PVEIN.KeyDown

        Try
            ' Same guard as in AfterCellActivate: with no active cell the handler ends before any
            ' key is processed.
            If PVEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case e.KeyValue
            ' Delete stays unhandled so the grid and its editor process it as usual.
            Case Keys.Delete
                e.Handled = False
            Case Keys.Up
                ' Moves to the cell above in the same column and reopens the editor; e.Handled =
                ' True keeps the grid from also acting on the Up key.
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, True, True)
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Right
                ' Left and Right exit without setting Handled, so horizontal movement follows the
                ' grid's defaults.
                Exit Sub
            Case Keys.Left
                Exit Sub
            Case Keys.PageDown
                ' PageDown moves only one row, not a screen page, and then forces the VNR cell
                ' active. For example, with FOR active in row 3, the cursor ends in VNR of row 4
                ' in edit mode.
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                PVEIN.ActiveRow.Cells("VNR").Activated = True
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.PageUp
                ' PageUp mirrors PageDown: it moves one row up and restarts editing at VNR.
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                PVEIN.ActiveRow.Cells("VNR").Activated = True
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Enter
                ' Enter behaves exactly like Down: same column, next row, editor open.
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Escape
                ' Escape closes the whole form, even while a cell is being edited.
                Me.Close()
                e.Handled = True
            Case Keys.Space
                ' While the Bezeichnung or Formel cell is being edited, Space goes to the editor.
                ' Otherwise Space toggles the delete mark and moves to the next row. Unlike a
                ' click on MAR, it changes neither row selection nor back colour.
                If PVEIN.ActiveCell IsNot Nothing AndAlso PVEIN.ActiveCell.IsInEditMode AndAlso (PVEIN.ActiveCell.Column.Key = "BEZ" OrElse PVEIN.ActiveCell.Column.Key = "FOR") Then
                    Exit Sub
                End If
                ' A marked row becomes unmarked; any other value becomes marked.
                If PVEIN.ActiveRow.Cells("MAR").Value = True Then
                    PVEIN.ActiveRow.Cells("MAR").Value = False
                Else
                    PVEIN.ActiveRow.Cells("MAR").Value = True
                End If
                ' The step to the next row lets repeated presses work down the list. Three presses
                ' starting on row 1 toggle rows 1, 2 and 3.
                PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            ' These keys have empty cases: nothing happens here and Handled stays False.
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Home

        End Select
    End Sub

    ''' <summary>
    ''' The first click after a scroll only resets the flag set in AfterRowRegionScroll; any other
    ''' click runs the empty Else branch.
    ''' </summary>
    Private Sub PVEIN_MouseClick(sender As Object, e As MouseEventArgs) Handles PVEIN.MouseClick
        If nichts_machen Then
            nichts_machen = False
        Else

        End If
    End Sub

    ''' <summary>
    ''' Only clicks on MAR cells are handled. The mark is toggled, and the row selection and back
    ''' colour follow it: Aqua when marked, POANZ_FARBE_H1 when unmarked.
    ''' </summary>
    Private Sub PVEIN_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles PVEIN.ClickCell
        Try
            ' Or, unlike OrElse, evaluates both comparisons; an exception from a missing active
            ' cell is caught below and ends the handler.
            If PVEIN.ActiveCell.Column.Key = Nothing Or PVEIN.ActiveCell.Column.Key <> "MAR" Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        ' Any failure while toggling, such as a missing MAR cell, is swallowed without a message.
        Try
            If PVEIN.ActiveRow.Cells("MAR").Value = True Then
                PVEIN.ActiveRow.Cells("MAR").Value = False
                PVEIN.ActiveRow.Selected = False
                PVEIN.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
            Else
                PVEIN.ActiveRow.Cells("MAR").Value = True
                PVEIN.ActiveRow.Selected = True
                PVEIN.ActiveRow.Appearance.BackColor = Color.Aqua
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PVEIN_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles PVEIN.AfterRowRegionScroll
        ' Marks the next MouseClick as the first one after a scroll.
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' Builds the grid layout in a fixed order: colours, band and group settings, font size, column
    ''' setup, column order, active-row colours, then the saved layout and the translation. The
    ''' saved layout is loaded after the defaults, so its settings are applied last.
    ''' </summary>
    Private Sub PVEIN_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles PVEIN.InitializeLayout
        'Falls ZEBRA_EIN, muss nach der neuen Anordnung erneut die Zeilenfarbe festgelegt werden
        If ZEBRA_EIN Then
            ' With the zebra option on, iBSuGrid_InitFarben gets both colour pairs; without it,
            ' only solid borders and vertically centred text are set.
            iBSuGrid_InitFarben(PVEIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PVEIN.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            PVEIN.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            PVEIN.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' Only band 0 is configured; child bands keep their defaults apart from the active-row
            ' colours further down.
            Dim o_band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' One level and a single group, T1, with its header hidden: every visible column is
            ' placed in T1 at level 0, so each row shows as one line of cells.
            o_band.LevelCount = 1
            o_band.GroupHeadersVisible = False
            o_band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.CellClickAction = CellClickAction.CellSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 100
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable


            ' The same thickness is used for the active-cell border and the selection overlay, so
            ' both outlines match.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            PVEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PVEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PVEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PVEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PVEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            PVEIN.DisplayLayout.Override.DefaultRowHeight = pvein_zh
            ' The first checked menu item among tsm_09 to tsm_12 sets the point size; for example,
            ' with tsm_10 and tsm_12 both checked the size is 10. With none checked the size falls
            ' back to 8.
            If tsm_09.Checked Then
                PVEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                PVEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                PVEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                PVEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                PVEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

            End If
            ' MAR becomes a checkbox; its group and level are set again in the loop below.
            o_band.Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            o_band.Columns("MAR").Group = o_band.Groups("T1")
            o_band.Columns("MAR").Level = 0

            ' Before the per-key settings, every column is made editable and put into T1. Keys are
            ' compared in lower case, so "MAR" matches the "mar" case.
            For Each column As UltraGridColumn In o_band.Columns
                column.CellActivation = Activation.AllowEdit
                column.Group = o_band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "mar"
                        column.Header.Caption = ""
                        column.Header.Appearance.Image = My.Resources.trash_16
                        column.Header.Appearance.ImageHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Header.ToolTipText = "Markieren | Demarkieren aller Variablen zum Löschen."
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        column.Width = 20
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case "vnr"
                        column.Header.Caption = "Variable"
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        column.Header.Appearance.BackColor = HeaderFarbe

                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 80
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Left
                        ' The text limits are 10 characters for VNR, 80 for BEZ and 255 for FOR.
                        column.MaxLength = 10
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case "vwe"
                        column.Header.Caption = "Wert"
                        column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe

                        column.Width = 80
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Right
                        ' VWE shows three decimals, and the mask allows a sign, up to nine integer
                        ' digits and three decimals; 1234.5 displays as 1,234.500 with en-US
                        ' separators.
                        column.Format = "N3"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 300
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.MaxLength = 80
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case "for"
                        column.Header.Caption = "Formel"
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 300
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.MaxLength = 255
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case Else
                        ' Any column besides the five known ones is hidden and kept out of the
                        ' column chooser, so the data source can carry extra fields unseen.
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            ' Fixes the visible order MAR, VNR, VWE, BEZ, FOR at positions 0 to 4.
            Dim lf_pos As Integer = 0
            ' If any of these keys is missing, Item throws. The Catch then exits the handler and
            ' skips the active-row colours, the layout load and the translation.
            With e.Layout.Bands(0).Columns
                .Item("MAR").Header.VisiblePosition = lf_pos
                lf_pos += 1
                .Item("VNR").Header.VisiblePosition = lf_pos
                lf_pos += 1
                .Item("VWE").Header.VisiblePosition = lf_pos
                lf_pos += 1
                .Item("BEZ").Header.VisiblePosition = lf_pos
                lf_pos += 1
                .Item("FOR").Header.VisiblePosition = lf_pos
                lf_pos += 1
            End With
        Catch ex As Exception
            ' Creates a Fehlermeldung from the current stack trace and the exception, then leaves
            ' the handler.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub
        End Try
        '3. Farben der aktiven Zeile
        If ZEBRA_EIN Then
            Try
                Dim band As UltraGridBand
                ' Applies the active-row colours to every band, not only band 0.
                For Each band In PVEIN.DisplayLayout.Bands
                    With band.Override

                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        Else

        End If
        ' The Azure active-cell background is set in both colour modes, after the active-row
        ' colours.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure
        ' Layout laden
        If PVEIN.iBSLayoutVerwalten Then PVEIN.iBSLayoutLaden()

        ' Sprache übersetzen
        iBSTranslate.iBSTranslateGrid(PVEIN)

    End Sub

    ''' <summary>
    ''' A header click on MAR is used as a "toggle all marks" command. For any other column the
    ''' first sort column and its direction are turned into a sort string. e.Cancel is never set, so
    ''' the grid still applies the sort change afterwards.
    ''' </summary>
    Private Sub PVEIN_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles PVEIN.BeforeSortChange
        '------------------------------------------------------------------------------
        ' Function      : Liefert den ADOString sortiert
        '------------------------------------------------------------------------------
        Try
            ' Nur für Bandindex=0
            If e.Band.Index > 0 Then Exit Sub

            Dim oUG As UltraGrid = sender

            ' Only the first entry of SortedColumns is inspected; further sort columns are
            ' ignored.
            If e.SortedColumns.Count > 0 Then
                Dim sADOString As String = String.Empty

                If e.SortedColumns(0).Key.ToUpper = "MAR" Then
                    For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In PVEIN.Rows
                        ' Rows with an empty VNR are skipped, and every other row's mark is
                        ' inverted rather than set to one value. With row A marked, row B unmarked
                        ' and an empty third row, the result is A unmarked, B marked and the third
                        ' row unchanged.
                        If oRow.Cells("VNR").Value = "" Then
                        ElseIf oRow.Cells("MAR").Value = True Then
                            oRow.Cells("MAR").Value = False
                        Else
                            oRow.Cells("MAR").Value = True
                        End If

                    Next
                Else
                    ' Sortierung - Ascending/Descending
                    sADOString &= e.SortedColumns(0).Key.ToUpper
                    ' A descending indicator appends " desc", anything else " asc"; a descending
                    ' sort on VWE gives "VWE desc".
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        sADOString &= " desc"
                    Else
                        sADOString &= " asc"
                    End If
                End If

            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' 3. Farben der aktiven Zeile
        If ZEBRA_EIN Then
            ' After a sort change, the active-row colours are applied again to every band, as in
            ' InitializeLayout.
            Try
                Dim band As UltraGridBand
                For Each band In PVEIN.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

                Exit Sub
            End Try
        Else

        End If
    End Sub

End Class
