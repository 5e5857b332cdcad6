' The F8 button flashes its highlight colour, then clicks NEU_OK if GB_NEU is visible, otherwise
' calls L_IMPORT.
Partial Friend Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = BAR_Global.F8Farbe
        ' Repaints now so the colour shows during the 200 ms sleep, which blocks the UI thread.
        Refresh()
        System.Threading.Thread.Sleep(200)
        F8.BackColor = BAR_Global.F8_FARBE_H
        Refresh()
        If GB_NEU.Visible = True Then
            NEU_OK.PerformClick()
        Else
            L_IMPORT()
        End If

    End Sub

End Class
