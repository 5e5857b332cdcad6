' When the mouse pointer leaves F12, sets its text color and font to FTAbi and FTAf0.
Partial Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

End Class
