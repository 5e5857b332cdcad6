' When the pointer leaves F12, its text color and font are reset to BAR_Global.FTAbi and
' BAR_Global.FTAf0.
Imports CYLARIA.ENTW.iBS
Partial Friend Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        Me.F12.ForeColor = BAR_Global.FTAbi
        Me.F12.Font = BAR_Global.FTAf0
    End Sub
End Class
