' Drives keyboard entry for a from/to range form: paired VON and BIS fields for segments ST1 to
' ST5, POS and IND, followed by the numeric fields SB_NRVON and SB_NRBIS and then H_DATUM. Each
' Enter handler highlights its field with the FARBE_AKT colors, shows a hint in the status bar and
' caps input length at the matching shared width (G_OZST1 to G_OZST5, G_OZPOS or G_OZIND); a
' segment whose width is zero passes focus straight on, so unused segments are skipped. KeyDown
' handlers move focus with Up, Down and Enter and turn F16 into a click on F7. Leave handlers
' restore the FARBE_ANZ colors, clear the status text and left-pad numbers with zeros to their
' width. For POS and the segment fields, the VON Leave handler also fills an empty BIS partner
' with the VON value.
Imports iBSGLModule

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub ST2_VON_Enter(sender As Object, e As EventArgs) Handles ST2_VON.Enter

        ' A zero width marks the segment as unused, so focus is forwarded to ST1_VON. That field's
        ' own Enter handler may forward again, so entry cascades through every zero-width segment
        ' and stops at POS_VON at the latest, which never skips. Example: with G_OZST2 = 0 and
        ' G_OZST1 = 0, entering this field lands on POS_VON.
        If G_OZST2 = 0 Then
            ST1_VON.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST2_VON.Appearance.ForeColor = FARBE_AKT_V
            ST2_VON.Appearance.BackColor = FARBE_AKT_H
            ' The width bounds typing here, which keeps a typed value no longer than the length
            ' the Leave handler pads to.
            ST2_VON.MaxLength = G_OZST2
            ' Only ST2_VON among the text fields repaints the form on entry, so its highlight is
            ' drawn at once.
            Me.Refresh()
        End If

    End Sub

    Private Sub ST2_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_VON.KeyDown

        ' Up, Down and Enter move focus, and Down and Enter share the same target. The arms for
        ' Right, Left, PageDown, Home and End are empty, so this handler ignores those keys. Since
        ' e.Handled is never set, the control still applies its own handling to them.
        Select Case e.KeyValue

            Case Keys.Up
                ST3_VON.Focus()

            Case Keys.Down
                ST1_VON.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                ST1_VON.Focus()

            Case Keys.F16
                ' F16 is forwarded as a click on the F7 button, so whatever F7's Click handler
                ' does runs from this field.
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST2_VON_Leave(sender As Object, e As EventArgs) Handles ST2_VON.Leave

        Me.iBS_SetStatusText("")
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H

        ' Padding only runs for a non-empty value, so a cleared field stays empty. Each pass
        ' prepends one zero until TextLength reaches G_OZST2; with G_OZST2 = 3, "7" becomes "07"
        ' and then "007". A value already at or above the width is left unchanged.
        If ST2_VON.Value <> "" Then
            Do While ST2_VON.TextLength < G_OZST2
                ST2_VON.Value = "0" & ST2_VON.Value
            Loop
        End If

        ' Runs after padding, so the BIS field receives the padded text. An existing BIS value is
        ' kept, so the copy only fills a blank partner; an empty VON leaves BIS empty.
        If ST2_BIS.Value = "" Then
            ST2_BIS.Value = ST2_VON.Value
        End If

    End Sub

    Private Sub ST1_VON_Enter(sender As Object, e As EventArgs) Handles ST1_VON.Enter

        ' Same skip rule as ST2_VON: with no ST1 width, focus moves on to POS_VON.
        If G_OZST1 = 0 Then
            POS_VON.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST1_VON.Appearance.ForeColor = FARBE_AKT_V
            ST1_VON.Appearance.BackColor = FARBE_AKT_H
            ST1_VON.MaxLength = G_OZST1
        End If

    End Sub

    Private Sub ST1_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_VON.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ' If G_OZST2 is zero, ST2_VON_Enter immediately sends focus back to ST1_VON, so Up
                ' appears to do nothing.
                ST2_VON.Focus()

            Case Keys.Down
                POS_VON.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                POS_VON.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST1_VON_Leave(sender As Object, e As EventArgs) Handles ST1_VON.Leave

        Me.iBS_SetStatusText("")
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H

        If ST1_VON.Value <> "" Then
            ' Pads to G_OZST1 before ST1_BIS is filled; with G_OZST1 = 2, "5" is stored as "05" in
            ' both fields when ST1_BIS was empty.
            Do While ST1_VON.TextLength < G_OZST1
                ST1_VON.Value = "0" & ST1_VON.Value
            Loop
        End If

        If ST1_BIS.Value = "" Then
            ST1_BIS.Value = ST1_VON.Value
        End If

    End Sub

    ''' <summary>
    ''' POS and IND have no zero-width check, so they always take focus; POS_VON and POS_BIS are
    ''' where the skip cascades stop at the latest.
    ''' </summary>
    Private Sub POS_VON_Enter(sender As Object, e As EventArgs) Handles POS_VON.Enter

        Me.iBS_SetStatusText("Positionsnummer")
        POS_VON.Appearance.ForeColor = FARBE_AKT_V
        POS_VON.Appearance.BackColor = FARBE_AKT_H
        POS_VON.MaxLength = G_OZPOS

    End Sub

    Private Sub POS_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_VON.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ST1_VON.Focus()

            Case Keys.Down
                IND_VON.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                IND_VON.Focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub POS_VON_Leave(sender As Object, e As EventArgs) Handles POS_VON.Leave

        Me.iBS_SetStatusText("")

        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H

        ' Padded to G_OZPOS the same way as the segment fields, before the value is copied to
        ' POS_BIS.
        If POS_VON.Value <> "" Then
            Do While POS_VON.TextLength < G_OZPOS
                POS_VON.Value = "0" & POS_VON.Value
            Loop
        End If

        If POS_BIS.Value = "" Then
            POS_BIS.Value = POS_VON.Value
        End If

    End Sub

    Private Sub IND_VON_Enter(sender As Object, e As EventArgs) Handles IND_VON.Enter

        Me.iBS_SetStatusText("Index")
        IND_VON.Appearance.ForeColor = FARBE_AKT_V
        IND_VON.Appearance.BackColor = FARBE_AKT_H
        IND_VON.MaxLength = G_OZIND

    End Sub

    Private Sub IND_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_VON.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                POS_VON.Focus()

            Case Keys.Down
                ' Picks the highest-numbered segment with a non-zero width as the first BIS field.
                ' This matches where ST5_BIS_Enter would cascade through zero-width segments, but
                ' without the intermediate focus hops. If all five widths are zero, the range
                ' continues at POS_BIS. Example: G_OZST5 = 0 and G_OZST4 = 2 focuses ST4_BIS.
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

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                ' Same target selection as the Down arm, so Enter and Down land on the same BIS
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

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub IND_VON_Leave(sender As Object, e As EventArgs) Handles IND_VON.Leave

        ' Unlike the POS and segment VON fields, the index is neither zero-padded nor copied into
        ' IND_BIS, so IND_BIS keeps whatever was last entered there.
        Me.iBS_SetStatusText("")
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H


    End Sub

    Private Sub ST5_BIS_Enter(sender As Object, e As EventArgs) Handles ST5_BIS.Enter

        ' Start of the BIS cascade: a zero G_OZST5 forwards to ST4_BIS, which repeats the check
        ' with its own width, down to POS_BIS.
        If G_OZST5 = 0 Then
            ST4_BIS.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST5_BIS.Appearance.BackColor = FARBE_AKT_H
            ST5_BIS.MaxLength = G_OZST5
        End If

    End Sub

    Private Sub ST5_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                POS_VON.Focus()

            Case Keys.Down
                ST4_BIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                ST4_BIS.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST5_BIS_Leave(sender As Object, e As EventArgs) Handles ST5_BIS.Leave

        Me.iBS_SetStatusText("")
        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' BIS fields are padded like their VON partners but copy nothing onward, so both ends of a
        ' segment range end up at the same width.
        If ST5_BIS.Value <> "" Then
            Do While ST5_BIS.TextLength < G_OZST5
                ST5_BIS.Value = "0" & ST5_BIS.Value
            Loop
        End If

    End Sub

    Private Sub ST4_BIS_Enter(sender As Object, e As EventArgs) Handles ST4_BIS.Enter

        If G_OZST4 = 0 Then
            ST3_BIS.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST4_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST4_BIS.Appearance.BackColor = FARBE_AKT_H
            ST4_BIS.MaxLength = G_OZST4
        End If

    End Sub

    Private Sub ST4_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ST5_BIS.Focus()

            Case Keys.Down
                ' Down and Enter step one segment lower; if that segment has width zero, its Enter
                ' handler moves focus further down.
                ST3_BIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                ST3_BIS.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST4_BIS_Leave(sender As Object, e As EventArgs) Handles ST4_BIS.Leave

        Me.iBS_SetStatusText("")
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST4_BIS.Value <> "" Then
            Do While ST4_BIS.TextLength < G_OZST4
                ST4_BIS.Value = "0" & ST4_BIS.Value
            Loop
        End If

    End Sub

    Private Sub ST3_BIS_Enter(sender As Object, e As EventArgs) Handles ST3_BIS.Enter

        If G_OZST3 = 0 Then
            ST2_BIS.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")

            ST3_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST3_BIS.Appearance.BackColor = FARBE_AKT_H
            ST3_BIS.MaxLength = G_OZST3
        End If

    End Sub

    Private Sub ST3_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ST4_BIS.Focus()

            Case Keys.Down
                ST2_BIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                ST2_BIS.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST3_BIS_Leave(sender As Object, e As EventArgs) Handles ST3_BIS.Leave

        Me.iBS_SetStatusText("")
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST3_BIS.Value <> "" Then
            Do While ST3_BIS.TextLength < G_OZST3
                ST3_BIS.Value = "0" & ST3_BIS.Value
            Loop
        End If

    End Sub

    Private Sub ST2_BIS_Enter(sender As Object, e As EventArgs) Handles ST2_BIS.Enter

        If G_OZST2 = 0 Then
            ST1_BIS.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST2_BIS.Appearance.BackColor = FARBE_AKT_H
            ST2_BIS.MaxLength = G_OZST2
        End If

    End Sub

    Private Sub ST2_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ST3_BIS.Focus()

            Case Keys.Down
                ST1_BIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                ST1_BIS.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST2_BIS_Leave(sender As Object, e As EventArgs) Handles ST2_BIS.Leave

        Me.iBS_SetStatusText("")
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST2_BIS.Value <> "" Then
            Do While ST2_BIS.TextLength < G_OZST2
                ST2_BIS.Value = "0" & ST2_BIS.Value
            Loop
        End If

    End Sub

    Private Sub ST1_BIS_Enter(sender As Object, e As EventArgs) Handles ST1_BIS.Enter

        ' Last segment check of the BIS cascade; POS_BIS has no such check, so the cascade stops
        ' there.
        If G_OZST1 = 0 Then
            POS_BIS.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST1_BIS.Appearance.BackColor = FARBE_AKT_H
            ST1_BIS.MaxLength = G_OZST1
        End If

    End Sub

    Private Sub ST1_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ST2_BIS.Focus()

            Case Keys.Down
                POS_BIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                POS_BIS.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub ST1_BIS_Leave(sender As Object, e As EventArgs) Handles ST1_BIS.Leave

        Me.iBS_SetStatusText("")
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST1_BIS.Value <> "" Then
            Do While ST1_BIS.TextLength < G_OZST1
                ST1_BIS.Value = "0" & ST1_BIS.Value
            Loop
        End If

    End Sub

    Private Sub POS_BIS_Enter(sender As Object, e As EventArgs) Handles POS_BIS.Enter

        Me.iBS_SetStatusText("Positionsnummer")
        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS

    End Sub

    Private Sub POS_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                ' When G_OZST1 is zero, ST1_BIS_Enter sends focus straight back here, so Up from
                ' POS_BIS has no visible effect in that case.
                ST1_BIS.Focus()

            Case Keys.Down
                IND_BIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                IND_BIS.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub POS_BIS_Leave(sender As Object, e As EventArgs) Handles POS_BIS.Leave

        Me.iBS_SetStatusText("")

        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Same zero padding to G_OZPOS as POS_VON; with G_OZPOS = 4, "12" becomes "0012".
        If POS_BIS.Value <> "" Then
            Do While POS_BIS.TextLength < G_OZPOS
                POS_BIS.Value = "0" & POS_BIS.Value
            Loop
        End If

    End Sub

    Private Sub IND_BIS_Enter(sender As Object, e As EventArgs) Handles IND_BIS.Enter

        Me.iBS_SetStatusText("Index")
        IND_BIS.Appearance.ForeColor = FARBE_AKT_V
        IND_BIS.Appearance.BackColor = FARBE_AKT_H
        IND_BIS.MaxLength = G_OZIND

    End Sub

    Private Sub IND_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                POS_BIS.Focus()

            Case Keys.Down
                ' After the last text range field, focus leaves the range block for the numeric
                ' SB_NRVON field.
                SB_NRVON.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                SB_NRVON.focus()

            Case Keys.F16
                F7.PerformClick()

        End Select

    End Sub

    Private Sub IND_BIS_Leave(sender As Object, e As EventArgs) Handles IND_BIS.Leave

        Me.iBS_SetStatusText("")
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub SB_NRVON_ValueChanged(sender As Object, e As EventArgs) Handles SB_NRVON.ValueChanged

        ' Every change to SB_NRVON overwrites SB_NRBIS, so the upper bound has to be entered after
        ' the lower bound. Changing the lower bound later discards a different upper bound.
        ' Example: VON 3, BIS set to 5, then VON changed to 4 leaves BIS at 4.
        SB_NRBIS.Value = SB_NRVON.Value

    End Sub

    Private Sub SB_NRVON_Enter(sender As Object, e As EventArgs) Handles SB_NRVON.Enter

        ' Visible is forced on when the field receives focus. The colors are set on the control's
        ' own ForeColor and BackColor, not through Appearance as with the text fields.
        SB_NRVON.Visible = True
        SB_NRVON.ForeColor = FARBE_AKT_V
        SB_NRVON.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nur Positionen ab dieser Nachtragsnummer berücksichtigen.")
        Me.Refresh()

    End Sub

    Private Sub SB_NRVON_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_NRVON.KeyDown

        ' Unlike the text fields, this handler has no F16 arm, so F16 does not trigger F7 from
        ' here.
        Select Case e.KeyValue

            Case Keys.Up
                POS_BIS.Focus()

            Case Keys.Down
                SB_NRBIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                SB_NRBIS.focus()

            Case Keys.End

        End Select

    End Sub

    Private Sub SB_NRVON_Leave(sender As Object, e As EventArgs) Handles SB_NRVON.Leave

        SB_NRVON.ForeColor = FARBE_ANZ_V
        SB_NRVON.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' Repeats the copy done in SB_NRVON_ValueChanged, so SB_NRBIS holds the lower bound when
        ' focus moves on.
        SB_NRBIS.Value = SB_NRVON.Value

    End Sub

    Private Sub SB_NRBIS_Enter(sender As Object, e As EventArgs) Handles SB_NRBIS.Enter

        SB_NRBIS.ForeColor = FARBE_AKT_V
        SB_NRBIS.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nur Positionen bis zu dieser Nachtragsnummer berücksichtigen.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Tab is handled explicitly here and, like Enter and Down, moves to H_DATUM, which closes the
    ''' range block; there is no F16 arm, so F7 is not triggered from this field.
    ''' </summary>
    Private Sub SB_NRBIS_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_NRBIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                SB_NRVON.Focus()

            Case Keys.Down
                H_DATUM.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_DATUM.focus()

            Case Keys.Tab
                H_DATUM.focus()

            Case Keys.End

        End Select

    End Sub

End Class
