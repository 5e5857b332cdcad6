' Lets the user pick a colour for the current company record and keeps the chosen colour name as
' the button's back colour and in its Tag.
Imports CYLARIA.ENTW.iBS.iBSTypes

Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLFIRMA
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub btnFarbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFarbe.Click

        Dim FarbFrm As FarbAuswahl = Nothing
        Try

            If KeineEvents Then Exit Sub
            If dtGLFIRMA.Rows.Count = 0 Then Exit Sub

            ' Below level 2, the handler continues only when uneFIRMA is positive, after setting
            ' level 2 and calling Ebene; otherwise it exits without showing a dialog.
            If Me.iBSEbene < 2 Then
                If CLng(uneFIRMA.Value) > 0 Then
                    Me.iBSEbene = 2
                    Me.Ebene()
                Else
                    Exit Sub
                End If

            End If

            FarbFrm = New FarbAuswahl

            If FarbFrm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                btnFarbe.Appearance.BackColor = System.Drawing.Color.FromName(DirectCast(FarbFrm, FarbAuswahl).RausFarbname)
                btnFarbe.Tag = DirectCast(FarbFrm, FarbAuswahl).RausFarbname
            Else
                ' Any result but OK, cancel included, clears the colour and the Tag instead of
                ' keeping the previous choice.
                btnFarbe.Appearance.BackColor = System.Drawing.Color.Empty
                btnFarbe.Tag = ""
            End If


        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim Fehl As New Fehlermeldung(st, ex, False, "")
        Finally
            ' The dialog is closed and disposed here, so this happens on success, on cancel and on
            ' an exception alike.
            If Not FarbFrm Is Nothing Then
                FarbFrm.Close()
                FarbFrm.Dispose()
            End If
        End Try
    End Sub

End Class
