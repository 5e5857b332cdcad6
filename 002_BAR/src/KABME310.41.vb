' Handles one input row of an arithmetic entry form, where E04 takes a number or variable
' reference, R04 an operator and E05 the next operand. Leaving E04 normalises the text, then
' either hands variable patterns to L_ME_AW or checks plain numbers. Typing an operator at the end
' of E04 moves it into R04 and sends focus onward. An "=" operator ends entry by clicking F8.
' DollarStatus, ASKText and KeineTrigger are form state shared with these other routines.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABME310
  Inherits CYLARIA.ENTW.iBS.iBSForm

  Private Sub E04_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E04.Leave
    Dim s1 As String
    Dim p As Integer '--- Anzahl der erlaubten Vorkommastellen
    Dim InhtLen As Integer
    Dim decPoint As Integer
    Dim aWert As Decimal
    Dim zWert As Decimal
    Dim strPositions As String()

    ' Resetting here means any negative DollarStatus seen below can only have come from L_ME_AW
    ' during this call.
    DollarStatus = 0 '--- Variable löschen.

    '-------------------------------------------------------------------------------------------------------------------
    '--- Bei Komma als erstes Zeichen eine Null voranstellen.
    If iBSStr(E04.Value).Trim <> "" Then
      ' Example: ",5" becomes "0,5", and "-,5" becomes "-0,5" through the Replace below, so the
      ' split on the comma always has a digit before it.
      If iBSStr(E04.Value).Trim.Substring(0, 1) = "," Then
        E04.Value = "0" & iBSStr(E04.Value).Trim
      End If
      E04.Value = E04.Value.Replace("-,", "-0,")
      E04.Value = E04.Value.Replace("+,", "+0,")
    End If
    '-------------------------------------------------------------------------------------------------------------------

    '--- Prüfen ob eine Variable gewünscht wurde.
    If E04.Value Like "*#[A-Z]#*" = True Or E04.Value Like "*##[A-Z]#*" = True Or E04.Value Like "*###[A-Z]#*" = True Or E04.Value Like "*####[A-Z]#*" = True Then
      L_ME_AW(CStr(E04.Value))

      '--- Es wurden keine Variablen aufgefunden
      If DollarStatus < 0 Then
        E04.Value = ""
        E04.Focus()
      End If
      Exit Sub
    End If

    s1 = E04.Value

    If s1 = "" Then Exit Sub

    p = 3 '--- Maximal 3 Stellen erlaubt !
    aWert = 999

    If s1 <> "" Then
      ' InhtLen is computed but not read again in this handler.
      InhtLen = s1.Length - 1
      ' A minus anywhere rejects the entry, e.g. "5-" as well as "-5". The warning is shown, the
      ' field is cleared and focus stays here.
      If s1.IndexOf("-") >= 0 Then
        ASKText = ""
        ' The message is built as ASKText items: T0–T5 are text lines, B0–B5 button captions (only
        ' B0 = "OK"), BI = "W". ASK then shows it.
        Call PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.") : Call PutItemID(ASKText, "T1", "") : Call PutItemID(ASKText, "T2", "") : Call PutItemID(ASKText, "T3", "") : Call PutItemID(ASKText, "T4", "") : Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK") : Call PutItemID(ASKText, "B1", "") : Call PutItemID(ASKText, "B2", "") : Call PutItemID(ASKText, "B3", "") : Call PutItemID(ASKText, "B4", "") : Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "W")
        DollarStatus = 0
        ASK()
        E04.Value = ""
        E04.Focus()
        Exit Sub
      End If

      ' Example: "1000" or "999,5" converts above aWert (999) and is rejected before the digit
      ' counts are checked.
      If iBSDec(s1) > aWert Then
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Sie haben einen zu großen Werte eingegeben.") : Call PutItemID(ASKText, "T1", "") : Call PutItemID(ASKText, "T2", "Maximalwert = 999") : Call PutItemID(ASKText, "T3", "") : Call PutItemID(ASKText, "T4", "") : Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK") : Call PutItemID(ASKText, "B1", "") : Call PutItemID(ASKText, "B2", "") : Call PutItemID(ASKText, "B3", "") : Call PutItemID(ASKText, "B4", "") : Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "W")
        DollarStatus = 0
        ASK()
        E04.Value = ""
        E04.Focus()
        Exit Sub
      End If
      '-------------------------------------------------------------------------------------------------------------------
      If s1 <> "" Then
        decPoint = s1.IndexOf(",")

        If decPoint >= 0 Then
          ' "12,345" splits into "12" and "345", both within three digits. "1234,5" fails the
          ' first check. With several commas only the first two parts are examined.
          strPositions = s1.Split(","c)

          If strPositions(0).Length > 3 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sie haben zuviele Vorkommastellen eingegeben.") : Call PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & p & "' Vorkommastellen erlaubt!") : Call PutItemID(ASKText, "T2", "") : Call PutItemID(ASKText, "T3", "") : Call PutItemID(ASKText, "T4", "") : Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK") : Call PutItemID(ASKText, "B1", "") : Call PutItemID(ASKText, "B2", "") : Call PutItemID(ASKText, "B3", "") : Call PutItemID(ASKText, "B4", "") : Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            E04.Value = ""
            E04.Focus()
            Exit Sub
          End If

          If strPositions(1).Length > 3 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.") : Call PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!") : Call PutItemID(ASKText, "T2", "") : Call PutItemID(ASKText, "T3", "") : Call PutItemID(ASKText, "T4", "") : Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK") : Call PutItemID(ASKText, "B1", "") : Call PutItemID(ASKText, "B2", "") : Call PutItemID(ASKText, "B3", "") : Call PutItemID(ASKText, "B4", "") : Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            E04.Value = ""
            E04.Focus()
          End If
        End If
      End If
    End If

    ' Restores the display colours that replace the active colours set when the field was entered.
    E04.Appearance.ForeColor = FARBE_ANZ_V
    E04.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.Refresh()
  End Sub

  Private Sub E04_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles E04.ValueChanged
    Dim InhtLen As Int32

    ' Rewriting E04.Value below raises ValueChanged again. The flag makes that nested call clear
    ' itself and return, so the shortened text is not parsed a second time.
    If KeineTrigger = True Then
      KeineTrigger = False
      Exit Sub
    End If

    ' Operator splitting only happens when FNR is 0 or 30. Any other FNR leaves the typed text
    ' untouched.
    If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
      F8.Enabled = True
    Else
      Exit Sub
    End If

    InhtLen = E04.Text.Length

    ' A single character, even an operator, stays in E04 as typed.
    If InhtLen <= 1 Then Exit Sub

    ' Example: typing "12+" leaves "12" in E04, puts "+" in R04 and moves focus to E05.
    If E04.Text.Substring(InhtLen - 1, 1) = "+" Or E04.Text.Substring(InhtLen - 1, 1) = "-" Or E04.Text.Substring(InhtLen - 1, 1) = "*" Or E04.Text.Substring(InhtLen - 1, 1) = "/" Or E04.Text.Substring(InhtLen - 1, 1) = "=" Then
      KeineTrigger = True
      R04.Value = E04.Text.Substring(InhtLen - 1, 1)
      E04.Value = E04.Text.Substring(0, InhtLen - 1)
      ' With CB_FOWI checked, "=" computes at once via F8 and returns to E01. Otherwise focus goes
      ' to R04, whose Enter handler clicks F8 for "=".
      If R04.Value = "=" Then
        If CB_FOWI.Checked Then
          F8.PerformClick()
          Call E01.Focus()
        Else
          R04.Focus()
        End If
        Exit Sub
      Else
        Call E05.Focus()
      End If
    End If
  End Sub

  Private Sub R04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R04.Enter
    R04.Appearance.ForeColor = FARBE_AKT_V
    R04.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Rechenzeichen")
    Me.Refresh()


    ' Re-entering R04 while it already holds "=" triggers the F8 action again.
    If R04.Value = "=" Then F8.PerformClick()
  End Sub

  Private Sub R04_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R04.KeyDown
    ' Left, Right, End, Home and PageDown are listed without action. Only Up, Down and Enter move
    ' focus.
    Select Case e.KeyValue
      Case Keys.Left
      Case Keys.Right
      Case Keys.End
      Case Keys.Home
      Case Keys.PageDown
      Case Keys.Up
        E04.Focus()
      Case Keys.Down
        E05.Focus()
      Case Keys.Enter
        E05.Focus()
    End Select
  End Sub

  Private Sub R04_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R04.Leave
    ' Accepted operators are + - * / ^ and =, plus an empty field. Anything else shows a warning
    ' and clears R04 while focus still moves on.
    If R04.Value = "+" Then
    ElseIf R04.Value = "-" Then
    ElseIf R04.Value = "*" Then
    ElseIf R04.Value = "/" Then
    ElseIf R04.Value = "^" Then
    ElseIf R04.Value = "=" Then
    ElseIf R04.Value = "" Then
    Else
      ASKText = ""
      Call PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen eingegeben [Nur +,-,*,/,^ und = erlaubt].") : Call PutItemID(ASKText, "T1", "") : Call PutItemID(ASKText, "T2", "") : Call PutItemID(ASKText, "T3", "") : Call PutItemID(ASKText, "T4", "") : Call PutItemID(ASKText, "T5", "")
      Call PutItemID(ASKText, "B0", "OK") : Call PutItemID(ASKText, "B1", "") : Call PutItemID(ASKText, "B2", "") : Call PutItemID(ASKText, "B3", "") : Call PutItemID(ASKText, "B4", "") : Call PutItemID(ASKText, "B5", "")
      Call PutItemID(ASKText, "BI", "W")
      DollarStatus = 0
      ASK()
      R04.Value = ""
    End If

    R04.Appearance.ForeColor = FARBE_ANZ_V
    R04.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.Refresh()

    ' When tsm_KTR is checked and DD_KTR is visible, focus goes to DD_KTR before F8 is run.
    ' Otherwise F8 is enabled and clicked directly.
    If R04.Value = "=" Then
      If tsm_KTR.Checked And DD_KTR.Visible = True Then
        DD_KTR.Focus()
      Else
        F8.Enabled = True
        F8.PerformClick()
      End If
    End If
  End Sub

  Private Sub E05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E05.Enter
    E05.Appearance.ForeColor = FARBE_AKT_V
    E05.Appearance.BackColor = FARBE_AKT_H
    ' The status line shows the current text of B_V05 next to the operand field.
    iBS_SetStatusText("Wert der Variablen: " & B_V05.Text)
    Me.Refresh()

  End Sub

  Private Sub E05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E05.KeyDown
    Select Case e.KeyValue
      Case Keys.Left
      Case Keys.Right
      Case Keys.End
      Case Keys.Home
      Case Keys.PageDown
      Case Keys.Up
        E04.Focus()
      Case Keys.Down
        ' L_FO_AUF runs before any routing. With FNR 0 or 30 the next operator field R05 follows.
        ' Otherwise the row ends via DD_KTR, ADRESSE or F8.
        L_FO_AUF()
        If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
          R05.Focus()
        Else
          If tsm_KTR.Checked And DD_KTR.Visible = True Then
            DD_KTR.Focus()
          ElseIf tsm_TERM_ADR.Checked Then
            ADRESSE.Focus()
          Else
            F8.Enabled = True
            F8.PerformClick()
          End If
        End If
      Case Keys.Enter
        ' Unlike Down, Enter does not check tsm_TERM_ADR, so with FNR not 0 or 30 it goes to
        ' DD_KTR or straight to F8.
        L_FO_AUF()
        If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
          R05.Focus()
        Else
          If tsm_KTR.Checked And DD_KTR.Visible = True Then
            DD_KTR.Focus()
          Else
            F8.Enabled = True
            F8.PerformClick()
          End If
        End If
    End Select
  End Sub

End Class
