' Handles focus, keyboard navigation, colouring and status-bar hints for a column of input fields
' on the KAL370 form, ordered as a chain: POS_VON, then ST5_BIS down to ST1_BIS, then POS_BIS,
' IND_BIS, ADR_VON, ADR_BIS, H_BLVON, H_BLBIS, FILTER, CB_VORTRAG and the option checkboxes. Each
' Enter handler calls L_SCHALTEN (except those of CB_1OZ and CB_1BL), switches to the FARBE_AKT
' colours and shows a hint. Each Leave handler restores the display colours and clears the hint.
' For the numbered fields, the Leave handler also left-pads the value with zeros to the width held
' in the matching G_OZ value. Up, Down and Enter move focus along the chain, and ST5_BIS, ST4_BIS,
' ST3_BIS and ST2_BIS forward focus downward when their width is zero.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on every entry into ST5_BIS, whether by mouse, Tab or a Focus call from a neighbour's
    ''' KeyDown. L_SCHALTEN is called before the width check, so it still runs when the field is
    ''' about to be skipped.
    ''' </summary>
    Private Sub ST5_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_BIS.Enter
        L_SCHALTEN()

        ' A width of zero marks this segment as unused, so focus is passed straight on to ST4_BIS.
        ' The styling below is not applied in that case. ST4_BIS's own Enter may forward again, so
        ' a run of unused segments is skipped in one step.
        If G_OZST5 = 0 Then
            ST4_BIS.Focus()
            Exit Sub
        End If


        iBS_SetStatusText("Positionsnummer")
        ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST5_BIS.Appearance.BackColor = FARBE_AKT_H
        ' MaxLength is set on each entry from the current G_OZST5. A change to that width takes
        ' effect the next time the field is entered, and it matches the width the Leave handler
        ' pads to.
        ST5_BIS.MaxLength = G_OZST5
    End Sub
    ''' <summary>
    ''' Up jumps back to POS_VON, and Down and Enter both go to ST4_BIS. F16 triggers the F7
    ''' button's click.
    ''' </summary>
    Private Sub ST5_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST5_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_VON.Focus()
            Case Keys.Down
                ST4_BIS.Focus()
            Case Keys.Right
            ' These keys are matched only so that nothing happens in this Select. e.Handled is
            ' never set, so the editor still applies its own default behaviour for them.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST4_BIS.Focus()
            Case Keys.F16
                ' PerformClick raises F7's Click event, so the same handler runs as for a mouse
                ' click.
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the hint set on Enter.
    ''' </summary>
    Private Sub ST5_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_BIS.Leave
        iBS_SetStatusText("")
        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ' An empty field is left empty rather than being filled with zeros.
        If ST5_BIS.Value <> "" Then
            ' Each pass prepends one "0" (the numeric 0 is concatenated as text), so the loop ends
            ' once the text is as long as G_OZST5. Example: G_OZST5 = 3 and input "7" gives "07",
            ' then "007". Text already at or over the width is unchanged.
            Do While ST5_BIS.TextLength < G_OZST5
                ST5_BIS.Value = 0 & ST5_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Follows the same Enter, KeyDown and Leave pattern as ST5_BIS, one step further down the
    ''' chain.
    ''' </summary>
    Private Sub ST4_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_BIS.Enter
        L_SCHALTEN()

        ' Example: if G_OZST5 and G_OZST4 are both zero, entering ST5_BIS forwards focus here, and
        ' this check forwards it again to ST3_BIS.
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
                ' If G_OZST5 is zero, the Enter handler of ST5_BIS sends focus straight back here,
                ' so Up leaves the focus on this field.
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
    Private Sub ST4_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_BIS.Leave
        iBS_SetStatusText("")
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST4_BIS.Value <> "" Then
            ' Pads to G_OZST4 digits in the same way, for example "12" with a width of 4 becomes
            ' "0012".
            Do While ST4_BIS.TextLength < G_OZST4
                ST4_BIS.Value = 0 & ST4_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST3_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_BIS.Enter
        L_SCHALTEN()

        ' A zero width passes focus on to ST2_BIS, continuing the skip cascade.
        If G_OZST3 = 0 Then
            ST2_BIS.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST3_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST3_BIS.Appearance.BackColor = FARBE_AKT_H
        ST3_BIS.MaxLength = G_OZST3
    End Sub
    Private Sub ST3_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST3_BIS.KeyDown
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
    Private Sub ST3_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_BIS.Leave
        iBS_SetStatusText("")
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST3_BIS.Value <> "" Then
            ' Same one-zero-per-pass padding, bounded by G_OZST3.
            Do While ST3_BIS.TextLength < G_OZST3
                ST3_BIS.Value = 0 & ST3_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST2_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_BIS.Enter
        L_SCHALTEN()

        ' A zero width passes focus on to ST1_BIS.
        If G_OZST2 = 0 Then
            ST1_BIS.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST2_BIS.Appearance.BackColor = FARBE_AKT_H
        ST2_BIS.MaxLength = G_OZST2
    End Sub
    Private Sub ST2_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST2_BIS.KeyDown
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
    Private Sub ST2_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_BIS.Leave
        iBS_SetStatusText("")
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST2_BIS.Value <> "" Then
            Do While ST2_BIS.TextLength < G_OZST2
                ST2_BIS.Value = 0 & ST2_BIS.Value
            Loop
        End If
    End Sub

    Private Sub ST1_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_BIS.Enter
        L_SCHALTEN()

        ' The cascade ends at POS_BIS, whose Enter has no width check, so a chain of unused
        ' segments always stops there.
        If G_OZST1 = 0 Then
            POS_BIS.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
        ST1_BIS.Appearance.BackColor = FARBE_AKT_H
        ST1_BIS.MaxLength = G_OZST1
    End Sub
    Private Sub ST1_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_BIS.KeyDown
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
    Private Sub ST1_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_BIS.Leave
        iBS_SetStatusText("")
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST1_BIS.Value <> "" Then
            ' Same one-zero-per-pass padding, bounded by G_OZST1.
            Do While ST1_BIS.TextLength < G_OZST1
                ST1_BIS.Value = 0 & ST1_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' POS_BIS is always editable, and its width comes from G_OZPOS rather than a segment width.
    ''' </summary>
    Private Sub POS_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_BIS.Enter
        L_SCHALTEN()

        iBS_SetStatusText("Positionsnummer")
        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS
    End Sub
    Private Sub POS_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POS_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up jumps to POS_VON, passing over ST1_BIS to ST5_BIS, so those fields are
                ' reached only from above.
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
    Private Sub POS_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_BIS.Leave
        iBS_SetStatusText("")
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        If POS_BIS.Value <> "" Then
            ' Pads to G_OZPOS digits. For example, with a width of 4, "5" becomes "0005".
            Do While POS_BIS.TextLength < G_OZPOS
                POS_BIS.Value = 0 & POS_BIS.Value
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Same pattern with the "Index" hint and a width taken from G_OZIND.
    ''' </summary>
    Private Sub IND_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_BIS.Enter
        L_SCHALTEN()

        iBS_SetStatusText("Index")
        IND_BIS.Appearance.ForeColor = FARBE_AKT_V
        IND_BIS.Appearance.BackColor = FARBE_AKT_H
        IND_BIS.MaxLength = G_OZIND
    End Sub
    Private Sub IND_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IND_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_BIS.Focus()
            Case Keys.Down
                ADR_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ADR_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the numbered fields, IND_BIS keeps its text as typed, with no zero padding on leave.
    ''' </summary>
    Private Sub IND_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_BIS.Leave
        iBS_SetStatusText("")
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' The address and sheet fields set ForeColor and BackColor on the control itself rather than
    ''' through Appearance.
    ''' </summary>
    Private Sub ADR_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADR_VON.Enter
        L_SCHALTEN()

        ADR_VON.ForeColor = FARBE_AKT_V
        ADR_VON.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die Mengen werden ab dieser Adresse berücksichtigt.")
    End Sub
    Private Sub ADR_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ADR_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up goes to POS_BIS, not IND_BIS, so IND_BIS is reached from here only by moving
                ' up a second time.
                POS_BIS.Focus()
            Case Keys.Down
                ADR_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ADR_BIS.Focus()
            ' F16 is matched but does nothing in the address, sheet and filter fields.
            Case Keys.F16
        End Select
    End Sub
    Private Sub ADR_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADR_VON.Leave
        ADR_VON.ForeColor = FARBE_ANZ_V
        ADR_VON.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Pads to a fixed width of six rather than a G_OZ value. "12345" becomes "012345" and
        ' "123" becomes "000123". Lengths of 0, 1, 2, 6 and more are left unchanged.
        If ADR_VON.TextLength = 5 Then
            ADR_VON.Value = "0" & ADR_VON.Value
        ElseIf ADR_VON.TextLength = 4 Then
            ADR_VON.Value = "00" & ADR_VON.Value
        ElseIf ADR_VON.TextLength = 3 Then
            ADR_VON.Value = "000" & ADR_VON.Value
        End If
    End Sub

    Private Sub ADR_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADR_BIS.Enter
        L_SCHALTEN()

        ADR_BIS.ForeColor = FARBE_AKT_V
        ADR_BIS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die Mengen werden bis zu dieser Adresse berücksichtigt.")
    End Sub
    Private Sub ADR_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ADR_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ADR_VON.Focus()
            Case Keys.Down
                H_BLVON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_BLVON.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub ADR_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADR_BIS.Leave
        ADR_BIS.ForeColor = FARBE_ANZ_V
        ADR_BIS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Same fixed six-character padding as ADR_VON. For example, "4711" becomes "004711".
        If ADR_BIS.TextLength = 5 Then
            ADR_BIS.Value = "0" & ADR_BIS.Value
        ElseIf ADR_BIS.TextLength = 4 Then
            ADR_BIS.Value = "00" & ADR_BIS.Value
        ElseIf ADR_BIS.TextLength = 3 Then
            ADR_BIS.Value = "000" & ADR_BIS.Value
        End If
    End Sub

    ''' <summary>
    ''' The H_BLVON and H_BLBIS fields only change colour and hint, and they have no padding or
    ''' length limit here.
    ''' </summary>
    Private Sub H_BLVON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BLVON.Enter
        L_SCHALTEN()

        H_BLVON.ForeColor = FARBE_AKT_V
        H_BLVON.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die Mengen werden ab diesem Aufmaßblatt/Abrechnungseinheit berücksichtigt.")
    End Sub
    Private Sub H_BLVON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BLVON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ADR_BIS.Focus()
            Case Keys.Down
                H_BLBIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_BLBIS.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_BLVON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BLVON.Leave
        H_BLVON.ForeColor = FARBE_ANZ_V
        H_BLVON.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub H_BLBIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BLBIS.Enter
        L_SCHALTEN()

        H_BLBIS.ForeColor = FARBE_AKT_V
        H_BLBIS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die Mengen werden bis zu diesem Aufmaßblatt/Abrechnungseinheit berücksichtigt.")
    End Sub
    Private Sub H_BLBIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BLBIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BLVON.Focus()
            Case Keys.Down
                FILTER.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                FILTER.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_BLBIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BLBIS.Leave
        H_BLBIS.ForeColor = FARBE_ANZ_V
        H_BLBIS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub FILTER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FILTER.Enter
        L_SCHALTEN()


        FILTER.ForeColor = FARBE_AKT_V
        FILTER.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Es werden nur Aufmaßblätter gedruckt, in denen im Aufmassblattkopf, 1.Zeile, dieses Textmuster vorkommt.")
    End Sub
    ''' <summary>
    ''' Down and Enter go to different places here. Down goes to H_DATUM and Enter goes to
    ''' CB_VORTRAG.
    ''' </summary>
    Private Sub FILTER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FILTER.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BLBIS.Focus()
            Case Keys.Down
                H_DATUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_VORTRAG.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub FILTER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FILTER.Leave
        FILTER.ForeColor = FARBE_ANZ_V
        FILTER.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub CB_VORTRAG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VORTRAG.Enter
        L_SCHALTEN()


        iBS_SetStatusText("Aktiviert: Es wird die Gesamtmenge der Positionen aus vorigen Aufmaßblättern ermittelt.")
        CB_VORTRAG.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_VORTRAG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_VORTRAG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                FILTER.Focus()
            Case Keys.Down
                ' CB_1OZ is the next stop only while the GB_OPTIONEN group is shown. Otherwise
                ' focus goes to H_DATUM.
                If GB_OPTIONEN.Visible Then
                    CB_1OZ.Focus()
                Else
                    H_DATUM.Focus()
                End If


            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ' Enter branches in the same way as Down.
                If GB_OPTIONEN.Visible Then
                    CB_1OZ.Focus()
                Else
                    H_DATUM.Focus()
                End If
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_VORTRAG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VORTRAG.Leave
        iBS_SetStatusText("")
        ' On leave the checkbox gets a fixed light grey, not FARBE_ANZ_H, so its colour does not
        ' follow a change of the display colour.
        CB_VORTRAG.BackColor = Drawing.Color.FromArgb(240, 240, 240)
    End Sub

    ''' <summary>
    ''' This Enter handler does not call L_SCHALTEN. It only sets the hint and the highlight.
    ''' </summary>
    Private Sub CB_1OZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_1OZ.Enter
        iBS_SetStatusText("Aktiviert: Nach jeder Position wird eine neue Seite begonnen.")
        CB_1OZ.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_1OZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_1OZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_VORTRAG.Focus()
            Case Keys.Down
                CB_1BL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_1BL.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_1OZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_1OZ.Leave
        iBS_SetStatusText("")
        ' Resets to the same fixed grey as CB_VORTRAG.
        CB_1OZ.BackColor = Drawing.Color.FromArgb(240, 240, 240)
    End Sub

    ''' <summary>
    ''' Like CB_1OZ, this Enter handler sets only the hint and the highlight, without calling
    ''' L_SCHALTEN.
    ''' </summary>
    Private Sub CB_1BL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_1BL.Enter
        iBS_SetStatusText("Aktiviert: Seitenwechsel nach (REB!) Aufmassblatt.")
        CB_1BL.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_1BL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_1BL.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_1OZ.Focus()
            Case Keys.Down
                ' Down and Enter continue the chain to CB_UNZ, and Up returns to CB_1OZ.
                CB_UNZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_UNZ.Focus()
            Case Keys.F16
        End Select
    End Sub

End Class
