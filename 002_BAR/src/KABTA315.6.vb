' Handles editing and keyboard movement in the MEEIN grid. When a cell leaves edit mode, the
' after-exit handler fills an empty ERG from EIN, carries ST1 to ST5 and POS down from the row
' above, and clears the value columns of rows marked "*". After an EIN edit it also moves to the
' next row's first key column. KeyDown turns arrows, Tab, Enter and paging keys into grid actions
' and reopens edit mode. When AufsetzenMit is "A", both handlers take a shorter path that keeps
' the cursor in the EIN column.
Imports iBSWindowsControls2
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub MEEIN_AfterExitEditMode(sender As Object, e As EventArgs) Handles MEEIN.AfterExitEditMode

        Try
            ' Fills ERG only when EIN has text and ERG is blank. For example, if iBSDec yields
            ' 1234.5, the format gives 1,234.500, using the current culture's separators. Any
            ' exception, such as there being no active row, is swallowed.
            If iBSStr(MEEIN.ActiveRow.Cells("EIN").Value).Trim <> "" And iBSStr(MEEIN.ActiveRow.Cells("ERG").Value).Trim = "" Then MEEIN.ActiveRow.Cells("ERG").Value = iBSDec(MEEIN.ActiveRow.Cells("EIN").Text).ToString("###,###,##0.000")
        Catch ex As Exception

        End Try

        ' In mode "A" only the ERG default above applies; there is no carry-down or navigation.
        If AufsetzenMit = "A" Then Exit Sub

        ' Row 0 has no predecessor, so it is skipped. Only cells that compare equal to an empty
        ' string are filled, so values the user already typed are kept.
        If MEEIN.ActiveRow.Index > 0 Then
            If MEEIN.ActiveRow.Cells("ST5").Value = "" Then MEEIN.ActiveRow.Cells("ST5").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST5").Value
            If MEEIN.ActiveRow.Cells("ST4").Value = "" Then MEEIN.ActiveRow.Cells("ST4").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST4").Value
            If MEEIN.ActiveRow.Cells("ST3").Value = "" Then MEEIN.ActiveRow.Cells("ST3").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST3").Value
            If MEEIN.ActiveRow.Cells("ST2").Value = "" Then MEEIN.ActiveRow.Cells("ST2").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST2").Value
            If MEEIN.ActiveRow.Cells("ST1").Value = "" Then MEEIN.ActiveRow.Cells("ST1").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST1").Value
            If MEEIN.ActiveRow.Cells("POS").Value = "" Then MEEIN.ActiveRow.Cells("POS").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("POS").Value
        End If

        ' A "*" in KZ_ empties the four value columns ERG, HIL, EP_ and GP_ of the row.
        If iBSStr(MEEIN.ActiveRow.Cells("KZ_").Value).Trim = "*" Then
            MEEIN.ActiveRow.Cells("ERG").Value = ""
            MEEIN.ActiveRow.Cells("HIL").Value = ""
            MEEIN.ActiveRow.Cells("EP_").Value = ""
            MEEIN.ActiveRow.Cells("GP_").Value = ""
        End If

        ' Colouring and moving to the next row happen only after the EIN column was edited.
        Select Case MEEIN.ActiveCell.Column.Key
            Case "EIN"
            Case Else
                Exit Sub
        End Select

        MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
        MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
        ' The old index shows later whether moving to the next row succeeded.
        Dim AlterIndex As Integer = MEEIN.ActiveRow.Index
        Try
            ' On the last row, Rows(Index + 1) throws and the error is ignored, so the active row
            ' stays the same.
            MEEIN.Rows(MEEIN.ActiveRow.Index + 1).Activated = True
        Catch ex As Exception

        End Try
        ' KeineEvents stays True while cells are activated and filled in code below, and is reset
        ' at the end.
        KeineEvents = True
        ' Picks the first of ST5, ST4, ST3, ST2, ST1 whose G_OZST count is above zero, falling
        ' back to POS. Only ST1 is also selected.
        If G_OZST5 > 0 Then
            MEEIN.ActiveRow.Cells("ST5").Activated = True
        ElseIf G_OZST4 > 0 Then
            MEEIN.ActiveRow.Cells("ST4").Activated = True
        ElseIf G_OZST3 > 0 Then
            MEEIN.ActiveRow.Cells("ST3").Activated = True
        ElseIf G_OZST2 > 0 Then
            MEEIN.ActiveRow.Cells("ST2").Activated = True
        ElseIf G_OZST1 > 0 Then
            MEEIN.ActiveRow.Cells("ST1").Activated = True
            MEEIN.ActiveRow.Cells("ST1").Selected = True
        Else
            MEEIN.ActiveRow.Cells("POS").Activated = True
        End If
        ' Unlike the carry-down above, this overwrites the new row's keys even when they hold
        ' values. It runs only when the row actually changed.
        If MEEIN.ActiveRow.Index > 0 AndAlso MEEIN.ActiveRow.Index <> AlterIndex Then
            MEEIN.ActiveRow.Cells("ST5").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST5").Value
            MEEIN.ActiveRow.Cells("ST4").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST4").Value
            MEEIN.ActiveRow.Cells("ST3").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST3").Value
            MEEIN.ActiveRow.Cells("ST2").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST2").Value
            MEEIN.ActiveRow.Cells("ST1").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("ST1").Value
            MEEIN.ActiveRow.Cells("POS").Value = MEEIN.Rows(MEEIN.ActiveRow.Index - 1).Cells("POS").Value
        End If
        KeineEvents = False
    End Sub

    Private Sub MEEIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MEEIN.KeyDown


        ' In mode "A", Tab, Enter and Down move with NextCell and Up with PrevCell. EIN is then
        ' activated in whichever row is active, and edit mode is re-entered. Every other key is
        ' left to the grid.
        If AufsetzenMit = "A" Then
            If e.KeyCode = Windows.Forms.Keys.Tab Or e.KeyCode = Windows.Forms.Keys.Enter Then
                MEEIN.PerformAction(UltraGridAction.NextCell, True, True)
                MEEIN.ActiveRow.Cells("EIN").Activated = True
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            End If

            If e.KeyCode = Keys.Down Then
                MEEIN.PerformAction(UltraGridAction.NextCell, True, True)
                MEEIN.ActiveRow.Cells("EIN").Activated = True
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            End If

            If e.KeyCode = Keys.Up Then
                MEEIN.PerformAction(UltraGridAction.PrevCell, True, True)
                MEEIN.ActiveRow.Cells("EIN").Activated = True
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            End If
            Exit Sub
        End If

        ' Shift+Tab must be checked before the Select, because its KeyValue is still Tab, which
        ' would otherwise move to the next row.
        If e.KeyCode = Windows.Forms.Keys.Tab AndAlso e.Modifiers = Windows.Forms.Keys.Shift Then
            MEEIN.PerformAction(UltraGridAction.PrevRow, True, True)
            MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            e.Handled = True
            Exit Sub
        End If


        Select Case e.KeyValue
            Case Keys.Up
                MEEIN.PerformAction(UltraGridAction.PrevRow, True, True)
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Right, Left, End and Home are not marked handled, so the grid keeps its own
            ' behaviour for them.
            Case Keys.Right
            Case Keys.Left
            ' Page keys move one cell at a time, while the arrow keys, Tab and Enter move one row.
            Case Keys.PageDown
                MEEIN.PerformAction(UltraGridAction.NextCell, True, True)
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.PageUp
                MEEIN.PerformAction(UltraGridAction.PrevCell, True, True)
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                MEEIN.PerformAction(UltraGridAction.NextRow, True, True)
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Tab
                MEEIN.PerformAction(UltraGridAction.NextRow, True, True)
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Enter
                MEEIN.PerformAction(UltraGridAction.NextRow, True, True)
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.End
            Case Keys.Home
        End Select


    End Sub

End Class
