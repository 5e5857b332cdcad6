' Drives input into a chain of formula fields on this form, where value fields E02–E05 alternate
' with operator fields R01–R04. Each Enter handler paints its field in the FARBE_AKT colors and
' sets a status text, and each Leave handler restores the FARBE_ANZ colors and clears the status.
' Down arrow or Enter calls L_FO_AUF and then moves focus onward. From a value field, the next
' stop depends on FNR: it is the next operator when FNR is 0, otherwise the next value field, or a
' click on F8 when that field is hidden. Operator fields accept only + - * / ^ = or nothing; any
' other entry is reported through ASK and wiped, and a kept "=" triggers F8's click.
Imports GL

Partial Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' ####################################################    RECHENZEICHEN 1     ####################################################

    Private Sub R01_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R01.Leave

        ' The empty branches accept the six listed operators and an empty field; only other values
        ' reach the Else. The comparison is exact, so "x", "++" or " +" with a space all count as
        ' wrong input.
        If R01.Value = "+" Then
        ElseIf R01.Value = "-" Then
        ElseIf R01.Value = "*" Then
        ElseIf R01.Value = "/" Then
        ElseIf R01.Value = "^" Then
        ElseIf R01.Value = "=" Then
        ElseIf R01.Value = "" Then
        Else
            ' ASKText is emptied first so the dialog holds only the items written below. The
            ' message goes in T0 and the sole caption "OK" in B0, while T1–T5 and B1–B5 are
            ' written explicitly as blanks.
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
            PutItemID(ASKText, "BI", "F")
            ' DollarStatus is set to 0 right before ASK() is called, the same order every operator
            ' field in this file follows.
            DollarStatus = 0
            ASK()
            ' Clearing the rejected operator also means the "=" check further down cannot fire, so
            ' a bad entry never triggers F8.
            R01.Value = ""
        End If

        ' The display colors are restored on every leave, valid or not, replacing the active
        ' colors set when the field was entered.
        R01.Appearance.ForeColor = FARBE_ANZ_V
        R01.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' This check runs after validation, so only an accepted "=" gets here. F8 is switched on
        ' and clicked from inside the leave event, which ends input without the user pressing F8.
        If R01.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If

    End Sub

    ' -----------------------------------------------------------------------------------------------------------------------------------

    Private Sub E02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E02.Enter

        E02.Appearance.ForeColor = FARBE_AKT_V
        E02.Appearance.BackColor = FARBE_AKT_H

        ' The hint pairs field E02 with the value of the separate control V02, read at the moment
        ' focus arrives.
        iBS_SetStatusText("Wert der Variablen: " & V02.Value)
        Refresh()

    End Sub

    Private Sub E02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E02.KeyDown

        ' Only 38 (up), 40 (down) and 13 (Enter) do anything here. The cases for 39, 37, 34, 36
        ' and 35 are empty, so those keys get no handling from this method.
        Select Case e.KeyValue

            Case 38 ' 1 Zeile nach oben = Pfeil Hoch

                ' Up from E02 jumps to E01, not to operator R01, so upward movement skips the
                ' first operator field.
                E01.Focus()

            Case 40 ' 1 Zeile nach unten = Pfeil Runter

                ' L_FO_AUF runs before the next target is chosen, and on both down arrow and
                ' Enter.
                L_FO_AUF()

                ' FNR decides whether operators take part. With FNR at 0, focus goes to R02. With
                ' any other integer, operators are skipped: for example FNR 2 with E03 visible
                ' focuses E03, while the same FNR with E03 hidden clicks F8 instead.
                If iBSInt(FNR.Value) = 0 Then
                    R02.Focus()
                Else
                    If E03.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E03.Focus()
                    End If
                End If

            Case 39 ' 1 Zeichen nach rechts = Pfeil Rechts

            Case 37 ' 1 Zeichen nach links = Pfeil Links

            Case 34 ' Bild nach unten = BildUnten

            Case 36 ' Erste Zeile der Tabelle = Pos1

            ' Enter repeats the down-arrow branch line for line, so a change to one branch has to
            ' be copied to the other.
            Case 13

                L_FO_AUF()

                If iBSInt(FNR.Value) = 0 Then
                    R02.Focus()
                Else
                    If E03.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E03.Focus()
                    End If
                End If

            Case 35 ' Letzte Zeile der Tabelle = Ende

        End Select

    End Sub

    Private Sub E02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E02.Leave

        ' The non-empty test has to come first, because Substring(0, 1) on an empty string throws.
        ' The trimmed value is stored only when it starts with a comma: ",5" becomes "0,5" and "
        ' ,25 " becomes "0,25", while "1,5" or " 7" stay untouched, spaces included.
        If iBSStr(E02.Value).Trim <> "" Then
            If iBSStr(E02.Value).Trim.Substring(0, 1) = "," Then E02.Value = "0" & iBSStr(E02.Value).Trim
        End If

        ' As with the operators, leaving restores the display colors and clears the status text
        ' whatever the content.
        E02.Appearance.ForeColor = FARBE_ANZ_V
        E02.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ' ####################################################    RECHENZEICHEN 2     ####################################################

    Private Sub R02_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R02.Enter

        ' The status hint for operator fields is fixed text and does not read any V control.
        R02.Appearance.ForeColor = FARBE_AKT_V
        R02.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Rechenzeichen")
        Refresh()

    End Sub

    Private Sub R02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R02.KeyDown

        Select Case e.KeyValue

            Case 38 ' 1 Zeile nach oben = Pfeil Hoch

                ' Up from an operator returns to the value field directly above it.
                E02.Focus()

            Case 40 ' 1 Zeile nach unten = Pfeil Runter

                ' From an operator, down and Enter always go to the next value field after
                ' L_FO_AUF. There is no FNR test here, because operators are only reached when FNR
                ' is 0.
                L_FO_AUF()

                E03.Focus()

            Case 39 ' 1 Zeichen nach rechts = Pfeil Rechts

            Case 37 ' 1 Zeichen nach links = Pfeil Links

            Case 34 ' Bild nach unten = BildUnten

            Case 36 ' Erste Zeile der Tabelle = Pos1

            Case 13

                ' Enter behaves exactly like the down arrow here as well.
                L_FO_AUF()

                E03.Focus()

            Case 35 ' Letzte Zeile der Tabelle = Ende

        End Select

    End Sub

    Private Sub R02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R02.Leave

        ' This is the same whitelist as R01, and a failed check leaves R02 empty before the "="
        ' test below.
        If R02.Value = "+" Then
        ElseIf R02.Value = "-" Then
        ElseIf R02.Value = "*" Then
        ElseIf R02.Value = "/" Then
        ElseIf R02.Value = "^" Then
        ElseIf R02.Value = "=" Then
        ElseIf R02.Value = "" Then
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
            PutItemID(ASKText, "BI", "F")
            ' DollarStatus is reset to 0 before ASK(), as in R01_Leave.
            DollarStatus = 0
            ASK()
            R02.Value = ""
        End If

        R02.Appearance.ForeColor = FARBE_ANZ_V
        R02.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' An accepted "=" in the second operator field ends input by triggering F8, just as in
        ' R01_Leave.
        If R02.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If

    End Sub

    ' ####################################################    WERT 1    ####################################################

    Private Sub E03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E03.Enter

        E03.Appearance.ForeColor = FARBE_AKT_V
        E03.Appearance.BackColor = FARBE_AKT_H

        ' E03 shows the value of its partner V03, which follows the same pairing of E and V
        ' numbers.
        iBS_SetStatusText("Wert der Variablen: " & V03.Value)
        Refresh()

    End Sub

    Private Sub E03_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E03.KeyDown

        Select Case e.KeyValue

            Case 38 ' 1 Zeile nach oben = Pfeil Hoch

                ' Up from E03 goes to E02 and passes over R02, mirroring E02's jump to E01.
                E02.Focus()

            Case 40 ' 1 Zeile nach unten = Pfeil Runter

                L_FO_AUF()

                ' This is E02's rule moved one step along: R03 when FNR is 0, otherwise E04, or F8
                ' when E04 is hidden.
                If iBSInt(FNR.Value) = 0 Then
                    R03.Focus()
                Else
                    If E04.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E04.Focus()
                    End If
                End If

            Case 39 ' 1 Zeichen nach rechts = Pfeil Rechts

            Case 37 ' 1 Zeichen nach links = Pfeil Links

            Case 34 ' Bild nach unten = BildUnten

            Case 36 ' Erste Zeile der Tabelle = Pos1

            ' Enter duplicates the down branch, including the FNR and visibility checks.
            Case 13

                L_FO_AUF()

                If iBSInt(FNR.Value) = 0 Then
                    R03.Focus()
                Else
                    If E04.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E04.Focus()
                    End If
                End If

            Case 35 ' Letzte Zeile der Tabelle = Ende

        End Select

    End Sub

    Private Sub E03_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E03.Leave

        ' Applies the same leading-comma fix as E02_Leave, under the same non-empty guard.
        If iBSStr(E03.Value).Trim <> "" Then
            If iBSStr(E03.Value).Trim.Substring(0, 1) = "," Then E03.Value = "0" & iBSStr(E03.Value).Trim
        End If

        E03.Appearance.ForeColor = FARBE_ANZ_V
        E03.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ' ####################################################    RECHENZEICHEN 3     ####################################################

    Private Sub R03_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R03.Enter

        ' Paints R03 in the active colors on entry, as R02 does.
        R03.Appearance.ForeColor = FARBE_AKT_V
        R03.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Rechenzeichen")
        Refresh()

    End Sub

    Private Sub R03_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R03.KeyDown

        Select Case e.KeyValue

            Case 38 ' 1 Zeile nach oben = Pfeil Hoch

                ' Up from R03 goes to E03, the value field directly above it.
                E03.Focus()

            Case 40 ' 1 Zeile nach unten = Pfeil Runter

                ' Focus goes to E04 with no check of FNR or of whether E04 is visible.
                L_FO_AUF()

                E04.Focus()

            Case 39 ' 1 Zeichen nach rechts = Pfeil Rechts

            Case 37 ' 1 Zeichen nach links = Pfeil Links

            Case 34 ' Bild nach unten = BildUnten

            Case 36 ' Erste Zeile der Tabelle = Pos1

            Case 13

                L_FO_AUF()

                E04.Focus()

            Case 35 ' Letzte Zeile der Tabelle = Ende

        End Select

    End Sub

    Private Sub R03_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R03.Leave

        ' Uses the same operator whitelist and rejection dialog as R01 and R02.
        If R03.Value = "+" Then
        ElseIf R03.Value = "-" Then
        ElseIf R03.Value = "*" Then
        ElseIf R03.Value = "/" Then
        ElseIf R03.Value = "^" Then
        ElseIf R03.Value = "=" Then
        ElseIf R03.Value = "" Then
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            R03.Value = ""
        End If

        R03.Appearance.ForeColor = FARBE_ANZ_V
        R03.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' A kept "=" in the third operator field triggers F8.
        If R03.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If

    End Sub

    ' ####################################################    WERT 2   ####################################################

    Private Sub E04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E04.Enter

        E04.Appearance.ForeColor = FARBE_AKT_V
        E04.Appearance.BackColor = FARBE_AKT_H

        ' Shows the value of V04 as the hint for E04.
        iBS_SetStatusText("Wert der Variablen: " & V04.Value)
        Refresh()

    End Sub

    Private Sub E04_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E04.KeyDown

        Select Case e.KeyValue

            Case 38 ' 1 Zeile nach oben = Pfeil Hoch

                ' Up from E04 goes to E03 and passes over R03.
                E03.Focus()

            Case 40 ' 1 Zeile nach unten = Pfeil Runter

                L_FO_AUF()

                ' When FNR is 0, R04 comes next. Otherwise the visibility of E05 decides between
                ' focusing it and clicking F8.
                If iBSInt(FNR.Value) = 0 Then
                    R04.Focus()
                Else
                    If E05.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E05.Focus()
                    End If
                End If

            Case 39 ' 1 Zeichen nach rechts = Pfeil Rechts

            Case 37 ' 1 Zeichen nach links = Pfeil Links

            Case 34 ' Bild nach unten = BildUnten

            Case 36 ' Erste Zeile der Tabelle = Pos1

            ' Enter again repeats the down-arrow branch.
            Case 13

                L_FO_AUF()

                If iBSInt(FNR.Value) = 0 Then
                    R04.Focus()
                Else
                    If E05.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E05.Focus()
                    End If
                End If

            Case 35 ' Letzte Zeile der Tabelle = Ende

        End Select

    End Sub

    Private Sub E04_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E04.Leave

        ' The leading comma is completed to "0," in the same way as the other value fields.
        If iBSStr(E04.Value).Trim <> "" Then
            If iBSStr(E04.Value).Trim.Substring(0, 1) = "," Then E04.Value = "0" & iBSStr(E04.Value).Trim
        End If

        E04.Appearance.ForeColor = FARBE_ANZ_V
        E04.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ' ####################################################    RECHENZEICHEN 4     ####################################################

    Private Sub R04_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R04.Enter

        R04.Appearance.ForeColor = FARBE_AKT_V
        R04.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Rechenzeichen")
        Refresh()

    End Sub

    Private Sub R04_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R04.KeyDown

        Select Case e.KeyValue

            Case 38 ' 1 Zeile nach oben = Pfeil Hoch

                ' Up from R04 returns to E04.
                E04.Focus()

            Case 40 ' 1 Zeile nach unten = Pfeil Runter

                ' After L_FO_AUF, R04 sends focus to E05 in every case.
                L_FO_AUF()

                E05.Focus()

            Case 39 ' 1 Zeichen nach rechts = Pfeil Rechts

            Case 37 ' 1 Zeichen nach links = Pfeil Links

            Case 34 ' Bild nach unten = BildUnten

            Case 36 ' Erste Zeile der Tabelle = Pos1

            Case 13

                L_FO_AUF()

                E05.Focus()

            Case 35 ' Letzte Zeile der Tabelle = Ende

        End Select

    End Sub

    Private Sub R04_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R04.Leave

        ' Same whitelist as the other operator fields; anything else is reported and cleared.
        If R04.Value = "+" Then
        ElseIf R04.Value = "-" Then
        ElseIf R04.Value = "*" Then
        ElseIf R04.Value = "/" Then
        ElseIf R04.Value = "^" Then
        ElseIf R04.Value = "=" Then
        ElseIf R04.Value = "" Then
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            R04.Value = ""
        End If

        R04.Appearance.ForeColor = FARBE_ANZ_V
        R04.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' "=" in the last operator field triggers F8 as in the others.
        If R04.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If

    End Sub

    ' ####################################################    WERT 3    ####################################################

    Private Sub E05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E05.Enter

        E05.Appearance.ForeColor = FARBE_AKT_V
        E05.Appearance.BackColor = FARBE_AKT_H

        ' E05 follows the same pattern and shows the value of V05 as its status hint.
        iBS_SetStatusText("Wert der Variablen: " & V05.Value)
        Refresh()

    End Sub

End Class
