' Makes CB_SOA and CB_SOK act as a radio pair: clicking never leaves a box cleared, and checking
' one clears the other.
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub CB_SOA_Click(sender As Object, e As EventArgs) Handles CB_SOA.Click
        ' Checked already holds the toggled value here, so False means the click cleared it.
        If CB_SOA.Checked = False Then
            CB_SOA.Checked = True
        Else : CB_SOK.Checked = False
        End If
    End Sub

    Private Sub CB_SOK_Click(sender As Object, e As EventArgs) Handles CB_SOK.Click
        If CB_SOK.Checked = False Then
            CB_SOK.Checked = True
        Else : CB_SOA.Checked = False
        End If
    End Sub

End Class
