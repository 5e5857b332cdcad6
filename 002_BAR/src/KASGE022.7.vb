' Drives keyboard navigation and focus highlighting for a chain of input fields: tax, insurance,
' repair and tyre costs, each with a DD_KA_ field and a factor field, followed by purchase cost,
' purchase year, monthly hours, BGL number, weight and tyre lifetime. Every Enter handler here
' shows GEANZ and hides LOANZ and MAANZ, moves ebene from 1 to 2 and calls L_SCHALTEN, records its
' field name in AKT_FELD, paints the field in the active colours and posts a hint. The Leave
' handlers repaint in the FARBE_ANZ_ colours and send empty status text. KeyDown handlers move
' focus forward on Enter or Down and back on Up, and turn F16 into a click on F7, so the focus
' order is coded here rather than taken from the tab order.
Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only Enter and F16 act here. The Up, Down, arrow, paging, Home and End arms are empty and do
    ''' not set e.Handled, so those keys keep the control's own default behaviour, as do keys not
    ''' listed at all.
    ''' </summary>
    Private Sub DD_KA_STEUER_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA_STEUER.KeyDown
        ' KeyValue is the key code without modifier flags, so Shift+Enter or Ctrl+Enter still
        ' matches Keys.Enter below.
        Select Case e.KeyValue
            Case Keys.Up :
            Case Keys.Down :
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            ' Enter steps forward to this group's factor field. There is no Up target from here,
            ' so going backwards needs the mouse or Tab.
            Case Keys.Enter : FAKTOR_STEUER.Focus()
            ' PerformClick raises F7's Click event, so F16 from any field runs the same code as
            ' clicking F7. Every KeyDown handler here repeats this line.
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    ''' <summary>
    ''' This handler mirrors the Enter handlers: it returns the field to the display colours
    ''' FARBE_ANZ_V and FARBE_ANZ_H. It leaves AKT_FELD alone, so AKT_FELD keeps the last entered
    ''' field until another Enter handler overwrites it.
    ''' </summary>
    Private Sub DD_KA_STEUER_Leave(sender As Object, e As EventArgs) Handles DD_KA_STEUER.Leave
        DD_KA_STEUER.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_STEUER.Appearance.BackColor = FARBE_ANZ_H
        ' This sends empty text, the same text the DD_KA_ Enter handlers send, so no hint outlives
        ' the field that set it.
        iBS_SetStatusText("")
        ' Refresh repaints the form at once, so the colour change shows even if the next handler
        ' blocks for a while.
        Refresh()
    End Sub

    ''' <summary>
    ''' When focus moves between two fields, WinForms raises Leave on the old field before Enter on
    ''' the new one, so the reset colours are painted before this handler applies the active
    ''' colours.
    ''' </summary>
    Private Sub FAKTOR_STEUER_Enter(sender As Object, e As EventArgs) Handles FAKTOR_STEUER.Enter
        ' This panel setup runs on every entry, even when ebene is already 2, so all fields in
        ' this chain keep GEANZ visible regardless of the path focus took to reach them.
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        ' This is a one-way switch. The first field entered while ebene is 1 raises it to 2 and
        ' calls L_SCHALTEN once. Later entries at ebene 2 skip the call, and nothing in these
        ' handlers sets ebene back to 1.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' This assignment comes after L_SCHALTEN. During that call, AKT_FELD still holds the
        ' previously entered field's name, not "FAKTOR_STEUER".
        AKT_FELD = "FAKTOR_STEUER"
        FAKTOR_STEUER.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_STEUER.Appearance.BackColor = FARBE_AKT_H
        ' The hint gives the factor as a decimal fraction with a comma separator. For example, 50%
        ' is entered as 0,5000, so 25% would be 0,2500 and the full amount would be 1,0000.
        iBS_SetStatusText("Faktor für Steuer z.B. 50% = 0,5000")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to DD_KA_STEUER. Down and Enter both go forward to VERSI, the first field of
    ''' the insurance group.
    ''' </summary>
    Private Sub FAKTOR_STEUER_KeyDown(sender As Object, e As KeyEventArgs) Handles FAKTOR_STEUER.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : DD_KA_STEUER.Focus()
            Case Keys.Down : VERSI.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : VERSI.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub FAKTOR_STEUER_Leave(sender As Object, e As EventArgs) Handles FAKTOR_STEUER.Leave
        FAKTOR_STEUER.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_STEUER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The insurance group starts here. The order is VERSI, then DD_KA_VERSI, then FAKTOR_VERSI,
    ''' the same three-step pattern that the repair and tyre groups repeat.
    ''' </summary>
    Private Sub VERSI_Enter(sender As Object, e As EventArgs) Handles VERSI.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "VERSI"
        VERSI.Appearance.ForeColor = FARBE_AKT_V
        VERSI.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Versicherung für dieses Gerät.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to FAKTOR_STEUER, crossing back into the tax group. Down and Enter continue to
    ''' DD_KA_VERSI.
    ''' </summary>
    Private Sub VERSI_KeyDown(sender As Object, e As KeyEventArgs) Handles VERSI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : FAKTOR_STEUER.Focus()
            Case Keys.Down : DD_KA_VERSI.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : DD_KA_VERSI.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub VERSI_Leave(sender As Object, e As EventArgs) Handles VERSI.Leave
        VERSI.Appearance.ForeColor = FARBE_ANZ_V
        VERSI.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The setup matches the other Enter handlers, but no hint text is given, so the status line
    ''' stays empty while this field has focus.
    ''' </summary>
    Private Sub DD_KA_VERSI_Enter(sender As Object, e As EventArgs) Handles DD_KA_VERSI.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_VERSI"
        DD_KA_VERSI.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_VERSI.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' As with DD_KA_STEUER, only Enter moves focus. Down does not step forward here, unlike in the
    ''' amount and factor fields, so the DD_KA_ field's own handling of arrow keys is left in place.
    ''' </summary>
    Private Sub DD_KA_VERSI_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA_VERSI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up :
            Case Keys.Down :
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : FAKTOR_VERSI.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub DD_KA_VERSI_Leave(sender As Object, e As EventArgs) Handles DD_KA_VERSI.Leave
        DD_KA_VERSI.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_VERSI.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Entering the factor field by Enter from DD_KA_VERSI follows the same steps as any other
    ''' entry, including the one-time ebene switch if this is the first field reached.
    ''' </summary>
    Private Sub FAKTOR_VERSI_Enter(sender As Object, e As EventArgs) Handles FAKTOR_VERSI.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FAKTOR_VERSI"
        FAKTOR_VERSI.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_VERSI.Appearance.BackColor = FARBE_AKT_H
        ' The scale is the same as the tax factor: 0,5000 stands for 50% of the insurance amount.
        iBS_SetStatusText("Faktor für Versicherung z.B. 50% = 0,5000")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to DD_KA_VERSI. Down and Enter jump to REP, which ends the insurance group.
    ''' </summary>
    Private Sub FAKTOR_VERSI_KeyDown(sender As Object, e As KeyEventArgs) Handles FAKTOR_VERSI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : DD_KA_VERSI.Focus()
            Case Keys.Down : REP.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : REP.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub FAKTOR_VERSI_Leave(sender As Object, e As EventArgs) Handles FAKTOR_VERSI.Leave
        FAKTOR_VERSI.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_VERSI.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' This handler opens the repair group and follows the same pattern as VERSI_Enter, apart from
    ''' the field name stored in AKT_FELD and the hint text.
    ''' </summary>
    Private Sub REP_Enter(sender As Object, e As EventArgs) Handles REP.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "REP"
        REP.Appearance.ForeColor = FARBE_AKT_V
        REP.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Reparatur für dieses Gerät.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up crosses back to FAKTOR_VERSI. Down and Enter go to DD_KA_REP.
    ''' </summary>
    Private Sub REP_KeyDown(sender As Object, e As KeyEventArgs) Handles REP.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : FAKTOR_VERSI.Focus()
            Case Keys.Down : DD_KA_REP.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : DD_KA_REP.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub REP_Leave(sender As Object, e As EventArgs) Handles REP.Leave
        REP.Appearance.ForeColor = FARBE_ANZ_V
        REP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Like the other DD_KA_ fields, no hint is posted, and the active colours mark the field
    ''' instead.
    ''' </summary>
    Private Sub DD_KA_REP_Enter(sender As Object, e As EventArgs) Handles DD_KA_REP.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_REP"
        DD_KA_REP.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_REP.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Enter is the only way forward, to FAKTOR_REP. Up and Down are left to the control.
    ''' </summary>
    Private Sub DD_KA_REP_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA_REP.KeyDown
        Select Case e.KeyValue
            Case Keys.Up :
            Case Keys.Down :
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : FAKTOR_REP.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub DD_KA_REP_Leave(sender As Object, e As EventArgs) Handles DD_KA_REP.Leave
        DD_KA_REP.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_REP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The repair factor field uses the same decimal scale as the other factor fields.
    ''' </summary>
    Private Sub FAKTOR_REP_Enter(sender As Object, e As EventArgs) Handles FAKTOR_REP.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FAKTOR_REP"
        FAKTOR_REP.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_REP.Appearance.BackColor = FARBE_AKT_H
        ' For example, entering 0,5000 here means 50% of the repair amount, per the hint.
        iBS_SetStatusText("Faktor für Reparatur z.B. 50% = 0,5000")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to DD_KA_REP. Down and Enter go to REIFEN and start the tyre group.
    ''' </summary>
    Private Sub FAKTOR_REP_KeyDown(sender As Object, e As KeyEventArgs) Handles FAKTOR_REP.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : DD_KA_REP.Focus()
            Case Keys.Down : REIFEN.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : REIFEN.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub FAKTOR_REP_Leave(sender As Object, e As EventArgs) Handles FAKTOR_REP.Leave
        FAKTOR_REP.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_REP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The tyre group opens here. It follows the same amount, DD_KA_, factor order as the insurance
    ''' and repair groups.
    ''' </summary>
    Private Sub REIFEN_Enter(sender As Object, e As EventArgs) Handles REIFEN.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "REIFEN"
        REIFEN.Appearance.ForeColor = FARBE_AKT_V
        REIFEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Reifenkosten für dieses Gerät.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to FAKTOR_REP. Down and Enter go to DD_KA_REIFEN.
    ''' </summary>
    Private Sub REIFEN_KeyDown(sender As Object, e As KeyEventArgs) Handles REIFEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : FAKTOR_REP.Focus()
            Case Keys.Down : DD_KA_REIFEN.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : DD_KA_REIFEN.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub REIFEN_Leave(sender As Object, e As EventArgs) Handles REIFEN.Leave
        REIFEN.Appearance.ForeColor = FARBE_ANZ_V
        REIFEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' No hint is posted here, the same as for DD_KA_VERSI and DD_KA_REP.
    ''' </summary>
    Private Sub DD_KA_REIFEN_Enter(sender As Object, e As EventArgs) Handles DD_KA_REIFEN.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_REIFEN"
        DD_KA_REIFEN.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_REIFEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Only Enter leaves forward, to FAKTOR_REIFEN. No arm moves focus backwards.
    ''' </summary>
    Private Sub DD_KA_REIFEN_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA_REIFEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up :
            Case Keys.Down :
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : FAKTOR_REIFEN.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub DD_KA_REIFEN_Leave(sender As Object, e As EventArgs) Handles DD_KA_REIFEN.Leave
        DD_KA_REIFEN.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_REIFEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The tyre factor uses the same 0,5000 = 50% scale as the other three factor fields.
    ''' </summary>
    Private Sub FAKTOR_REIFEN_Enter(sender As Object, e As EventArgs) Handles FAKTOR_REIFEN.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FAKTOR_REIFEN"
        FAKTOR_REIFEN.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_REIFEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Faktor für Reifenkosten z.B. 50% = 0,5000")
        Refresh()
    End Sub

    ''' <summary>
    ''' This is the last factor field. Down and Enter leave the four cost groups and go to
    ''' ANSCHAFFUNG. Up goes back to DD_KA_REIFEN.
    ''' </summary>
    Private Sub FAKTOR_REIFEN_KeyDown(sender As Object, e As KeyEventArgs) Handles FAKTOR_REIFEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : DD_KA_REIFEN.Focus()
            ' From here on, every field steps forward with both Down and Enter and back with Up.
            ' None of them is a DD_KA_ field.
            Case Keys.Down : ANSCHAFFUNG.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : ANSCHAFFUNG.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub FAKTOR_REIFEN_Leave(sender As Object, e As EventArgs) Handles FAKTOR_REIFEN.Leave
        FAKTOR_REIFEN.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_REIFEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The purchase cost field starts the run of single fields, and each one carries its own hint.
    ''' </summary>
    Private Sub ANSCHAFFUNG_Enter(sender As Object, e As EventArgs) Handles ANSCHAFFUNG.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "ANSCHAFFUNG"
        ANSCHAFFUNG.Appearance.ForeColor = FARBE_AKT_V
        ANSCHAFFUNG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anschaffungskosten für dieses Gerät.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to FAKTOR_REIFEN. Down and Enter go to AJAHR, the purchase year.
    ''' </summary>
    Private Sub ANSCHAFFUNG_KeyDown(sender As Object, e As KeyEventArgs) Handles ANSCHAFFUNG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : FAKTOR_REIFEN.Focus()
            Case Keys.Down : AJAHR.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : AJAHR.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub ANSCHAFFUNG_Leave(sender As Object, e As EventArgs) Handles ANSCHAFFUNG.Leave
        ANSCHAFFUNG.Appearance.ForeColor = FARBE_ANZ_V
        ANSCHAFFUNG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The hint asks for the year of purchase. These handlers do not check or convert the entered
    ''' value.
    ''' </summary>
    Private Sub AJAHR_Enter(sender As Object, e As EventArgs) Handles AJAHR.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "AJAHR"
        AJAHR.Appearance.ForeColor = FARBE_AKT_V
        AJAHR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Jahr der Anschaffung.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to ANSCHAFFUNG. Down and Enter go to STD_MON.
    ''' </summary>
    Private Sub AJAHR_KeyDown(sender As Object, e As KeyEventArgs) Handles AJAHR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : ANSCHAFFUNG.Focus()
            Case Keys.Down : STD_MON.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : STD_MON.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub AJAHR_Leave(sender As Object, e As EventArgs) Handles AJAHR.Leave
        AJAHR.Appearance.ForeColor = FARBE_ANZ_V
        AJAHR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The hint asks for hours of use per month. Only focus and colours are handled here, not the
    ''' value itself.
    ''' </summary>
    Private Sub STD_MON_Enter(sender As Object, e As EventArgs) Handles STD_MON.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "STD_MON"
        STD_MON.Appearance.ForeColor = FARBE_AKT_V
        STD_MON.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Monatliche Einsatzstunden.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to AJAHR. Down and Enter go to BGL.
    ''' </summary>
    Private Sub STD_MON_KeyDown(sender As Object, e As KeyEventArgs) Handles STD_MON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : AJAHR.Focus()
            Case Keys.Down : BGL.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : BGL.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub STD_MON_Leave(sender As Object, e As EventArgs) Handles STD_MON.Leave
        STD_MON.Appearance.ForeColor = FARBE_ANZ_V
        STD_MON.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The hint only names the BGL number, and no format is enforced in this handler.
    ''' </summary>
    Private Sub BGL_Enter(sender As Object, e As EventArgs) Handles BGL.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BGL"
        BGL.Appearance.ForeColor = FARBE_AKT_V
        BGL.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("BGL Nummer.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to STD_MON. Down and Enter go to GEWICHT.
    ''' </summary>
    Private Sub BGL_KeyDown(sender As Object, e As KeyEventArgs) Handles BGL.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : STD_MON.Focus()
            Case Keys.Down : GEWICHT.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : GEWICHT.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub BGL_Leave(sender As Object, e As EventArgs) Handles BGL.Leave
        BGL.Appearance.ForeColor = FARBE_ANZ_V
        BGL.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The hint states the unit: weight in tonnes, which equals megagrams, so a 12-tonne device is
    ''' entered as 12.
    ''' </summary>
    Private Sub GEWICHT_Enter(sender As Object, e As EventArgs) Handles GEWICHT.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "GEWICHT"
        GEWICHT.Appearance.ForeColor = FARBE_AKT_V
        GEWICHT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gewicht des Gerätes in Tonnen bzw. Megagramm.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to BGL. Down and Enter go to STD_REIFEN, the last field in this chain.
    ''' </summary>
    Private Sub GEWICHT_KeyDown(sender As Object, e As KeyEventArgs) Handles GEWICHT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BGL.Focus()
            ' STD_REIFEN is the end of the focus chain coded here.
            Case Keys.Down : STD_REIFEN.Focus()
            Case Keys.Right :
            Case Keys.Left :
            Case Keys.PageDown :
            Case Keys.Home :
            Case Keys.Enter : STD_REIFEN.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End :
        End Select
    End Sub

    Private Sub GEWICHT_Leave(sender As Object, e As EventArgs) Handles GEWICHT.Leave
        GEWICHT.Appearance.ForeColor = FARBE_ANZ_V
        GEWICHT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The last field follows the same entry steps as the rest: GEANZ is shown, ebene may move from
    ''' 1 to 2, and the active colours are applied.
    ''' </summary>
    Private Sub STD_REIFEN_Enter(sender As Object, e As EventArgs) Handles STD_REIFEN.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' The name is stored before the colours are changed, the same order used in every other
        ' Enter handler, so code reading AKT_FELD after this point sees "STD_REIFEN".
        AKT_FELD = "STD_REIFEN"
        STD_REIFEN.Appearance.ForeColor = FARBE_AKT_V
        STD_REIFEN.Appearance.BackColor = FARBE_AKT_H
        ' The hint asks for tyre lifetime in hours, the same unit as the monthly hours in STD_MON.
        iBS_SetStatusText("Wie lange halten die Reifen [Stunden].")
        Refresh()
    End Sub

End Class
