' Routes each Click event from the F8 control on this form straight to L_SPEICHERN.
Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click

        L_SPEICHERN()

    End Sub

End Class
