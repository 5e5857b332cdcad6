' Gives the KA_MA editor its active colors and a status hint when it gains focus, and moves focus
' on to KA_GE when Down or Enter is pressed there.
Option Strict Off
Option Explicit On

Imports iBSG
Imports iBSGL
Imports iBSWC.functions
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.Server
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid


Partial Public Class KAX265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KA_MA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA_MA.Enter
        KA_MA.Appearance.ForeColor = FARBE_AKT_V
        KA_MA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Herstellkosten für Stoff eingeben, dann Enter")
        Refresh()
    End Sub

    Private Sub KA_MA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA_MA.KeyDown
        Select Case e.KeyValue
            ' Up refocuses KA_MA itself, so focus stays where it is.
            Case Keys.Up
                KA_MA.Focus()
            Case Keys.Down
                KA_GE.Focus()
            ' These keys are matched but do nothing, and e.Handled is never set, so the editor's
            ' own handling of them still runs.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                KA_GE.Focus()
            Case Keys.End

        End Select
    End Sub

  
End Class
