' Field-level behaviour for the lower part of a range-selection form: on Enter each text field
' gets a highlight, a status hint and a maximum length, and on Leave it loses the highlight and is
' left-padded with zeros to its configured width. KeyDown handlers chain the fields into a fixed
' Up/Down/Enter order that runs from POS_VON and IND_VON through the ST5_BIS to ST1_BIS segment
' fields, POS_BIS and IND_BIS, then four checkboxes, and ends at KA11. The widths G_OZST1 to
' G_OZST5, G_OZPOS and G_OZIND come from the rest of the class. A segment width of zero drops that
' segment out of the order, because its Enter handler passes focus on at once. The checkboxes form
' two pairs: a click always leaves the clicked box checked and can clear its partner.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Restores the display colours, zero-pads the entry to G_OZST1 characters and, if the upper
    ''' field ST1_BIS is still empty, fills it from this field.
    ''' </summary>
    Private Sub ST1_VON_Leave(sender As Object, e As System.EventArgs) Handles ST1_VON.Leave
        iBS_SetStatusText("")
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H

        ' Empty input is skipped, so a blank field stays blank instead of becoming all zeros.
        ' Example with G_OZST1 = 3: "7" becomes "07", then "007", and the loop stops once
        ' TextLength reaches 3. Text already at or above the width is left as it is, and a width
        ' of 0 ends the loop at once.
        If ST1_VON.Value <> "" Then
            Do Until ST1_VON.TextLength >= G_OZST1
                ST1_VON.Value = "0" & ST1_VON.Value
            Loop
        End If

        ' This runs after the padding, so ST1_BIS receives the padded text. A value the user
        ' already typed into ST1_BIS is never overwritten.
        If ST1_BIS.Value = "" Then ST1_BIS.Value = ST1_VON.Value
    End Sub

    ''' <summary>
    ''' Same pattern for every text field: highlight with the active colours, show a hint in the
    ''' status bar, and cap the input length at the width the Leave handler pads to.
    ''' </summary>
    Private Sub POS_VON_Enter(sender As Object, e As System.EventArgs) Handles POS_VON.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Positionsnummer")
        POS_VON.Appearance.ForeColor = FARBE_AKT_V
        POS_VON.Appearance.BackColor = FARBE_AKT_H
        ' Because MaxLength equals G_OZPOS, typed text can't exceed the width, so padding on Leave
        ' only ever adds zeros in front.
        POS_VON.MaxLength = G_OZPOS

    End Sub

    ''' <summary>
    ''' Up, Down and Enter move focus. Right, Left, PageDown, Home and End are matched but do
    ''' nothing here; e.Handled is not set, so the control still handles those keys itself. Keys
    ''' that are not listed are ignored.
    ''' </summary>
    Private Sub POS_VON_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles POS_VON.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                ST1_VON.Focus()
            Case Windows.Forms.Keys.Down
                IND_VON.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                IND_VON.Focus()
            Case Windows.Forms.Keys.F16
                ' F16 raises the Click of the F7 button, so that button's handler runs without
                ' focus leaving this field first.
                F7.PerformClick()
        End Select

    End Sub

    Private Sub POS_VON_Leave(sender As Object, e As System.EventArgs) Handles POS_VON.Leave
        iBS_SetStatusText("")
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H

        ' Same zero-padding as ST1_VON, here to G_OZPOS characters; for example, with G_OZPOS = 4,
        ' "12" becomes "0012".
        If POS_VON.Value <> "" Then
            Do Until POS_VON.TextLength >= G_OZPOS
                POS_VON.Value = "0" & POS_VON.Value
            Loop
        End If

        ' Copies the padded lower position into POS_BIS only when POS_BIS is empty, so a single
        ' entry gives a range with both ends the same.
        If POS_BIS.Value = "" Then POS_BIS.Value = POS_VON.Value
    End Sub

    ''' <summary>
    ''' Index field of the lower bound, limited to G_OZIND characters.
    ''' </summary>
    Private Sub IND_VON_Enter(sender As Object, e As System.EventArgs) Handles IND_VON.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Index")
        IND_VON.Appearance.ForeColor = FARBE_AKT_V
        IND_VON.Appearance.BackColor = FARBE_AKT_H
        IND_VON.MaxLength = G_OZIND

    End Sub

    Private Sub IND_VON_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles IND_VON.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                POS_VON.Focus()
            Case Windows.Forms.Keys.Down
                ' The Down target is the highest-numbered segment whose width is non-zero. For
                ' example, G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 give ST3_BIS. If all five
                ' widths are 0, focus goes straight to POS_BIS.
                If G_OZST5 > 0 Then
                    ST5_BIS.Focus()
                ElseIf G_OZST4 > 0 Then
                    ST4_BIS.Focus()
                ElseIf G_OZST3 > 0 Then
                    ST3_BIS.Focus()
                ElseIf G_OZST2 > 0 Then
                    ST2_BIS.Focus()
                ElseIf G_OZST1 > 0 Then
                    ST1_BIS.Focus()
                Else
                    POS_BIS.Focus()
                End If
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                ' Enter uses the same width-based choice as Down, so both keys land on the same
                ' field.
                If G_OZST5 > 0 Then
                    ST5_BIS.Focus()
                ElseIf G_OZST4 > 0 Then
                    ST4_BIS.Focus()
                ElseIf G_OZST3 > 0 Then
                    ST3_BIS.Focus()
                ElseIf G_OZST2 > 0 Then
                    ST2_BIS.Focus()
                ElseIf G_OZST1 > 0 Then
                    ST1_BIS.Focus()
                Else
                    POS_BIS.Focus()
                End If
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    ''' <summary>
    ''' Unlike the other fields, the index field is neither padded nor copied into IND_BIS on Leave.
    ''' </summary>
    Private Sub IND_VON_Leave(sender As Object, e As System.EventArgs) Handles IND_VON.Leave
        iBS_SetStatusText("")
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' A zero-width segment must never hold focus. ST5_BIS passes focus to ST4_BIS, whose Enter
    ''' handler repeats the check, and so on down to ST1_BIS and finally POS_BIS, which has no width
    ''' check. With G_OZST5 = G_OZST4 = 0 and G_OZST3 = 2, entering ST5_BIS ends with ST3_BIS
    ''' highlighted.
    ''' </summary>
    Private Sub ST5_BIS_Enter(sender As Object, e As System.EventArgs) Handles ST5_BIS.Enter
        L_SCHALTEN()

        ' L_SCHALTEN is called before this check, so it runs once for every field the cascade
        ' passes through.
        If G_OZST5 = 0 Then
            ST4_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST5_BIS.Appearance.BackColor = FARBE_AKT_H
            ' MaxLength uses the same width the Leave handler pads to.
            ST5_BIS.MaxLength = G_OZST5
        End If
    End Sub

    ''' <summary>
    ''' In this handler Up jumps to POS_VON rather than to another segment field.
    ''' </summary>
    Private Sub ST5_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ST5_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                POS_VON.Focus()
            Case Windows.Forms.Keys.Down
                ST4_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                ST4_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub ST5_BIS_Leave(sender As Object, e As System.EventArgs) Handles ST5_BIS.Leave
        iBS_SetStatusText("")
        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Pads to G_OZST5 characters; as with the other fields, empty text and text already at
        ' full width are left unchanged.
        If ST5_BIS.Value <> "" Then
            Do Until ST5_BIS.TextLength >= G_OZST5
                ST5_BIS.Value = "0" & ST5_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST4_BIS_Enter(sender As Object, e As System.EventArgs) Handles ST4_BIS.Enter
        L_SCHALTEN()

        If G_OZST4 = 0 Then
            ST3_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST4_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST4_BIS.Appearance.BackColor = FARBE_AKT_H
            ST4_BIS.MaxLength = G_OZST4
        End If
    End Sub

    ''' <summary>
    ''' If G_OZST5 is 0, pressing Up here focuses ST5_BIS, whose Enter handler immediately sends
    ''' focus back to ST4_BIS.
    ''' </summary>
    Private Sub ST4_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ST4_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                ST5_BIS.Focus()
            Case Windows.Forms.Keys.Down
                ST3_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                ST3_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub ST4_BIS_Leave(sender As Object, e As System.EventArgs) Handles ST4_BIS.Leave
        iBS_SetStatusText("")
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Zero-pads to G_OZST4; for example, with width 2, "5" becomes "05".
        If ST4_BIS.Value <> "" Then
            Do Until ST4_BIS.TextLength >= G_OZST4
                ST4_BIS.Value = "0" & ST4_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST3_BIS_Enter(sender As Object, e As System.EventArgs) Handles ST3_BIS.Enter
        L_SCHALTEN()

        ' A zero width forwards focus to ST3_BIS, continuing the downward cascade.
        If G_OZST3 = 0 Then
            ST2_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST3_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST3_BIS.Appearance.BackColor = FARBE_AKT_H
            ST3_BIS.MaxLength = G_OZST3
        End If
    End Sub

    ''' <summary>
    ''' Up and Down step to the neighbouring segments ST4_BIS and ST2_BIS; zero-width neighbours are
    ''' skipped by their own Enter handlers.
    ''' </summary>
    Private Sub ST3_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ST3_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                ST4_BIS.Focus()
            Case Windows.Forms.Keys.Down
                ST2_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                ST2_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub ST3_BIS_Leave(sender As Object, e As System.EventArgs) Handles ST3_BIS.Leave
        iBS_SetStatusText("")
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Zero-pads to G_OZST3.
        If ST3_BIS.Value <> "" Then
            Do Until ST3_BIS.TextLength >= G_OZST3
                ST3_BIS.Value = "0" & ST3_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST2_BIS_Enter(sender As Object, e As System.EventArgs) Handles ST2_BIS.Enter
        L_SCHALTEN()

        ' A zero width forwards focus to ST1_BIS.
        If G_OZST2 = 0 Then
            ST1_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST2_BIS.Appearance.BackColor = FARBE_AKT_H
            ST2_BIS.MaxLength = G_OZST2
        End If
    End Sub

    ''' <summary>
    ''' Down and Enter both go to ST1_BIS, which may forward to POS_BIS if G_OZST1 is 0.
    ''' </summary>
    Private Sub ST2_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ST2_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                ST3_BIS.Focus()
            Case Windows.Forms.Keys.Down
                ST1_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                ST1_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub ST2_BIS_Leave(sender As Object, e As System.EventArgs) Handles ST2_BIS.Leave
        iBS_SetStatusText("")
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Zero-pads to G_OZST2.
        If ST2_BIS.Value <> "" Then
            Do Until ST2_BIS.TextLength >= G_OZST2
                ST2_BIS.Value = "0" & ST2_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST1_BIS_Enter(sender As Object, e As System.EventArgs) Handles ST1_BIS.Enter
        L_SCHALTEN()

        ' Last step of the cascade: with G_OZST1 = 0, focus lands on POS_BIS, which is always
        ' enterable.
        If G_OZST1 = 0 Then
            POS_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST1_BIS.Appearance.BackColor = FARBE_AKT_H
            ST1_BIS.MaxLength = G_OZST1
        End If
    End Sub

    ''' <summary>
    ''' Down and Enter leave the segment block for POS_BIS.
    ''' </summary>
    Private Sub ST1_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ST1_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                ST2_BIS.Focus()
            Case Windows.Forms.Keys.Down
                POS_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                POS_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub ST1_BIS_Leave(sender As Object, e As System.EventArgs) Handles ST1_BIS.Leave
        iBS_SetStatusText("")
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Zero-pads to G_OZST1, the same width ST1_VON uses.
        If ST1_BIS.Value <> "" Then
            Do Until ST1_BIS.TextLength >= G_OZST1
                ST1_BIS.Value = "0" & ST1_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' POS_BIS has no zero-width check and is therefore the guaranteed end point of the segment
    ''' cascade.
    ''' </summary>
    Private Sub POS_BIS_Enter(sender As Object, e As System.EventArgs) Handles POS_BIS.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Positionsnummer")
        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS

    End Sub

    ''' <summary>
    ''' Up returns to POS_VON, not to the segment fields above.
    ''' </summary>
    Private Sub POS_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles POS_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                POS_VON.Focus()
            Case Windows.Forms.Keys.Down
                IND_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                IND_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub POS_BIS_Leave(sender As Object, e As System.EventArgs) Handles POS_BIS.Leave
        iBS_SetStatusText("")
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Zero-pads to G_OZPOS. Unlike POS_VON, nothing is copied to another field afterwards.
        If POS_BIS.Value <> "" Then
            Do Until POS_BIS.TextLength >= G_OZPOS
                POS_BIS.Value = "0" & POS_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Index field of the upper bound, limited to G_OZIND characters.
    ''' </summary>
    Private Sub IND_BIS_Enter(sender As Object, e As System.EventArgs) Handles IND_BIS.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Index")
        IND_BIS.Appearance.ForeColor = FARBE_AKT_V
        IND_BIS.Appearance.BackColor = FARBE_AKT_H
        IND_BIS.MaxLength = G_OZIND

    End Sub

    ''' <summary>
    ''' Down and Enter move from the text fields into the checkbox group.
    ''' </summary>
    Private Sub IND_BIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles IND_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                POS_BIS.Focus()
            Case Windows.Forms.Keys.Down
                CB_SOLL_LV.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                CB_SOLL_LV.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
        End Select

    End Sub

    Private Sub IND_BIS_Leave(sender As Object, e As System.EventArgs) Handles IND_BIS.Leave
        iBS_SetStatusText("")
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' Whatever Checked holds when this handler runs, it ends up True, so a click can never leave
    ''' CB_SOLL_LV unchecked. Only when it is already checked at this point is CB_SOLL_VA cleared,
    ''' which keeps the two boxes from both being set through this path.
    ''' </summary>
    Private Sub CB_SOLL_LV_Click(sender As Object, e As System.EventArgs) Handles CB_SOLL_LV.Click
        If CB_SOLL_LV.Checked = False Then
            CB_SOLL_LV.Checked = True
        Else
            CB_SOLL_LV.Checked = True
            CB_SOLL_VA.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checkboxes get only the active background colour; unlike the text fields, neither L_SCHALTEN
    ''' nor a ForeColor change is applied.
    ''' </summary>
    Private Sub CB_SOLL_LV_Enter(sender As Object, e As System.EventArgs) Handles CB_SOLL_LV.Enter
        iBS_SetStatusText("Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen.")
        CB_SOLL_LV.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes to POS_BIS. F16 is matched but does nothing in the checkbox handlers, unlike in the
    ''' text fields.
    ''' </summary>
    Private Sub CB_SOLL_LV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_SOLL_LV.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                POS_BIS.Focus()
            Case Windows.Forms.Keys.Down
                CB_SOLL_VA.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                CB_SOLL_VA.Focus()
            Case Windows.Forms.Keys.F16
        End Select

    End Sub

    Private Sub CB_SOLL_LV_Leave(sender As Object, e As System.EventArgs) Handles CB_SOLL_LV.Leave
        iBS_SetStatusText("")
        ' The background is reset to a fixed opaque grey (ARGB 255, 240, 240, 240) instead of
        ' FARBE_ANZ_H, which the text fields use.
        CB_SOLL_LV.BackColor = Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    ''' <summary>
    ''' Mirror of CB_SOLL_LV_Click: CB_SOLL_VA always ends up checked, and CB_SOLL_LV is cleared
    ''' only when CB_SOLL_VA was already checked as the handler ran.
    ''' </summary>
    Private Sub CB_SOLL_VA_Click(sender As Object, e As System.EventArgs) Handles CB_SOLL_VA.Click
        If CB_SOLL_VA.Checked = False Then
            CB_SOLL_VA.Checked = True
        Else
            CB_SOLL_VA.Checked = True
            CB_SOLL_LV.Checked = False
        End If
    End Sub

    Private Sub CB_SOLL_VA_Enter(sender As Object, e As System.EventArgs) Handles CB_SOLL_VA.Enter
        iBS_SetStatusText("Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen.")
        CB_SOLL_VA.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Down and Enter continue to the second pair, starting with CB_IST_MAS.
    ''' </summary>
    Private Sub CB_SOLL_VA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_SOLL_VA.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                CB_SOLL_LV.Focus()
            Case Windows.Forms.Keys.Down
                CB_IST_MAS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                CB_IST_MAS.Focus()
            Case Windows.Forms.Keys.F16
        End Select

    End Sub

    Private Sub CB_SOLL_VA_Leave(sender As Object, e As System.EventArgs) Handles CB_SOLL_VA.Leave
        iBS_SetStatusText("")
        CB_SOLL_VA.BackColor = Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    ''' <summary>
    ''' Same rule for the second pair: CB_IST_MAS is always left checked, and CB_IST_SFA is cleared
    ''' only in the already-checked branch.
    ''' </summary>
    Private Sub CB_IST_MAS_Click(sender As Object, e As System.EventArgs) Handles CB_IST_MAS.Click
        If CB_IST_MAS.Checked = False Then
            CB_IST_MAS.Checked = True
        Else
            CB_IST_MAS.Checked = True
            CB_IST_SFA.Checked = False
        End If
    End Sub

    Private Sub CB_IST_MAS_Enter(sender As Object, e As System.EventArgs) Handles CB_IST_MAS.Enter
        iBS_SetStatusText("Aktiviert: Als Istmenge wird die Mengenermittlung der Positionen genommen.")
        CB_IST_MAS.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes back to CB_SOLL_VA, so the four checkboxes form one vertical chain.
    ''' </summary>
    Private Sub CB_IST_MAS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_IST_MAS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                CB_SOLL_VA.Focus()
            Case Windows.Forms.Keys.Down
                CB_IST_SFA.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                CB_IST_SFA.Focus()
            Case Windows.Forms.Keys.F16
        End Select

    End Sub

    Private Sub CB_IST_MAS_Leave(sender As Object, e As System.EventArgs) Handles CB_IST_MAS.Leave
        iBS_SetStatusText("")
        CB_IST_MAS.BackColor = Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    ''' <summary>
    ''' Counterpart of CB_IST_MAS_Click, clearing CB_IST_MAS when CB_IST_SFA was already checked.
    ''' </summary>
    Private Sub CB_IST_SFA_Click(sender As Object, e As System.EventArgs) Handles CB_IST_SFA.Click
        If CB_IST_SFA.Checked = False Then
            CB_IST_SFA.Checked = True
        Else
            CB_IST_SFA.Checked = True
            CB_IST_MAS.Checked = False
        End If
    End Sub

    Private Sub CB_IST_SFA_Enter(sender As Object, e As System.EventArgs) Handles CB_IST_SFA.Enter
        iBS_SetStatusText("Aktiviert: Als Istmenge wird die Schnellfakturamenge der Positionen genommen.")
        CB_IST_SFA.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Last link of the chain in this file: Down and Enter hand focus to KA11.
    ''' </summary>
    Private Sub CB_IST_SFA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_IST_SFA.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                CB_IST_MAS.Focus()
            Case Windows.Forms.Keys.Down
                KA11.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Enter
                KA11.Focus()
            Case Windows.Forms.Keys.F16
        End Select

    End Sub
End Class
