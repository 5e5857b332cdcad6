' When the EFB check box gains focus, the form's status text explains that only EFB positions are
' printed.
Imports Infragistics.Win.UltraWinGrid
Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub CB_EFB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EFB.Enter
        MyBase.iBS_SetStatusText("Aktiviert: Es werden nur EFB Posiitonen gedruckt.")
        ' Forces an immediate repaint of the form and its child controls.
        Me.Refresh()
    End Sub

End Class
