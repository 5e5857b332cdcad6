' Gives F7 and F8 hover styling: leaving restores BAR_Global's standard colour and font, while
' entering F8 applies a bold font and takes focus.
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABAL220
    Inherits iBSForm

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub

    Private F8HoverFont As Drawing.Font

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = BAR_Global.FTAbs
        ' Reuses an existing hover font, so repeated enters without a leave allocate only one.
        If F8HoverFont Is Nothing Then F8HoverFont = New Drawing.Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        F8.Font = F8HoverFont
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
        ' Disposed only after F8.Font is reset, so F8 never holds a disposed font; clearing the
        ' field lets the next enter recreate it.
        If F8HoverFont IsNot Nothing Then
            F8HoverFont.Dispose()
            F8HoverFont = Nothing
        End If
    End Sub

End Class
