' Handles keyboard navigation in the EKSAM grid of the KABEN220 form. Shift+Tab or Shift+Up steps
' back one cell. Up and Down move to the same column in the previous or next row. Enter steps
' forward one cell. Escape is routed to the F7 button. After each move the grid is put into edit
' mode so typing goes straight into the new cell, and every other key keeps the grid's default
' handling.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors


Imports iBSGLModule
Imports iBSWindowsControls2

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private Event EKSAM_KeyDown"
    Private Sub EKSAM_KeyDown(sender As Object, e As KeyEventArgs) Handles EKSAM.KeyDown
        ' Modifiers is compared for equality, so only Shift alone matches; Ctrl+Shift+Tab falls
        ' through to the Select below.
        If (e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift) Or (e.KeyCode = Keys.Up AndAlso e.Modifiers = Keys.Shift) Then
            KeineEvents = False
            ' The two True flags tell the grid action that Shift and Ctrl are held down.
            EKSAM.PerformAction(UltraGridAction.PrevCell, True, True)
            EKSAM.PerformAction(UltraGridAction.EnterEditMode, False, False)
            KeineEvents = False
            ' Marking the key handled keeps the grid from applying its own Shift+Tab or Up move on
            ' top of this one.
            e.Handled = True
        Else
            ' KeyValue carries no modifier bits, so Ctrl+Up or Alt+Down also land in these cases.
            Select Case e.KeyValue
                Case Keys.Up
                    ' This reads ActiveCell.Column, so it needs an active cell when Up is pressed.
                    Select Case EKSAM.ActiveCell.Column.Key
                        Case "BEZ"
                            ' PrevRow can leave another cell active, so the cell with the original
                            ' column key is reactivated; for example, Up from column KOS in row 3
                            ' ends on KOS in row 2.
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("BEZ").Activated = True
                        Case "ME_"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("ME_").Activated = True
                        Case "KA_"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("KA_").Activated = True
                        Case "KAB"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("KAB").Activated = True
                        Case "STD"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("STD").Activated = True
                        Case "KOS"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("KOS").Activated = True
                        Case "KOF"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("KOF").Activated = True
                        Case "RAF"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("RAF").Activated = True
                        Case "RAL"
                            EKSAM.PerformAction(UltraGridAction.PrevRow, True, True)
                            EKSAM.ActiveRow.Cells("RAL").Activated = True
                    End Select
                    EKSAM.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Case Keys.Down
                    Select Case EKSAM.ActiveCell.Column.Key
                        Case "BEZ"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("BEZ").Activated = True
                        Case "ME_"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("ME_").Activated = True
                        Case "KA_"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("KA_").Activated = True
                        Case "KAB"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("KAB").Activated = True
                        Case "STD"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("STD").Activated = True
                        Case "KOS"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("KOS").Activated = True
                        Case "KOF"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("KOF").Activated = True
                        Case "RAF"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("RAF").Activated = True
                        Case "RAL"
                            EKSAM.PerformAction(UltraGridAction.NextRow, True, True)
                            EKSAM.ActiveRow.Cells("RAL").Activated = True
                    End Select
                    ' Handled is set so the grid's default Down handling does not move a second
                    ' row.
                    EKSAM.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ' These cases have empty bodies and leave Handled unset, so the grid and its
                ' editors process these keys exactly as they would any unlisted key.
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.PageUp
                Case Keys.Enter
                    ' Enter is not marked handled, so after this move the key still reaches the
                    ' grid's own processing.
                    EKSAM.PerformAction(UltraGridAction.NextCell, True, True)
                    EKSAM.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Case Keys.Tab
                Case Keys.Escape
                    ' Escape runs whatever the F7 button's Click handler does, and the key is
                    ' consumed so the grid does not also cancel its edit.
                    F7.PerformClick()
                    e.Handled = True
                Case Keys.End
                Case Keys.Home
                Case Keys.IMEConvert
                Case Keys.IMENonconvert
                Case Keys.IMEAccept
                Case Keys.IMEModeChange
                Case Keys.Space
            End Select
        End If
    End Sub
#End Region
End Class
