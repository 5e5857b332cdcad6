' Builds and evaluates a two-grid wage calculation for the KABML220 form. MLEIN holds crew lines
' of count and rate, ZLEIN holds surcharge lines, and L_RECHNEN turns both into the average rate
' ML_N1, the extended rate ML_N2 and the final rate ML_B. L_MLINI binds each grid to 99 blank rows
' while StartMerker mutes the MLEIN event handlers. Edits to a count or rate cell then reformat
' the value and rerun L_RECHNEN. L_ANL_ML copies the KABULV rows of a template project into
' PROJEKT_NR, reports the result through an ASKText dialog and redisplays through L_ANZ, while
' keyboard and drag-and-drop handlers steer editing and reorder MLEIN rows.
Imports GL
Imports GL.User
Imports GL.Utilities
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid

Imports System.Drawing.Printing

Partial Friend Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies each KABULV row of procedure M with NUMMER above 8999 from the template project
    ''' _vorlage into PROJEKT_NR, inserting the rows one at a time through daKABULV. A query or fill
    ''' error is logged and ends the method with nothing copied.
    ''' </summary>
    Private Sub L_ANL_ML(ByVal _vorlage As String)
        ASKText = ""
        Dim cmdKABULV As New Odbc.OdbcCommand
        Dim ex As Exception
        Dim fm As Fehlermeldung
        Dim strFehler As String

        Try
            cmdKABULV.Parameters.Clear()
            cmdKABULV.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, not by parameter name, so the four
            ' Parameters.Add calls below must stay in this order.
            cmdKABULV.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"
            cmdKABULV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABULV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _vorlage
            cmdKABULV.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "M"
            cmdKABULV.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            cmdKABULV.CommandType = CommandType.Text
            daKABULV.SelectCommand = cmdKABULV
            dtKABULV.Clear()
            ' A fresh table lets Fill build its columns from the query result, so dtKABULV holds
            ' exactly the template rows before the copy loop.
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)
            ' An empty template shows a one-button notice built in ASKText, with text slots T0 to
            ' T5, button slots B0 to B5 and BI set to "W". The current project is left untouched.
            If dtKABULV.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Mittellohnberechnung im Vorlagenprojekt vorhanden.")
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
                PutItemID(ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End If
        Catch ex
            fm = New Fehlermeldung(New StackTrace, ex, False, strFehler)
            Exit Sub
        Finally
            ' Runs on every exit path, including the early Exit Sub statements above.
            cmdKABULV.Dispose()
        End Try

        Dim ny As Integer
        ' VB evaluates the upper bound once, so copies appended inside the loop are not copied
        ' again. With 3 template rows, ny runs from 0 to 2 while the table grows to 6 rows.
        For ny = 0 To dtKABULV.Rows.Count - 1
            Dim drNeu As DataRow
            Dim drAlt As DataRow
            drAlt = dtKABULV.Rows(ny)
            ' The copy is made field by field because a DataRow belongs to one table and cannot be
            ' added to it twice.
            drNeu = dtKABULV.NewRow
            For Each drCol As DataColumn In dtKABULV.Columns
                drNeu(drCol.ColumnName) = drAlt(drCol.ColumnName)
            Next
            Try
                ' Only PROJEKT is replaced, so FIRMA, VERFAHREN and NUMMER carry over from the
                ' template row.
                drNeu("PROJEKT") = PROJEKT_NR
                dtKABULV.Rows.Add(drNeu)
                Try
                    ' Each Update sends only rows still in the Added state, so each pass inserts
                    ' one row. A failure stops the copy, and the rows inserted before it stay
                    ' written.
                    daKABULV.Update(dtKABULV)
                Catch ex
                    fm = New Fehlermeldung(New StackTrace, ex, False, strFehler)
                    ' Rows already copied are shown; with none, L_ANZ would start this copy again.
                    If ny > 0 Then L_ANZ()
                    Exit Sub
                End Try
            Catch ex
                fm = New Fehlermeldung(New StackTrace, ex, False, strFehler)
                Exit Sub
            Finally

            End Try
        Next
        ' Success dialog with the same layout as the empty notice but BI set to "I". L_ANZ then
        ' redisplays the copied data.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Mittellohnberechnung wurde aus dem Vorlagenprojekt neu erzeugt.")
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
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        L_ANZ()

    End Sub

    ''' <summary>
    ''' Recomputes every result cell and total from both grids, and runs after each count or rate
    ''' edit in MLEIN.
    ''' </summary>
    Public Sub L_RECHNEN()
        Dim dSumStunden As Decimal = 0
        Dim dSumErg As Decimal = 0
        Dim dErg As Decimal = 0
        Dim dSumAnz As Decimal = 0
        Dim dAnz As Decimal = 0
        Dim dFak As Decimal = 0
        Dim dProz As Decimal = 0
        Try
            For Each row1 As UltraGridRow In MLEIN.Rows
                Try
                    ' Blank rows from L_MLINI hold "", which VB compares as equal to Nothing, so
                    ' these rows are skipped and add no hours.
                    If row1.Cells("BEZ").Value = Nothing Then Continue For
                    dAnz = iBSDec(row1.Cells("ANZ").Value)
                    dFak = iBSDec(row1.Cells("FAK").Value)
                    dSumStunden = dSumStunden + dAnz
                    ' With CB_ANZ checked, a count below 1, such as 0 or 0.5, makes the rate
                    ' itself the row amount, while the count still adds to the hours. Otherwise a
                    ' count of 2 at 20.00 gives 40.00.
                    If CB_ANZ.Checked And dAnz < 1 Then
                        dErg = dFak
                        dSumErg = dSumErg + dErg
                    Else
                        dErg = Math.Round(dAnz * dFak, 2, MidpointRounding.AwayFromZero)
                        dSumErg = dSumErg + dErg
                    End If
                    row1.Cells("ERG").Value = dErg
                Catch ex As Exception
                    ' A failing row ends the loop without a message, so later rows are left out of
                    ' both sums.
                    Exit For
                End Try
            Next
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Guards the division below. With no counts entered, the average equals the summed amounts
        ' and SUM_ANZ shows 1.
        If dSumStunden = 0 Then dSumStunden = 1
        SUM_ERG.Value = dSumErg
        SUM_ANZ.Value = dSumStunden
        ' Weighted average rate: rows of 2 at 20.00 and 1 at 25.00 give 65.00 / 3 = 21.666…, shown
        ' as 21.67.
        ML_N1.Value = Math.Round(dSumErg / dSumStunden, 2, MidpointRounding.AwayFromZero).ToString("##0.00")

        ' The surcharge total starts from the rounded average read back from ML_N1, not from the
        ' unrounded quotient.
        dSumErg = iBSDec(ML_N1.Value)
        Try
            For Each row1 As UltraGridRow In ZLEIN.Rows
                Try
                    If row1.Cells("BEZ").Value = Nothing Then Continue For
                    dAnz = iBSDec(row1.Cells("ANZ").Value)
                    ' Zero counts, factors and percentages are blanked in the cell for display but
                    ' still compute as zero.
                    If dAnz = 0 Then row1.Cells("ANZ").Value = ""
                    dFak = iBSDec(row1.Cells("FAK").Value)
                    If dFak = 0 Then row1.Cells("FAK").Value = ""
                    dProz = iBSDec(row1.Cells("PRO").Value)
                    If dProz = 0 Then row1.Cells("PRO").Value = ""
                    ' A percentage takes the place of count × factor and applies to ML_N1. For
                    ' example, 10 % of 21.67 is 2.167, rounded to 2.17, which brings the running
                    ' total to 23.84.
                    If dProz = 0 Then
                        dErg = Math.Round(dAnz * dFak, 2, MidpointRounding.AwayFromZero)
                    Else
                        dErg = Math.Round((ML_N1.Value * dProz / 100), 2, MidpointRounding.AwayFromZero)
                    End If
                    row1.Cells("ERG").Value = dErg
                    dSumErg = dSumErg + dErg
                Catch ex As Exception
                    Exit For
                End Try
            Next
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' ML_N2 is the average plus all surcharge lines, and SK_PRO and LN_PRO are then applied to
        ' it as percentages.
        ML_N2.Value = dSumErg.ToString("##0.00")
        H_SKB.Value = Math.Round(dSumErg * iBSDec(SK_PRO.Value) / 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
        H_LNB.Value = Math.Round(dSumErg * iBSDec(LN_PRO.Value) / 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
        ' dSumStunden is reused for the final rate, which uses the unrounded percentage amounts.
        ' For 23.84 with 10 % and 5 % this gives 27.416, shown as 27.42, while H_SKB at 2.38 and
        ' H_LNB at 1.19 add up to 27.41.
        dSumStunden = Math.Round(dSumErg + (dSumErg * (iBSDec(SK_PRO.Value) + iBSDec(LN_PRO.Value)) / 100), 6, MidpointRounding.AwayFromZero)
        ML_B.Value = dSumStunden.ToString("##0.00")

    End Sub

    ''' <summary>
    ''' Resets both grids to 99 empty rows. StartMerker stays True while the grids are rebound, so
    ''' the MLEIN handlers ignore the events this raises, and it is set back to False only after
    ''' binding succeeds.
    ''' </summary>
    Private Sub L_MLINI()
        StartMerker = True
        MLEIN.DataSource = Nothing
        MLEIN.DisplayLayout.ValueLists.Clear()
        ZLEIN.DataSource = Nothing
        ZLEIN.DisplayLayout.ValueLists.Clear()
        Dim dt1 As New DataTable
        dt1.Columns.Add("BEZ", GetType(String))
        ' Count and rate are string columns, so a cell can show "" when empty and the two-decimal
        ' text written by the edit handler. L_RECHNEN converts them with iBSDec.
        dt1.Columns.Add("ANZ", GetType(String))
        dt1.Columns.Add("FAK", GetType(String))
        dt1.Columns.Add("ERG", GetType(Decimal))
        Dim dt2 As New DataTable
        dt2.Columns.Add("BEZ", GetType(String))
        dt2.Columns.Add("ANZ", GetType(String))
        dt2.Columns.Add("FAK", GetType(String))
        dt2.Columns.Add("PRO", GetType(String))
        dt2.Columns.Add("ERG", GetType(Decimal))
        Try
            For nz As Int32 = 1 To 99
                Dim row1 As DataRow
                row1 = dt1.NewRow()
                row1("BEZ") = ""
                row1("ANZ") = ""
                row1("FAK") = ""
                row1("ERG") = 0
                dt1.Rows.Add(row1)
                Dim row2 As DataRow
                row2 = dt2.NewRow()
                row2("BEZ") = ""
                row2("ANZ") = ""
                row2("FAK") = ""
                row2("PRO") = ""
                row2("ERG") = 0
                dt2.Rows.Add(row2)
            Next nz
            MLEIN.DataSource = dt1
            ZLEIN.DataSource = dt2
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
        StartMerker = False
    End Sub

    ''' <summary>
    ''' After a count or rate cell is left, its value is written back as the iBSDec result with two
    ''' decimals and the totals are recomputed. Other columns trigger nothing.
    ''' </summary>
    Private Sub MLEIN_AfterExitEditMode(sender As Object, e As EventArgs) Handles MLEIN.AfterExitEditMode
        If StartMerker Then Exit Sub
        ' ActiveCell can be Nothing here, which makes the property access throw, and the catch
        ' turns that into a quiet exit.
        Try
            If MLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case MLEIN.ActiveCell.Column.Key
            Case "ANZ"
                MLEIN.ActiveCell.Value = iBSDec(MLEIN.ActiveCell.Value).ToString("##0.00")
                L_RECHNEN()
            Case "FAK"
                MLEIN.ActiveCell.Value = iBSDec(MLEIN.ActiveCell.Value).ToString("##0.00")
                L_RECHNEN()
        End Select
    End Sub

    ''' <summary>
    ''' Shows a hint for each column and opens the editor at once, so typing replaces the value
    ''' without an extra click.
    ''' </summary>
    Private Sub MLEIN_AfterCellActivate(sender As Object, e As EventArgs) Handles MLEIN.AfterCellActivate
        If StartMerker Then Exit Sub
        Try
            If MLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Select Case MLEIN.ActiveCell.Column.Key
            Case "BEZ"
                MyBase.iBS_SetStatusText("Bezeichnung, z.B. Polier...")
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case "ANZ"
                MyBase.iBS_SetStatusText("Anzahl z.B. 2 Maschinisten")
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case "FAK"
                MyBase.iBS_SetStatusText("Stundenlohn lt. Tariftabelle")
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            ' The computed ERG cell is not edited: activation moves back to the BEZ cell of the
            ' same row.
            Case "ERG"
                MLEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)
                MLEIN.ActiveRow.Cells("BEZ").Activated = True
        End Select
    End Sub

    ''' <summary>
    ''' Remaps grid navigation so that movement keys keep the editor open. Keys listed with an empty
    ''' body, and keys not listed at all, keep the grid's own handling.
    ''' </summary>
    Private Sub MLEIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MLEIN.KeyDown
        Try
            If MLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Delete
                e.Handled = False
            Case Windows.Forms.Keys.Up
                MLEIN.PerformAction(UltraGridAction.AboveCell, True, True)
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Windows.Forms.Keys.Down
                MLEIN.PerformAction(UltraGridAction.BelowCell, True, True)
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            ' PageDown does not scroll; it returns to the BEZ cell of the current row.
            Case Windows.Forms.Keys.PageDown
                MLEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)
                MLEIN.ActiveRow.Cells("BEZ").Activated = True
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' PageUp moves one page up and then to the BEZ cell of the row it lands on.
            Case Windows.Forms.Keys.PageUp
                MLEIN.PerformAction(UltraGridAction.PageUpCell, False, False)
                MLEIN.ActiveRow.Cells("BEZ").Activated = True
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Enter moves down within the same column rather than to the next cell.
            Case Windows.Forms.Keys.Enter
                MLEIN.PerformAction(UltraGridAction.BelowCell, True, True)
                MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Windows.Forms.Keys.Escape
                L_ENDE()
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.IMEConvert
            Case Windows.Forms.Keys.IMENonconvert
            Case Windows.Forms.Keys.IMEAccept
            Case Windows.Forms.Keys.IMEModeChange
            Case Windows.Forms.Keys.Space
            Case Windows.Forms.Keys.Home
        End Select
    End Sub

