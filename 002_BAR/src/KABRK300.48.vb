' Event handlers for an address-entry form. Hovering over B_ERW shows a popup with the AG address
' and hides three labels until the mouse leaves. Clicking B_ERW opens KABAD300 as a modal dialog,
' passes the AG and PL address fields into it, and copies them back after it closes. Each menu
' handler disables this form, shows its dialog, disposes it, and re-enables the form in Finally.
' An exception is reported through Fehlermeldung and exits the handler before any follow-up step
' runs.
Imports GL

Partial Public Class KABRK300
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' The popup's size and position are fixed. The three labels it could cover are hidden here and
  ''' shown again in B_ERW_MouseLeave.
  ''' </summary>
  Private Sub B_ERW_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ERW.MouseEnter
    B_ERW_INFO.Visible = True
    B_ERW_INFO.Width = 200
    B_ERW_INFO.Height = 150
    B_ERW_INFO.Location = New Point(435, 138)
    LB_Bearbeitung.Hide()
    LB_Betrefftext.Hide()
    LB_Drucktext.Hide()

    ' The check reads the Text of AG_ANREDE, but the popup is built from Value. When the
    ' salutation text is empty, its line is left out, so the block starts with NAME1.
    If AG_ANREDE.Text = "" Then
      B_ERW_INFO.Text = AG_NAME1.Value & vbNewLine & AG_NAME2.Value & vbNewLine & AG_NAME3.Value & vbNewLine & AG_NAME4.Value & vbNewLine & AG_STR.Value & vbNewLine & AG_LKZ.Value & " " & AG_PLZ.Value & " " & AG_ORT.Value & vbNewLine & vbNewLine & AG_MAIL.Value
    Else
      B_ERW_INFO.Text = AG_ANREDE.Value & vbNewLine & AG_NAME1.Value & vbNewLine & AG_NAME2.Value & vbNewLine & AG_NAME3.Value & vbNewLine & AG_NAME4.Value & vbNewLine & AG_STR.Value & vbNewLine & AG_LKZ.Value & " " & AG_PLZ.Value & " " & AG_ORT.Value & vbNewLine & vbNewLine & AG_MAIL.Value
    End If
  End Sub

  Private Sub B_ERW_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ERW.MouseLeave
    B_ERW_INFO.Visible = False
    LB_Bearbeitung.Show()
    LB_Betrefftext.Show()
    LB_Drucktext.Show()
  End Sub

  Private Sub B_ERW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ERW.Click
    ' The switch to level 2 and the L_SCHALTEN call happen only when the form is at level 1, and
    ' they run before the dialog opens.
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If
    Cursor.Current = Cursors.WaitCursor

    Dim BTyp, BNr As Integer
    BTyp = 0
    BNr = 0

    ' For type "R", DD_BKR is split at the first dots. For example, "3.17" gives BTyp 3 and BNr
    ' 17. Indexing Br(1) requires the value to contain at least one dot.
    If DD_TYP.Value = "R" Then
      Dim Br() As String = DD_BKR.Value.split("."c)
      BTyp = iBSInt(Br(0))
      BNr = iBSInt(Br(1))
    End If

    ' Every AG and PL field goes into a matching property on the dialog. The same properties are
    ' read back below, so edits made in KABAD300 replace what was on this form.
    Dim form As BAR.KABAD300
    form = New BAR.KABAD300
    form.KABRK300_AG_ANREDE = AG_ANREDE.Value
    form.KABRK300_AG_NAME1 = AG_NAME1.Value
    form.KABRK300_AG_NAME2 = AG_NAME2.Value
    form.KABRK300_AG_NAME3 = AG_NAME3.Value
    form.KABRK300_AG_NAME4 = AG_NAME4.Value
    form.KABRK300_AG_STR = AG_STR.Value
    form.KABRK300_AG_LKZ = AG_LKZ.Value
    form.KABRK300_AG_PLZ = AG_PLZ.Value
    form.KABRK300_AG_ORT = AG_ORT.Value
    form.KABRK300_AG_MAIL = AG_MAIL.Value
    form.KABRK300_PL_ANREDE = PL_ANREDE.Value
    form.KABRK300_PL_NAME1 = PL_NAME1.Value
    form.KABRK300_PL_NAME2 = PL_NAME2.Value
    form.KABRK300_PL_NAME3 = PL_NAME3.Value
    form.KABRK300_PL_NAME4 = PL_NAME4.Value
    form.KABRK300_PL_STR = PL_STR.Value
    form.KABRK300_PL_LKZ = PL_LKZ.Value
    form.KABRK300_PL_PLZ = PL_PLZ.Value
    form.KABRK300_PL_ORT = PL_ORT.Value
    form.ShowInTaskbar = False
    Try
      Me.Enabled = False
      form.ShowDialog()
      form.Dispose()
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim ff As New Fehlermeldung(st, ex, False)
      ' Exit Sub skips the copy-back below, so the form keeps its old values. Finally still
      ' re-enables it.
      Exit Sub
    Finally
      Me.Enabled = True
    End Try
    ' These assignments overwrite all nineteen fields, whether or not the user changed anything in
    ' the dialog.
    AG_ANREDE.Value = form.KABRK300_AG_ANREDE
    AG_NAME1.Value = form.KABRK300_AG_NAME1
    AG_NAME2.Value = form.KABRK300_AG_NAME2
    AG_NAME3.Value = form.KABRK300_AG_NAME3
    AG_NAME4.Value = form.KABRK300_AG_NAME4
    AG_STR.Value = form.KABRK300_AG_STR
    AG_LKZ.Value = form.KABRK300_AG_LKZ
    AG_PLZ.Value = form.KABRK300_AG_PLZ
    AG_ORT.Value = form.KABRK300_AG_ORT
    AG_MAIL.Value = form.KABRK300_AG_MAIL
    PL_ANREDE.Value = form.KABRK300_PL_ANREDE
    PL_NAME1.Value = form.KABRK300_PL_NAME1
    PL_NAME2.Value = form.KABRK300_PL_NAME2
    PL_NAME3.Value = form.KABRK300_PL_NAME3
    PL_NAME4.Value = form.KABRK300_PL_NAME4
    PL_STR.Value = form.KABRK300_PL_STR
    PL_LKZ.Value = form.KABRK300_PL_LKZ
    PL_PLZ.Value = form.KABRK300_PL_PLZ
    PL_ORT.Value = form.KABRK300_PL_ORT

    AG_NAME1.Focus()
  End Sub

  Private Sub tsm_KADFA900_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KADFA900.Click
    Cursor.Current = Cursors.WaitCursor
    Dim form As KADFA900
    form = New KADFA900
    form.ShowInTaskbar = False
    Try
      Me.Enabled = False
      form.ShowDialog()
      form.Dispose()
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim ff As New Fehlermeldung(st, ex, False)
      Exit Sub
    Finally
      Me.Enabled = True
    End Try
    ' After the settings dialog closes, LADE_USER reloads the user data. ASKText is then emptied
    ' and refilled by ID: T0 carries the notice, T1 to T5 are blank, B0 is the only labelled
    ' button, and BI is set to "!". DollarStatus is reset to 0 before ASK shows the prompt.
    LADE_USER()
    ASKText = ""
    PutItemID(ASKText, "T0", "Die neuen Benutzereinstellungen werden beim nächsten Programmstart aktiviert!")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "")
    PutItemID(ASKText, "T3", "")
    PutItemID(ASKText, "T4", "")
    PutItemID(ASKText, "T5", "")
    PutItemID(ASKText, "B0", "OK")
    PutItemID(ASKText, "B1", "")
    PutItemID(ASKText, "B2", "")
    PutItemID(ASKText, "B3", "")
    PutItemID(ASKText, "B4", "")
    PutItemID(ASKText, "B5", "")
    PutItemID(ASKText, "BI", "!")
    DollarStatus = 0
    ASK()
  End Sub

  ''' <summary>
  ''' This follows the same modal pattern as above, with no follow-up step after the dialog closes.
  ''' </summary>
  Private Sub tsm_KADGL920_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KADGL920.Click
    Cursor.Current = Cursors.WaitCursor
    Dim form As KADGL920
    form = New KADGL920
    form.ShowInTaskbar = False
    Try
      Me.Enabled = False
      form.ShowDialog()
      form.Dispose()
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim ff As New Fehlermeldung(st, ex, False)
      Exit Sub
    Finally
      Me.Enabled = True
    End Try
  End Sub

  Private Sub tsm_GLTRANSLATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLTRANSLATE.Click
    Cursor.Current = Cursors.WaitCursor
    Dim form As GL.GLTRANSLATE
    form = New GL.GLTRANSLATE
    form.ShowInTaskbar = False
    Try
      Me.Enabled = False
      form.ShowDialog()
      form.Dispose()
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim ff As New Fehlermeldung(st, ex, False)
      Exit Sub
    Finally
      Me.Enabled = True
    End Try
  End Sub

  '############################### QUICKY ###############################
  Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
    ' The toolbar button forwards to the menu item, so both routes run tsm_QUICKY_Click.
    tsm_QUICKY.PerformClick()
  End Sub

  Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click

    Dim form As QUICKY
    form = New QUICKY
    ' QUICKY receives this form's Name and a two-line caption.
    form.QUICKY_NAM = Me.Name
    form.QUICKY_BEZ = "300" & vbNewLine & "A l l g e m e i n f a k t u r a"
    form.ShowInTaskbar = False
    Try
      Me.Enabled = False
      form.AutoScroll = True
      form.ShowInTaskbar = False

      form.ShowDialog()
      form.Dispose()
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim ff As New Fehlermeldung(st, ex, False)
      Exit Sub
    Finally
      Me.Enabled = True
    End Try
    ' This step is reached only if the dialog did not throw. With no FolgeProgramm set, focus
    ' returns to H_RNR; otherwise F7 is clicked to continue.
    If FolgeProgramm = "" Then
      H_RNR.Focus()
    Else
      F7.PerformClick()
    End If
  End Sub

End Class
