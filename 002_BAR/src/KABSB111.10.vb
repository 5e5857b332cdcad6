' Handles focus, colour and keyboard navigation for the discount rows 9 and 10 of this form, plus
' the tooltip toggle in the options menu. Each field's Enter handler stores the field name and row
' in AKT_FELD and AKT_ZEILE, highlights the field and shows a help text in the status bar. The
' matching Leave handler restores the colours and clears the status text. The KeyDown handlers
' move focus along a fixed chain from NL_PRO09 through AA_10, and from AA_10 on to the F8 button.
' The AA_ fields are also checked against the NUMMER column of the ABANZ grid when focus leaves
' them.
Imports GL

Partial Friend Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Normalises the typed discount into a fixed two-decimal display string before the field
    ''' returns to its display colours.
    ''' </summary>
    Private Sub NL_PRO09_Leave(sender As Object, e As EventArgs) Handles NL_PRO09.Leave
        ' iBSDec turns the field value into a Decimal, and the custom format always shows two
        ' decimals with grouping. For example, 1234.5 becomes "1,234.50", with the group and
        ' decimal separators taken from the current culture.
        NL_PRO09.Value = iBSDec(NL_PRO09.Value).ToString("###,###,##0.00")
        NL_PRO09.Appearance.ForeColor = FARBE_ANZ_V
        NL_PRO09.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Every Enter handler overwrites AKT_FELD with the field name and AKT_ZEILE with the row
    ''' number as strings, so both always describe the field that last received focus.
    ''' </summary>
    Private Sub NL_ZWI09_Enter(sender As Object, e As EventArgs) Handles NL_ZWI09.Enter
        AKT_FELD = "NL_ZWI09"
        AKT_ZEILE = "9"
        ' Check-box style fields in this row are coloured through ForeColor and BackColor
        ' directly. The text and value fields are coloured through Appearance instead.
        NL_ZWI09.ForeColor = Color.Firebrick
        NL_ZWI09.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves focus to the previous field and Down or Enter to the next one. Right, Left,
    ''' PageDown, Home and End match a case but do nothing.
    ''' </summary>
    Private Sub NL_ZWI09_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_ZWI09.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_PRO09.Focus()
            Case Keys.Down
                MW09.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                MW09.Focus()
            ' Key code 127 triggers the F7 button from any field in these rows, exactly as a mouse
            ' click on it would.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Resets to a fixed Silver background rather than FARBE_ANZ_H, which the Appearance-based
    ''' fields use.
    ''' </summary>
    Private Sub NL_ZWI09_Leave(sender As Object, e As EventArgs) Handles NL_ZWI09.Leave
        NL_ZWI09.ForeColor = FARBE_ANZ_V
        NL_ZWI09.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub MW09_Enter(sender As Object, e As EventArgs) Handles MW09.Enter
        AKT_FELD = "MW09"
        AKT_ZEILE = "9"
        MW09.ForeColor = Color.Firebrick
        MW09.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' In the focus chain, MW09 sits between NL_ZWI09 above and NL_FRE09 below.
    ''' </summary>
    Private Sub MW09_KeyDown(sender As Object, e As KeyEventArgs) Handles MW09.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_ZWI09.Focus()
            Case Keys.Down
                NL_FRE09.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_FRE09.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub MW09_Leave(sender As Object, e As EventArgs) Handles MW09.Leave
        MW09.ForeColor = FARBE_ANZ_V
        MW09.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub NL_FRE09_Enter(sender As Object, e As EventArgs) Handles NL_FRE09.Enter
        AKT_FELD = "NL_FRE09"
        AKT_ZEILE = "9"
        NL_FRE09.ForeColor = Color.Firebrick
        NL_FRE09.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' In the focus chain, NL_FRE09 sits between MW09 above and NL_FAN09 below.
    ''' </summary>
    Private Sub NL_FRE09_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FRE09.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                MW09.Focus()
            Case Keys.Down
                NL_FAN09.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_FAN09.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_FRE09_Leave(sender As Object, e As EventArgs) Handles NL_FRE09.Leave
        NL_FRE09.ForeColor = FARBE_ANZ_V
        NL_FRE09.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub NL_FAN09_Enter(sender As Object, e As EventArgs) Handles NL_FAN09.Enter
        AKT_FELD = "NL_FAN09"
        AKT_ZEILE = "9"
        NL_FAN09.ForeColor = Color.Firebrick
        NL_FAN09.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter leaves the check-box fields of row 9 for the abzugsart key field AA_09.
    ''' </summary>
    Private Sub NL_FAN09_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FAN09.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_FRE09.Focus()
            Case Keys.Down
                AA_09.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AA_09.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_FAN09_Leave(sender As Object, e As EventArgs) Handles NL_FAN09.Leave
        NL_FAN09.ForeColor = FARBE_ANZ_V
        NL_FAN09.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights the key field. If a key is already entered, it also activates the grid row of
    ''' ABANZ whose NUMMER matches, so the chosen abzugsart is shown in the list.
    ''' </summary>
    Private Sub AA_09_Enter(sender As Object, e As EventArgs) Handles AA_09.Enter
        AA_09.Appearance.ForeColor = FARBE_AKT_V
        AA_09.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_09"
        AKT_ZEILE = "9"
        ' With an empty field there is nothing to look up, and the grid selection is left as it
        ' was.
        If AA_09.Value = Nothing Then
            Exit Sub
        End If

        For Each ZEILE In ABANZ.Rows
            ' The match compares text, not numbers. A value of 3 matches a NUMMER cell of "3" but
            ' not one of "03". Only the first matching row is activated.
            If ZEILE.Cells("NUMMER").Value.ToString = AA_09.Value.ToString Then
                ZEILE.Activated = True
                Exit For
            End If
        Next
    End Sub

    Private Sub AA_09_KeyDown(sender As Object, e As KeyEventArgs) Handles AA_09.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_FAN09.Focus()
            Case Keys.Down
                NL_BEZ10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_BEZ10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Validates the entered key on leaving. An empty value or 0 is accepted without a lookup, and
    ''' a key found in ABANZ is accepted and its row activated. Any other key shows a message,
    ''' clears the field and puts focus back into it, so an unknown key cannot remain in the field.
    ''' </summary>
    Private Sub AA_09_Leave(sender As Object, e As EventArgs) Handles AA_09.Leave
        AA_09.Appearance.ForeColor = FARBE_ANZ_V
        AA_09.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' The comparison sits in a Try block because comparing the value with Nothing or 0 can
        ' throw for values that do not convert. In that case the field is set to 0 and treated as
        ' "no key".
        Try
            If AA_09.Value = Nothing Or AA_09.Value = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            AA_09.Value = 0
            Exit Sub
        End Try
        ' Exit Sub on the first match skips the error message below. The message is reached only
        ' when no row's NUMMER text equals the entered value.
        For Each ZEILE In ABANZ.Rows
            If ZEILE.Cells("NUMMER").Value.ToString = AA_09.Value.ToString Then
                ZEILE.Activated = True
                Exit Sub
            End If
        Next
        ' ASKText is rebuilt from empty on each failure. Item T0 carries the message text, B0 the
        ' single "OK" button, and the other T and B items are set empty.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
        ' DollarStatus is reset to 0 just before ASK() is called.
        DollarStatus = 0
        ASK()
        ' The value is cleared before focus is set back, so the next Leave sees an empty field and
        ' passes without another message.
        AA_09.Value = Nothing
        AA_09.Focus()
    End Sub

    ''' <summary>
    ''' Only the text colour is changed here. The background of the description field keeps whatever
    ''' it already has, both on Enter and on Leave.
    ''' </summary>
    Private Sub NL_BEZ10_Enter(sender As Object, e As EventArgs) Handles NL_BEZ10.Enter
        AKT_FELD = "NL_BEZ10"
        AKT_ZEILE = "10"
        NL_BEZ10.Appearance.ForeColor = FARBE_AKT_V
        Me.iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage. Hinweis: Dieser Nachlass wird vom Bruttobetrag der Rechnung abgezogen!")
        Me.Refresh()
    End Sub

    Private Sub NL_BEZ10_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_BEZ10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                AA_09.Focus()
            Case Keys.Down
                NL_PRO10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Unlike the other fields, the description field also maps Tab explicitly to the next
            ' field, NL_PRO10.
            Case Keys.Tab
                NL_PRO10.Focus()
            Case Keys.Enter
                NL_PRO10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_BEZ10_Leave(sender As Object, e As EventArgs) Handles NL_BEZ10.Leave
        NL_BEZ10.Appearance.ForeColor = FARBE_ANZ_V
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Row 10 starts here and repeats the field set of row 9. Its handlers write "10" into
    ''' AKT_ZEILE.
    ''' </summary>
    Private Sub NL_PRO10_Enter(sender As Object, e As EventArgs) Handles NL_PRO10.Enter
        AKT_FELD = "NL_PRO10"
        AKT_ZEILE = "10"
        NL_PRO10.Appearance.ForeColor = FARBE_AKT_V
        NL_PRO10.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()
    End Sub

    Private Sub NL_PRO10_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_PRO10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_BEZ10.Focus()
            Case Keys.Down
                NL_ZWI10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_ZWI10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_PRO10_Leave(sender As Object, e As EventArgs) Handles NL_PRO10.Leave
        ' The same two-decimal formatting as NL_PRO09: 25 becomes "25.00", with culture-dependent
        ' separators.
        NL_PRO10.Value = iBSDec(NL_PRO10.Value).ToString("###,###,##0.00")
        NL_PRO10.Appearance.ForeColor = FARBE_ANZ_V
        NL_PRO10.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub NL_ZWI10_Enter(sender As Object, e As EventArgs) Handles NL_ZWI10.Enter
        AKT_FELD = "NL_ZWI10"
        AKT_ZEILE = "10"
        NL_ZWI10.ForeColor = Color.Firebrick
        NL_ZWI10.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The row 10 chain runs NL_PRO10, NL_ZWI10, MW10, NL_FRE10, NL_FAN10, AA_10.
    ''' </summary>
    Private Sub NL_ZWI10_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_ZWI10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_PRO10.Focus()
            Case Keys.Down
                MW10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                MW10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_ZWI10_Leave(sender As Object, e As EventArgs) Handles NL_ZWI10.Leave
        NL_ZWI10.ForeColor = FARBE_ANZ_V
        NL_ZWI10.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub MW10_Enter(sender As Object, e As EventArgs) Handles MW10.Enter
        AKT_FELD = "MW10"
        AKT_ZEILE = "10"
        MW10.ForeColor = Color.Firebrick
        MW10.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' In the focus chain, MW10 sits between NL_ZWI10 above and NL_FRE10 below.
    ''' </summary>
    Private Sub MW10_KeyDown(sender As Object, e As KeyEventArgs) Handles MW10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_ZWI10.Focus()
            Case Keys.Down
                NL_FRE10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_FRE10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub MW10_Leave(sender As Object, e As EventArgs) Handles MW10.Leave
        MW10.ForeColor = FARBE_ANZ_V
        MW10.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub NL_FRE10_Enter(sender As Object, e As EventArgs) Handles NL_FRE10.Enter
        AKT_FELD = "NL_FRE10"
        AKT_ZEILE = "10"
        NL_FRE10.ForeColor = Color.Firebrick
        NL_FRE10.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' In the focus chain, NL_FRE10 sits between MW10 above and NL_FAN10 below.
    ''' </summary>
    Private Sub NL_FRE10_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FRE10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                MW10.Focus()
            Case Keys.Down
                NL_FAN10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_FAN10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_FRE10_Leave(sender As Object, e As EventArgs) Handles NL_FRE10.Leave
        NL_FRE10.ForeColor = FARBE_ANZ_V
        NL_FRE10.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub NL_FAN10_Enter(sender As Object, e As EventArgs) Handles NL_FAN10.Enter
        AKT_FELD = "NL_FAN10"
        AKT_ZEILE = "10"
        NL_FAN10.ForeColor = Color.Firebrick
        NL_FAN10.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter moves from the last check-box field of row 10 to its key field AA_10.
    ''' </summary>
    Private Sub NL_FAN10_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FAN10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_FRE10.Focus()
            Case Keys.Down
                AA_10.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AA_10.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NL_FAN10_Leave(sender As Object, e As EventArgs) Handles NL_FAN10.Leave
        NL_FAN10.ForeColor = FARBE_ANZ_V
        NL_FAN10.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same lookup as AA_09_Enter, for row 10.
    ''' </summary>
    Private Sub AA_10_Enter(sender As Object, e As EventArgs) Handles AA_10.Enter
        AA_10.Appearance.ForeColor = FARBE_AKT_V
        AA_10.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_10"
        AKT_ZEILE = "10"
        If AA_10.Value = Nothing Then
            Exit Sub
        End If

        For Each ZEILE In ABANZ.Rows
            If ZEILE.Cells("NUMMER").Value.ToString = AA_10.Value.ToString Then
                ZEILE.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' AA_10 is the end of the chain. Down or Enter focuses F8 and clicks it. Focusing F8 first
    ''' also triggers AA_10_Leave, so the key is checked before F8's click runs.
    ''' </summary>
    Private Sub AA_10_KeyDown(sender As Object, e As KeyEventArgs) Handles AA_10.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_FAN10.Focus()
            Case Keys.Down
                F8.Focus()
                F8.PerformClick()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
                F8.PerformClick()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as AA_09_Leave, for row 10. An unknown key shows the message, clears the
    ''' field and keeps focus here.
    ''' </summary>
    Private Sub AA_10_Leave(sender As Object, e As EventArgs) Handles AA_10.Leave
        AA_10.Appearance.ForeColor = FARBE_ANZ_V
        AA_10.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' A conversion failure during the comparison sets the field to 0 and skips the lookup.
        Try
            If AA_10.Value = Nothing Or AA_10.Value = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            AA_10.Value = 0
            Exit Sub
        End Try
        For Each ZEILE In ABANZ.Rows
            If ZEILE.Cells("NUMMER").Value.ToString = AA_10.Value.ToString Then
                ZEILE.Activated = True
                Exit Sub
            End If
        Next
        ' Builds the same single-button message as for row 9 before calling ASK().
        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
        AA_10.Value = Nothing
        AA_10.Focus()
    End Sub

    ''' <summary>
    ''' Enables or disables UTOOLTIP to match the menu item's checked state.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Reopens the options drop-down after the click, so the menu stays visible while the
        ' setting is toggled.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
End Class
