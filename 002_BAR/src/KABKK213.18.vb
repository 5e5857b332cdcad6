' Gives F7 a hover effect: entering sets colour FTAbs, a bold 8-point font from FTAfx and focus;
' leaving restores FTAbi and FTAf0 and releases the bold font.
Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Control-Funktionen"
    ''' <summary>
    ''' Created on mouse enter and disposed on leave, so a new font is made for each hover.
    ''' </summary>
    Private F7HoverFont As System.Drawing.Font

    Private Sub F7_MouseEnter(sender As Object, e As System.EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = FTAbs
        If F7HoverFont Is Nothing Then F7HoverFont = New System.Drawing.Font(FTAfx, 8.0F, FontStyle.Bold)
        Me.F7.Font = F7HoverFont
        Me.F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As System.EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = FTAbi
        ' FTAf0 replaces the bold font before it is disposed, so F7 never keeps a disposed font.
        Me.F7.Font = FTAf0
        If F7HoverFont IsNot Nothing Then
            F7HoverFont.Dispose()
            F7HoverFont = Nothing
        End If
    End Sub
#End Region
End Class
