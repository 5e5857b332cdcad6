' Sets up two Infragistics grids on the form and fills one of them: SGANZ (master trades) and
' PGANZ (project trades). Each grid's InitializeLayout handler puts all columns into one group,
' shows a fixed set of columns, hides the rest and picks colours depending on ZEBRA_EIN. L_HOLE_PG
' reads the project's trades over ODBC, builds a two-column table, binds it to PGANZ and reselects
' the row whose number equals GEWERK_NR. Clicking a PGANZ row stores its number and name in
' GEWERK_NR/GEWERK_BZ, mirrors that selection into SGANZ and then calls L_HOLE_GO. GEWERK_NR and
' GEWERK_BZ are form-wide state shared by these methods, and DollarStatus reports -1 when the
' project has no trades.
Imports Aloaha_ZUGFeRD.Liquid
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win.Misc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "grids initialisieren"
    ''' <summary>
    ''' Runs when SGANZ gets its layout, i.e. after a data source is bound. Shows only GNR and BEZ,
    ''' plus MAR as an editable checkbox when tsm_EIZ is checked; every other column of the bound
    ''' table is hidden.
    ''' </summary>
    Private Sub SGANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SGANZ.InitializeLayout

        'Grids einrichten
        If ZEBRA_EIN Then
            ' With ZEBRA_EIN the alternating colours come from iBSuGrid_InitFarben; otherwise
            ' solid cell and row borders are drawn, and the per-column colours below are applied
            ' instead.
            iBSuGrid_InitFarben _
                                (SGANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            SGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            SGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            SGANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' The status text is set and the form refreshed so the message paints before the layout
        ' work; it is cleared only at the end, so an exception that leaves through Exit Sub keeps
        ' it on screen.
        iBS_SetStatusText("Aufbereiten Stammgewerkeanzeige...")
        Me.Refresh()

        Try
            ' Only band 0 is configured here; the grid is treated as a flat, single-band list.
            With e.Layout.Bands(0)
                'Sortierung abschalten
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

                .Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                ' One level and a single group T1, to which every column is assigned in the loop
                ' below, so all visible columns sit side by side in one row.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                'Gridposition Left-Top
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowNumber
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' At most one cell and one row can be selected at a time, which the click handler
                ' relies on when it reads the active row.
                e.Layout.Override.MaxSelectedCells = 1
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenNeeded
                e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFixed
                e.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                SGANZ.DisplayLayout.Override.DefaultRowHeight = sganz_zh
                SGANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                SGANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Clicks enter edit mode, but the loop sets every column to ActivateOnly, and only
                ' MAR is switched back to AllowEdit, so MAR is the only cell the user can change.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                ' Columns("MAR") throws if the bound table has no MAR column; the Catch below then
                ' reports it and skips the rest of the layout.
                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                Dim oCol As Infragistics.Win.UltraWinGrid.UltraGridColumn

                ' The key is lower-cased before the Select, so the upper-case keys GNR, BEZ and
                ' MAR match the lower-case cases.
                For Each oCol In .Columns
                    oCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                    oCol.Group = .Groups("T1")

                    Select Case oCol.Key.ToLower
                        Case "gnr"
                            oCol.Header.Caption = "Nummer"
                            oCol.Width = 70

                            oCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oCol.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                            oCol.Header.Appearance.BackColor = HeaderFarbe

                            oCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                oCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oCol.Level = 0

                        Case "bez"
                            oCol.Header.Caption = "Stammgewerke"
                            oCol.Width = 200

                            oCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oCol.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                            oCol.Header.Appearance.BackColor = HeaderFarbe

                            oCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                oCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oCol.Level = 0

                        Case "mar"

                            ' The MAR checkbox column exists only while tsm_EIZ is checked;
                            ' otherwise it is hidden just like the other unknown columns.
                            If tsm_EIZ.Checked Then
                                'Header
                                oCol.Header.Caption = ""
                                oCol.Header.Appearance.Image = My.Resources.opts_16
                                oCol.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                                oCol.Header.ToolTipText = "Aktiviert: Dieses markierte Gewerk wird der markierten Position zugeordnet."
                                oCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                oCol.Header.Appearance.BackColor = HeaderFarbe

                                oCol.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                oCol.Width = 20
                                ' Overrides the ActivateOnly set at the top of the loop so the
                                ' checkbox can actually be toggled.
                                oCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                oCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                If Not ZEBRA_EIN Then
                                    oCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    oCol.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                oCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                oCol.Level = 0
                                oCol.TabStop = True
                            Else
                                oCol.Hidden = True
                            End If

                        Case Else
                            oCol.Hidden = True
                    End Select
                Next
            End With
            ' Fixes the visible order: GNR at 0, BEZ at 1, and MAR at 2 only when it is shown.
            Dim spa As Integer = 0
            e.Layout.Bands(0).Columns("GNR").Header.VisiblePosition = spa
            spa += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spa
            spa += 1
            If tsm_EIZ.Checked Then
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = spa
                spa += 1
            End If
        Catch ex As Exception
            ' The error is reported through GL.Fehlermeldung and the method returns, so the
            ' active-row colours, the status reset and the translation call below are skipped.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub
        End Try
        Try
            ' Applies the active-row colours to every band of the grid, not only band 0.
            For Each aband In SGANZ.DisplayLayout.Bands
                With aband.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub
        End Try
        iBS_SetStatusText("")
        Me.Refresh()
        ' Captions are set before this call, so GL.iBSTranslate.iBSTranslateGrid receives the
        ' final headers.
        GL.iBSTranslate.iBSTranslateGrid(SGANZ)
    End Sub
    ''' <summary>
    ''' Loads the trades of project PROJEKT_NR (sub 0) into PGANZ. When there are none, it shows the
    ''' ASK prompt, clears PGANZ and sets DollarStatus to -1; otherwise DollarStatus stays 0.
    ''' </summary>
    Private Sub L_HOLE_PG(_gewerk As String)
        '-----------------------------------------------------------------
        'Holt die Projektgewerke (KABGOZ)
        'und zeigt sie in PGANZ an

        DollarStatus = 0

        ' dtPG is bound to PGANZ after the Try even when an error was reported, so the grid then
        ' shows whatever rows were added before the failure.
        Dim dtPG As DataTable = New DataTable
        Dim cmdCNT As OdbcCommand = New OdbcCommand
        cmdCNT.Parameters.Clear()

        Dim cmdKABGOZ As OdbcCommand = New OdbcCommand
        cmdKABGOZ.Parameters.Clear()

        Try
            ' The DISTINCT join pairs each trade number in KABGOZ with the BEZ1 of the KASGEW row
            ' of type P with that number, ordered by GEWERK, so the first row has the lowest trade
            ' number.
            cmdKABGOZ.Connection = cnnPGMKAIBS
            '-------------------------------------------------
            cmdKABGOZ.CommandText = "SELECT DISTINCT KABGOZ.GEWERK,KASGEW.BEZ1 " _
                                     & "FROM KABGOZ,KASGEW " _
                                     & "WHERE KABGOZ.FIRMA = ? AND KASGEW.FIRMA = ? AND KABGOZ.PROJEKT = ? AND KABGOZ.SUB = ?  AND KASGEW.TYP = ? AND KASGEW.NUMMER = KABGOZ.GEWERK ORDER BY KABGOZ.GEWERK"
            '-------------------------------------------------

            cmdKABGOZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            ' ODBC parameters are positional, so the order of these Add calls must match the ?
            ' placeholders: KABGOZ.FIRMA = PR_FIRMA, KASGEW.FIRMA = GW_FIRMA, PROJEKT, SUB = 0,
            ' TYP = "P". The repeated name FIRMA does not matter for this reason.
            cmdKABGOZ.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmdKABGOZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABGOZ.Parameters.Add("SUB", OdbcType.Int).Value = 0
            cmdKABGOZ.Parameters.Add("TYP", OdbcType.Char).Value = "P"

            cmdKABGOZ.CommandType = CommandType.Text

            ' daKABGOZ and dtKABGOZ are form-level; dtKABGOZ is replaced on each call, so the rows
            ' from an earlier call are dropped.
            daKABGOZ.SelectCommand = cmdKABGOZ
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            '-------------------------------------------------

            If dtKABGOZ.Rows.Count = 0 Then
                ' Prüfe ob noch kein Gewerk definiert worden ist dann Rückfrage: StandardGewerk eintragen 

                ASKText = ""
                ' ASKText is built from keyed entries T0-T5, B0-B5 and BI; only T0, B0 and BI
                ' carry values, all others are set to empty.
                PutItemID(ASKText, "T0", "Für dieses Projekt sind noch keine Gewerke definiert worden!" & vbCrLf & vbCrLf & "Wählen Sie jetzt ein Stammgewerk aus und markieren Sie die zugehörigen Positionen.")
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
                ' ASK is called with DollarStatus reset to 0 just before it.
                ASK()

                'vorherige Grids ausfegen damit nicht irrtümlich noch Positionen dort angezeigt werden.
                Try

                    ' Clears PGANZ so no rows from a previous project remain visible; any error
                    ' here is ignored.
                    Me.PGANZ.DataSource = Nothing
                Catch ex As Exception

                End Try

                ' DollarStatus -1 tells the caller that no project trades exist. Exit Sub still
                ' runs the Finally block, so the commands are disposed and L_PB_ANZ("AUS", 0)
                ' runs, but dtPG is not bound.
                DollarStatus = -1

                Exit Sub
            End If

            ' L_PB_ANZ receives the row count, and UPB.PerformStep is called once per row in the
            ' loop below, so the count matches the number of steps; the Finally block calls
            ' L_PB_ANZ with "AUS".
            Call L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)
            '-------------------------------------------------
            dtPG.Columns.Add("PNR", GetType(String))
            dtPG.Columns.Add("BEZ", GetType(String))

            Dim _pnr As String = ""
            Dim _bez As String = ""

            For Each orow As DataRow In dtKABGOZ.Rows
                Me.UPB.PerformStep()

                ' Values go through iBSStr and Trim, so PNR and BEZ are trimmed strings, which the
                ' later comparisons with GEWERK_NR depend on.
                _pnr = iBSStr(orow.Item("GEWERK")).Trim
                _bez = iBSStr(orow.Item("BEZ1")).Trim
                dtPG.Rows.Add(_pnr, _bez)

                'Wenn GEWERK_NR = ""  dann der erste Gew. wird's
                If GEWERK_NR = "" Then
                    ' With no current trade the first row becomes current. Otherwise the number is
                    ' kept and only its name is refreshed. Example: rows 10 and 20 with GEWERK_NR
                    ' "" give "10"; with "20" the number stays and GEWERK_BZ takes row 20's name.
                    ' A number not in the list is kept unchanged, and no row is selected below.
                    GEWERK_NR = _pnr
                    GEWERK_BZ = _bez
                Else
                    'wenn neue Gewerknummer = alte GEWERK_NR dann GEWERK_BZ setzen
                    If GEWERK_NR = _pnr Then
                        GEWERK_BZ = _bez
                    End If
                End If

            Next
            '------------------------------------------------------
        Catch ex As Exception
            ' The error is reported and execution continues, so the Finally block and the binding
            ' below still run.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Finally runs on a normal end, on an exception and on the Exit Sub for the empty
            ' case, so both commands are always disposed.
            If cmdKABGOZ IsNot Nothing Then
                cmdKABGOZ.Dispose()
            End If
            If cmdCNT IsNot Nothing Then
                cmdCNT.Dispose()
            End If
            Call L_PB_ANZ("AUS", 0)

        End Try

        ' The table is built first and bound only afterwards, so PGANZ_InitializeLayout sees
        ' exactly the two columns PNR and BEZ.
        Me.PGANZ.DataSource = dtPG
        PGANZ.Show()

        Dim aRow As UltraGridRow
        For Each aRow In PGANZ.Rows
            ' Cell values are the trimmed strings from dtPG, compared with GEWERK_NR. The first
            ' match is activated and selected, and GEWERK_NR/GEWERK_BZ are read back from the
            ' active row before the loop ends.
            If aRow.Cells("PNR").Value = GEWERK_NR Then
                aRow.Activated = True
                aRow.Selected = True
                GEWERK_NR = iBSStr(PGANZ.ActiveRow.Cells("PNR").Value).Trim
                GEWERK_BZ = iBSStr(PGANZ.ActiveRow.Cells("BEZ").Value).Trim
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Makes the clicked project trade the current one, selects the SGANZ row with the same number
    ''' and clears all others, then calls L_HOLE_GO with GEWERK_NR and GEWERK_BZ already updated.
    ''' </summary>
    Private Sub PGANZ_ClickCell(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles PGANZ.ClickCell
        '---------------------------------------------------
        'ist erkannt, dass eine Projektgewerke-Zeile angeklickt wurde
        '---------------------------------------------------
        Me.PGANZ.ActiveRow.Selected = True

        ' Reads from ActiveRow, which the click has just set; both values are trimmed so they
        ' compare equal to the trimmed GNR values in SGANZ.
        GEWERK_NR = iBSStr(PGANZ.ActiveRow.Cells("PNR").Value).Trim
        GEWERK_BZ = iBSStr(PGANZ.ActiveRow.Cells("BEZ").Value).Trim


        'wenn neuer Grid mit Projektgewerken da ist, dann die Stammgewerkeauswahl zurücsetzen
        Dim aRow As UltraGridRow

        ' Every SGANZ row is visited: each row whose GNR equals the new trade number is activated
        ' and selected, and every other row is deactivated and deselected, so no earlier master
        ' selection remains.
        For Each aRow In SGANZ.Rows
            If iBSStr(aRow.Cells("GNR").Value).Trim = GEWERK_NR Then
                aRow.Activated = True
                aRow.Selected = True
            Else
                aRow.Activated = False
                aRow.Selected = False
            End If
        Next

        ' Runs only after GEWERK_NR/GEWERK_BZ and the SGANZ selection are updated.
        Call L_HOLE_GO()

    End Sub
    ''' <summary>
    ''' Same layout steps as for SGANZ, but with PNR and BEZ columns, POANZ_FARBE_V1/H1 colours when
    ''' zebra is off, and no checkbox column; CellClickAction is not set to Edit, and every column
    ''' stays ActivateOnly.
    ''' </summary>
    Private Sub PGANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PGANZ.InitializeLayout

        'Grids einrichten
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben _
                                (PGANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PGANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        iBS_SetStatusText("Aufbereiten Projektgewerkeanzeige...")
        Me.Refresh()

        Try
            With e.Layout.Bands(0)
                'Sortierung abschalten
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

                .Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                'Gridposition Left-Top
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowNumber
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.MaxSelectedCells = 1
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenNeeded
                e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFixed
                e.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                ' Row height comes from pganz_zh, separate from the sganz_zh used by the master
                ' grid.
                PGANZ.DisplayLayout.Override.DefaultRowHeight = pganz_zh
                PGANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PGANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim oCol As Infragistics.Win.UltraWinGrid.UltraGridColumn

                ' Only PNR and BEZ are shown, the two columns that L_HOLE_PG puts into dtPG; any
                ' other column would be hidden.
                For Each oCol In .Columns
                    oCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                    oCol.Group = .Groups("T1")

                    Select Case oCol.Key.ToLower
                        Case "pnr"
                            oCol.Header.Caption = "Nummer"
                            oCol.Width = 70

                            oCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oCol.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                            oCol.Header.Appearance.BackColor = HeaderFarbe

                            oCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                oCol.CellAppearance.ForeColor = POANZ_FARBE_V1
                                oCol.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If
                            oCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oCol.Level = 0

                        Case "bez"
                            oCol.Header.Caption = "Projektgewerke"
                            oCol.Width = 200

                            oCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oCol.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                            oCol.Header.Appearance.BackColor = HeaderFarbe

                            oCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                oCol.CellAppearance.ForeColor = POANZ_FARBE_V1
                                oCol.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If
                            oCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oCol.Level = 0

                        Case Else
                            oCol.Hidden = True
                    End Select
                Next
            End With
            Dim spa As Integer = 0

            ' Fixes the visible order: PNR at 0, BEZ at 1.
            e.Layout.Bands(0).Columns("PNR").Header.VisiblePosition = spa
            spa += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spa
            spa += 1

        Catch ex As Exception
            ' The error is reported and the method returns, skipping the active-row colours, the
            ' status reset and the translation.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub
        End Try

        Try
            For Each aband In PGANZ.DisplayLayout.Bands
                With aband.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub
        End Try
        iBS_SetStatusText("")
        Me.Refresh()
        ' The grid is passed to GL.iBSTranslate.iBSTranslateGrid only after its captions are set
        ' and the layout succeeded.
        GL.iBSTranslate.iBSTranslateGrid(PGANZ)
    End Sub
#End Region

End Class
