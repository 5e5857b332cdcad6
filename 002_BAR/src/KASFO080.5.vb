' Handles focus, keyboard movement and highlighting for a column of input fields. Each variable
' number n has four fields, visited in the order VAR0n, VBE0n, MAX0n, MIN0n, and MIN0n leads on to
' VAR0 of n+1. Every Enter handler raises the shared ebene from 1 to 2 through L_SCHALTEN, stores
' the field's name in AKT_FELD, paints the active colours and shows a hint. Every Leave handler
' paints the display colours back and clears the hint. KeyDown handlers move focus along the
' chain, send one key value to the F7 button and ignore the rest.
Imports CYLARIA.ENTW.iBS

Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variable-2"

    ''' <summary>
    ''' The level switch happens only while ebene is exactly 1. So L_SCHALTEN runs for the first
    ''' field of this chain that gets focus, and not again while ebene stays 2. With any other value
    ''' of ebene, nothing is switched.
    ''' </summary>
    Private Sub VAR02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR02.Enter
        ' L_SCHALTEN is called before AKT_FELD is set. While it runs, AKT_FELD still names the
        ' field that was entered earlier, not VAR02.
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' AKT_FELD is set from a string literal, not from the control's Name, so renaming the
        ' control does not change what is stored here.
        AKT_FELD = "VAR02"
        VAR02.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VAR02.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        ' Refresh forces an immediate repaint, so the active colours and the hint show at once
        ' rather than at the next normal paint.
        Refresh()
    End Sub

    ''' <summary>
    ''' Up arrow (38) goes back to MIN01, the last field of the previous variable. Down arrow (40)
    ''' and Enter (13) both advance to VBE02, so Enter behaves like moving down.
    ''' </summary>
    Private Sub VAR02_KeyDown(sender As Object, e As KeyEventArgs) Handles VAR02.KeyDown
        Select Case e.KeyValue
            Case 38
                MIN01.Focus()
            Case 40
                VBE02.Focus()
            ' Right, left, page-down, Home and End fall into empty cases and leave focus where it
            ' is. With no Case Else, every other key also passes through unchanged.
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VBE02.Focus()
            ' Key value 127 calls F7.PerformClick, which raises the F7 button's Click event.
            ' Whatever that button does can therefore be started from any field in this chain.
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave undoes Enter's colours with the display pair FARBE_ANZ_V/FARBE_ANZ_H and empties the
    ''' status line. It does not touch ebene or AKT_FELD, so AKT_FELD keeps naming VAR02 until
    ''' another field's Enter handler overwrites it.
    ''' </summary>
    Private Sub VAR02_Leave(sender As Object, e As System.EventArgs) Handles VAR02.Leave
        VAR02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VAR02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "ErlVariable-2"

    ''' <summary>
    ''' Follows the same pattern as VAR02, with a hint asking for an explanation of the variable.
    ''' Because ebene is checked on every entry, entering VBE02 first would trigger the switch to
    ''' level 2 just as well.
    ''' </summary>
    Private Sub VBE02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE02.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE02"
        VBE02.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VBE02.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to VAR02, and Down or Enter goes on to MAX02. For example, typing a name in VAR02
    ''' and pressing Enter twice lands in MAX02.
    ''' </summary>
    Private Sub VBE02_KeyDown(sender As Object, e As KeyEventArgs) Handles VBE02.KeyDown
        Select Case e.KeyValue
            Case 38
                VAR02.Focus()
            Case 40
                MAX02.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MAX02.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same display colour pair as every other Leave handler here. Changing
    ''' BAR_Global.FARBE_ANZ_V or FARBE_ANZ_H therefore restyles all these fields together.
    ''' </summary>
    Private Sub VBE02_Leave(sender As Object, e As System.EventArgs) Handles VBE02.Leave
        VBE02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VBE02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Max02"

    ''' <summary>
    ''' The hint says that in chain-dimension processing this maximum field holds the variable's
    ''' value itself. So MAX0n fields carry meaning even when no range is used.
    ''' </summary>
    Private Sub MAX02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX02.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX02"
        MAX02.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MAX02.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VBE02, and Down or Enter to MIN02. In every KeyDown handler here, Down and Enter
    ''' share one target, so a change to the field order has to update both cases.
    ''' </summary>
    Private Sub MAX02_KeyDown(sender As Object, e As KeyEventArgs) Handles MAX02.KeyDown
        Select Case e.KeyValue
            Case 38
                VBE02.Focus()
            Case 40
                MIN02.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MIN02.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave only resets styling and the status line. The field's contents are not read or changed
    ''' here.
    ''' </summary>
    Private Sub MAX02_Leave(sender As Object, e As System.EventArgs) Handles MAX02.Leave
        MAX02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MAX02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Min02"

    ''' <summary>
    ''' Entering MIN02 records "MIN02" in AKT_FELD and shows the minimum-value hint. The ebene check
    ''' works exactly as in the other Enter handlers.
    ''' </summary>
    Private Sub MIN02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN02.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN02"
        MIN02.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MIN02.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' MIN02 closes the group for variable 2. Down or Enter jumps to VAR03, the first field of
    ''' variable 3, while Up goes back to MAX02.
    ''' </summary>
    Private Sub MIN02_KeyDown(sender As Object, e As KeyEventArgs) Handles MIN02.KeyDown
        Select Case e.KeyValue
            Case 38
                MAX02.Focus()
            Case 40
                VAR03.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VAR03.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' After this handler, MIN02 shows the display colours again, whichever control takes focus
    ''' next.
    ''' </summary>
    Private Sub MIN02_Leave(sender As Object, e As System.EventArgs) Handles MIN02.Leave
        MIN02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MIN02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Variable-3"

    ''' <summary>
    ''' Worked case: with ebene = 1 and focus arriving here, ebene becomes 2, L_SCHALTEN runs and
    ''' AKT_FELD becomes "VAR03". Pressing Down four times then visits VBE03, MAX03, MIN03 and
    ''' VAR04. Each of those Enter handlers finds ebene = 2 and skips L_SCHALTEN.
    ''' </summary>
    Private Sub VAR03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR03.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR03"
        VAR03.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VAR03.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up crosses back into the previous group at MIN02. Down or Enter stays in group 3 and moves
    ''' to VBE03.
    ''' </summary>
    Private Sub VAR03_KeyDown(sender As Object, e As KeyEventArgs) Handles VAR03.KeyDown
        Select Case e.KeyValue
            Case 38
                MIN02.Focus()
            Case 40
                VBE03.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VBE03.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Clears the status text to an empty string. A hint is only visible while one of these fields
    ''' has focus.
    ''' </summary>
    Private Sub VAR03_Leave(sender As Object, e As System.EventArgs) Handles VAR03.Leave
        VAR03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VAR03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "ErlVariable-3"

    ''' <summary>
    ''' The hint text is the same for every VBE0n field. Only the name written to AKT_FELD tells
    ''' which variable's explanation is being edited.
    ''' </summary>
    Private Sub VBE03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE03.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE03"
        VBE03.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VBE03.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VAR03, and Down or Enter to MAX03. Arrow keys and Enter only call Focus on the
    ''' target, which then runs that field's own Enter handler.
    ''' </summary>
    Private Sub VBE03_KeyDown(sender As Object, e As KeyEventArgs) Handles VBE03.KeyDown
        Select Case e.KeyValue
            Case 38
                VAR03.Focus()
            Case 40
                MAX03.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MAX03.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours on VBE03 and blanks the status line.
    ''' </summary>
    Private Sub VBE03_Leave(sender As Object, e As System.EventArgs) Handles VBE03.Leave
        VBE03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VBE03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Max03"

    ''' <summary>
    ''' The maximum field of variable 3 gets the same chain-dimension hint as MAX02. Its name goes
    ''' into AKT_FELD after any level switch.
    ''' </summary>
    Private Sub MAX03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX03.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX03"
        MAX03.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MAX03.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VBE03, and Down or Enter to MIN03. Key value 127 still clicks F7 here, as in
    ''' every field of the chain.
    ''' </summary>
    Private Sub MAX03_KeyDown(sender As Object, e As KeyEventArgs) Handles MAX03.KeyDown
        Select Case e.KeyValue
            Case 38
                VBE03.Focus()
            Case 40
                MIN03.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MIN03.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave for MAX03. It touches only colours, the status line and the repaint.
    ''' </summary>
    Private Sub MAX03_Leave(sender As Object, e As System.EventArgs) Handles MAX03.Leave
        MAX03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MAX03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Min03"

    ''' <summary>
    ''' Entering MIN03 applies the active colours FARBE_AKT_V/FARBE_AKT_H, the same pair used for
    ''' every field in this chain.
    ''' </summary>
    Private Sub MIN03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN03.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN03"
        MIN03.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MIN03.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Last field of group 3: Down or Enter opens group 4 at VAR04, and Up returns to MAX03.
    ''' </summary>
    Private Sub MIN03_KeyDown(sender As Object, e As KeyEventArgs) Handles MIN03.KeyDown
        Select Case e.KeyValue
            Case 38
                MAX03.Focus()
            Case 40
                VAR04.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VAR04.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Resets MIN03 to display colours. Refresh repaints before the next field's handlers change
    ''' the form again.
    ''' </summary>
    Private Sub MIN03_Leave(sender As Object, e As System.EventArgs) Handles MIN03.Leave
        MIN03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MIN03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Variable-4"

    ''' <summary>
    ''' The hint for every VAR0n field asks for the variable's name, for example 'A'. AKT_FELD
    ''' becomes "VAR04".
    ''' </summary>
    Private Sub VAR04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR04.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR04"
        VAR04.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VAR04.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to MIN03, the end of group 3, and Down or Enter goes to VBE04. This mirrors
    ''' MIN03's Down target, so the two stay linked in both directions.
    ''' </summary>
    Private Sub VAR04_KeyDown(sender As Object, e As KeyEventArgs) Handles VAR04.KeyDown
        Select Case e.KeyValue
            Case 38
                MIN03.Focus()
            Case 40
                VBE04.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VBE04.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave for VAR04. Colours go back to display, and the hint is removed.
    ''' </summary>
    Private Sub VAR04_Leave(sender As Object, e As System.EventArgs) Handles VAR04.Leave
        VAR04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VAR04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "ErlVariable-4"

    ''' <summary>
    ''' Entering VBE04 repeats the explanation hint. If ebene is already 2, only AKT_FELD, the
    ''' colours and the status line change.
    ''' </summary>
    Private Sub VBE04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE04.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE04"
        VBE04.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VBE04.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VAR04, and Down or Enter to MAX04.
    ''' </summary>
    Private Sub VBE04_KeyDown(sender As Object, e As KeyEventArgs) Handles VBE04.KeyDown
        Select Case e.KeyValue
            Case 38
                VAR04.Focus()
            Case 40
                MAX04.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MAX04.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours on VBE04 and clears the status line.
    ''' </summary>
    Private Sub VBE04_Leave(sender As Object, e As System.EventArgs) Handles VBE04.Leave
        VBE04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VBE04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Max04"

    ''' <summary>
    ''' Maximum field of variable 4, with the chain-dimension hint. AKT_FELD becomes "MAX04".
    ''' </summary>
    Private Sub MAX04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX04.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX04"
        MAX04.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MAX04.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VBE04, and Down or Enter to MIN04. The empty cases for right, left, page-down,
    ''' Home and End keep focus here.
    ''' </summary>
    Private Sub MAX04_KeyDown(sender As Object, e As KeyEventArgs) Handles MAX04.KeyDown
        Select Case e.KeyValue
            Case 38
                VBE04.Focus()
            Case 40
                MIN04.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MIN04.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave for MAX04, returning it to the display colours.
    ''' </summary>
    Private Sub MAX04_Leave(sender As Object, e As System.EventArgs) Handles MAX04.Leave
        MAX04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MAX04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Min04"

    ''' <summary>
    ''' Minimum field of variable 4. The level switch still runs here if this is the first field
    ''' entered while ebene is 1.
    ''' </summary>
    Private Sub MIN04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN04.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN04"
        MIN04.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MIN04.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter moves on to VAR05 and starts group 5, and Up goes back to MAX04.
    ''' </summary>
    Private Sub MIN04_KeyDown(sender As Object, e As KeyEventArgs) Handles MIN04.KeyDown
        Select Case e.KeyValue
            Case 38
                MAX04.Focus()
            Case 40
                VAR05.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VAR05.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Resets MIN04's colours and clears the hint.
    ''' </summary>
    Private Sub MIN04_Leave(sender As Object, e As System.EventArgs) Handles MIN04.Leave
        MIN04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MIN04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Variable-5"

    ''' <summary>
    ''' Name field of variable 5. AKT_FELD becomes "VAR05" once any L_SCHALTEN call has returned.
    ''' </summary>
    Private Sub VAR05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR05.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR05"
        VAR05.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VAR05.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to MIN04, closing the link from group 4, and Down or Enter to VBE05.
    ''' </summary>
    Private Sub VAR05_KeyDown(sender As Object, e As KeyEventArgs) Handles VAR05.KeyDown
        Select Case e.KeyValue
            Case 38
                MIN04.Focus()
            Case 40
                VBE05.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VBE05.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave for VAR05, with display colours and an empty status line.
    ''' </summary>
    Private Sub VAR05_Leave(sender As Object, e As System.EventArgs) Handles VAR05.Leave
        VAR05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VAR05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "ErlVariable-5"

    ''' <summary>
    ''' Explanation field of variable 5, with the same hint text as the other VBE0n fields.
    ''' </summary>
    Private Sub VBE05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE05.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE05"
        VBE05.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VBE05.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VAR05, and Down or Enter to MAX05.
    ''' </summary>
    Private Sub VBE05_KeyDown(sender As Object, e As KeyEventArgs) Handles VBE05.KeyDown
        Select Case e.KeyValue
            Case 38
                VAR05.Focus()
            Case 40
                MAX05.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MAX05.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Returns VBE05 to the display colours and clears the status line.
    ''' </summary>
    Private Sub VBE05_Leave(sender As Object, e As System.EventArgs) Handles VBE05.Leave
        VBE05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VBE05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Max05"

    ''' <summary>
    ''' Maximum field of variable 5. It gets the active colours and the chain-dimension hint.
    ''' </summary>
    Private Sub MAX05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX05.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX05"
        MAX05.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MAX05.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VBE05, and Down or Enter to MIN05. Key value 127 clicks F7.
    ''' </summary>
    Private Sub MAX05_KeyDown(sender As Object, e As KeyEventArgs) Handles MAX05.KeyDown
        Select Case e.KeyValue
            Case 38
                VBE05.Focus()
            Case 40
                MIN05.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MIN05.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave for MAX05. Only styling and the status line change.
    ''' </summary>
    Private Sub MAX05_Leave(sender As Object, e As System.EventArgs) Handles MAX05.Leave
        MAX05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MAX05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Min05"

    ''' <summary>
    ''' Minimum field of variable 5. AKT_FELD becomes "MIN05".
    ''' </summary>
    Private Sub MIN05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN05.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN05"
        MIN05.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        MIN05.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter opens group 6 at VAR06, and Up returns to MAX05.
    ''' </summary>
    Private Sub MIN05_KeyDown(sender As Object, e As KeyEventArgs) Handles MIN05.KeyDown
        Select Case e.KeyValue
            Case 38
                MAX05.Focus()
            Case 40
                VAR06.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VAR06.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Resets MIN05 to the display colours and clears the hint.
    ''' </summary>
    Private Sub MIN05_Leave(sender As Object, e As System.EventArgs) Handles MIN05.Leave
        MIN05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MIN05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "Variable-6"

    ''' <summary>
    ''' Name field of variable 6. It follows the same steps as VAR02, in the same order.
    ''' </summary>
    Private Sub VAR06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR06.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR06"
        VAR06.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VAR06.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to MIN05, and Down or Enter to VBE06.
    ''' </summary>
    Private Sub VAR06_KeyDown(sender As Object, e As KeyEventArgs) Handles VAR06.KeyDown
        Select Case e.KeyValue
            Case 38
                MIN05.Focus()
            Case 40
                VBE06.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                VBE06.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave for VAR06. Display colours come back and the status text is emptied.
    ''' </summary>
    Private Sub VAR06_Leave(sender As Object, e As System.EventArgs) Handles VAR06.Leave
        VAR06.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VAR06.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

#Region "ErlVariable-6"

    ''' <summary>
    ''' Explanation field of variable 6. AKT_FELD becomes "VBE06".
    ''' </summary>
    Private Sub VBE06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE06.Enter
        If (ebene = 1) Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE06"
        VBE06.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VBE06.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to VAR06, and Down or Enter continues the chain to MAX06, the group's maximum field.
    ''' </summary>
    Private Sub VBE06_KeyDown(sender As Object, e As KeyEventArgs) Handles VBE06.KeyDown
        Select Case e.KeyValue
            Case 38
                VAR06.Focus()
            Case 40
                MAX06.Focus()
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'BildUnten

            Case 36

            Case 13 'Eingabe - Enter
                MAX06.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'Ende - Ende
        End Select
    End Sub

    ''' <summary>
    ''' Last Leave handler in this chain. Like the others, it restores only colours and the status
    ''' line and leaves ebene at whatever value it has.
    ''' </summary>
    Private Sub VBE06_Leave(sender As Object, e As System.EventArgs) Handles VBE06.Leave
        VBE06.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VBE06.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

#End Region

End Class
