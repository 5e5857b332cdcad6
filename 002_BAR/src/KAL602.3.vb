' Handles the keyboard chain and the active-field highlighting for three input controls on the
' KAL602 form. Down or Enter moves focus from CB_EFB to DD_NIPA, then to DD_NUPA, then to CB_PDF.
' Tab also advances, but only from CB_EFB. Each drop-down's Enter handler switches it to the
' active colours and shows a status hint, and its Leave handler restores the display colours and
' clears the hint.
Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events"

    ''' <summary>
    ''' Empty Case branches do nothing and leave e.Handled unset, so those keys keep the control's
    ''' default behaviour.
    ''' </summary>
    Private Sub CB_EFB_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EFB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                DD_NIPA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_NIPA.Focus()
            Case Keys.Tab
                DD_NIPA.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' CB_EFB gets no colour change here, so leaving it only clears the status hint.
    ''' </summary>
    Private Sub CB_EFB_Leave(sender As Object, e As EventArgs) Handles CB_EFB.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub DD_NIPA_Enter(sender As Object, e As EventArgs) Handles DD_NIPA.Enter
        DD_NIPA.Appearance.ForeColor = FARBE_AKT_V
        DD_NIPA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nicht Positionsart")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Tab has no action here, unlike in CB_EFB, so it follows the form's normal tab order.
    ''' </summary>
    Private Sub DD_NIPA_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_NIPA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                DD_NUPA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_NUPA.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Undoes DD_NIPA_Enter by swapping the FARBE_AKT colours back to FARBE_ANZ, and Refresh
    ''' repaints at once.
    ''' </summary>
    Private Sub DD_NIPA_Leave(sender As Object, e As EventArgs) Handles DD_NIPA.Leave
        DD_NIPA.Appearance.ForeColor = FARBE_ANZ_V
        DD_NIPA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub DD_NUPA_Enter(sender As Object, e As EventArgs) Handles DD_NUPA.Enter
        DD_NUPA.Appearance.ForeColor = FARBE_AKT_V
        DD_NUPA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nur Positionsart")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up is the only backward step in the chain, returning focus to DD_NIPA.
    ''' </summary>
    Private Sub DD_NUPA_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_NUPA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DD_NIPA.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub DD_NUPA_Leave(sender As Object, e As EventArgs) Handles DD_NUPA.Leave
        DD_NUPA.Appearance.ForeColor = FARBE_ANZ_V
        DD_NUPA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

End Class
