' Keyboard and mouse handling for the FOEIN grid. Cursor and paging keys move the active row and
' put cell WE1 or WE2 into edit mode, Insert calls L_EINFG, and a right mouse button press calls
' L_LOESCHEN. The key and click handlers return at once while StartMerker or KeineTrigger is set,
' but the mouse handler checks neither flag. KABME310_FNR decides which cell gets focus after
' paging: 22 picks WE2, any other value picks WE1.
Imports iBS
Imports iBS.DAO
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.UltraChart
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Transaktion.Transaction
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub FOEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FOEIN.KeyDown
        ' Diese Prozedur fängt die Cursortasten ab und steuert sie.

        If StartMerker Then Exit Sub
        If KeineTrigger Then Exit Sub

        ' Falls Key-Down noch vor Vervollständigung eines anschließenden Click-Events abgearbeitet wird,
        ' müssen Tastatureingaben gesperrt werden.
        Select Case e.KeyValue
            Case Keys.Up
                ' Eine Zeile in der Tabbelle wird nach oben navigiert
                ' PerformAction: daraus kann entnommen werden, welcher Art Cursor-Move-Aktion ausgeführt werden soll.
                '                Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow -- a Row up
                '                Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow -- a row down
                FOEIN.PerformAction(UltraGridAction.PrevRow)
                ' e.Handeled: Tastendruck ist jetzt fertig behandelt
                e.Handled = True

            Case Keys.Down
                ' Eine Zeile in der Tabelle wird nach unten navigiert
                FOEIN.PerformAction(UltraGridAction.NextRow)
                ' If the move leaves no active cell, reading ActiveCell.Column throws. The Catch
                ' then leaves the Select before e.Handled is set, so the key press is not marked
                ' handled.
                Try
                    ' Wenn wir in der letzten Spalte stehen,
                    If FOEIN.ActiveCell.Column.Key = "ADR" Then
                        FOEIN.PerformAction(UltraGridAction.NextRow)
                    End If
                Catch ex As Exception
                    Exit Select
                End Try

                e.Handled = True
            Case Keys.PageDown
                ' Paging needs at least one row, because ActiveRow is read right after
                ' FirstRowInBand.
                If FOEIN.Rows.Count = 0 Then Exit Select
                ' Example: with KABME310_FNR = 22 the first row's WE2 cell is edited. With 23 or
                ' any other value it is WE1, so the 23 branch and the Else branch behave alike.
                If KABME310_FNR = 22 Then
                    FOEIN.PerformAction(UltraGridAction.FirstRowInBand)
                    ' With no rows in the band, ActiveRow would be Nothing, so the case exits
                    ' before reaching this.
                    FOEIN.ActiveRow.Cells("WE2").Activated = True
                    FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                Else
                    If KABME310_FNR = 23 Then
                        FOEIN.PerformAction(UltraGridAction.FirstRowInBand)
                        FOEIN.ActiveRow.Cells("WE1").Activated = True
                        FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                    Else
                        FOEIN.PerformAction(UltraGridAction.FirstRowInBand)
                        FOEIN.ActiveRow.Cells("WE1").Activated = True
                        FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                    End If
                End If
            Case Keys.PageUp
                ' Mirrors PageDown but jumps to the last row of the band, with the same choice of
                ' WE2 for 22 and WE1 otherwise.
                If FOEIN.Rows.Count = 0 Then Exit Select
                If KABME310_FNR = 22 Then
                    FOEIN.PerformAction(UltraGridAction.LastRowInBand)
                    FOEIN.ActiveRow.Cells("WE2").Activated = True
                    FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                Else
                    If KABME310_FNR = 23 Then
                        FOEIN.PerformAction(UltraGridAction.LastRowInBand)
                        FOEIN.ActiveRow.Cells("WE1").Activated = True
                        FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                    Else
                        FOEIN.PerformAction(UltraGridAction.LastRowInBand)
                        FOEIN.ActiveRow.Cells("WE1").Activated = True
                        FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                    End If
                End If
            ' Enter behaves exactly like Down, including the extra step past ADR and the exit
            ' without marking the key handled when no cell is active.
            Case Keys.Enter
                FOEIN.PerformAction(UltraGridAction.NextRow)
                Try
                    If FOEIN.ActiveCell.Column.Key = "ADR" Then
                        FOEIN.PerformAction(UltraGridAction.NextRow)
                    End If
                Catch ex As Exception
                    Exit Select
                End Try
                e.Handled = True
            Case Keys.Insert
                ' The next line reads FOEIN.ActiveRow, so L_EINFG has to leave a row active.
                ' Otherwise accessing Cells raises a NullReferenceException outside any Try.
                L_EINFG()
                FOEIN.ActiveRow.Cells("WE1").Activated = True
                FOEIN.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True
            ' Any other key is not marked handled here, so the grid processes it normally.
            Case Else
        End Select
    End Sub


    Private Sub FOANZ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FOEIN.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                ' Every right-button press in FOEIN calls L_LOESCHEN, whatever StartMerker or
                ' KeineTrigger hold and wherever in the grid the press lands.
                L_LOESCHEN()
            ' A left-button press takes no action in this handler.
            Case MouseButtons.Left
        End Select
    End Sub

    Private Sub FOEIN_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles FOEIN.ClickCell
        If StartMerker Then Exit Sub
        If KeineTrigger Then Exit Sub
        ' After these guards the handler returns without further action, so a cell click only gets
        ' the grid's default behaviour.
        If FOEIN.ActiveRow Is Nothing Then Exit Sub
    End Sub

End Class
