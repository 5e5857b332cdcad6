' A PIN entry dialog. OK copies the typed text into RueckPIN and closes with DialogResult.OK,
' while Ende closes with Cancel, so a caller should read RueckPIN only after an OK result. F7 and
' F8 act as shortcuts for the two buttons, and F1 is swallowed. A checkbox switches the PIN field
' between masked and plain text. On load, InitPGM runs, and if it returns False the form closes
' and disposes itself.
Partial Public Class GLPIN
    ''' <summary>
    ''' Stays at its previous value (initially empty) unless OK is clicked; Cancel never writes it.
    ''' </summary>
    Public RueckPIN As String = ""
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' ProcessDialogKey sees the key before the focused control does, so F7 and F8 work from any
    ''' field; returning True marks the key as handled.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Return True 'Hilfe-Taste abfangen
        ElseIf keyData = Keys.F7 Then
            Me.btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            Me.btnOK.PerformClick()
            Return True
        Else
            ' Any other key falls through to the default dialog handling.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Private Function InitPGM() As Boolean
        Dim myCMD As New Odbc.OdbcCommand

        Try
            Return True
        Catch ex As Exception
            Dim objFehl As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return False
        End Try
    End Function
    Private Sub GLPIN_Load(sender As Object, e As EventArgs) Handles Me.Load
        'ToolTip-Objekt befüllen
        ''F-Tasten-Hilfe am Button anzeigen
        Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
        Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

        ' The tooltips are set before InitPGM, so a failed init still closes a fully built form.
        If InitPGM() = False Then
            Me.Close()
            Me.Dispose()
            Exit Sub
        End If
        KeineEvents = False
    End Sub

    Private Sub GLPIN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        RueckPIN = utePIN.Text
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uchkPINklar_CheckedChanged(sender As Object, e As EventArgs) Handles uchkPINklar.CheckedChanged
        Try
            ' Checked shows the PIN in plain text; unchecked masks each character with an
            ' asterisk.
            If uchkPINklar.Checked = True Then
                utePIN.PasswordChar = ""
            Else
                utePIN.PasswordChar = "*"
            End If
        Catch ex As Exception
            Dim objFehl As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
End Class
