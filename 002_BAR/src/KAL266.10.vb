' Highlights the F7 and F8 function-key controls while the mouse is over them, and restores F5, F7
' and F8 when it leaves. Enter sets colour FTAbs, a fresh bold font and focus; leave resets colour
' FTAbi and font FTAf0, then disposes the replaced font so each hover font is freed once.
Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionstasten Highlightning bei Mouse Over"

    Private Sub F5_MouseLeave(sender As Object, e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        Dim oldFont As Font = F5.Font
        F5.Font = FTAf0
        ' The old font is disposed only when it differs from FTAf0, so the shared font stays
        ' usable if leave runs twice with no enter between.
        If oldFont IsNot FTAf0 Then oldFont.Dispose()
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' A new 8-point bold font from FTAfx on every enter; MouseLeave swaps FTAf0 back and
        ' disposes it.
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        Dim oldFont As Font = F7.Font
        F7.Font = FTAf0
        If oldFont IsNot FTAf0 Then oldFont.Dispose()
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        Dim oldFont As Font = F8.Font
        F8.Font = FTAf0
        If oldFont IsNot FTAf0 Then oldFont.Dispose()
    End Sub

#End Region


End Class