#Region "Drag and Drop"

    ''' <summary>
    ''' The dragged data is the selected-rows collection itself, which MLEIN_DragDrop reads back by
    ''' its type.
    ''' </summary>
    Private Sub MLEIN_SelectionDrag(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MLEIN.SelectionDrag
        'this events occurs when an Selection is dragged on the grid
        'add the drop effects that are allowed
        MLEIN.DoDragDrop(MLEIN.Selected.Rows, DragDropEffects.Move)
    End Sub

    Private Sub MLEIN_DragOver(sender As Object, e As DragEventArgs) Handles MLEIN.DragOver
        e.Effect = DragDropEffects.Move
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)
        ' Drag coordinates arrive in screen pixels and must be converted to client coordinates
        ' before they are compared with the grid's height.
        Dim p As Point = grid.PointToClient(New Point(e.X, e.Y))

        ' Scroll up and down while dragging
        If p.Y < 20 Then
            'Scroll Up
            MLEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf p.Y > grid.Height - 20 Then
            ' Scroll Down
            MLEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

    ''' <summary>
    ''' Moves the dragged rows to the index of the row under the drop point. A drop on a header or
    ''' on empty space finds no row and does nothing.
    ''' </summary>
    Private Sub MLEIN_DragDrop(sender As Object, e As DragEventArgs) Handles MLEIN.DragDrop
        Dim dR As UltraGridRow
        Dim dI As Integer
        Dim element As Infragistics.Win.UIElement = MLEIN.DisplayLayout.UIElement.ElementFromPoint(MLEIN.PointToClient(New Point(e.X, e.Y)))
        dR = TryCast(element.GetContext(GetType(UltraGridRow), True), UltraGridRow)
        If dR IsNot Nothing Then
            'dR should now have the target row for the drop
            dI = dR.Index
            'now let's get the DataSource rows to move
            Dim rows As SelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
            ' Each dragged row is moved to the same index dI, one after another.
            For Each xRow As UltraGridRow In rows
                'now we can move the actual rows
                MLEIN.Rows.Move(xRow, dI)
            Next
        End If
    End Sub

#End Region

End Class
