''' <summary>
''' Fragt das Passwort des Datenbankbenutzers SDS ab, wenn GLZUORDIBSSDS es nicht aus den
''' Einstellungen entschlüsseln kann. OK gibt DialogResult.OK zurück, das Passwort steht in utePW.
''' </summary>
Public Class GLZuordiBSSDSPW
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPW As New CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePW As New CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnOK As New CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As New CYLARIA.ENTW.iBS.iBSButton

    Public Sub New()
        Text = "Passwort des Benutzers SDS"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(320, 90)
        lblPW.Text = "Passwort"
        lblPW.SetBounds(12, 15, 70, 20)
        utePW.PasswordChar = "*"c
        utePW.SetBounds(90, 12, 215, 21)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(140, 52, 80, 25)
        btnEnde.Text = "Ende"
        btnEnde.DialogResult = DialogResult.Cancel
        btnEnde.SetBounds(225, 52, 80, 25)
        Controls.AddRange(New Control() {lblPW, utePW, btnOK, btnEnde})
        AcceptButton = btnOK
        CancelButton = btnEnde
    End Sub

End Class
