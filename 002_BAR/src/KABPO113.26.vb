' F7 acts as a back step: it first hides an open SUPOS panel, otherwise drops ebene from 2 to 1
' and redisplays, otherwise signs out and closes the form.
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        Me.F7.BackColor = F7Farbe
        Me.Refresh()
        ' The short pause after Refresh lets the pressed color show before it is reset.
        System.Threading.Thread.Sleep(100)
        Me.F7.BackColor = F7_FARBE_H
        If SUPOS.Visible = True Then
            SUPOS.Visible = False
            SUPOS.Text = ""
            OZANZ.Show()
            FIANZ.Hide()
        Else
            OZ_REF = ""
            If ebene = 2 Then
                ebene = 1
                L_SCHALTEN()
                L_ANZ_OZ(LEPO)
                H_POS.Focus()
            Else
                L_ABMELDEN(AppVar.BENUTZER)
                RTF_TEXT.Dispose()
                Me.Close()
            End If
        End If
    End Sub
End Class
