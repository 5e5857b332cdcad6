' Handles focus, keyboard and lookup events for a chain of entry fields on the KASGE022 form,
' running from LO_GRU through MA_EP, the material fields, AFA, ZINS and STEUER. Each Enter handler
' brings the right lookup grid to the front and moves the form from ebene 1 to 2 through
' L_SCHALTEN. It also records the field name in AKT_FELD, applies the active colours and sets a
' status hint, and the matching Leave handler restores the display colours and clears the hint.
' KeyDown handlers pass focus along the fields in a fixed order on Up, Down and Enter, and forward
' key value 127 to the F7 button. LO_GRU and MA_GRU are checked on leave against the LNR and MNR
' cells of the LOANZ and MAANZ grids: a match selects that row, and a miss shows a message through
' ASK and clears the field.
Imports GL

Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' On leaving LO_GRU, a non-empty value is looked up in LOANZ. The first row whose trimmed LNR
    ''' cell equals the value is activated and selected, and the handler returns there, so the
    ''' message below is reached only when no row matches.
    ''' </summary>
    Private Sub LO_GRU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LO_GRU.Leave
        LO_GRU.Appearance.ForeColor = FARBE_ANZ_V
        LO_GRU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Me.Refresh repaints the form at once, so the restored colours and the cleared status
        ' line show before the lookup or the message dialog runs.
        Me.Refresh()

        ' An empty field is accepted with no lookup and no message.
        If LO_GRU.Value = "" Then Exit Sub
        For Each X_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In LOANZ.Rows
            If GLModule.iBSStr(X_ROW.Cells("LNR").Value).Trim = LO_GRU.Value Then
                X_ROW.Activated = True
                X_ROW.Selected = True
                Exit Sub
            End If
        Next

        ' ASKText is rebuilt from empty so that items from an earlier dialog do not carry over. T0
        ' holds the message, T1 to T5 and B1 to B5 are set empty, and B0 carries the only button
        ' label, "OK".
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Lohngruppe ist nicht vorhanden.")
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
        ' DollarStatus is reset to 0 right before ASK is called.
        DollarStatus = 0
        ASK()

        ' After the message the value is cleared and focus is put back into the field. A later
        ' exit then takes the empty-value branch, so LO_GRU never keeps a group that LOANZ lacks.
        LO_GRU.Value = ""
        LO_GRU.Focus()
        Return
    End Sub

    ''' <summary>
    ''' Entering MA_EP puts GEANZ in front and hides LOANZ and MAANZ. Every Enter handler here
    ''' except MA_GRU's follows this same pattern.
    ''' </summary>
    Private Sub MA_EP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_EP.Enter

        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        ' L_SCHALTEN runs only on the first field entered while ebene is 1. Later entries find
        ' ebene already at 2 and skip it.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD holds the focused field's name as a string. It is set in every Enter handler
        ' here and in B_MA_Click.
        AKT_FELD = "MA_EP"

        MA_EP.Appearance.ForeColor = FARBE_AKT_V
        MA_EP.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Betriebsstoffansatz für dieses Gerät über manuelle Eingabe, oder über einzugebende Materialnummer.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Key values are Windows key codes: 38 Up, 40 Down, 13 Enter. The listed 37, 39, 34, 36 and 35
    ''' (Left, Right, Page Down, Home, End) are matched but do nothing, and 127 triggers F7's click.
    ''' </summary>
    Private Sub MA_EP_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MA_EP.KeyDown
        Select Case e.KeyValue
            Case 38
                LO_GRU.Focus()
            ' Down and Enter both lead to DD_KA_MA, and Up goes back to LO_GRU.
            Case 40
                DD_KA_MA.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_KA_MA.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    ''' <summary>
    ''' Leave handlers without a lookup only restore FARBE_ANZ_V and FARBE_ANZ_H, clear the status
    ''' line and repaint.
    ''' </summary>
    Private Sub MA_EP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_EP.Leave
        MA_EP.Appearance.ForeColor = FARBE_ANZ_V
        MA_EP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub DD_KA_MA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_MA.Enter
        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_MA"

        DD_KA_MA.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_MA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up and Down are matched with no action, so only Enter moves on. It goes straight to MA_GRU
    ''' and skips DD_KT_MA.
    ''' </summary>
    Private Sub DD_KA_MA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_MA.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                MA_GRU.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub DD_KA_MA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_MA.Leave
        DD_KA_MA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_MA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub DD_KT_MA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KT_MA.Enter
        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KT_MA"

        DD_KT_MA.Appearance.ForeColor = FARBE_AKT_V
        DD_KT_MA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Materialkatalog")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Keys work as in DD_KA_MA: Enter jumps to MA_GRU, 127 clicks F7, and the other listed codes
    ''' do nothing.
    ''' </summary>
    Private Sub DD_KT_MA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KT_MA.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                MA_GRU.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub DD_KT_MA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KT_MA.Leave
        DD_KT_MA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KT_MA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' uk_ma keeps the last trimmed catalogue value, and L_HOLE_MA runs only when the new trimmed
    ''' value is non-empty and differs from it. Example: picking "4711" and then " 4711 " loads
    ''' once. Clearing the field never loads and leaves uk_ma as it was.
    ''' </summary>
    Private Sub DD_KT_MA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KT_MA.ValueChanged
        Try
            If uk_ma <> iBSStr(DD_KT_MA.Value).Trim And iBSStr(DD_KT_MA.Value).Trim <> "" Then
                uk_ma = iBSStr(DD_KT_MA.Value).Trim
                L_HOLE_MA()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When StartMerker is set the click does nothing. Otherwise it switches ebene like the Enter
    ''' handlers, records "B_MA", replaces GEANZ with MAANZ at GEANZ's height and width, and gives
    ''' MAANZ the focus.
    ''' </summary>
    Private Sub B_MA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_MA.Click
        If StartMerker Then Exit Sub

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "B_MA"

        GEANZ.Hide()
        MAANZ.Height = GEANZ.Height
        MAANZ.Width = GEANZ.Width
        MAANZ.Show()
        MAANZ.Focus()
    End Sub

    ''' <summary>
    ''' Entering MA_GRU hides GEANZ, MAANZ and XXANZ. Further down it sizes MAANZ to GEANZ's height
    ''' and width and shows it, so MAANZ ends up visible in GEANZ's place while this field has
    ''' focus.
    ''' </summary>
    Private Sub MA_GRU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_GRU.Enter
        MAANZ.Show()

        GEANZ.Hide()
        MAANZ.Hide()
        XXANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "MA_GRU"

        MA_GRU.Appearance.ForeColor = FARBE_AKT_V
        MA_GRU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stammnummer für Betriebsstoff")
        Me.Refresh()

        GEANZ.Hide()
        MAANZ.Height = GEANZ.Height
        MAANZ.Width = GEANZ.Width
        MAANZ.Show()
        ' When MA_GRU already holds a number, the first MAANZ row whose trimmed MNR matches is
        ' activated and selected. With no match nothing is selected and no message appears here,
        ' because the leave check reports it.
        If iBSStr(MA_GRU.Value) <> "" Then
            For Each X_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
                If GLModule.iBSStr(X_ROW.Cells("MNR").Value).Trim = MA_GRU.Value Then
                    X_ROW.Activated = True
                    X_ROW.Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Up returns to DD_KA_MA, not DD_KT_MA, and Down and Enter both move to AFA.
    ''' </summary>
    Private Sub MA_GRU_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MA_GRU.KeyDown
        Select Case e.KeyValue
            Case 38
                DD_KA_MA.Focus()
            Case 40
                AFA.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                AFA.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' This is the same leave check as LO_GRU's, but it runs against the MNR column of MAANZ and
    ''' quotes the entered number in the message.
    ''' </summary>
    Private Sub MA_GRU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_GRU.Leave
        MA_GRU.Appearance.ForeColor = FARBE_ANZ_V
        MA_GRU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        If MA_GRU.Value = "" Then Exit Sub
        For Each X_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
            If GLModule.iBSStr(X_ROW.Cells("MNR").Value).Trim = MA_GRU.Value Then
                X_ROW.Activated = True
                X_ROW.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        ' Example: entering 123 with no matching MNR row gives "Die eingegebene Materialnummer
        ' '123' ist nicht vorhanden". The field is then cleared and refocused.
        PutItemID(ASKText, "T0", "Die eingegebene Materialnummer '" & MA_GRU.Value & "' ist nicht vorhanden")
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

        MA_GRU.Value = ""
        MA_GRU.Focus()
        Return
    End Sub

    ''' <summary>
    ''' AFA shows GEANZ again and hides MAANZ, so moving from MA_GRU to AFA swaps the grids back.
    ''' </summary>
    Private Sub AFA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AFA.Enter

        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "AFA"

        AFA.Appearance.ForeColor = FARBE_AKT_V
        AFA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AfA für dieses Gerät über manuelle Eingabe, oder über einzugebenden Prozentsatz.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to MA_GRU, and Down and Enter lead to DD_KA_AFA.
    ''' </summary>
    Private Sub AFA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AFA.KeyDown
        Select Case e.KeyValue
            Case 38
                MA_GRU.Focus()
            Case 40
                DD_KA_AFA.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_KA_AFA.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub AFA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AFA.Leave
        AFA.Appearance.ForeColor = FARBE_ANZ_V
        AFA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The DD_KA_ fields set an empty status text, so no hint is shown while they have focus.
    ''' </summary>
    Private Sub DD_KA_AFA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_AFA.Enter
        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_AFA"

        DD_KA_AFA.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_AFA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only Enter moves on from DD_KA_AFA, to FAKTOR_AFA.
    ''' </summary>
    Private Sub DD_KA_AFA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_AFA.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                FAKTOR_AFA.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub DD_KA_AFA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_AFA.Leave
        DD_KA_AFA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_AFA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub FAKTOR_AFA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAKTOR_AFA.Enter

        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FAKTOR_AFA"

        FAKTOR_AFA.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_AFA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Faktor für AfA z.B. 50% = 0,5000")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' FAKTOR_AFA sits between DD_KA_AFA (Up) and ZINS (Down or Enter).
    ''' </summary>
    Private Sub FAKTOR_AFA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR_AFA.KeyDown
        Select Case e.KeyValue
            Case 38
                DD_KA_AFA.Focus()
            Case 40
                ZINS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                ZINS.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub FAKTOR_AFA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAKTOR_AFA.Leave
        FAKTOR_AFA.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_AFA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub ZINS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZINS.Enter

        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "ZINS"

        ZINS.Appearance.ForeColor = FARBE_AKT_V
        ZINS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zins für dieses Gerät.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' ZINS matches Up and Down but does not move, so Enter alone leads on to DD_KA_ZINS.
    ''' </summary>
    Private Sub ZINS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZINS.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_KA_ZINS.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub ZINS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZINS.Leave
        ZINS.Appearance.ForeColor = FARBE_ANZ_V
        ZINS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub DD_KA_ZINS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_ZINS.Enter
        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_ZINS"

        DD_KA_ZINS.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_ZINS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to ZINS, and Down or Enter moves on to FAKTOR_ZINS.
    ''' </summary>
    Private Sub DD_KA_ZINS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_ZINS.KeyDown
        Select Case e.KeyValue
            Case 38
                ZINS.Focus()
            Case 40
                FAKTOR_ZINS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                FAKTOR_ZINS.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub DD_KA_ZINS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_ZINS.Leave
        DD_KA_ZINS.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_ZINS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub FAKTOR_ZINS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAKTOR_ZINS.Enter

        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FAKTOR_ZINS"

        FAKTOR_ZINS.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_ZINS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Faktor für Zins z.B. 50% = 0,5000")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to DD_KA_ZINS, and Down or Enter moves on to STEUER.
    ''' </summary>
    Private Sub FAKTOR_ZINS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR_ZINS.KeyDown
        Select Case e.KeyValue
            Case 38
                DD_KA_ZINS.Focus()
            Case 40
                STEUER.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                STEUER.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub FAKTOR_ZINS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAKTOR_ZINS.Leave
        FAKTOR_ZINS.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_ZINS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub STEUER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles STEUER.Enter

        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "STEUER"

        STEUER.Appearance.ForeColor = FARBE_AKT_V
        STEUER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Steuer für dieses Gerät.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to FAKTOR_ZINS, and Down or Enter moves to DD_KA_STEUER, the last field of the
    ''' chain here.
    ''' </summary>
    Private Sub STEUER_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles STEUER.KeyDown
        Select Case e.KeyValue
            Case 38
                FAKTOR_ZINS.Focus()
            Case 40
                DD_KA_STEUER.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_KA_STEUER.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub STEUER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles STEUER.Leave
        STEUER.Appearance.ForeColor = FARBE_ANZ_V
        STEUER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entering DD_KA_STEUER follows the DD_KA_ pattern: GEANZ in front, the ebene switch, AKT_FELD
    ''' set, the active colours and an empty status line.
    ''' </summary>
    Private Sub DD_KA_STEUER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_STEUER.Enter
        GEANZ.Show()

        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_STEUER"

        DD_KA_STEUER.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_STEUER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
