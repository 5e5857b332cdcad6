' Handles keyboard navigation and input tidying for rows five to eight of a form. Each of these
' rows has a value field (E05–E08) and an operator field (R05–R08). Enter and Down call L_FO_AUF
' and then move focus forward. When FNR converts to 0, a value field hands off to its own operator
' field; otherwise operator fields are skipped and focus jumps to the next visible value field, or
' F8 is enabled and clicked. Enter handlers apply active colours and a status hint, and Leave
' handlers restore display colours and clear the hint. Operator fields reject anything but +, -,
' *, /, ^, = or empty, and an accepted "=" fires F8.
Imports GL

Partial Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Keys in the row-five value field. Only Up, Down and Enter act; right, left, page down, Pos1
    ''' and End are listed but do nothing, so the control's default handling applies to them.
    ''' </summary>
    Private Sub E05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E05.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            ' Up goes to the previous row's value field E04, not to an operator field.
            Case 38 ' UP
                ' UPzeilen
                E04.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                ' FNR, converted by iBSInt, picks the route: 0 sends focus to this row's operator
                ' field R05, while any other number skips operator entry and moves on to the next
                ' value field.
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R05.Focus()
                Else
                    ' A hidden E06 means no further row is in use, so the form is finished through
                    ' F8. F8 is enabled first because PerformClick raises no Click on a disabled
                    ' button.
                    If E06.Visible = True Then
                        E06.Focus()
                    Else
                        F8.Enabled = True
                        F8.PerformClick()
                    End If
                End If
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                ' antworten
                L_FO_AUF()
                ' Enter repeats the Down routing step for step, so a change to one branch has to
                ' be made in the other as well.
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R05.Focus()
                Else
                    If E06.Visible = True Then
                        E06.Focus()
                    Else
                        F8.Enabled = True
                        F8.PerformClick()
                    End If
                End If
            Case 35 ' End
                ' ENDE
        End Select

    End Sub

    ''' <summary>
    ''' Completes a decimal typed with a leading comma when the field loses focus. For example, " ,5
    ''' " trims to ",5" and is stored as "0,5". Any other entry keeps its original text, surrounding
    ''' spaces included.
    ''' </summary>
    Private Sub E05_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E05.Leave
        ' The non-empty test guards Substring(0, 1), which would throw on an empty trimmed string.
        If GLModule.iBSStr(E05.Value).Trim() <> "" Then
            If GLModule.iBSStr(E05.Value).Trim().Substring(0, 1) = "," Then E05.Value = "0" & GLModule.iBSStr(E05.Value).Trim()
        End If
        ' Swaps the active colours set on entry back to the display colours (FARBE_ANZ_*). Refresh
        ' then repaints at once, before any dialog or focus change that follows.
        E05.Appearance.ForeColor = FARBE_ANZ_V
        E05.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Marks the operator field as active and shows the "Rechenzeichen" hint; R05_Leave reverts
    ''' both.
    ''' </summary>
    Private Sub R05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R05.Enter
        R05.Appearance.ForeColor = FARBE_AKT_V
        R05.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Refresh()
    End Sub

    ''' <summary>
    ''' Keys in the row-five operator field. Up returns to E05. Down calls L_FO_AUF and moves to E06
    ''' without checking whether E06 is visible. Enter checks E06.Visible, falls back to F8 when it
    ''' is hidden, and does not call L_FO_AUF.
    ''' </summary>
    Private Sub R05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R05.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E05.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                E06.Focus()
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' NL
                ' antworten
                If E06.Visible = True Then
                    E06.Focus()
                Else
                    F8.Enabled = True
                    F8.PerformClick()
                End If
            Case 35 ' End
                ' ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Checks the operator on leaving. The empty If/ElseIf branches are the accepted entries (+, -,
    ''' *, /, ^, = and empty), and each of them leaves the value untouched.
    ''' </summary>
    Private Sub R05_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R05.Leave
        If Me.R05.Value = "+" Then
        ElseIf Me.R05.Value = "-" Then
        ElseIf Me.R05.Value = "*" Then
        ElseIf Me.R05.Value = "/" Then
        ElseIf Me.R05.Value = "^" Then
        ElseIf Me.R05.Value = "=" Then
        ElseIf Me.R05.Value = "" Then
        Else
            ' ASKText is rebuilt from an empty string, so no items remain from an earlier message.
            ' T0 holds the error line, T1–T5 are blank, B0 "OK" is the only labelled button and BI
            ' is set to "F".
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
            ' DollarStatus is set to 0 right before ASK runs, and ASK displays the assembled
            ' message.
            DollarStatus = 0
            ASK()
            ' The rejected entry is cleared, so the field is left empty and the "=" test below
            ' cannot fire for it.
            Me.R05.Value = ""
        End If
        R05.Appearance.ForeColor = FARBE_ANZ_V
        R05.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' "=" works as a finish command. After the colours are restored, F8 is enabled and
        ' clicked, so typing "=" in R05 and tabbing away runs F8 without visiting E06.
        If R05.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows the current value of V06 in the status line, e.g. "Wert der Variablen: " followed by
    ''' that value, while E06 has the active colours.
    ''' </summary>
    Private Sub E06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E06.Enter
        E06.Appearance.ForeColor = FARBE_AKT_V
        E06.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Wert der Variablen: " & V06.Value)
        Refresh()
    End Sub

    ''' <summary>
    ''' Row-six counterpart of E05_KeyDown. Up goes to E05, passing over R05. Down and Enter call
    ''' L_FO_AUF and route by FNR to R06, to E07 when it is visible, or to F8.
    ''' </summary>
    Private Sub E06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E06.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E05.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R06.Focus()
                Else
                    If E07.Visible = True Then
                        E07.Focus()
                    Else
                        F8.Enabled = True
                        F8.PerformClick()
                    End If
                End If
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                ' antworten
                L_FO_AUF()
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R06.Focus()
                Else
                    If E07.Visible = True Then
                        E07.Focus()
                    Else
                        F8.Enabled = True
                        F8.PerformClick()
                    End If
                End If
            Case 35 ' End
                ' ENDE
        End Select

    End Sub

    ''' <summary>
    ''' Same leading-comma completion and colour reset as E05_Leave, applied to E06.
    ''' </summary>
    Private Sub E06_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E06.Leave
        If GLModule.iBSStr(E06.Value).Trim() <> "" Then
            If GLModule.iBSStr(E06.Value).Trim().Substring(0, 1) = "," Then E06.Value = "0" & GLModule.iBSStr(E06.Value).Trim()
        End If
        E06.Appearance.ForeColor = FARBE_ANZ_V
        E06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Active colours and the "Rechenzeichen" hint for R06, undone in R06_Leave.
    ''' </summary>
    Private Sub R06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R06.Enter
        R06.Appearance.ForeColor = FARBE_AKT_V
        R06.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Refresh()
    End Sub

    ''' <summary>
    ''' Keys in the row-six operator field. Unlike R05, Down and Enter both call L_FO_AUF and then
    ''' move to E07 without checking its visibility.
    ''' </summary>
    Private Sub R06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R06.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E06.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                E07.Focus()
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                L_FO_AUF()
                E07.Focus()
                ' antworten
            Case 35 ' End
                ' ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Same operator check as R05_Leave. An invalid entry shows the one-button message and is
    ''' cleared, and a kept "=" fires F8.
    ''' </summary>
    Private Sub R06_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R06.Leave
        If Me.R06.Value = "+" Then
        ElseIf Me.R06.Value = "-" Then
        ElseIf Me.R06.Value = "*" Then
        ElseIf Me.R06.Value = "/" Then
        ElseIf Me.R06.Value = "^" Then
        ElseIf Me.R06.Value = "=" Then
        ElseIf Me.R06.Value = "" Then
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
            Me.R06.Value = ""
        End If
        R06.Appearance.ForeColor = FARBE_ANZ_V
        R06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If R06.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Status line shows V07's value while E07 is active.
    ''' </summary>
    Private Sub E07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E07.Enter
        E07.Appearance.ForeColor = FARBE_AKT_V
        E07.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Wert der Variablen: " & V07.Value)
        Refresh()
    End Sub

    ''' <summary>
    ''' Row-seven value keys. Up goes to E06. Down and Enter call L_FO_AUF, then go to R07 when FNR
    ''' is 0, otherwise to E08 when it is visible, or else to F8.
    ''' </summary>
    Private Sub E07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E07.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E06.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R07.Focus()
                Else
                    If E08.Visible = True Then
                        E08.Focus()
                    Else
                        F8.Enabled = True
                        F8.PerformClick()
                    End If
                End If
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                ' antworten
                L_FO_AUF()
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R07.Focus()
                Else
                    If E08.Visible = True Then
                        E08.Focus()
                    Else
                        F8.Enabled = True
                        F8.PerformClick()
                    End If
                End If
            Case 35 ' End
                ' ENDE
        End Select

    End Sub

    ''' <summary>
    ''' Leading-comma completion and display colours for E07, as in E05_Leave.
    ''' </summary>
    Private Sub E07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E07.Leave
        If GLModule.iBSStr(E07.Value).Trim() <> "" Then
            If GLModule.iBSStr(E07.Value).Trim().Substring(0, 1) = "," Then E07.Value = "0" & GLModule.iBSStr(E07.Value).Trim()
        End If
        E07.Appearance.ForeColor = FARBE_ANZ_V
        E07.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Active colours and the operator hint for R07.
    ''' </summary>
    Private Sub R07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R07.Enter
        R07.Appearance.ForeColor = FARBE_AKT_V
        R07.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Refresh()
    End Sub

    ''' <summary>
    ''' Row-seven operator keys. Up goes back to E07. Down and Enter both call L_FO_AUF and then
    ''' focus E08 without a visibility check.
    ''' </summary>
    Private Sub R07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R07.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E07.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                E08.Focus()
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                L_FO_AUF()
                E08.Focus()
                ' antworten
            Case 35 ' End
                ' ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Operator check for R07. Only +, -, *, /, ^, = or empty survive, anything else triggers the
    ''' ASK message and is cleared, and "=" fires F8.
    ''' </summary>
    Private Sub R07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R07.Leave
        If Me.R07.Value = "+" Then
        ElseIf Me.R07.Value = "-" Then
        ElseIf Me.R07.Value = "*" Then
        ElseIf Me.R07.Value = "/" Then
        ElseIf Me.R07.Value = "^" Then
        ElseIf Me.R07.Value = "=" Then
        ElseIf Me.R07.Value = "" Then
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
            Me.R07.Value = ""
        End If
        R07.Appearance.ForeColor = FARBE_ANZ_V
        R07.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If R07.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Status line shows V08's value while E08 is active.
    ''' </summary>
    Private Sub E08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E08.Enter
        E08.Appearance.ForeColor = FARBE_AKT_V
        E08.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Wert der Variablen: " & V08.Value)
        Refresh()
    End Sub

    ''' <summary>
    ''' Row-eight value keys. This is the last row handled here, so a non-zero FNR goes straight to
    ''' F8 without checking for a further value field.
    ''' </summary>
    Private Sub E08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E08.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E07.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                ' FNR 0 still passes through the row's operator field R08 before the form is
                ' finished.
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R08.Focus()
                Else
                    F8.Enabled = True
                    F8.PerformClick()
                End If
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                ' antworten
                L_FO_AUF()
                If GLModule.iBSInt(FNR.Value) = 0 Then
                    R08.Focus()
                Else
                    F8.Enabled = True
                    F8.PerformClick()
                End If
            Case 35 ' End
                ' ENDE
        End Select

    End Sub

    ''' <summary>
    ''' Leading-comma completion and display colours for E08, as in E05_Leave.
    ''' </summary>
    Private Sub E08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E08.Leave
        If GLModule.iBSStr(E08.Value).Trim() <> "" Then
            If GLModule.iBSStr(E08.Value).Trim().Substring(0, 1) = "," Then E08.Value = "0" & GLModule.iBSStr(E08.Value).Trim()
        End If
        E08.Appearance.ForeColor = FARBE_ANZ_V
        E08.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Active colours and the operator hint for R08.
    ''' </summary>
    Private Sub R08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R08.Enter
        R08.Appearance.ForeColor = FARBE_AKT_V
        R08.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Refresh()
    End Sub

    ''' <summary>
    ''' Row-eight operator keys. Up returns to E08. Down and Enter call L_FO_AUF and then only move
    ''' focus to F8, without enabling or clicking it as the other rows do.
    ''' </summary>
    Private Sub R08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R08.KeyDown
        ' entry von der 4. Zeile
        Select Case e.KeyValue
            Case 38 ' UP
                ' UPzeilen
                E08.Focus()
            Case 40 ' DN
                ' DNzeilen
                L_FO_AUF()
                F8.Focus()
            Case 39 ' RI
                ' RIzeichen
            Case 37 ' LE
                ' LEzeichen
            Case 34 ' PD
                ' PD
            Case 36 ' Pos1
                ' Pos1
            Case 13 ' CR
                L_FO_AUF()
                F8.Focus()
            Case 35 ' End
                ' ENDE
        End Select
    End Sub

End Class
