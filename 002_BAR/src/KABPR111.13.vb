' Handles keyboard and mouse input on the PRANZ grid. Navigation keys become grid actions. Enter
' leads to L_ANZ_PRO, and clicks and double-clicks lead to L_PR_AKT("N") only when the tsm_ENTER
' menu item is checked; Enter also calls L_PR_AKT("N") in that case. A shared ScrollenAktiv flag
' is set by scroll events and cleared before row activation, which lets the click handlers skip
' the one click that follows a scroll. Row and cell activation set ebene to 1 and call L_SCHALTEN,
' and the handlers that test StartMerker or StartBatch return at once while either is set.
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub PRANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PRANZ.KeyDown
        ' While StartMerker is set, no key is intercepted, so the grid keeps its default key
        ' handling.
        If StartMerker Then Return
        ' Cursor nach oben
        Select Case e.KeyValue
            Case Keys.Up
                ' Each navigation key maps to one grid action and is marked handled, so the grid
                ' does not also process it and move a second time.
                Me.PRANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
                ' Cursor nach unten
            Case Keys.Down
                Me.PRANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
                ' Tabulatorschritt 1 Cursor nach rechts
            Case Keys.Right
                Me.PRANZ.PerformAction(UltraGridAction.NextCell, False, False)
                e.Handled = True
                ' Tabulatorschritt 1 Cursor nach links
            Case Keys.Left
                Me.PRANZ.PerformAction(UltraGridAction.PrevCell, False, False)
                e.Handled = True
            Case Keys.PageDown
                Me.PRANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                Me.PRANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                Me.PRANZ.PerformAction(UltraGridAction.FirstCellInBand, False, False)
                e.Handled = True
            Case Keys.End
                Me.PRANZ.PerformAction(UltraGridAction.LastCellInBand, False, False)
                e.Handled = True
            Case Keys.Enter
                Try
                    ' Enter copies the active row's NUMMER, trimmed, into H_NUMMER and passes it
                    ' to L_ANZ_PRO.
                    Me.H_NUMMER.Value = GL.GLModule.iBSStr(Me.PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    L_ANZ_PRO(Me.H_NUMMER.Value)
                Catch ex As Exception
                    ' If there is no active row, the lookup throws, and L_ANZ_PRO still runs with
                    ' whatever H_NUMMER already holds.
                    L_ANZ_PRO(Me.H_NUMMER.Value)
                End Try
                If Me.tsm_ENTER.Checked Then
                    L_PR_AKT("N")
                End If
                ' Focus moves to H_NUMMER after Enter whether or not L_PR_AKT ran.
                Me.H_NUMMER.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub PRANZ_AfterColRegionScroll(sender As Object, e As ColScrollRegionEventArgs) Handles PRANZ.AfterColRegionScroll
        ' Scroll events set ScrollenAktiv, and BeforeRowActivate clears it.
        ScrollenAktiv = True
    End Sub
    Private Sub PRANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll
        ScrollenAktiv = True
    End Sub
    Private Sub PRANZ_BeforeRowActivate(sender As Object, e As RowEventArgs) Handles PRANZ.BeforeRowActivate
        ScrollenAktiv = False
    End Sub
    Private Sub PRANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PRANZ.MouseDoubleClick
        ' A click or double-click that arrives while ScrollenAktiv is set only clears the flag.
        ' For example, after scrolling, the first click is absorbed and the second click calls
        ' L_PR_AKT when tsm_ENTER is checked.
        If ScrollenAktiv = True Then
            ScrollenAktiv = False
        Else
            If Me.tsm_ENTER.Checked Then
                L_PR_AKT("N")
            End If
        End If
    End Sub
    Private Sub PRANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles PRANZ.ClickCell
        If ScrollenAktiv = True Then
            ScrollenAktiv = False
        Else
            If Me.tsm_ENTER.Checked Then
                L_PR_AKT("N")
            End If
        End If
    End Sub
    Private Sub PRANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles PRANZ.AfterRowActivate
        ' Activations that happen during start-up or batch runs are ignored.
        If StartMerker = True Then Return
        If StartBatch = True Then Return
        If Me.PRANZ.ActiveRow Is Nothing Then Return
        ebene = 1
        L_SCHALTEN()
        Try
            ' Lookup failures are swallowed so that a bad NUMMER cell does not stop row
            ' activation.
            L_ANZ_PRO(GL.GLModule.iBSStr(Me.PRANZ.ActiveRow.Cells("NUMMER").Value).Trim)
        Catch ex As Exception
        End Try
        Try
            If GL.GLModule.iBSStr(Me.PRANZ.ActiveRow.Cells("NUMMER").Value).Trim = "0" Then
                Return
            End If
        Catch ex As Exception
        End Try
        If Me.tsm_ENTER.Checked Then
        End If
    End Sub
    Private Sub PRANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles PRANZ.AfterCellActivate
        If StartMerker = True Then Return
        If StartBatch = True Then Return
        Try
            Try
                ' In VB, comparing a String to Nothing also matches an empty string, so a column
                ' with an empty key returns too. If there is no active cell, the access throws and
                ' the catch returns.
                If Me.PRANZ.ActiveCell.Column.Key = Nothing Then Return
            Catch ex As Exception
                Return
            End Try
        Finally
        End Try
        ' The search text box is cleared on every cell activation before L_SCHALTEN runs with
        ' ebene 1.
        Me.tstb_SUEIN.Text = ""
        ebene = 1
        L_SCHALTEN()
    End Sub
End Class
