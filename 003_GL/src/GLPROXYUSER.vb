' A dialog with OK and Ende buttons whose only outcome is the DialogResult the caller gets back.
' Escape and F7 trigger Ende, F8 triggers OK only while btnOK is enabled, and F1 is swallowed. One
' specific Enter message is turned into a Tab so that it moves focus. Load appends a fixed suffix
' to the caption and closes the form if InitPGM fails.
Partial Public Class GLPROXYUSER

    Private KeineEvents As Boolean = True

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim iBSGlobal As New telleRioGlobal
            Return True 'Hilfe-Taste abfangen
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 AndAlso btnOK.Enabled = True Then
            Me.btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam matches this exact value is rewritten to Tab; any other
            ' Enter goes on to the base handler.
            If CInt(msg.LParam) = 18612225 Then
                'Tasten-Kombination NUMPAD ENTER
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Try
            Return True
        Catch ex As Exception
            Dim objFehl As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return False
        End Try
    End Function
    Private Sub GLPROXYUSER_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Me.Text & " [1.0]"
        'ToolTip-Objekt befüllen
        ''F-Tasten-Hilfe am Button anzeigen
        Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
        Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

        If InitPGM() = False Then
            Me.Close()
            ' A form shown with ShowDialog is left for its caller to dispose, so disposing here is
            ' limited to the non-modal case.
            If Not Me.Modal Then Me.Dispose()
            Exit Sub
        End If
        KeineEvents = False
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        ' Setting DialogResult on a modal form closes it, so neither button handler calls Close.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
