' Validates and routes keyboard input for a calculator-style entry on the form: a first number
' (E01), an operator (R01) and a second value (E02). Typing a trailing operator into E01 moves it
' into R01, and "=" or leaving the last field can trigger F8. The formula number in FNR changes
' the rules: which operators are allowed and whether operator splitting happens at all. The shared
' KeineTrigger flag suppresses the ValueChanged event that the handler's own edit of E01 raises.
' Each rejected entry clears the field and fills ASKText with keyed texts and buttons before ASK
' is called.
Imports GL

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub E01_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E01.Leave
        Dim BEDT As String
        Dim IEDT As Integer
        Dim MAX1 As Decimal
        ' DollarStatus is reset here so that only L_ME_AW inside the loop below can make it
        ' negative; a stale negative value would otherwise clear the field at once.
        DollarStatus = 0
        If iBSStr(E01.Value).Trim <> "" Then
            ' A value starting with a comma gets a leading zero, so ",5" becomes "0,5"; the same
            ' is done after a sign on the next two lines.
            If iBSStr(E01.Value).Trim.Substring(0, 1) = "," Then E01.Value = "0" & iBSStr(E01.Value).Trim
            E01.Value = E01.Value.Replace("-,", "-0,")
            E01.Value = E01.Value.Replace("+,", "+0,")
        End If
        ' Repeats while the text has one to four digits, then an uppercase letter, then a digit,
        ' such as "12K3". L_ME_AW is given the value on each pass, and a negative DollarStatus
        ' afterwards clears the field and ends the handler.
        Do While (E01.Value Like "*#[A-Z]#*") = True Or (E01.Value Like "*##[A-Z]#*") = True Or (E01.Value Like "*###[A-Z]#*") = True Or (E01.Value Like "*####[A-Z]#*") = True
            L_ME_AW(E01.Value)
            If DollarStatus < 0 Then
                E01.Value = ""
                E01.Focus()
                Exit Sub
            End If
        Loop
        BEDT = E01.Value
        If BEDT = "" Then Exit Sub
        ' IEDT is the number of integer digits allowed, and MAX1 is the largest accepted value.
        IEDT = 6
        MAX1 = 999999
        '---------------------------- Pruefung ----------------------------------------------
        If BEDT = "" Then
        Else
            ' Any minus sign rejects the whole entry, including values the lines above normalised
            ' to "-0,".
            If BEDT.IndexOf("-") >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                E01.Value = ""
                E01.Focus()
                Exit Sub
            End If
            ' The upper limit is checked on the value parsed by iBSDec, before the digits are
            ' counted.
            If iBSDec(BEDT) > MAX1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben einen zu großen Werte eingegeben.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Maximalwert = " & 999999)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                E01.Value = ""
                E01.Focus()
                Exit Sub
            End If
            ' The text is split at commas. Element 0 is checked against IEDT, and each later
            ' element against 3 decimal places: "12,3456" gives "12" and "3456", and the length 4
            ' raises the decimal-places message.
            If BEDT.IndexOf(",") >= 0 Then
                Dim strArr As String()
                Dim count As Integer
                strArr = BEDT.Split(",")
                For count = 0 To strArr.Length - 1
                    If count = 0 Then
                        If strArr(count).Length > IEDT Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Sie haben zuviele Vorkommastellen eingegeben.")
                            PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & IEDT & "' Vorkommastellen erlaubt!")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            ' Unlike the checks above, these two messages do not leave the
                            ' handler, so the loop goes on and the display colours below are still
                            ' reset.
                            E01.Value = ""
                            E01.Focus()
                        End If
                    Else
                        If strArr(count).Length > 3 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                            PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & 3 & "' Stellen erlaubt!")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            E01.Value = ""
                            E01.Focus()
                        End If
                    End If
                Next
            End If
        End If

        ' The field returns to its display colours and the status text is cleared once it loses
        ' focus.
        E01.Appearance.ForeColor = FARBE_ANZ_V
        E01.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub E01_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E01.ValueChanged

        ' This handler sets E01.Value itself, which raises this event again. KeineTrigger is set
        ' just before that write, so the nested call only resets the flag and returns.
        If KeineTrigger = True Then
            KeineTrigger = False
            Exit Sub
        End If
        ' Operator splitting runs only for formula 0 or 30; any other formula leaves E01 alone.
        If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
            F8.Enabled = True
        Else
            Exit Sub
        End If
        Dim laenge As Integer
        laenge = E01.Text.Length()
        ' A single typed character is never split, so a lone "-" stays in the field as typed.
        If laenge > 1 Then
            ' If the last character is + - * / or =, it moves into R01 and is removed from E01:
            ' "12+" leaves E01 = "12", R01 = "+", and focus goes to E02.
            If E01.Text.Substring(laenge - 1, 1) = "+" Or E01.Text.Substring(laenge - 1, 1) = "-" Or E01.Text.Substring(laenge - 1, 1) = "*" Or E01.Text.Substring(laenge - 1, 1) = "/" Or E01.Text.Substring(laenge - 1, 1) = "=" Then
                KeineTrigger = True
                R01.Value = E01.Text.Substring(laenge - 1, 1)
                E01.Value = E01.Text.Substring(0, laenge - 1)
                ' For "=", a checked CB_FOWI presses F8 at once and keeps focus on E01; otherwise
                ' focus goes to R01, whose Enter handler presses F8 for "=".
                If R01.Value = "=" Then
                    If CB_FOWI.Checked = True Then
                        F8.PerformClick()
                        E01.Focus()
                        Exit Sub
                    End If
                    R01.Focus()
                    Exit Sub
                End If
                E02.Focus()
            End If
        End If
    End Sub


    Private Sub R01_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R01.Enter
        R01.Appearance.ForeColor = FARBE_AKT_V
        R01.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Me.Refresh()
        F8.Enabled = True
        ' Entering R01 while it already holds "=" presses F8 straight away.
        If R01.Value = "=" Then F8.PerformClick()
    End Sub

    Private Sub R01_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R01.KeyDown
        ' Up goes back to E01, and Down or Enter goes on to E02. The other listed keys do nothing.
        Select Case e.KeyValue
            Case Keys.Up : E01.Focus()
            Case Keys.Down : E02.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : E02.Focus()
            Case Keys.End
        End Select
    End Sub

    Private Sub R01_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R01.Leave
        ' Formula 20 allows only + or -. Any other content, even an empty field, is cleared and
        ' focus is forced back to R01.
        If iBSInt(FNR.Value) = 20 Then
            If R01.Value = "+" Or R01.Value = "-" Then
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen eingegeben [Nur + oder - bei der Formel '20' erlaubt].")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                R01.Value = ""
                R01.Focus()
                Exit Sub
            End If
        End If
        ' Outside formula 20, the allowed values are + - * / ^ =, or an empty field. Anything else
        ' is cleared, but focus is not forced back.
        If R01.Value = "+" Then
        Else
            If R01.Value = "-" Then
            Else
                If R01.Value = "*" Then
                Else
                    If R01.Value = "/" Then
                    Else
                        If R01.Value = "^" Then
                        Else
                            If R01.Value = "=" Then
                            Else
                                If R01.Value = "" Then
                                Else
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen eingegeben [Nur +,-,*,/,^ und = erlaubt].")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    R01.Value = ""
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        R01.Appearance.ForeColor = FARBE_ANZ_V
        R01.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' After "=", a visible DD_KTR with tsm_KTR checked takes focus before anything is run;
        ' otherwise F8 is pressed.
        If R01.Value = "=" Then
            If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                DD_KTR.Focus()
                Exit Sub
            End If
            F8.Enabled = True
            F8.PerformClick()
        End If
    End Sub

    Private Sub E02_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E02.Enter
        E02.Appearance.ForeColor = FARBE_AKT_V
        E02.Appearance.BackColor = FARBE_AKT_H
        ' The status bar names the variable shown in B_V02 while the value is being typed.
        iBS_SetStatusText("Wert der Variablen: " & B_V02.Text)
        Me.Refresh()
    End Sub

    Private Sub E02_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E02.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : E01.Focus()

            Case Keys.Down
                ' L_FO_AUF runs before any focus decision, on both Down and Enter.
                L_FO_AUF()
                ' On Down, only formula 0 jumps to R02. The Enter branch below also jumps there
                ' for formula 30.
                If iBSInt(FNR.Value) = 0 Then R02.Focus() : Exit Select
                ' With E03 hidden, this is the last input field, so the order is: the KTR
                ' dropdown, then ADRESSE if tsm_TERM_ADR is checked, then F8. With E03 visible,
                ' focus moves on to it.
                If E03.Visible = False Then
                    If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                        DD_KTR.Focus()
                        Exit Select
                    End If
                    If tsm_TERM_ADR.Checked = True Then
                        ADRESSE.Focus()
                        Exit Select
                    End If
                    F8.Enabled = True
                    F8.PerformClick()
                Else
                    E03.Focus()
                End If

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                L_FO_AUF()
                If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then R02.Focus() : Exit Select
                ' The Enter path matches the Down path except that it has no ADRESSE step, so with
                ' E03 hidden it goes from the KTR check straight to F8.
                If E03.Visible = False Then
                    If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                        DD_KTR.Focus()
                        Exit Select
                    End If
                    F8.Enabled = True
                    F8.PerformClick()
                Else
                    E03.Focus()
                End If

            Case Keys.End
        End Select
    End Sub

End Class
