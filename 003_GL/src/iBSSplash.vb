' Shows a status text on the splash label, then processes pending window messages so it repaints
' at once.
Partial Public Class iBSSplash

    Public Sub Anzeigen(ByVal ue_Text As String)
        Try
            Me.lblText.Text = ue_Text
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ' Any exception goes to Fehlermeldung and is not rethrown, so the caller carries on.
            Dim objFehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

End Class
