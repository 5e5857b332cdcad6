' Handles editing and keyboard navigation in the OZANZ grid, where only the VAME and EP_ZIEL
' columns are checked after each edit. When an edit leaves a cell, the value is refused with a
' warning dialog if the row has no LVME entry; otherwise a changed value is reformatted and, if
' tsm_DYRE is checked, L_RECHNEN is run. Key handling moves the active cell itself and then puts
' the cursor back into editing in the column it started in, so typing continues in the same column
' on the new row.
Option Explicit On

Imports GL

Partial Class KABOP220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterExitEditMode
        ' While StartMerker is set, edits are ignored, so nothing is validated, reformatted or
        ' recalculated.
        If StartMerker = True Then
            Exit Sub
        End If
        Select Case OZANZ.ActiveCell.Column.Key
            Case "VAME"
                ' A value without an LVME entry on the row is refused; an empty input passes this
                ' check and reaches the next test.
                If iBSStr(OZANZ.ActiveRow.Cells("LVME").Value).Trim = "" And iBSStr(OZANZ.ActiveCell.Value).Trim <> "" Then
                    'Mengen-Einheit fehlt
                    ASKText = ""
                    ' The dialog text is built key by key in ASKText, with only T0 and B0 filled,
                    ' before ASK shows it.
                    PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel!")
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
                    DollarStatus = 0
                    ASK()
                    ' The refused input is cleared, so no value stays in a row without LVME.
                    OZANZ.ActiveCell.Value = ""
                    Exit Sub
                End If
                If iBSStr(OZANZ.ActiveRow.Cells("LVME").Value).Trim = "" Then
                    Exit Sub
                End If
                ' Reformatting and recalculation run only when the decimal value differs from
                ' va_akt; an unchanged value is left as typed.
                If va_akt <> iBSDec(OZANZ.ActiveCell.Value) Then
                    If iBSStr(OZANZ.ActiveCell.Value).Trim <> "" Then
                        ' The value is rewritten with three decimals and digit grouping, so 1234.5
                        ' becomes 1,234.500 under a culture that uses a comma for grouping and a
                        ' point for decimals.
                        OZANZ.ActiveCell.Value = iBSDec(OZANZ.ActiveCell.Value).ToString("###,###,##0.000")
                        If tsm_DYRE.Checked = True Then
                            L_RECHNEN()
                        End If
                    End If
                End If
            Case "EP_ZIEL"
                If iBSStr(OZANZ.ActiveRow.Cells("LVME").Value).Trim = "" And iBSStr(OZANZ.ActiveCell.Value).Trim <> "" Then
                    'Mengen-Einheit fehlt
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel!")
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
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveCell.Value = ""
                    Exit Sub
                End If
                If iBSStr(OZANZ.ActiveRow.Cells("EP_ZIEL").Value).Trim = "" Then
                    Exit Sub
                End If
                ' A value equal to EP_KALK, or one that parses to zero, is left unformatted and
                ' triggers no recalculation.
                If iBSDec(OZANZ.ActiveRow.Cells("EP_KALK").Value) <> iBSDec(OZANZ.ActiveCell.Value) And iBSDec(OZANZ.ActiveCell.Value) <> 0 Then
                    If iBSStr(OZANZ.ActiveCell.Value).Trim <> "" Then
                        ' Two decimals here, so 12.5 is shown as 12.50.
                        OZANZ.ActiveCell.Value = iBSDec(OZANZ.ActiveCell.Value).ToString("###,###,##0.00")
                        If tsm_DYRE.Checked = True Then
                            L_RECHNEN()
                        End If
                    End If
                End If
        End Select
    End Sub

    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown
        Dim Spalte As String = ""
        ' The column is noted before any move, because the actions below change the active cell.
        Select Case OZANZ.ActiveCell.Column.Key
            Case "VAME"
                Spalte = "VAME"
            Case "EP_ZIEL"
                Spalte = "EP_ZIEL"
        End Select
        ' The codes are the standard Windows key values: up and down arrows, Enter and Tab all
        ' move one cell down, End and Home jump within the row, and Page Down and Page Up move a
        ' page. Left and right arrows are listed but do nothing here.
        Select Case e.KeyValue
            Case 38
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 40
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 13
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 9
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 35
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
            Case 36
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case 34
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case 33
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case 37
            Case 39
        End Select
        Try
            ' Any column other than VAME, including when no column was noted, lands in EP_ZIEL on
            ' the now active row. Any exception is caught and ignored, so the keypress still
            ' completes.
            If Spalte = "VAME" Then
                OZANZ.ActiveRow.Cells("VAME").Activated = True
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Else
                OZANZ.ActiveRow.Cells("EP_ZIEL").Activated = True
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OZANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.GotFocus
        ' The status line prompts for a position each time the grid gets focus, and the form is
        ' repainted at once so the text shows.
        iBS_SetStatusText("Wählen Sie die Position")
        Me.Refresh()
    End Sub
End Class
