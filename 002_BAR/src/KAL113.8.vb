' Lets the user enter a from/to range of hierarchical keys: five level fields (ST5 down to ST1), a
' position (POS) and an index (IND), each with a VON and a BIS control. The Enter handlers skip
' any level whose configured digit count G_OZSTn is zero, highlight the field and cap its length.
' The Leave handlers restore the display colours and left-pad entries with zeros to the configured
' width. A VON entry is copied into its BIS partner when that partner is still blank. The two
' buttons fill either side of the range from the current st*_akt values, and L_PB_ANZ swaps the F5
' control for a progress bar with a scaled maximum.
Imports System.Data.SqlClient
Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm







    ''' <summary>
    ''' Copies the current key, from level 5 down to the index, into the VON fields in one step; the
    ''' st*_akt values are set outside this handler.
    ''' </summary>
    Private Sub B_VON_Click(sender As System.Object, e As System.EventArgs) Handles B_VON.Click


        ST5_VON.Value = st5_akt


        ST4_VON.Value = st4_akt


        ST3_VON.Value = st3_akt


        ST2_VON.Value = st2_akt


        ST1_VON.Value = st1_akt


        POS_VON.Value = pos_akt


        IND_VON.Value = ind_akt


    End Sub

    ''' <summary>
    ''' Mirror of B_VON_Click that fills the BIS side of the range from the same current values.
    ''' </summary>
    Private Sub B_BIS_Click(sender As System.Object, e As System.EventArgs) Handles B_BIS.Click
        ST5_BIS.Value = st5_akt


        ST4_BIS.Value = st4_akt


        ST3_BIS.Value = st3_akt


        ST2_BIS.Value = st2_akt


        ST1_BIS.Value = st1_akt


        POS_BIS.Value = pos_akt


        IND_BIS.Value = ind_akt


    End Sub


    ''' <summary>
    ''' ART "AUS" hides the progress bar and shows F5 again; any other ART shows the bar in F5's
    ''' place, scaled to V_MAX. V_MAX is ByVal, so rescaling it here does not affect the caller.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Value = 0
            ' Matching F5's width lets the bar take over the space F5 leaves when hidden.
            UPB.Width = F5.Width
            F5.Hide()
            UPB.Show()
            ' Counts under 50 keep their value as the maximum; larger counts are divided by a
            ' band-dependent step and reduced by one, rounding halves away from zero. For example,
            ' 75 gives 7.5 - 1 = 6.5, which becomes 7; 250 gives 250 / 50 - 1 = 4; 3000 gives 3000
            ' / 400 - 1 = 6.5, which becomes 7.
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If
            ' The rounded Double is narrowed to Integer on assignment, so the maximum is a whole
            ' number.
            UPB.Maximum = V_MAX
            ' With the global flag set, the themed fill is used; otherwise the theme is made
            ' transparent and the global foreground and background colours are applied instead.
            If BAR_Global.UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            ' A step of 1 means each step of the bar advances one unit of the scaled maximum.
            UPB.Step = 1
        End If
    End Sub

