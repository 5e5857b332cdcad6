''' <summary>
'''  Formular zum Ändern des Erinnerungszeitpunkts einer Mitteilung
''' </summary>
Partial Public Class GLMITTEILUNGENUHRZEIT
  ''' <summary>
  ''' In and out value of the dialog: the caller may preset a time before showing the form, and it
  ''' is overwritten only when OK passes validation.
  ''' </summary>
  Public ReinRausDatumUhrzeit As Date = Nothing
  ''' <summary>
  ''' Stays True while the form initialises and is cleared only after InitPGM succeeds in Load.
  ''' </summary>
  Private KeineEvents As Boolean = True

  ''' <summary>
  '''  Methode überschreibt die Methode ProcessDialogKey
  ''' </summary>
  ''' <param name="keyData">Keys</param>
  ''' <returns>Boolean</returns>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If keyData = Keys.F1 Then
      ' F1 constructs a telleRioGlobal object, and the key is consumed so it does not reach the
      ' base handling.
      Dim iBSGlob As New telleRioGlobal
      Return True
    End If
    If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
      btnEnde.PerformClick()
      Return True
    End If
    ' F8 is passed on to the base handling while btnOK is disabled.
    If keyData = Keys.F8 AndAlso btnOK.Enabled Then
      btnOK.PerformClick()
      Return True
    End If
    Return MyBase.ProcessDialogKey(keyData)
  End Function

  ''' <summary>
  '''  Ersetzt Return durch Tab
  ''' </summary>
  ''' <param name="msg">Message</param>
  ''' <param name="keyData">Keys</param>
  ''' <returns>Boolean</returns>
  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If keyData = Keys.Enter Then
      ' Enter is turned into Tab only when LParam has exactly this value; any other Enter message
      ' goes to the base handling unchanged.
      If CInt(msg.LParam) = 18612225 Then 'immer (IMMER!) wenn dieses Bit gesetzt ist, ist es da um zu beschreiben, dass es durch Enterdruck entstand...
        SendKeys.Send("{TAB}")
        Return True
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

#Region "Init"

  ''' <summary>
  '''  Prozedur initialisiert die Steuerelemente.
  ''' </summary>
  Private Function InitPGM() As Boolean
    Try
      'aktuelles Datum
      If ReinRausDatumUhrzeit > Nothing Then
        udteERINNERUNG_AB.DateTime = ReinRausDatumUhrzeit
      Else
        udteERINNERUNG_AB.Value = DateAdd(DateInterval.Minute, 5, Now)
      End If
      Return True
    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
      Return False
    End Try
  End Function

#End Region 'Init

#Region "Steuerelementprozeduren"

  Private Sub GLMITTEILUNGENUHRZEIT_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles Me.Load
    Text = Text & " [1.0]"
    tipFTaste.SetToolTip(btnEnde, "F7")
    tipFTaste.SetToolTip(btnOK, "F8")
    ' If initialisation fails, the form closes itself from Load, and KeineEvents stays True.
    If Not InitPGM() Then
      Close()
      Dispose()
      Exit Sub
    End If
    KeineEvents = False
  End Sub

  Private Sub GLMITTEILUNGENUHRZEIT_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
      Handles Me.FormClosing
  End Sub

  Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles btnEnde.Click
    ' Setting DialogResult on a modal form closes it. Escape and F7 also end up here.
    DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles btnOK.Click
    ' An empty date field yields Nothing.
    If udteERINNERUNG_AB.Value Is Nothing Then
      MessageBox.Show("Bitte geben Sie Datum und Uhrzeit ein.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      udteERINNERUNG_AB.Focus()
      Exit Sub
    End If
    ' A time in the past is rejected and the dialog stays open; for example, 9:59 entered at 10:00
    ' fails.
    If udteERINNERUNG_AB.DateTime < Now Then
      MessageBox.Show("Erinnerungszeit muss in der Zukunft liegen.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      udteERINNERUNG_AB.Focus()
      Exit Sub
    End If
    ' The value is only written back after both checks pass, so Cancel leaves the caller's preset
    ' time untouched.
    ReinRausDatumUhrzeit = udteERINNERUNG_AB.DateTime
    DialogResult = Windows.Forms.DialogResult.OK
  End Sub

#End Region 'Steuerelementprozeduren

End Class
