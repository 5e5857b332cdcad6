Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Control-Funktionen"
    Private Sub F7_MouseEnter(sender As Object, e As System.EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = FTAbs
        Me.F7.Font = New System.Drawing.Font(FTAfx, 8.0F, FontStyle.Bold)
        ' Hovering also pulls keyboard focus away from whichever field was being edited.
        Me.F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As System.EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = FTAbi
        ' Restores the shared normal font in place of the bold one set on enter.
        Me.F7.Font = FTAf0
    End Sub
#End Region
End Class
