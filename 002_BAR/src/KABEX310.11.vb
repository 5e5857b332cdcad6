' Builds and drives a project list grid (PRANZ) on the KABEX310 form. L_ZEIGE_RLV looks up rows in
' KABPRO and fills a four-column DataTable in a fixed order, then binds it to the grid. The
' current project comes first, then the referenced projects from PROREF, then the additional ones
' from PROZUF, and at most one pending BAR_Global.PROZUF_NR. Choosing a row with Enter or a mouse
' click stores its POV value in BAR_Global.PROJEKT_REF, calls L_RL_TREE and L_HOLE_BL, and
' switches which panels are visible based on ebene. A scroll sets nichts_machen so that the next
' click only clears that flag, and InitializeLayout shapes the grid whenever it is laid out.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS

Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every lookup reuses one OdbcCommand and one OdbcDataAdapter with the same parameterised
    ''' KABPRO query, changing only the NUMMER parameter. Each hit adds one row to DTRLV and a miss
    ''' adds nothing. A failed query is reported through GL.Fehlermeldung and the method carries on
    ''' with the next lookup.
    ''' </summary>
    Private Sub L_ZEIGE_RLV()

        Dim CMD As New OdbcCommand
        Dim DTU As New DataTable
        Dim DAU As New OdbcDataAdapter
        Dim Orows As DataRow
        ' Holds the rows the grid displays. ANS and OZ_ are not among the keys that
        ' PRANZ_InitializeLayout shows, so those two columns end up hidden.
        Dim DTRLV As New DataTable

        ' Aufbau des Tree-Listview-DataTables --------------------------------
        DTRLV.Columns.Add("POV", GetType(String))
        DTRLV.Columns.Add("BEZ", GetType(String))
        DTRLV.Columns.Add("ANS", GetType(String))
        DTRLV.Columns.Add("OZ_", GetType(String))
        ' --------------------------------------------------------------------

        PRANZ.DataSource = Nothing

        ' The grid is unbound before this check, so if the current project is not found, PRANZ is
        ' left empty.
        Try
            '  Checks ob das Projekt Projekt_nr verfügbar ist
            CMD.Parameters.Clear()
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABPRO " & _
            "WHERE FIRMA = ? AND NUMMER = ? ORDER BY NUMMER"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            CMD.CommandType = CommandType.Text
            DAU.SelectCommand = CMD
            ' DTU is replaced by a fresh table before each Fill, so a lookup never sees rows left
            ' over from the previous one.
            DTU.Clear()
            DTU = New DataTable
            DAU.Fill(DTU)

            ' Leaving here also skips the reference and addition lookups, because without the main
            ' project there is nothing to anchor the list.
            If DTU.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim S As New StackTrace
            ' The error is only reported. Execution continues after the Try block with whatever
            ' DTU holds at that point.
            Dim F As New GL.Fehlermeldung(S, ex, False, "")
        Finally
        End Try

        PRANZ.DataSource = Nothing

        Dim i As Integer = 0
        Dim x As Integer = 0
        Dim n As Integer = 0

        Try

            ' The loop runs 11 times, with x counting alongside n. Pass x = 0 writes the current
            ' project, taken from row i = 0 of the first query. Passes x = 1 to 10 look up
            ' PROREF(0) to PROREF(9). An empty slot is skipped instead of ending the loop, so
            ' references after a gap are still listed.
            For n = 0 To 10

                If x = 0 Then
                    Orows = DTRLV.NewRow()
                    Orows("POV") = GL.GLModule.iBSStr(DTU.Rows(i).Item("NUMMER")).Trim
                    Orows("BEZ") = GL.GLModule.iBSStr(DTU.Rows(i).Item("KUBEZ1")).Trim
                    Orows("OZ_") = ""
                    DTRLV.Rows.Add(Orows)

                ElseIf PROREF(x - 1) = "" Then
                Else

                    Try
                        '  Checks ob das Projekt Projekt_nr verfügbar ist
                        CMD.Parameters.Clear()
                        CMD.Connection = cnnPGMKAIBS
                        CMD.CommandText = "SELECT * FROM KABPRO " & _
                        "WHERE FIRMA = ? AND NUMMER = ? ORDER BY NUMMER"
                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        ' x - 1 maps loop pass 1 to PROREF(0). For example, pass x = 3 queries
                        ' PROREF(2).
                        CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(x - 1)
                        CMD.CommandType = CommandType.Text

                        DAU.SelectCommand = CMD
                        DTU = New DataTable
                        DAU.Fill(DTU)

                        ' An unknown reference number adds no row, so the grid can have fewer rows
                        ' than there are filled PROREF slots.
                        If DTU.Rows.Count > 0 Then
                            Orows = DTRLV.NewRow()
                            Orows("POV") = GL.GLModule.iBSStr(DTU.Rows(0).Item("NUMMER")).Trim
                            Orows("BEZ") = GL.GLModule.iBSStr(DTU.Rows(0).Item("KUBEZ1")).Trim
                            Orows("OZ_") = ""
                            DTRLV.Rows.Add(Orows)
                        End If

                    Catch ex As Exception
                        Dim S As New StackTrace
                        Dim F As New GL.Fehlermeldung(S, ex, False, "")
                    Finally
                    End Try

                End If

                x = x + 1

            Next

            Dim y As Integer = 0

            ' The loop walks PROZUF(0) to PROZUF(100) and ends at the first empty entry. In Visual
            ' Basic an unassigned string (Nothing) also compares equal to "", so an unassigned
            ' slot stops the loop too.
            For y = 0 To 100

                If PROZUF(y) = "" Then
                    Exit For
                End If

                Try
                    '  Checks ob das Projekt Projekt_nr verfügbar ist
                    CMD.Parameters.Clear()
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "SELECT * FROM KABPRO " & _
                    "WHERE FIRMA = ? AND NUMMER = ?"
                    CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = PROZUF(y)
                    CMD.CommandType = CommandType.Text
                    DAU.SelectCommand = CMD
                    DTU = New DataTable
                    DAU.Fill(DTU)


                    If DTU.Rows.Count > 0 Then
                        Orows = DTRLV.NewRow()
                        Orows("POV") = GL.GLModule.iBSStr(DTU.Rows(0).Item("NUMMER")).Trim
                        Orows("BEZ") = GL.GLModule.iBSStr(DTU.Rows(0).Item("KUBEZ1")).Trim
                        Orows("OZ_") = ""
                        DTRLV.Rows.Add(Orows)
                    End If

                Catch ex As Exception
                    Dim S As New StackTrace
                    Dim F As New GL.Fehlermeldung(S, ex, False, "")
                Finally

                End Try


            Next


            ' A pending addition is shown only when PROZUF_NR holds a value and that value is not
            ' the literal text "PROZUF_NR".
            If BAR_Global.PROZUF_NR <> "" And _
                BAR_Global.PROZUF_NR <> "PROZUF_NR" Then

                i = 0

                ' The inner check is true only at the first empty PROZUF slot, so the pending
                ' number is queried once. Its row is appended after the PROZUF rows. If all 101
                ' slots are filled, nothing is added and PROZUF_NR keeps its value.
                For i = 0 To 100
                    If PROZUF(i) = "" Then

                        Try
                            '  Checks ob das Projekt Projekt_nr verfügbar ist
                            CMD.Parameters.Clear()
                            CMD.Connection = cnnPGMKAIBS
                            CMD.CommandText = "SELECT * FROM KABPRO " & _
                            "WHERE FIRMA = ? AND NUMMER = ?"
                            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                            CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROZUF_NR
                            CMD.CommandType = CommandType.Text

                            DAU.SelectCommand = CMD
                            DTU = New DataTable
                            DAU.Fill(DTU)
                            If DTU.Rows.Count > 0 Then
                                Orows = DTRLV.NewRow()
                                Orows("POV") = GL.GLModule.iBSStr(DTU.Rows(0).Item("NUMMER")).Trim
                                Orows("BEZ") = GL.GLModule.iBSStr(DTU.Rows(0).Item("KUBEZ1")).Trim
                                Orows("OZ_") = ""
                                DTRLV.Rows.Add(Orows)
                            End If


                        Catch ex As Exception
                            Dim S As New StackTrace
                            Dim F As New GL.Fehlermeldung(S, ex, False, "")
                        Finally

                        End Try
                        ' PROZUF_NR is cleared even when the lookup found nothing or failed, so a
                        ' later call will not list it again. The array slot itself is not filled.
                        BAR_Global.PROZUF_NR = ""
                        Exit For
                    End If
                Next
            End If

            PRANZ.Show()
            ' Binding the table makes the grid build its layout, which runs PRANZ_InitializeLayout
            ' below.
            PRANZ.DataSource = DTRLV

        Catch ex As Exception
            Dim S As New StackTrace
            Dim F As New GL.Fehlermeldung(S, ex, False, "")

        Finally
            ' Only the command is disposed here. The adapter and the tables stay in scope until
            ' the method returns.
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The arrow keys are mapped to moves between cells in the single column group. Up and Left
    ''' move to the cell above, and Down and Right move to the cell below. Setting Handled stops the
    ''' grid's own handling of these keys.
    ''' </summary>
    Private Sub PRANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PRANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                ' Down and Right pass True for both flags, while Up and Left pass False, so the
                ' two directions call PerformAction with different arguments.
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True
            Case Keys.Right
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True
            Case Keys.Left
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.PageDown
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                PRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            ' Enter does the same work as a mouse click, but it is not gated by nichts_machen.
            Case Keys.Enter

                ' With no active row there is nothing to select, so the key is ignored.
                If PRANZ.ActiveRow Is Nothing Then Exit Select
                BAR_Global.PROJEKT_REF = GL.GLModule.iBSStr(PRANZ.ActiveRow.Cells("POV").Value).Trim

                L_RL_TREE()
                L_HOLE_BL()


                ' Level 2 shows BLANZ together with the LB_BNR_NEU and BNR_NEU pair and gives
                ' focus to BLANZ. Any other level shows MEANZ, ANZ_EP, SUEIN and B_SUCH instead
                ' and gives focus to OZANZ. The two control sets are always switched as opposites.
                If ebene = 2 Then
                    MEANZ.Visible = False
                    ANZ_EP.Visible = False
                    SUEIN.Visible = False
                    B_SUCH.Visible = False
                    BLANZ.Visible = True
                    LB_BNR_NEU.Visible = True
                    BNR_NEU.Visible = True
                    BLANZ.Focus()
                Else
                    MEANZ.Visible = True
                    ANZ_EP.Visible = True
                    SUEIN.Visible = True
                    B_SUCH.Visible = True
                    BLANZ.Visible = False
                    LB_BNR_NEU.Visible = False
                    BNR_NEU.Visible = False
                    OZANZ.Focus()

                End If

            Case Keys.End

            Case Keys.Home

            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' The selection logic here is duplicated from the Enter branch of PRANZ_KeyDown, so a change
    ''' to one should be made in the other as well.
    ''' </summary>
    Private Sub PRANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PRANZ.MouseClick

        ' After a scroll, the first click only resets the flag. A row is selected only on the
        ' click after that.
        If nichts_machen = True Then
            nichts_machen = False

        Else

            If PRANZ.ActiveRow Is Nothing Then Exit Sub
            BAR_Global.PROJEKT_REF = GL.GLModule.iBSStr(PRANZ.ActiveRow.Cells("POV").Value).Trim

            L_RL_TREE()
            L_HOLE_BL()


            If ebene = 2 Then
                MEANZ.Visible = False
                ANZ_EP.Visible = False
                SUEIN.Visible = False
                B_SUCH.Visible = False
                BLANZ.Visible = True
                LB_BNR_NEU.Visible = True
                BNR_NEU.Visible = True
                BLANZ.Focus()
            Else
                MEANZ.Visible = True
                ANZ_EP.Visible = True
                SUEIN.Visible = True
                B_SUCH.Visible = True
                BLANZ.Visible = False
                LB_BNR_NEU.Visible = False
                BNR_NEU.Visible = False
                OZANZ.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' This flag marks that the grid was just scrolled, so that PRANZ_MouseClick skips its next
    ''' call.
    ''' </summary>
    Private Sub PRANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll
        nichts_machen = True
    End Sub
    Private Sub PRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout

        Try
            ' A single band with one hidden-header group "T1" and LevelCount 1 places every column
            ' in one row of cells.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                ' Kein Automatischer Größen-Abgleich
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

                ' Leere Row-Selectoren vollständig anzeigen
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Einfach-Klick für die Bearbeitung
                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText

                ' RowSelector anzeigen
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

                ' Nummer im Row-Selectors Column
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

                ' RowSelector-Column-Icon
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton

                ' RowSelector-Column-Header Programm-Icon
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Docs_32

                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Nur eine Zeile selektierbar
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInGrid

                ' Hot Tracking
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Every column is first made editable and added to T1. Only POV (width 100) and
                ' BEZ (width 300) are then set back to read-only and styled. All other columns are
                ' hidden and removed from the column chooser.
                For Each Column As UltraGridColumn In .Columns

                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Column.Group = .Groups("T1")
                    ' The keys are lowercased before matching, so the case of the DataTable column
                    ' names does not matter here.
                    Select Case Column.Key.ToLower
                        Case "pov"
                            Column.Header.Caption = "Kennung"
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            Column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.Width = 100
                            Column.CellActivation = Activation.NoEdit
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0
                        Case "bez"
                            Column.Header.Caption = "Referenzprojekt"
                            Column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.Width = 300
                            Column.CellActivation = Activation.NoEdit
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0
                        Case Else
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
            End With
            ' The column indexes are set explicitly so that POV is shown first and BEZ second,
            ' whatever order the columns had in the table.
            Dim iColIndex As Integer = 0
            e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = iColIndex
            iColIndex = iColIndex + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iColIndex
            iColIndex = iColIndex + 1

        Catch ex As Exception
            Dim S As New StackTrace
            Dim F As New GL.Fehlermeldung(S, ex, False, "")
        Finally
        End Try

        Try

            Dim ug As UltraGridBand
            ' The active-row colours are applied to every band, not only band 0, and they use the
            ' colours from BAR_Global.
            For Each ug In PRANZ.DisplayLayout.Bands

                With ug.Override
                    ' Farben ACTIVE_ROW 

                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H

                End With
            Next

        Catch ex As Exception
            Dim S As New StackTrace
            Dim F As New GL.Fehlermeldung(S, ex, False, "")
        Finally
        End Try
        ' Translation runs last, after the captions "Kennung" and "Referenzprojekt" and the
        ' tooltips above have been set.
        GL.iBSTranslate.iBSTranslateGrid(PRANZ)
    End Sub

End Class
