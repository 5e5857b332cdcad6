' Sets the KeineEvents flag to True each time focus leaves the RDANZ control, and never resets it.
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "--- PRIVATE PROPERTIES ---"

#End Region

#Region "--- EVENTS ---"

    Private Sub RDANZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDANZ.Leave
        KeineEvents = True
    End Sub

#End Region

End Class
