Partial Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' ReSharper disable UnusedParameter.Local
    Private Sub F11_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F11.MouseLeave

        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter

        F12.ForeColor = FTAbs
        ' One bold 8-point font is built once and reused on each entry.
        F12.Font = L_HOVERFONT()
        ' Keyboard focus follows the pointer, so key presses go to the highlighted button.
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave

        ' Restores the same resting colour and font as F11.
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ' ReSharper restore UnusedParameter.Local

    Private HoverFont As Font

    Private Function L_HOVERFONT() As Font

        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        Return HoverFont

    End Function
End Class
