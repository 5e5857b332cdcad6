' Validates and navigates the third value field (E03), its operator field (R03) and the entry into
' the fourth value field (E04). When E03 loses focus, decimal-comma input is normalised, and
' digit-letter-digit text goes to L_ME_AW; other values are checked for sign, range and digit
' counts, with ASK warning dialogs built through PutItemID. When FNR is 0 or 30, typing an
' operator at the end of E03 moves it into R03, and "=" ends in an F8 click. KeineTrigger lets one
' change event be skipped, and BAR_Global.DollarStatus is reset before each dialog and read after
' L_ME_AW.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub E03_Leave(sender As Object, e As System.EventArgs) Handles E03.Leave
        Dim A As String
        Dim N As Integer
        Dim M As Decimal

        DollarStatus = 0

        'ANFANG FÜR ERARBEITETE TEILMENGE BAU OBJEKTGRUPPE WOHNGEB
        If iBSStr(E03.Value).Trim() <> "" Then
            ' A leading comma gets a zero in front, so ",5" becomes "0,5"; the Replace calls below
            ' do the same after a sign, turning "-,5" into "-0,5".
            If iBSStr(E03.Value).Trim().Substring(0, 1) = "," Then
                E03.Value = "0" + iBSStr(E03.Value).Trim()
            End If
            E03.Value = E03.Value.Replace("-,", "-0,")
            E03.Value = E03.Value.Replace("+,", "+0,")
        End If

        ' The body always ends in Exit Sub, so this runs at most once and acts as an If. It
        ' matches a digit, a letter in the A-Z range and a digit in a row, as in "12A3". Such text
        ' goes to L_ME_AW instead of the numeric checks below, and a negative
        ' BAR_Global.DollarStatus afterwards clears the field.
        Do While (E03.Value Like "*#[A-Z]#*" = True) Or (E03.Value Like "*##[A-Z]#*" = True) Or (E03.Value Like "*###[A-Z]#*" = True) Or (E03.Value Like "*####[A-Z]#*" = True)
            Call L_ME_AW(CStr(E03.Value))
            If BAR_Global.DollarStatus < 0 Then
                E03.Value = ""
                E03.Focus()
            End If
            Exit Sub
        Loop
        'ENDE FÜR ERARBEITETE TEILMENGE
        A = E03.Value
        If A = "" Then
            Exit Sub
        End If
        ' N only feeds the integer-digit message. M is the upper bound for iBSDec(A), so "1000" is
        ' rejected while "999" passes.
        N = 3
        M = 999
        If A <> "" Then
            ' Any minus sign is rejected, even one the normalisation above produced, as in "-0,5".
            If A.IndexOf("-") >= 0 Then
                BAR_Global.ASKText = ""
                ' Each dialog fills text lines T0 to T5 and buttons B0 to B5, using only T0 (plus
                ' T1 or T2 in some dialogs) and the B0 "OK" button.
                PutItemID(BAR_Global.ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                Call ASK()
                E03.Value = ""
                E03.Focus()
                Exit Sub
            End If
            ' Exit Sub here also skips the comma checks and the colour reset at the end.
            If iBSDec(A) > M Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Sie haben einen zu großen Werte eingegeben.")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "Maximalwert = 999")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                Call ASK()
                E03.Value = ""
                E03.Focus()
                Exit Sub
            End If
        End If
        If A <> "" Then
            If A.IndexOf(",") >= 0 Then
                ' Only T(0) and T(1) are checked, so with "1,2,3" the third piece is ignored. A
                ' trailing comma, as in "12,", gives an empty T(1) that passes.
                Dim T() As String = A.Split(","c)
                ' Neither digit-count check exits. Both test the original A, so "1234,5678" can
                ' show both dialogs in turn even after the first has cleared E03.
                If T(0).Length() > 3 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Sie haben zuviele Vorkommastellen eingegeben.")
                    PutItemID(BAR_Global.ASKText, "T1", "In diesem Feld sind nur '" & N & "' Vorkommastellen erlaubt!")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    Call ASK()
                    E03.Value = ""
                    E03.Focus()
                End If
                ' More than three decimal places is rejected: "12,3456" splits into "12" and
                ' "3456", and length 4 exceeds 3.
                If T(1).Length() > 3 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                    PutItemID(BAR_Global.ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    Call ASK()
                    E03.Value = ""
                    E03.Focus()
                End If
            End If
        End If
        ' Only the dialogs for the digit counts, or a value that passes, reach this reset from
        ' active to display colours.
        E03.Appearance.ForeColor = FARBE_ANZ_V
        E03.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub E03_ValueChanged(sender As Object, e As System.EventArgs) Handles E03.ValueChanged
        ' KeineTrigger makes exactly one run return early and clears itself on the way out.
        If KeineTrigger Then
            KeineTrigger = False
            Exit Sub
        End If
        ' Only FNR 0 or 30 uses the operator workflow. For any other value, F8 is left as it is
        ' and nothing is moved.
        If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
            F8.Enabled = True
        Else
            Exit Sub
        End If
        Dim X As Integer
        X = E03.Text.Length
        ' X > 1 leaves a single character alone, so a lone "-" or "+" stays in E03, while "1-" has
        ' its minus moved out.
        If X > 1 Then
            If (E03.Text.Substring(X - 1, 1) = "+") Or (E03.Text.Substring(X - 1, 1) = "-") Or (E03.Text.Substring(X - 1, 1) = "*") Or (E03.Text.Substring(X - 1, 1) = "/") Or (E03.Text.Substring(X - 1, 1) = "=") Then
                ' The flag is set before E03.Value is rewritten below, so the change event that
                ' rewrite raises returns at once instead of running this handler again.
                KeineTrigger = True
                ' Example: "12+" leaves R03 = "+" and E03 = "12" and focuses E04. "^" is not among
                ' these characters, so it can only be typed into R03 itself.
                R03.Value = E03.Text.Substring(X - 1, 1)
                E03.Value = E03.Text.Substring(0, X - 1)
                If R03.Value = "=" Then
                    ' With CB_FOWI checked, "=" clicks F8 at once and returns to E01. Otherwise
                    ' focus goes to R03, whose Enter handler clicks F8 when it holds "=".
                    If CB_FOWI.Checked Then
                        Call F8.PerformClick()
                        E01.Focus()
                    Else
                        R03.Focus()
                    End If
                Else
                    E04.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub R03_Enter(sender As Object, e As System.EventArgs) Handles R03.Enter
        R03.Appearance.ForeColor = FARBE_AKT_V
        R03.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Rechenzeichen")
        Me.Refresh()
        ' Focus arriving in R03 that already holds "=" triggers F8 right away.
        If R03.Value = "=" Then
            Call F8.PerformClick()
        End If
    End Sub

    Private Sub R03_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles R03.KeyDown
        ' KeyValue holds key codes: 38 up, 40 down, 13 Enter. The other listed keys deliberately
        ' do nothing.
        Select Case e.KeyValue
            Case 38 'PfeilHoch
                E03.Focus()
            Case 40 'PfeilRunter
                E04.Focus()
            Case 39 'PfeilRechts
            Case 37 'PfeilLinks
            Case 34 'SeiteRunter
            Case 36 'Pos1
            Case 13 'Enter
                E04.Focus()
            Case 35 'Ende
        End Select
    End Sub

    Private Sub R03_Leave(sender As Object, e As System.EventArgs) Handles R03.Leave
        ' The allowed set is wider here than in E03_ValueChanged: "^" and an empty operator also
        ' pass.
        If R03.Value = "+" Or R03.Value = "-" Or R03.Value = "*" Or R03.Value = "/" Or R03.Value = "^" Or R03.Value = "=" Or R03.Value = "" Then
        Else
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sie haben ein falsches Rechenzeichen eingegeben [Nur +,-,*,/,^ und = erlaubt].")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            Call ASK()
            R03.Value = ""
        End If
        R03.Appearance.ForeColor = FARBE_ANZ_V
        R03.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
        ' After a valid "=", focus goes to the cost-unit dropdown when it is switched on and
        ' visible. Otherwise F8 is enabled and clicked.
        If R03.Value = "=" Then
            If tsm_KTR.Checked And DD_KTR.Visible Then
                DD_KTR.Focus()
            Else
                F8.Enabled = True
                Call F8.PerformClick()
            End If
        End If
    End Sub

    Private Sub E04_Enter(sender As Object, e As System.EventArgs) Handles E04.Enter
        E04.Appearance.ForeColor = FARBE_AKT_V
        E04.Appearance.BackColor = FARBE_AKT_H
        ' The status bar shows the label text from B_V04 for the variable this field holds.
        Call iBS_SetStatusText("Wert der Variablen: " + B_V04.Text)
        Me.Refresh()
    End Sub

    Private Sub E04_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles E04.KeyDown
        Select Case e.KeyValue
            Case 38 'PfeilHoch
                E03.Focus()
            Case 40 'PfeilRunter
                ' L_FO_AUF runs before any navigation on both Down and Enter.
                Call L_FO_AUF()
                If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
                    R04.Focus()
                Else
                    If E05.Visible = False Then
                        If tsm_KTR.Checked And DD_KTR.Visible Then
                            DD_KTR.Focus()
                            ' Exit Select leaves the handler with focus on DD_KTR, skipping the
                            ' address and F8 steps.
                            Exit Select
                        End If
                        ' Only the Down key checks tsm_TERM_ADR. The Enter branch below goes
                        ' straight to F8.
                        If tsm_TERM_ADR.Checked Then
                            ADRESSE.Focus()
                        Else
                            F8.Enabled = True
                            Call F8.PerformClick()
                        End If
                    Else
                        E05.Focus()
                    End If
                End If
            Case 39 'PfeilRechts
            Case 37 'PfeilLinks
            Case 34 'SeiteRunter
            Case 36 'Pos1
            Case 13 'Enter
                Call L_FO_AUF()
                If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
                    R04.Focus()
                Else
                    If E05.Visible = False Then
                        If tsm_KTR.Checked And DD_KTR.Visible Then
                            DD_KTR.Focus()
                            Exit Select
                        End If
                        F8.Enabled = True
                        Call F8.PerformClick()
                    Else
                        E05.Focus()
                    End If
                End If
            Case 35 'Ende
        End Select
    End Sub

End Class
