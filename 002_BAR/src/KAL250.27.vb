' Event handlers for a pair of from/to input ranges on KAL250, the VON fields (ST3, ST2, ST1, POS,
' IND) and the BIS fields (ST5 down to ST1, POS, IND), that run keyboard navigation, highlighting
' and value formatting. On Enter a field calls L_SCHALTEN and shows a status hint, the FARBE_AKT
' colours and a MaxLength taken from its G_OZ width; if an ST level's width is 0, it moves focus
' straight to the next field down instead. On Leave the field returns to the FARBE_ANZ colours and
' left-pads a non-empty value with zeros up to that width. A VON field then also fills its BIS
' partner when that partner is empty. Up, Down and Enter move focus, and F16 clicks F7.
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL250

    ''' <summary>
    ''' Padding runs before the BIS copy below, so an empty ST3_BIS receives the already padded
    ''' value.
    ''' </summary>
    Private Sub ST3_VON_Leave(sender As Object, e As EventArgs) Handles ST3_VON.Leave
        iBS_SetStatusText("")
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        ' An empty field stays empty, with no zeros added. Otherwise a "0" is prepended until the
        ' length reaches G_OZST3: with width 4, "7" becomes "0007". A value already at or over the
        ' width is left as it is.
        If ST3_VON.Value <> "" Then
            Do While ST3_VON.TextLength < G_OZST3
                ST3_VON.Value = 0 & ST3_VON.Value
            Loop
        End If
        ' The to-value is filled only when it is blank, so a to-value the user has typed is never
        ' overwritten when the from-field is left again.
        If ST3_BIS.Value = "" Then ST3_BIS.Value = ST3_VON.Value
    End Sub

    ''' <summary>
    ''' When G_OZST2 is 0 the level is skipped: focus moves on to ST1_VON without highlighting, and
    ''' ST1_VON may itself pass focus on in turn.
    ''' </summary>
    Private Sub ST2_VON_Enter(sender As Object, e As EventArgs) Handles ST2_VON.Enter
        L_SCHALTEN()
        If G_OZST2 = 0 Then
            ST1_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST2_VON.Appearance.ForeColor = FARBE_AKT_V
            ST2_VON.Appearance.BackColor = FARBE_AKT_H
            ' MaxLength matches the width the Leave handler pads to, so typed input can't go past
            ' the padded length. Refresh is called here only, after the colour change.
            ST2_VON.MaxLength = G_OZST2
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Down and Enter both move to ST1_VON and Up moves to ST3_VON. A skipped target (width 0)
    ''' forwards focus again from its own Enter handler.
    ''' </summary>
    Private Sub ST2_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST3_VON.Focus()
            Case Keys.Down
                ST1_VON.Focus()
            Case Keys.Right
            ' These keys have no action, and e.Handled is not set, so the control's own handling
            ' of them goes on as usual.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST1_VON.Focus()
            ' F16 from any of these fields runs whatever is wired to the F7 button's Click.
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST2_VON_Leave(sender As Object, e As EventArgs) Handles ST2_VON.Leave
        iBS_SetStatusText("")
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST2_VON.Value <> "" Then
            Do While ST2_VON.TextLength < G_OZST2
                ST2_VON.Value = 0 & ST2_VON.Value
            Loop
        End If
        ' Same pattern as ST3_VON_Leave: with G_OZST2 = 3, "12" becomes "012", and an empty
        ' ST2_BIS then also gets "012".
        If ST2_BIS.Value = "" Then ST2_BIS.Value = ST2_VON.Value
    End Sub

    Private Sub ST1_VON_Enter(sender As Object, e As EventArgs) Handles ST1_VON.Enter
        L_SCHALTEN()
        ' When ST1 is unused, focus goes to POS_VON, the first field with no zero-width check.
        If G_OZST1 = 0 Then
            POS_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST1_VON.Appearance.ForeColor = FARBE_AKT_V
            ST1_VON.Appearance.BackColor = FARBE_AKT_H
            ST1_VON.MaxLength = G_OZST1
        End If
    End Sub

    Private Sub ST1_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' If G_OZST2 is 0, ST2_VON's Enter handler sends focus straight back down to
                ' ST1_VON, so Up effectively stays put.
                ST2_VON.Focus()
            Case Keys.Down
                POS_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                POS_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST1_VON_Leave(sender As Object, e As EventArgs) Handles ST1_VON.Leave
        iBS_SetStatusText("")
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST1_VON.Value <> "" Then
            Do While ST1_VON.TextLength < G_OZST1
                ST1_VON.Value = 0 & ST1_VON.Value
            Loop
        End If
        If ST1_BIS.Value = "" Then ST1_BIS.Value = ST1_VON.Value
    End Sub


    ''' <summary>
    ''' POS_VON has no skip branch. It always takes focus and limits input to G_OZPOS.
    ''' </summary>
    Private Sub POS_VON_Enter(sender As Object, e As EventArgs) Handles POS_VON.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Positionsnummer")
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
        iBS_SetStatusText("")
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        If POS_VON.Value <> "" Then
            Do While POS_VON.TextLength < G_OZPOS
                POS_VON.Value = 0 & POS_VON.Value
            Loop
        End If
        ' The padded position value is copied to POS_BIS only when POS_BIS is blank.
        If POS_BIS.Value = "" Then POS_BIS.Value = POS_VON.Value
    End Sub

    ''' <summary>
    ''' Index fields set a MaxLength but, unlike the other fields, get no padding or copying on
    ''' Leave.
    ''' </summary>
    Private Sub IND_VON_Enter(sender As Object, e As EventArgs) Handles IND_VON.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Index")
        IND_VON.Appearance.ForeColor = FARBE_AKT_V
        IND_VON.Appearance.BackColor = FARBE_AKT_H
        IND_VON.MaxLength = G_OZIND
    End Sub

    ''' <summary>
    ''' IND_VON is the last from-field, so Down and Enter jump to the first to-field whose level is
    ''' in use.
    ''' </summary>
    Private Sub IND_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_VON.Focus()
            Case Keys.Down
                ' Levels are tried from ST5 down to ST1, and the first one with a non-zero width
                ' gets focus. For example, with G_OZST5 = 0 and G_OZST4 = 2, focus lands on
                ' ST4_BIS. With all five at 0 it falls through to POS_BIS.
                If G_OZST5 > 0 Then ST5_BIS.Focus() : Exit Sub
                If G_OZST4 > 0 Then ST4_BIS.Focus() : Exit Sub
                If G_OZST3 > 0 Then ST3_BIS.Focus() : Exit Sub
                If G_OZST2 > 0 Then ST2_BIS.Focus() : Exit Sub
                If G_OZST1 > 0 Then ST1_BIS.Focus() : Exit Sub
                POS_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ' Enter repeats the Down logic so both keys reach the same first used to-field.
                If G_OZST5 > 0 Then ST5_BIS.Focus() : Exit Sub
                If G_OZST4 > 0 Then ST4_BIS.Focus() : Exit Sub
                If G_OZST3 > 0 Then ST3_BIS.Focus() : Exit Sub
                If G_OZST2 > 0 Then ST2_BIS.Focus() : Exit Sub
                If G_OZST1 > 0 Then ST1_BIS.Focus() : Exit Sub
                POS_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Only the colours are restored. The index value is neither padded nor copied into IND_BIS.
    ''' </summary>
    Private Sub IND_VON_Leave(sender As Object, e As EventArgs) Handles IND_VON.Leave
        iBS_SetStatusText("")
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H
    End Sub


    Private Sub ST5_BIS_Enter(sender As Object, e As EventArgs) Handles ST5_BIS.Enter
        L_SCHALTEN()

        ' ST5_BIS starts the to-range chain. With a zero width, focus cascades through ST4_BIS,
        ' ST3_BIS and on until a used level or POS_BIS takes it.
        If G_OZST5 = 0 Then
            ST4_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST5_BIS.Appearance.BackColor = FARBE_AKT_H
            ST5_BIS.MaxLength = G_OZST5
        End If
    End Sub

    Private Sub ST5_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up leaves the to-range and returns to POS_VON rather than IND_VON.
                POS_VON.Focus()
            Case Keys.Down
                ST4_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST4_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST5_BIS_Leave(sender As Object, e As EventArgs) Handles ST5_BIS.Leave
        iBS_SetStatusText("")

        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ' To-fields pad like the from-fields but copy nothing, since they are the end of the
        ' from/to pair.
        If ST5_BIS.Value <> "" Then
            Do While ST5_BIS.TextLength < G_OZST5
                ST5_BIS.Value = 0 & ST5_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST4_BIS_Enter(sender As Object, e As EventArgs) Handles ST4_BIS.Enter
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

    Private Sub ST4_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' When G_OZST5 is 0, ST5_BIS's Enter handler returns focus to ST4_BIS, so Up has
                ' no visible effect.
                ST5_BIS.Focus()
            Case Keys.Down
                ST3_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST3_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST4_BIS_Leave(sender As Object, e As EventArgs) Handles ST4_BIS.Leave
        iBS_SetStatusText("")
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST4_BIS.Value <> "" Then
            Do While ST4_BIS.TextLength < G_OZST4
                ST4_BIS.Value = 0 & ST4_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST3_BIS_Enter(sender As Object, e As EventArgs) Handles ST3_BIS.Enter
        L_SCHALTEN()
        ' A zero ST3 width passes focus on down to ST2_BIS.
        If G_OZST3 = 0 Then
            ST2_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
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
                ST2_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST3_BIS_Leave(sender As Object, e As EventArgs) Handles ST3_BIS.Leave
        iBS_SetStatusText("")
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST3_BIS.Value <> "" Then
            ' With G_OZST3 = 5, "42" becomes "00042". Empty input stays empty.
            Do While ST3_BIS.TextLength < G_OZST3
                ST3_BIS.Value = 0 & ST3_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST2_BIS_Enter(sender As Object, e As EventArgs) Handles ST2_BIS.Enter
        L_SCHALTEN()
        ' A zero ST2 width passes focus on down to ST1_BIS.
        If G_OZST2 = 0 Then
            ST1_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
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
                ST1_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST2_BIS_Leave(sender As Object, e As EventArgs) Handles ST2_BIS.Leave
        iBS_SetStatusText("")
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST2_BIS.Value <> "" Then
            Do While ST2_BIS.TextLength < G_OZST2
                ST2_BIS.Value = 0 & ST2_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST1_BIS_Enter(sender As Object, e As EventArgs) Handles ST1_BIS.Enter
        L_SCHALTEN()
        ' A zero ST1 width ends the cascade at POS_BIS, which always accepts focus.
        If G_OZST1 = 0 Then
            POS_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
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
                POS_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST1_BIS_Leave(sender As Object, e As EventArgs) Handles ST1_BIS.Leave
        iBS_SetStatusText("")
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST1_BIS.Value <> "" Then
            Do While ST1_BIS.TextLength < G_OZST1
                ST1_BIS.Value = 0 & ST1_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' POS_BIS has no skip branch, just as POS_VON has none, so the position fields are always
    ''' reachable.
    ''' </summary>
    Private Sub POS_BIS_Enter(sender As Object, e As EventArgs) Handles POS_BIS.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Positionsnummer")
        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS
    End Sub

    Private Sub POS_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up jumps back to POS_VON in the from-range, not to the ST1_BIS above it.
                POS_VON.Focus()
            Case Keys.Down
                IND_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                IND_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub POS_BIS_Leave(sender As Object, e As EventArgs) Handles POS_BIS.Leave
        iBS_SetStatusText("")
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        If POS_BIS.Value <> "" Then
            ' Pads to G_OZPOS, the same width POS_VON uses, so both range ends have the same
            ' length.
            Do While POS_BIS.TextLength < G_OZPOS
                POS_BIS.Value = 0 & POS_BIS.Value
            Loop
        End If
    End Sub

    Private Sub IND_BIS_Enter(sender As Object, e As EventArgs) Handles IND_BIS.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Index")
        IND_BIS.Appearance.ForeColor = FARBE_AKT_V
        IND_BIS.Appearance.BackColor = FARBE_AKT_H
        IND_BIS.MaxLength = G_OZIND
    End Sub

    ''' <summary>
    ''' IND_BIS is the last field of the range block, and Down or Enter moves to CB_LT.
    ''' </summary>
    Private Sub IND_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_BIS.Focus()
            Case Keys.Down
                CB_LT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_LT.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Only the colours are reset. Like IND_VON, the index value gets no zero padding.
    ''' </summary>
    Private Sub IND_BIS_Leave(sender As Object, e As EventArgs) Handles IND_BIS.Leave
        iBS_SetStatusText("")
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H
    End Sub
End Class
