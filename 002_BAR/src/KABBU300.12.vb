' Handles entry, keyboard movement and exit for a vertical chain of input fields on the KABBU300
' form, running through the BA_ fields and ending with the four BELEGKREIS fields. Each Enter
' handler saves the field's current value in the shared R_Belegart, switches the field to the AKT
' colour pair and shows a hint in the status bar. Each KeyDown handler moves focus to the field
' above or below. Each Leave handler puts back the saved value if the field was emptied, returns
' to the ANZ colour pair, clears the status text and passes the value through iBSInt. The restore
' depends on a field's Enter running before its Leave, so that R_Belegart holds that field's own
' value from when it was entered.
Imports GL

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Restores from R_Belegart, which holds the value last stored by an Enter handler. When that
    ''' was BA_SRP's own entry, an emptied field gets back the value it had when focus arrived.
    ''' </summary>
    Private Sub BA_SRP_Leave(sender As Object, e As System.EventArgs) Handles BA_SRP.Leave

        ' Worked case: the field holds 4 on entry, the user clears it to "" and tabs away, and it
        ' is 4 again before the colours or iBSInt are touched. A non-empty edit is kept as typed.
        If BA_SRP.Value = "" Then
            BA_SRP.Value = R_Belegart : End If

        ' Switches back to the ANZ colour pair that marks a field without focus. The matching
        ' Enter handler sets the AKT pair, and every field in the chain swaps between these same
        ' two pairs.
        BA_SRP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_SRP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' Clears the hint written by the Enter handler, so no field's text stays in the status bar
        ' after focus moves on.
        iBS_SetStatusText("")

        Me.Refresh()

        ' Runs last, after the restore, so iBSInt works on the restored value rather than on "".
        ' Its result is written back into the field.
        BA_SRP.Value = iBSInt(BA_SRP.Value)

    End Sub

    Private Sub BA_TSP_Enter(sender As Object, e As System.EventArgs) Handles BA_TSP.Enter

        ' Snapshot taken on each entry so that BA_TSP_Leave can undo a cleared field. It
        ' overwrites whatever the previously focused field stored, because all fields share this
        ' one variable.
        R_Belegart = BA_TSP.Value

        BA_TSP.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_TSP.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        ' The hint stays until the Leave handler clears it.
        iBS_SetStatusText("Belegart für Teilschlussrechnungen")

        ' Refresh repaints the form and its child controls at once, so the new colours and status
        ' text appear before the user starts typing.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BA_SRP, while Down and Return go to BA_SK. BA_SK_KeyDown sends Up back here, so
    ''' the two handlers must be changed together to keep the chain consistent.
    ''' </summary>
    Private Sub BA_TSP_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_TSP.KeyDown

        ' Matches e.KeyValue against Keys members. Right, Left, PageDown, Home, End and any
        ' unlisted key do nothing here, and e.Handled is never set, so the control still processes
        ' every key itself.
        Select Case e.KeyValue

            Case Keys.Up
                BA_SRP.Focus()

            Case Keys.Down
                BA_SK.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_SK.Focus()                               ' nach unten

            ' PerformClick raises the Click event of the F7 button, so F16 runs the same action as
            ' a mouse click on it. The same mapping is repeated in each KeyDown handler of the
            ' chain.
            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_TSP_Leave(sender As Object, e As System.EventArgs) Handles BA_TSP.Leave

        ' Same restore rule as the other fields: only an empty value is replaced with the entry
        ' snapshot.
        If BA_TSP.Value = "" Then
            BA_TSP.Value = R_Belegart : End If

        BA_TSP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_TSP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' iBSInt runs only after the restore and the repaint.
        BA_TSP.Value = iBSInt(BA_TSP.Value)

    End Sub

    Private Sub BA_SK_Enter(sender As Object, e As System.EventArgs) Handles BA_SK.Enter

        ' Replaces the snapshot taken by BA_TSP_Enter. From here on, R_Belegart refers to BA_SK.
        R_Belegart = BA_SK.Value

        BA_SK.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_SK.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Normalrechnungen [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' BA_SK sits between BA_TSP above and BA_SK_GEM below. Return moves downward just like the
    ''' Down key.
    ''' </summary>
    Private Sub BA_SK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_SK.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_TSP.Focus()

            Case Keys.Down
                BA_SK_GEM.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_SK_GEM.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_SK_Leave(sender As Object, e As System.EventArgs) Handles BA_SK.Leave

        ' If BA_SK is cleared, it gets back the value saved by BA_SK_Enter.
        If BA_SK.Value = "" Then
            BA_SK.Value = R_Belegart : End If

        BA_SK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_SK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' The value written here is the one that stays in the field once focus has moved on.
        BA_SK.Value = iBSInt(BA_SK.Value)

    End Sub

    Private Sub BA_SK_GEM_Enter(sender As Object, e As System.EventArgs) Handles BA_SK_GEM.Enter

        ' Saves BA_SK_GEM's value for its own Leave handler.
        R_Belegart = BA_SK_GEM.Value

        BA_SK_GEM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_SK_GEM.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Rechnungen mit unterschiedlichen Umsatzsteuersätzen [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to BA_SK and Down or Return continue to BA_SKG. This mirrors BA_SKG_KeyDown,
    ''' whose Up comes back here.
    ''' </summary>
    Private Sub BA_SK_GEM_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_SK_GEM.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_SK.Focus()

            Case Keys.Down
                BA_SKG.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_SKG.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_SK_GEM_Leave(sender As Object, e As System.EventArgs) Handles BA_SK_GEM.Leave

        ' Restores the snapshot from BA_SK_GEM_Enter if the field has been emptied.
        If BA_SK_GEM.Value = "" Then
            BA_SK_GEM.Value = R_Belegart : End If

        BA_SK_GEM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_SK_GEM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' Passes the final value, restored or typed, through iBSInt.
        BA_SK_GEM.Value = iBSInt(BA_SK_GEM.Value)

    End Sub

    Private Sub BA_SKG_Enter(sender As Object, e As System.EventArgs) Handles BA_SKG.Enter

        ' Saves BA_SKG's current value for the restore in BA_SKG_Leave.
        R_Belegart = BA_SKG.Value

        BA_SKG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_SKG.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Gutschriften [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BA_SK_GEM, while Down and Return go to BA_SKG_GEM.
    ''' </summary>
    Private Sub BA_SKG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_SKG.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_SK_GEM.Focus()

            Case Keys.Down
                BA_SKG_GEM.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_SKG_GEM.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_SKG_Leave(sender As Object, e As System.EventArgs) Handles BA_SKG.Leave

        ' The restore applies only to "". Any other content, including spaces, is passed on to
        ' iBSInt unchanged.
        If BA_SKG.Value = "" Then
            BA_SKG.Value = R_Belegart : End If

        BA_SKG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_SKG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        BA_SKG.Value = iBSInt(BA_SKG.Value)

    End Sub

    Private Sub BA_SKG_GEM_Enter(sender As Object, e As System.EventArgs) Handles BA_SKG_GEM.Enter

        ' Saves BA_SKG_GEM's current value in the shared R_Belegart.
        R_Belegart = BA_SKG_GEM.Value

        BA_SKG_GEM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_SKG_GEM.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Gutschriften mit unterschiedlichen Umsatzsteuersätzen [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BA_SKG, while Down and Return go to BA_ARS.
    ''' </summary>
    Private Sub BA_SKG_GEM_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_SKG_GEM.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_SKG.Focus()

            Case Keys.Down
                BA_ARS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_ARS.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_SKG_GEM_Leave(sender As Object, e As System.EventArgs) Handles BA_SKG_GEM.Leave

        If BA_SKG_GEM.Value = "" Then
            BA_SKG_GEM.Value = R_Belegart : End If

        BA_SKG_GEM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_SKG_GEM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' Runs after the colour reset and the Refresh, so the repaint does not show the value
        ' written here.
        BA_SKG_GEM.Value = iBSInt(BA_SKG_GEM.Value)

    End Sub

    Private Sub BA_ARS_Enter(sender As Object, e As System.EventArgs) Handles BA_ARS.Enter

        ' Snapshot taken for BA_ARS_Leave.
        R_Belegart = BA_ARS.Value

        BA_ARS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_ARS.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Abschlagsrechnungen [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BA_SKG_GEM, while Down and Return go to BA_SRS.
    ''' </summary>
    Private Sub BA_ARS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_ARS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_SKG_GEM.Focus()

            Case Keys.Down
                BA_SRS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_SRS.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_ARS_Leave(sender As Object, e As System.EventArgs) Handles BA_ARS.Leave

        If BA_ARS.Value = "" Then
            BA_ARS.Value = R_Belegart : End If

        BA_ARS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_ARS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' Uses the same pattern as the other Leave handlers: restore, colours, status text,
        ' repaint, then iBSInt.
        BA_ARS.Value = iBSInt(BA_ARS.Value)

    End Sub

    Private Sub BA_SRS_Enter(sender As Object, e As System.EventArgs) Handles BA_SRS.Enter

        ' Saves BA_SRS's current value in the shared R_Belegart.
        R_Belegart = BA_SRS.Value

        BA_SRS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_SRS.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Schlussrechnungen [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BA_ARS, while Down and Return go to BA_TSS.
    ''' </summary>
    Private Sub BA_SRS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_SRS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_ARS.Focus()

            Case Keys.Down
                BA_TSS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BA_TSS.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_SRS_Leave(sender As Object, e As System.EventArgs) Handles BA_SRS.Leave

        If BA_SRS.Value = "" Then
            BA_SRS.Value = R_Belegart : End If

        BA_SRS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_SRS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' Passes BA_SRS's final value through iBSInt and writes the result back.
        BA_SRS.Value = iBSInt(BA_SRS.Value)

    End Sub

    Private Sub BA_TSS_Enter(sender As Object, e As System.EventArgs) Handles BA_TSS.Enter

        ' Snapshot taken for BA_TSS_Leave.
        R_Belegart = BA_TSS.Value

        BA_TSS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BA_TSS.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegart für Teilschlussrechnungen [Sachkontenbuchungen]")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' This is where the BA_ fields join the BELEGKREIS fields. Down and Return move to BELEGKREIS,
    ''' and BELEGKREIS_KeyDown sends Up back here.
    ''' </summary>
    Private Sub BA_TSS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_TSS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_SRS.Focus()

            Case Keys.Down
                BELEGKREIS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BELEGKREIS.Focus()                            ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BA_TSS_Leave(sender As Object, e As System.EventArgs) Handles BA_TSS.Leave

        ' Restores the snapshot from BA_TSS_Enter if the field has been emptied.
        If BA_TSS.Value = "" Then
            BA_TSS.Value = R_Belegart : End If

        BA_TSS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BA_TSS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        BA_TSS.Value = iBSInt(BA_TSS.Value)

    End Sub

    Private Sub BELEGKREIS_Enter(sender As Object, e As System.EventArgs) Handles BELEGKREIS.Enter

        ' The BELEGKREIS fields store into the same R_Belegart as the BA_ fields. This works only
        ' because each field's Enter refreshes the snapshot before its own Leave reads it.
        R_Belegart = BELEGKREIS.Value

        BELEGKREIS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BELEGKREIS.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegkreis für Normalrechnungen")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BA_TSS, while Down and Return go to BELEGKREIS_AR.
    ''' </summary>
    Private Sub BELEGKREIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BELEGKREIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BA_TSS.Focus()

            Case Keys.Down
                BELEGKREIS_AR.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BELEGKREIS_AR.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BELEGKREIS_Leave(sender As Object, e As System.EventArgs) Handles BELEGKREIS.Leave

        ' A cleared BELEGKREIS gets back the value saved on entry, the same rule used for the BA_
        ' fields.
        If BELEGKREIS.Value = "" Then
            BELEGKREIS.Value = R_Belegart : End If

        BELEGKREIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BELEGKREIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        BELEGKREIS.Value = iBSInt(BELEGKREIS.Value)

    End Sub

    Private Sub BELEGKREIS_AR_Enter(sender As Object, e As System.EventArgs) Handles BELEGKREIS_AR.Enter

        ' Saves BELEGKREIS_AR's current value for its own Leave handler.
        R_Belegart = BELEGKREIS_AR.Value

        BELEGKREIS_AR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BELEGKREIS_AR.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegkreis für Abschlagsrechnungen")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BELEGKREIS, while Down and Return go to BELEGKREIS_SR.
    ''' </summary>
    Private Sub BELEGKREIS_AR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BELEGKREIS_AR.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BELEGKREIS.Focus()

            Case Keys.Down
                BELEGKREIS_SR.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BELEGKREIS_SR.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BELEGKREIS_AR_Leave(sender As Object, e As System.EventArgs) Handles BELEGKREIS_AR.Leave

        If BELEGKREIS_AR.Value = "" Then
            BELEGKREIS_AR.Value = R_Belegart : End If

        BELEGKREIS_AR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BELEGKREIS_AR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        ' Passes BELEGKREIS_AR's value through iBSInt after the restore.
        BELEGKREIS_AR.Value = iBSInt(BELEGKREIS_AR.Value)

    End Sub

    Private Sub BELEGKREIS_SR_Enter(sender As Object, e As System.EventArgs) Handles BELEGKREIS_SR.Enter

        ' Snapshot taken for BELEGKREIS_SR_Leave.
        R_Belegart = BELEGKREIS_SR.Value

        BELEGKREIS_SR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BELEGKREIS_SR.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegkreis für Schlussrechnungen")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes to BELEGKREIS_AR, while Down and Return go to BELEGKREIS_TS.
    ''' </summary>
    Private Sub BELEGKREIS_SR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BELEGKREIS_SR.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BELEGKREIS_AR.Focus()

            Case Keys.Down
                BELEGKREIS_TS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BELEGKREIS_TS.Focus()                               ' nach unten

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub BELEGKREIS_SR_Leave(sender As Object, e As System.EventArgs) Handles BELEGKREIS_SR.Leave

        ' Restores the value saved by BELEGKREIS_SR_Enter if the field was left empty.
        If BELEGKREIS_SR.Value = "" Then
            BELEGKREIS_SR.Value = R_Belegart : End If

        BELEGKREIS_SR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BELEGKREIS_SR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

        BELEGKREIS_SR.Value = iBSInt(BELEGKREIS_SR.Value)

    End Sub

    Private Sub BELEGKREIS_TS_Enter(sender As Object, e As System.EventArgs) Handles BELEGKREIS_TS.Enter

        ' Saves BELEGKREIS_TS's value, overwriting the snapshot of BELEGKREIS_SR.
        R_Belegart = BELEGKREIS_TS.Value

        BELEGKREIS_TS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BELEGKREIS_TS.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Belegkreis für Teilschlussrechnungen")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Down and Return call Focus on BELEGKREIS_TS itself, so focus stays on this field. Only Up
    ''' moves it, back to BELEGKREIS_SR.
    ''' </summary>
    Private Sub BELEGKREIS_TS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BELEGKREIS_TS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BELEGKREIS_SR.Focus()

            Case Keys.Down
                BELEGKREIS_TS.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                BELEGKREIS_TS.Focus()                            ' nach unten

            ' F16 triggers the F7 button from this field as well, just as in the other fields of
            ' the chain.
            Case Keys.F16
                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

End Class
