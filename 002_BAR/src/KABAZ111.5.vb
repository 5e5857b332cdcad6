' Handles keyboard navigation, highlighting and amount formatting for a vertical chain of input
' fields on the KABAZ111 form. The chain starts at RVOM, continues through the E group and then
' groups 1 to 5, each group being a ZSUM, SSUM and ZVOM field. On Enter, a field raises ebene from
' 1 to 2 once via L_SCHALTEN, stores its own name in AKT_FELD, takes the FARBE_AKT colors and
' shows a status hint. On Leave, it restores the FARBE_ANZ colors and clears the hint; the ZSUM
' and SSUM fields also reformat their amount. KeyDown handlers link the fields both ways: Up steps
' back, Down or Enter step forward, and key value 127 clicks F7 from any field.
Imports GL

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' RVOM heads the chain, and ZSUM_E's Up key returns here; on leaving, only its colors and
    ''' status text are reset and its value is left untouched.
    ''' </summary>
    Private Sub RVOM_Leave(sender As Object, e As EventArgs) Handles RVOM.Leave
        RVOM.Appearance.ForeColor = FARBE_ANZ_V
        RVOM.Appearance.BackColor = FARBE_ANZ_H
        ' An empty string clears the status text, so no hint stays visible once focus moves away.
        iBS_SetStatusText("")
        ' Refresh repaints the form at once instead of waiting for the message loop, so the color
        ' change shows immediately.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entering any field of this chain switches ebene from 1 to 2 at most once; while ebene holds
    ''' 2 or any other value, L_SCHALTEN is not called again, so moving between fields does not
    ''' rerun it.
    ''' </summary>
    Private Sub ZSUM_E_Enter(sender As Object, e As EventArgs) Handles ZSUM_E.Enter
        If ebene = 1 Then
            ebene = 2
            ' L_SCHALTEN runs only after ebene has been set to 2, so it already sees the new
            ' level.
            L_SCHALTEN()
        End If
        ' The field is recorded as a literal name string, not a control reference, so it matches
        ' the control only as long as the two names are kept in step by hand.
        AKT_FELD = "ZSUM_E"
        ZSUM_E.Appearance.ForeColor = FARBE_AKT_V
        ZSUM_E.Appearance.BackColor = FARBE_AKT_H
        ' The hint tells the user to enter the payment amount from the bank document without the
        ' Skonto amount, which belongs in SSUM_E next.
        iBS_SetStatusText("Anzahlungssumme laut Bankbeleg (also ohne Skontobetrag!)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to RVOM; Down and Enter both move on to SSUM_E. The left, right, page-down,
    ''' Home and End cases do nothing and leave e.Handled False, so those keys keep their normal
    ''' behaviour inside the editor.
    ''' </summary>
    Private Sub ZSUM_E_KeyDown(sender As Object, e As KeyEventArgs) Handles ZSUM_E.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                RVOM.Focus()
            Case 40 'PFEIL RUNTER
                SSUM_E.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                SSUM_E.Focus()
            ' PerformClick raises F7's Click from the keyboard, the same as clicking F7 with the
            ' mouse.
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' The amount is normalised on leave, so the field shows two decimals with digit grouping
    ''' whatever the user typed.
    ''' </summary>
    Private Sub ZSUM_E_Leave(sender As Object, e As EventArgs) Handles ZSUM_E.Leave
        ' iBSDec turns the current Value into a number, and the custom format renders it with
        ' grouping and exactly two decimals: 1234.5 becomes "1,234.50" with invariant separators
        ' or "1.234,50" under German culture settings, and 0 becomes "0.00" because of the
        ' trailing 0 placeholders.
        ZSUM_E.Value = iBSDec(ZSUM_E.Value).ToString("###,###,##0.00")
        ZSUM_E.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_E.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same activation sequence as ZSUM_E; only the recorded name and the Skonto hint differ.
    ''' </summary>
    Private Sub SSUM_E_Enter(sender As Object, e As EventArgs) Handles SSUM_E.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SSUM_E"
        SSUM_E.Appearance.ForeColor = FARBE_AKT_V
        SSUM_E.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Skontobetrag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Placed between ZSUM_E and ZVOM in the chain: Up returns to the payment amount, and Down or
    ''' Enter go on to ZVOM.
    ''' </summary>
    Private Sub SSUM_E_KeyDown(sender As Object, e As KeyEventArgs) Handles SSUM_E.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZSUM_E.Focus()
            Case 40 'PFEIL RUNTER
                ZVOM.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZVOM.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub SSUM_E_Leave(sender As Object, e As EventArgs) Handles SSUM_E.Leave
        ' Formatted like ZSUM_E, so an entry of 50 is written back as the text "50.00".
        SSUM_E.Value = iBSDec(SSUM_E.Value).ToString("###,###,##0.00")
        SSUM_E.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_E.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' ZVOM has no hint of its own, so entering it shows an empty status text.
    ''' </summary>
    Private Sub ZVOM_Enter(sender As Object, e As EventArgs) Handles ZVOM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZVOM"
        ZVOM.Appearance.ForeColor = FARBE_AKT_V
        ZVOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter leave the E group for ZSUM_1, the first field of group 1, which repeats the
    ''' same ZSUM, SSUM, ZVOM pattern.
    ''' </summary>
    Private Sub ZVOM_KeyDown(sender As Object, e As KeyEventArgs) Handles ZVOM.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                SSUM_E.Focus()
            Case 40 'PFEIL RUNTER
                ZSUM_1.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZSUM_1.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' ZVOM values are not passed through iBSDec, so their text stays exactly as typed; only the
    ''' ZSUM and SSUM amounts are reformatted.
    ''' </summary>
    Private Sub ZVOM_Leave(sender As Object, e As EventArgs) Handles ZVOM.Leave
        ZVOM.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Group 1 copies the E group's behaviour; the only state that tells this field apart from the
    ''' other ZSUM fields is the name "ZSUM_1" stored in AKT_FELD.
    ''' </summary>
    Private Sub ZSUM_1_Enter(sender As Object, e As EventArgs) Handles ZSUM_1.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZSUM_1"
        ZSUM_1.Appearance.ForeColor = FARBE_AKT_V
        ZSUM_1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahlungssumme laut Bankbeleg (also ohne Skontobetrag!)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to ZVOM, the last field of the E group, so the chain crosses group boundaries
    ''' in both directions.
    ''' </summary>
    Private Sub ZSUM_1_KeyDown(sender As Object, e As KeyEventArgs) Handles ZSUM_1.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZVOM.Focus()
            Case 40 'PFEIL RUNTER
                SSUM_1.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                SSUM_1.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub ZSUM_1_Leave(sender As Object, e As EventArgs) Handles ZSUM_1.Leave
        ' Each amount field is formatted on its own; nothing here adds up the groups or compares
        ' ZSUM with SSUM.
        ZSUM_1.Value = iBSDec(ZSUM_1.Value).ToString("###,###,##0.00")
        ZSUM_1.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Receives the Skonto amount for group 1 and shows the same Skonto hint as SSUM_E.
    ''' </summary>
    Private Sub SSUM_1_Enter(sender As Object, e As EventArgs) Handles SSUM_1.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SSUM_1"
        SSUM_1.Appearance.ForeColor = FARBE_AKT_V
        SSUM_1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Skontobetrag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to ZSUM_1; Down or Enter continue to ZVOM_1.
    ''' </summary>
    Private Sub SSUM_1_KeyDown(sender As Object, e As KeyEventArgs) Handles SSUM_1.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZSUM_1.Focus()
            Case 40 'PFEIL RUNTER
                ZVOM_1.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZVOM_1.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' A blank or typed amount is rewritten through iBSDec in the same two-decimal pattern as every
    ''' other amount field.
    ''' </summary>
    Private Sub SSUM_1_Leave(sender As Object, e As EventArgs) Handles SSUM_1.Leave
        SSUM_1.Value = iBSDec(SSUM_1.Value).ToString("###,###,##0.00")
        SSUM_1.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Closes group 1; ebene is raised only if the user enters the chain here while it is still 1.
    ''' </summary>
    Private Sub ZVOM_1_Enter(sender As Object, e As EventArgs) Handles ZVOM_1.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZVOM_1"
        ZVOM_1.Appearance.ForeColor = FARBE_AKT_V
        ZVOM_1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter open group 2 at ZSUM_2; Up returns to SSUM_1.
    ''' </summary>
    Private Sub ZVOM_1_KeyDown(sender As Object, e As KeyEventArgs) Handles ZVOM_1.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                SSUM_1.Focus()
            Case 40 'PFEIL RUNTER
                ZSUM_2.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZSUM_2.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Only the colors and status text are reset; the value is kept as typed.
    ''' </summary>
    Private Sub ZVOM_1_Leave(sender As Object, e As EventArgs) Handles ZVOM_1.Leave
        ZVOM_1.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Group 2 payment amount; the hint repeats the reminder that the Skonto amount must not be
    ''' included.
    ''' </summary>
    Private Sub ZSUM_2_Enter(sender As Object, e As EventArgs) Handles ZSUM_2.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZSUM_2"
        ZSUM_2.Appearance.ForeColor = FARBE_AKT_V
        ZSUM_2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahlungssumme laut Bankbeleg (also ohne Skontobetrag!)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back across the group boundary to ZVOM_1, and Down or Enter go to SSUM_2.
    ''' </summary>
    Private Sub ZSUM_2_KeyDown(sender As Object, e As KeyEventArgs) Handles ZSUM_2.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZVOM_1.Focus()
            Case 40 'PFEIL RUNTER
                SSUM_2.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                SSUM_2.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Formatting here keeps group 2's amount in the same text form as the other groups, e.g. 1000
    ''' becomes "1,000.00" with invariant separators.
    ''' </summary>
    Private Sub ZSUM_2_Leave(sender As Object, e As EventArgs) Handles ZSUM_2.Leave
        ZSUM_2.Value = iBSDec(ZSUM_2.Value).ToString("###,###,##0.00")
        ZSUM_2.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Skonto field of group 2, entered like every other field in the chain.
    ''' </summary>
    Private Sub SSUM_2_Enter(sender As Object, e As EventArgs) Handles SSUM_2.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SSUM_2"
        SSUM_2.Appearance.ForeColor = FARBE_AKT_V
        SSUM_2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Skontobetrag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to ZSUM_2; Down or Enter move to ZVOM_2.
    ''' </summary>
    Private Sub SSUM_2_KeyDown(sender As Object, e As KeyEventArgs) Handles SSUM_2.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZSUM_2.Focus()
            Case 40 'PFEIL RUNTER
                ZVOM_2.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZVOM_2.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Reformats the Skonto amount of group 2 on leave.
    ''' </summary>
    Private Sub SSUM_2_Leave(sender As Object, e As EventArgs) Handles SSUM_2.Leave
        SSUM_2.Value = iBSDec(SSUM_2.Value).ToString("###,###,##0.00")
        SSUM_2.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Last field of group 2; the status text is cleared on entry.
    ''' </summary>
    Private Sub ZVOM_2_Enter(sender As Object, e As EventArgs) Handles ZVOM_2.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZVOM_2"
        ZVOM_2.Appearance.ForeColor = FARBE_AKT_V
        ZVOM_2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter cross into group 3 at ZSUM_3; Up goes back to SSUM_2.
    ''' </summary>
    Private Sub ZVOM_2_KeyDown(sender As Object, e As KeyEventArgs) Handles ZVOM_2.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                SSUM_2.Focus()
            Case 40 'PFEIL RUNTER
                ZSUM_3.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZSUM_3.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Resets only the appearance and status text, matching the other ZVOM fields.
    ''' </summary>
    Private Sub ZVOM_2_Leave(sender As Object, e As EventArgs) Handles ZVOM_2.Leave
        ZVOM_2.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Group 3 payment amount; AKT_FELD becomes "ZSUM_3".
    ''' </summary>
    Private Sub ZSUM_3_Enter(sender As Object, e As EventArgs) Handles ZSUM_3.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZSUM_3"
        ZSUM_3.Appearance.ForeColor = FARBE_AKT_V
        ZSUM_3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahlungssumme laut Bankbeleg (also ohne Skontobetrag!)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to ZVOM_2, and Down or Enter go to SSUM_3.
    ''' </summary>
    Private Sub ZSUM_3_KeyDown(sender As Object, e As KeyEventArgs) Handles ZSUM_3.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZVOM_2.Focus()
            Case 40 'PFEIL RUNTER
                SSUM_3.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                SSUM_3.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Amount formatting for group 3, the same pattern as ZSUM_E.
    ''' </summary>
    Private Sub ZSUM_3_Leave(sender As Object, e As EventArgs) Handles ZSUM_3.Leave
        ZSUM_3.Value = iBSDec(ZSUM_3.Value).ToString("###,###,##0.00")
        ZSUM_3.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Skonto field of group 3.
    ''' </summary>
    Private Sub SSUM_3_Enter(sender As Object, e As EventArgs) Handles SSUM_3.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SSUM_3"
        SSUM_3.Appearance.ForeColor = FARBE_AKT_V
        SSUM_3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Skontobetrag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to ZSUM_3; Down or Enter move to ZVOM_3.
    ''' </summary>
    Private Sub SSUM_3_KeyDown(sender As Object, e As KeyEventArgs) Handles SSUM_3.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZSUM_3.Focus()
            Case 40 'PFEIL RUNTER
                ZVOM_3.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZVOM_3.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Reformats the Skonto amount of group 3 on leave.
    ''' </summary>
    Private Sub SSUM_3_Leave(sender As Object, e As EventArgs) Handles SSUM_3.Leave
        SSUM_3.Value = iBSDec(SSUM_3.Value).ToString("###,###,##0.00")
        SSUM_3.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Last field of group 3.
    ''' </summary>
    Private Sub ZVOM_3_Enter(sender As Object, e As EventArgs) Handles ZVOM_3.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZVOM_3"
        ZVOM_3.Appearance.ForeColor = FARBE_AKT_V
        ZVOM_3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter lead into group 4 at ZSUM_4; Up returns to SSUM_3.
    ''' </summary>
    Private Sub ZVOM_3_KeyDown(sender As Object, e As KeyEventArgs) Handles ZVOM_3.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                SSUM_3.Focus()
            Case 40 'PFEIL RUNTER
                ZSUM_4.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZSUM_4.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Leaves the ZVOM_3 text unchanged and only resets its look.
    ''' </summary>
    Private Sub ZVOM_3_Leave(sender As Object, e As EventArgs) Handles ZVOM_3.Leave
        ZVOM_3.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Group 4 payment amount, with the same activation and hint as the earlier ZSUM fields.
    ''' </summary>
    Private Sub ZSUM_4_Enter(sender As Object, e As EventArgs) Handles ZSUM_4.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZSUM_4"
        ZSUM_4.Appearance.ForeColor = FARBE_AKT_V
        ZSUM_4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahlungssumme laut Bankbeleg (also ohne Skontobetrag!)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to ZVOM_3, and Down or Enter go to SSUM_4.
    ''' </summary>
    Private Sub ZSUM_4_KeyDown(sender As Object, e As KeyEventArgs) Handles ZSUM_4.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZVOM_3.Focus()
            Case 40 'PFEIL RUNTER
                SSUM_4.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                SSUM_4.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Formats the group 4 amount with two decimals and grouping.
    ''' </summary>
    Private Sub ZSUM_4_Leave(sender As Object, e As EventArgs) Handles ZSUM_4.Leave
        ZSUM_4.Value = iBSDec(ZSUM_4.Value).ToString("###,###,##0.00")
        ZSUM_4.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Skonto field of group 4.
    ''' </summary>
    Private Sub SSUM_4_Enter(sender As Object, e As EventArgs) Handles SSUM_4.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SSUM_4"
        SSUM_4.Appearance.ForeColor = FARBE_AKT_V
        SSUM_4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Skontobetrag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to ZSUM_4; Down or Enter move to ZVOM_4.
    ''' </summary>
    Private Sub SSUM_4_KeyDown(sender As Object, e As KeyEventArgs) Handles SSUM_4.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZSUM_4.Focus()
            Case 40 'PFEIL RUNTER
                ZVOM_4.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZVOM_4.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Reformats the Skonto amount of group 4 on leave.
    ''' </summary>
    Private Sub SSUM_4_Leave(sender As Object, e As EventArgs) Handles SSUM_4.Leave
        SSUM_4.Value = iBSDec(SSUM_4.Value).ToString("###,###,##0.00")
        SSUM_4.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Last field of group 4; entering it can still trigger the one-time switch to ebene 2.
    ''' </summary>
    Private Sub ZVOM_4_Enter(sender As Object, e As EventArgs) Handles ZVOM_4.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZVOM_4"
        ZVOM_4.Appearance.ForeColor = FARBE_AKT_V
        ZVOM_4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter move on to ZSUM_5, the start of group 5; Up returns to SSUM_4.
    ''' </summary>
    Private Sub ZVOM_4_KeyDown(sender As Object, e As KeyEventArgs) Handles ZVOM_4.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                SSUM_4.Focus()
            Case 40 'PFEIL RUNTER
                ZSUM_5.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                ZSUM_5.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Resets ZVOM_4's colors and status text without touching its value.
    ''' </summary>
    Private Sub ZVOM_4_Leave(sender As Object, e As EventArgs) Handles ZVOM_4.Leave
        ZVOM_4.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Group 5 payment amount, entered with the same hint and highlight as every other ZSUM field.
    ''' </summary>
    Private Sub ZSUM_5_Enter(sender As Object, e As EventArgs) Handles ZSUM_5.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZSUM_5"
        ZSUM_5.Appearance.ForeColor = FARBE_AKT_V
        ZSUM_5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahlungssumme laut Bankbeleg (also ohne Skontobetrag!)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to ZVOM_4, and Down or Enter go to SSUM_5; value 127 still clicks F7 from here,
    ''' as from every field in the chain.
    ''' </summary>
    Private Sub ZSUM_5_KeyDown(sender As Object, e As KeyEventArgs) Handles ZSUM_5.KeyDown
        Select Case e.KeyValue
            Case 38 'PFEIL HOCH
                ZVOM_4.Focus()
            Case 40 'PFEIL RUNTER
                SSUM_5.Focus()
            Case 39 'PFEIL RECHTS
            Case 37 'PFEIL LINKS
            Case 34 'BILD RUNTER
            Case 36 'POS 1
            Case 13 'ENTER
                SSUM_5.Focus()
            Case 127
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

End Class
