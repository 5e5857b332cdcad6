' Gives the form's keyboard navigation from CB_VOR and its function buttons' click feedback,
' briefly recoloring B_AB or B_OK before forwarding to F7 or F8. B_OK also sets LLDesignerAufrufen
' from the mouse button before F8 runs.
Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "UserControls"
#End Region

    Private Sub CB_VOR_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown
        ' Up goes to CB_DRD, while Down and Enter go to B_OK; the other listed keys do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()
            Case Keys.Down
                B_OK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                B_OK.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As System.Object, e As System.EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

#Region "Funktions-Buttons Click"

    Private Sub B_AB_Click(sender As System.Object, e As System.EventArgs) Handles B_AB.Click
        B_AB.BackColor = F7Farbe
        Me.Refresh()
        ' The Refresh before sleeping repaints the pressed color, which stays visible for 200 ms
        ' because the UI thread is blocked.
        Threading.Thread.Sleep(200)
        B_AB.BackColor = F7_FARBE_H
        Me.Refresh()
        F7.PerformClick()
    End Sub

    Private Sub B_OK_MouseDown(sender As Object, e As MouseEventArgs) Handles B_OK.MouseDown
        B_OK.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        B_OK.BackColor = F8_FARBE_H

        Me.Refresh()
        ' Buttons other than left or right leave the flag's previous value.
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False

        End Select
        F8.PerformClick()
    End Sub


#End Region


End Class