#Region "INI"


    ''' <summary>
    ''' Focus entering a level whose width is 0 is forwarded to the next lower level. Because that
    ''' level's own Enter handler runs the same check, consecutive zero-width levels are skipped as
    ''' a chain until a used level or POS_VON is reached.
    ''' </summary>
    Private Sub ST5_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Enter
        If G_OZST5 = 0 Then
            ST4_VON.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST5_VON.Appearance.ForeColor = FARBE_AKT_V
        ST5_VON.Appearance.BackColor = FARBE_AKT_H
        ' Limiting input to the configured width keeps the later zero-padding from ever having to
        ' shorten a value.
        ST5_VON.MaxLength = G_OZST5
    End Sub

    ''' <summary>
    ''' Down and Enter move to the next field and Up to the previous one. The listed arrow and
    ''' paging keys have empty branches and do nothing here. F16 runs F7's click handler as if the
    ''' button were pressed.
    ''' </summary>
    Private Sub ST5_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST5_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST4_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST4_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and normalises the entry. A blank field is left blank rather
    ''' than padded.
    ''' </summary>
    Private Sub ST5_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Leave
        iBS_SetStatusText("")
        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST5_VON.Value <> "" Then
            ' Prepends "0" until the text reaches the configured width; for example, with G_OZST5
            ' = 3, "7" becomes "07" and then "007".
            Do While ST5_VON.TextLength < G_OZST5
                ST5_VON.Value = 0 & ST5_VON.Value
            Loop
        End If
        ' Copying the padded VON value into an empty BIS makes a single entry act as a one-value
        ' range, while keeping a BIS the user already filled.
        If ST5_BIS.Value = "" Then
            ST5_BIS.Value = ST5_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as level 5: a zero-width level passes focus on to level 3.
    ''' </summary>
    Private Sub ST4_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Enter
        If G_OZST4 = 0 Then
            ST3_VON.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST4_VON.Appearance.ForeColor = FARBE_AKT_V
        ST4_VON.Appearance.BackColor = FARBE_AKT_H
        ST4_VON.MaxLength = G_OZST4
    End Sub

    Private Sub ST4_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST3_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST3_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZST4 and copies into ST4_BIS only if that field is blank.
    ''' </summary>
    Private Sub ST4_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Leave
        iBS_SetStatusText("")
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST4_VON.Value <> "" Then
            Do While ST4_VON.TextLength < G_OZST4
                ST4_VON.Value = 0 & ST4_VON.Value
            Loop
        End If
        If ST4_BIS.Value = "" Then
            ST4_BIS.Value = ST4_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A zero-width level 3 passes focus on to level 2.
    ''' </summary>
    Private Sub ST3_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_VON.Enter
        If G_OZST3 = 0 Then
            ST2_VON.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST3_VON.Appearance.ForeColor = FARBE_AKT_V
        ST3_VON.Appearance.BackColor = FARBE_AKT_H
        ST3_VON.MaxLength = G_OZST3
    End Sub

    Private Sub ST3_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST3_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST4_VON.Focus()
            Case Keys.Down
                ST2_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST2_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST3_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_VON.Leave
        iBS_SetStatusText("")
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST3_VON.Value <> "" Then
            Do While ST3_VON.TextLength < G_OZST3
                ST3_VON.Value = 0 & ST3_VON.Value
            Loop
        End If
        If ST3_BIS.Value = "" Then
            ST3_BIS.Value = ST3_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A zero-width level 2 passes focus on to level 1.
    ''' </summary>
    Private Sub ST2_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_VON.Enter
        If G_OZST2 = 0 Then
            ST1_VON.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST2_VON.Appearance.ForeColor = FARBE_AKT_V
        ST2_VON.Appearance.BackColor = FARBE_AKT_H
        ST2_VON.MaxLength = G_OZST2
        ' Repaints the form immediately instead of waiting for the next paint message.
        Me.Refresh()
    End Sub

    Private Sub ST2_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST2_VON.KeyDown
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
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST2_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_VON.Leave
        iBS_SetStatusText("")
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST2_VON.Value <> "" Then
            Do While ST2_VON.TextLength < G_OZST2
                ST2_VON.Value = 0 & ST2_VON.Value
            Loop
        End If
        If ST2_BIS.Value = "" Then
            ST2_BIS.Value = ST2_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A zero-width level 1 passes focus to POS_VON, where the skip chain ends.
    ''' </summary>
    Private Sub ST1_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_VON.Enter
        If G_OZST1 = 0 Then
            POS_VON.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST1_VON.Appearance.ForeColor = FARBE_AKT_V
        ST1_VON.Appearance.BackColor = FARBE_AKT_H
        ST1_VON.MaxLength = G_OZST1
    End Sub

    Private Sub ST1_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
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

    Private Sub ST1_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_VON.Leave
        iBS_SetStatusText("")
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST1_VON.Value <> "" Then
            Do While ST1_VON.TextLength < G_OZST1
                ST1_VON.Value = 0 & ST1_VON.Value
            Loop
        End If
        If ST1_BIS.Value = "" Then
            ST1_BIS.Value = ST1_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' POS has no zero-width check, so focus always stops here when it arrives.
    ''' </summary>
    Private Sub POS_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_VON.Enter
        iBS_SetStatusText("Positionsnummer")
        POS_VON.Appearance.ForeColor = FARBE_AKT_V
        POS_VON.Appearance.BackColor = FARBE_AKT_H
        POS_VON.MaxLength = G_OZPOS
    End Sub

    ''' <summary>
    ''' Down and Enter leave the VON side and jump to ST5_BIS, whose Enter handler skips down to the
    ''' first used BIS level.
    ''' </summary>
    Private Sub POS_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POS_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST1_VON.Focus()
            Case Keys.Down
                ST5_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST5_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZPOS and fills POS_BIS only if it is still empty.
    ''' </summary>
    Private Sub POS_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_VON.Leave
        iBS_SetStatusText("")
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        If POS_VON.Value <> "" Then
            Do While POS_VON.TextLength < G_OZPOS
                POS_VON.Value = 0 & POS_VON.Value
            Loop
        End If
        If POS_BIS.Value = "" Then
            POS_BIS.Value = POS_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' The index field is highlighted and limited to G_OZIND characters like the others.
    ''' </summary>
    Private Sub IND_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_VON.Enter
        iBS_SetStatusText("Index")
        IND_VON.Appearance.ForeColor = FARBE_AKT_V
        IND_VON.Appearance.BackColor = FARBE_AKT_H
        IND_VON.MaxLength = G_OZIND
    End Sub

    Private Sub IND_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IND_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_VON.Focus()
            Case Keys.Down
                ' Picks the first BIS level with a nonzero width, checked from level 5 down, and
                ' falls back to POS_BIS when no level is in use. This lands directly on that field
                ' instead of relying on the Enter skip chain.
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
                ' Same target selection as the Down key.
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

    ''' <summary>
    ''' Unlike the other VON fields, the index is neither zero-padded nor copied into IND_BIS on
    ''' leaving.
    ''' </summary>
    Private Sub IND_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_VON.Leave
        iBS_SetStatusText("")
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Applies the same skip chain on the BIS side, starting from level 5.
    ''' </summary>
    Private Sub ST5_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_BIS.Enter
        If G_OZST5 = 0 Then
            ST4_BIS.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST5_BIS.Appearance.BackColor = FARBE_AKT_H
        ST5_BIS.MaxLength = G_OZST5
    End Sub

    ''' <summary>
    ''' Up returns to POS_VON, the last field before the BIS side that this handler targets.
    ''' </summary>
    Private Sub ST5_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST5_BIS.KeyDown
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
                ST5_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' BIS fields only pad their entries; nothing is copied back to the VON side.
    ''' </summary>
    Private Sub ST5_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_BIS.Leave
        iBS_SetStatusText("")
        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST5_BIS.Value <> "" Then
            Do While ST5_BIS.TextLength < G_OZST5
                ST5_BIS.Value = 0 & ST5_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' A zero-width level 4 passes focus on to ST3_BIS.
    ''' </summary>
    Private Sub ST4_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_BIS.Enter
        If G_OZST4 = 0 Then
            ST3_BIS.Focus()
            Exit Sub
        End If
        iBS_SetStatusText("Positionsnummer")
        ST4_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST4_BIS.Appearance.BackColor = FARBE_AKT_H
        ST4_BIS.MaxLength = G_OZST4
    End Sub

    Private Sub ST4_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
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

    ''' <summary>
    ''' Pads a non-blank entry to G_OZST4 digits, the same way as ST4_VON.
    ''' </summary>
    Private Sub ST4_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_BIS.Leave
        iBS_SetStatusText("")
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST4_BIS.Value <> "" Then
            Do While ST4_BIS.TextLength < G_OZST4
                ST4_BIS.Value = 0 & ST4_BIS.Value
            Loop
        End If
    End Sub

#End Region

End Class
