' A text-editing dialog: the caller passes initial text, a length cap, a title and a multiline
' flag through Eingangsdaten before showing it. OK or F8 copies the edited text into RueckText and
' closes with DialogResult.OK. Ende or F7 closes with Cancel. F1 is swallowed. Setup errors go to
' Fehlermeldung instead of propagating.
Partial Public Class GLTEXTVERW
    Public RueckText As String
    Dim KeineEvents As Boolean = True

    Public Sub Eingangsdaten(ByVal ue_Text As String, ByVal ue_MaxLaenge As Integer, ByVal ue_FormTitel As String, Optional ByVal ue_MultiLine As Boolean = True)
        Try
            uteText.Text = ue_Text
            ' A zero or negative length leaves the control's current MaxLength in place.
            If ue_MaxLaenge > 0 Then uteText.MaxLength = ue_MaxLaenge
            ' A blank or whitespace-only title keeps the form's existing caption.
            If ue_FormTitel.Trim <> "" Then Me.Text = ue_FormTitel
            uteText.Multiline = ue_MultiLine
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Returning True marks F1 as handled, so the key goes no further.
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

    Private Sub GLTEXTVERW_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Cursor = Cursors.WaitCursor

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        Call InitPGM()

        KeineEvents = False


        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' RueckText is assigned only here, so after Cancel it keeps its previous value.
        RueckText = uteText.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
