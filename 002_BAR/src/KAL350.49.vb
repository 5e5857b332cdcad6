' Handles entry and keyboard navigation for a from/to pair of segmented number fields: the VON
' fields ST3_VON down to POS_VON, the BIS fields ST5_BIS down to POS_BIS, and the BAUHERR1 field.
' When an ST field is entered and its configured length (G_OZST1 to G_OZST5) is zero, its Enter
' handler moves focus to the next lower segment, so unused segments are passed over in a chain.
' Otherwise the Enter handler applies the FARBE_AKT colour pair and caps MaxLength at that length.
' KeyDown moves focus up or down the chain, and Leave restores the FARBE_ANZ colours and left-pads
' a non-empty value with zeros to the configured length. Leaving a VON field also copies its value
' into the matching BIS field when that field is empty, so a single value becomes a one-value
' range.
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Bestell - Nummer"


    Private Sub ST3_VON_Enter(sender As Object, e As EventArgs) Handles ST3_VON.Enter
        ' A zero length marks the segment as unused. Focusing ST2_VON hands entry straight on, and
        ' ST2_VON skips again to ST1_VON if G_OZST2 is also zero.
        If G_OZST3 = 0 Then
            ST2_VON.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST3_VON.Appearance.ForeColor = FARBE_AKT_V
        ST3_VON.Appearance.BackColor = FARBE_AKT_H
        ' MaxLength limits typing to the segment length, and Leave pads shorter input back up to
        ' that length.
        ST3_VON.MaxLength = G_OZST3
    End Sub
    Private Sub ST3_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_VON.KeyDown
        ' Key values are standard key codes: 38 is Up, 40 is Down and 13 is Enter. Up moves to
        ' ST4_VON, while Down and Enter move one segment lower. Right, Left, PageDown, Home and
        ' End (39, 37, 34, 36, 35) are matched only so that they do nothing, and 127 clicks the F7
        ' button.
        Select Case e.KeyValue
            Case 38
                ST4_VON.Focus()
            Case 40, 13
                ST2_VON.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST3_VON_Leave(sender As Object, e As EventArgs) Handles ST3_VON.Leave
        Me.iBS_SetStatusText("")
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        ' Padding runs only on non-empty input, so an empty field stays empty. Example with
        ' G_OZST3 = 3: "7" becomes "07", then "007", and the loop stops at length 3. Input already
        ' at or beyond the length is left unchanged.
        If ST3_VON.Value <> "" Then
            Do Until ST3_VON.TextLength >= G_OZST3
                ST3_VON.Value = 0 & ST3_VON.Value
            Loop
        End If
        ' An empty BIS field receives the VON value, turning a single entry into a one-value
        ' range, while a BIS value the user already typed is kept. Padding runs first, so the
        ' copied value is already zero-padded.
        If ST3_BIS.Value = "" Then
            ST3_BIS.Value = ST3_VON.Value
        End If
    End Sub
    Private Sub ST2_VON_Enter(sender As Object, e As EventArgs) Handles ST2_VON.Enter
        If G_OZST2 = 0 Then
            ST1_VON.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST2_VON.Appearance.ForeColor = FARBE_AKT_V
        ST2_VON.Appearance.BackColor = FARBE_AKT_H
        ST2_VON.MaxLength = G_OZST2
        ' Refresh forces an immediate repaint so the new colours and status text show at once.
        Me.Refresh()
    End Sub
    Private Sub ST2_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_VON.KeyDown
        Select Case e.KeyValue
            Case 38
                ST3_VON.Focus()
            Case 40, 13
                ST1_VON.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST2_VON_Leave(sender As Object, e As EventArgs) Handles ST2_VON.Leave
        Me.iBS_SetStatusText("")
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        ' This uses the same zero padding as the other segments, here to G_OZST2 digits.
        If ST2_VON.Value <> "" Then
            Do Until ST2_VON.TextLength >= G_OZST2
                ST2_VON.Value = 0 & ST2_VON.Value
            Loop
        End If
        If ST2_BIS.Value = "" Then
            ST2_BIS.Value = ST2_VON.Value
        End If
    End Sub
    Private Sub ST1_VON_Enter(sender As Object, e As EventArgs) Handles ST1_VON.Enter
        ' When ST1 is unused, focus goes on to POS_VON, the last field of the VON chain.
        If G_OZST1 = 0 Then
            POS_VON.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST1_VON.Appearance.ForeColor = FARBE_AKT_V
        ST1_VON.Appearance.BackColor = FARBE_AKT_H
        ST1_VON.MaxLength = G_OZST1
    End Sub
    Private Sub ST1_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_VON.KeyDown
        Select Case e.KeyValue
            Case 38
                ST2_VON.Focus()
            Case 40, 13
                POS_VON.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST1_VON_Leave(sender As Object, e As EventArgs) Handles ST1_VON.Leave
        Me.iBS_SetStatusText("")
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST1_VON.Value <> "" Then
            Do Until ST1_VON.TextLength >= G_OZST1
                ST1_VON.Value = 0 & ST1_VON.Value
            Loop
        End If

        If ST1_BIS.Value = "" Then
            ST1_BIS.Value = ST1_VON.Value
        End If
    End Sub
    ''' <summary>
    ''' POS_VON has no zero-length check, so it is always entered and ends the VON skip chain.
    ''' </summary>
    Private Sub POS_VON_Enter(sender As Object, e As EventArgs) Handles POS_VON.Enter
        Me.iBS_SetStatusText("Positionsnummer")
        POS_VON.Appearance.ForeColor = FARBE_AKT_V
        POS_VON.Appearance.BackColor = FARBE_AKT_H
        POS_VON.MaxLength = G_OZPOS
    End Sub

    Private Sub POS_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_VON.KeyDown
        Select Case e.KeyValue
            Case 38
                ST1_VON.Focus()
            ' Down goes to ST5_BIS unconditionally. If G_OZST5 is zero, ST5_BIS_Enter then
            ' cascades further down the BIS chain.
            Case 40
                ST5_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            ' Enter instead picks the highest BIS segment with a non-zero length directly, falling
            ' back to POS_BIS when all five lengths are zero. Example: G_OZST5 = 0 and G_OZST4 = 2
            ' focuses ST4_BIS without passing through ST5_BIS.
            Case 13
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
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub POS_VON_Leave(sender As Object, e As EventArgs) Handles POS_VON.Leave
        Me.iBS_SetStatusText("")
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        If POS_VON.Value <> "" Then
            Do Until POS_VON.TextLength >= G_OZPOS
                POS_VON.Value = 0 & POS_VON.Value
            Loop
        End If
        ' POS_VON is copied into POS_BIS only when POS_BIS is still empty.
        If POS_BIS.Value = "" Then
            POS_BIS.Value = POS_VON.Value
        End If
    End Sub

#End Region

#Region "Bestell - Nummer BIS"

    Private Sub ST5_BIS_Enter(sender As Object, e As EventArgs) Handles ST5_BIS.Enter
        ' For an unused top segment, focus is handed to ST4_BIS, which runs L_SCHALTEN before it
        ' may skip further down.
        If G_OZST5 = 0 Then
            ST4_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST5_BIS.Appearance.BackColor = FARBE_AKT_H
        ST5_BIS.MaxLength = G_OZST5
    End Sub
    Private Sub ST5_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
                ' Up from the top BIS segment goes back to POS_VON, the last VON field.
                POS_VON.Focus()
            Case 40, 13
                ST4_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST5_BIS_Leave(sender As Object, e As EventArgs) Handles ST5_BIS.Leave
        Me.iBS_SetStatusText("")
        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ' BIS Leave handlers only pad the value and never copy it to another field.
        If ST5_BIS.Value <> "" Then
            Do Until ST5_BIS.TextLength >= G_OZST5
                ST5_BIS.Value = 0 & ST5_BIS.Value
            Loop
        End If
    End Sub
    Private Sub ST4_BIS_Enter(sender As Object, e As EventArgs) Handles ST4_BIS.Enter

        ' L_SCHALTEN runs on every entry into ST4_BIS before the zero-length check. It therefore
        ' also runs when the field is skipped at once, including when ST5_BIS_Enter passed focus
        ' here.
        L_SCHALTEN()

        If G_OZST4 = 0 Then
            ST3_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST4_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST4_BIS.Appearance.BackColor = FARBE_AKT_H
        ST4_BIS.MaxLength = G_OZST4
    End Sub
    Private Sub ST4_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
                ST5_BIS.Focus()
            Case 40, 13
                ST3_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and pads a non-empty value to G_OZST4 digits.
    ''' </summary>
    Private Sub ST4_BIS_Leave(sender As Object, e As EventArgs) Handles ST4_BIS.Leave
        Me.iBS_SetStatusText("")
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST4_BIS.Value <> "" Then
            Do Until ST4_BIS.TextLength >= G_OZST4
                ST4_BIS.Value = 0 & ST4_BIS.Value
            Loop
        End If
    End Sub
    Private Sub ST3_BIS_Enter(sender As Object, e As EventArgs) Handles ST3_BIS.Enter
        If G_OZST3 = 0 Then
            ST2_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST3_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST3_BIS.Appearance.BackColor = FARBE_AKT_H
        ST3_BIS.MaxLength = G_OZST3
    End Sub
    Private Sub ST3_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
                ST4_BIS.Focus()
            Case 40, 13
                ST2_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and pads a non-empty value to G_OZST3 digits.
    ''' </summary>
    Private Sub ST3_BIS_Leave(sender As Object, e As EventArgs) Handles ST3_BIS.Leave
        Me.iBS_SetStatusText("")
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST3_BIS.Value <> "" Then
            Do Until ST3_BIS.TextLength >= G_OZST3
                ST3_BIS.Value = 0 & ST3_BIS.Value
            Loop
        End If
    End Sub
    Private Sub ST2_BIS_Enter(sender As Object, e As EventArgs) Handles ST2_BIS.Enter
        If G_OZST2 = 0 Then
            ST1_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST2_BIS.Appearance.BackColor = FARBE_AKT_H
        ST2_BIS.MaxLength = G_OZST2
    End Sub
    Private Sub ST2_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
                ST3_BIS.Focus()
            Case 40, 13
                ST1_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST2_BIS_Leave(sender As Object, e As EventArgs) Handles ST2_BIS.Leave
        Me.iBS_SetStatusText("")
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST2_BIS.Value <> "" Then
            Do Until ST2_BIS.TextLength >= G_OZST2
                ST2_BIS.Value = 0 & ST2_BIS.Value
            Loop
        End If
    End Sub
    Private Sub ST1_BIS_Enter(sender As Object, e As EventArgs) Handles ST1_BIS.Enter
        ' When ST1 is unused, focus ends at POS_BIS.
        If G_OZST1 = 0 Then
            POS_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST1_BIS.Appearance.BackColor = FARBE_AKT_H
        ST1_BIS.MaxLength = G_OZST1
    End Sub
    Private Sub ST1_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
                ST2_BIS.Focus()
            Case 40, 13
                POS_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST1_BIS_Leave(sender As Object, e As EventArgs) Handles ST1_BIS.Leave
        Me.iBS_SetStatusText("")
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST1_BIS.Value <> "" Then
            Do Until ST1_BIS.TextLength >= G_OZST1
                ST1_BIS.Value = 0 & ST1_BIS.Value
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Like POS_VON, POS_BIS is never skipped, so the BIS skip chain always ends here.
    ''' </summary>
    Private Sub POS_BIS_Enter(sender As Object, e As EventArgs) Handles POS_BIS.Enter
        Me.iBS_SetStatusText("Positionsnummer")
        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS
    End Sub
    Private Sub POS_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_BIS.KeyDown
        ' Down and Enter refocus POS_BIS itself, so focus stays on this last field. Unlike the
        ' other fields, key value 127 has no action here.
        Select Case e.KeyValue
            Case 38
                POS_VON.Focus()
            Case 40, 13
                POS_BIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 127
        End Select
    End Sub
    Private Sub POS_BIS_Leave(sender As Object, e As EventArgs) Handles POS_BIS.Leave
        Me.iBS_SetStatusText("")
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        ' Pads to G_OZPOS digits. For example, G_OZPOS = 4 turns "12" into "0012".
        If POS_BIS.Value <> "" Then
            Do Until POS_BIS.TextLength >= G_OZPOS
                POS_BIS.Value = 0 & POS_BIS.Value
            Loop
        End If
    End Sub
    ''' <summary>
    ''' BAUHERR1 uses the same active colours as the number fields but sets no MaxLength.
    ''' </summary>
    Private Sub BAUHERR1_Enter(sender As Object, e As EventArgs) Handles BAUHERR1.Enter
        BAUHERR1.Appearance.ForeColor = FARBE_AKT_V
        BAUHERR1.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Identnummer des Bauherrn für dieses Projekt")
        Me.Refresh()
    End Sub
    Private Sub BAUHERR1_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUHERR1.KeyDown
        ' Up, Down and Enter all move focus to BAUHERR. Tab (9), the other listed navigation keys
        ' and 127 are matched without any action.
        Select Case e.KeyValue
            Case 38, 40
                BAUHERR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 9
            Case 13
                BAUHERR.Focus()
            Case 127
        End Select
    End Sub

#End Region


End Class
