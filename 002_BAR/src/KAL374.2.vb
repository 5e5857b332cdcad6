' Handles focus, key and click events for the entry fields of this form, which inherits from
' iBSForm. Four value fields, H_KML, H_NML, H_SOZ and H_LON, take the FARBE_AKT_V and FARBE_AKT_H
' colours on Enter and show a hint in the status text. On Leave they are reformatted to two
' decimals and recoloured with FARBE_ANZ_V and FARBE_ANZ_H. Down and Enter move focus forward and
' Up moves it back along a fixed chain from H_KML to CB_IST_SFA. The check boxes come in pairs,
' and each Click handler clears the partner box.
Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Eventhandler"


    ''' <summary>
    ''' Each value field's Enter handler has a matching Leave handler that undoes its colours and
    ''' clears the status text. Refresh repaints the form at once, so the highlight and hint show
    ''' before any further input is handled.
    ''' </summary>
    Private Sub H_KML_Enter(sender As Object, e As EventArgs) Handles H_KML.Enter

        H_KML.Appearance.ForeColor = FARBE_AKT_V
        H_KML.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kalkulatorischer Mittellohn.")
        Me.Refresh()

    End Sub

    Private Sub H_KML_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KML.KeyDown
        ' Up does nothing here because H_KML is the first stop in the chain, while Down and Enter
        ' go to H_NML. The empty cases do nothing, and e.Handled is never set, so the control
        ' still gets its default handling for every key.
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                H_NML.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_NML.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub H_KML_Leave(sender As Object, e As EventArgs) Handles H_KML.Leave
        ' The value is replaced by the result of iBSDec formatted with the pattern ##0.00. For a
        ' numeric result this gives two decimal places and at least one integer digit, so 7.5
        ' becomes 7.50 and 0.125 becomes 0.13, with the separator taken from the current culture.
        H_KML.Value = GL.GLModule.iBSDec(H_KML.Value).ToString("##0.00")
        H_KML.Appearance.ForeColor = FARBE_ANZ_V
        H_KML.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub H_NML_Enter(sender As Object, e As EventArgs) Handles H_NML.Enter

        H_NML.Appearance.ForeColor = FARBE_AKT_V
        H_NML.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nettomittellohn.")
        Me.Refresh()
    End Sub

    Private Sub H_NML_KeyDown(sender As Object, e As KeyEventArgs) Handles H_NML.KeyDown
        ' This field sits in the middle of the chain: Up goes back to H_KML, and Down or Enter go
        ' forward to H_SOZ.
        Select Case e.KeyValue
            Case Keys.Up
                H_KML.Focus()
            Case Keys.Down
                H_SOZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_SOZ.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub H_NML_Leave(sender As Object, e As EventArgs) Handles H_NML.Leave
        ' This uses the same two-decimal rewrite as H_KML, so anything typed is shown normalised
        ' as soon as focus moves on.
        H_NML.Value = GL.GLModule.iBSDec(H_NML.Value).ToString("##0.00")
        H_NML.Appearance.ForeColor = FARBE_ANZ_V
        H_NML.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub H_SOZ_Enter(sender As Object, e As EventArgs) Handles H_SOZ.Enter

        H_SOZ.Appearance.ForeColor = FARBE_AKT_V
        H_SOZ.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Sozialprozentsatz %.")
        Me.Refresh()
    End Sub

    Private Sub H_SOZ_KeyDown(sender As Object, e As KeyEventArgs) Handles H_SOZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_NML.Focus()
            Case Keys.Down
                H_LON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_LON.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub H_SOZ_Leave(sender As Object, e As EventArgs) Handles H_SOZ.Leave
        H_SOZ.Value = GL.GLModule.iBSDec(H_SOZ.Value).ToString("##0.00")
        H_SOZ.Appearance.ForeColor = FARBE_ANZ_V
        H_SOZ.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub H_LON_Enter(sender As Object, e As EventArgs) Handles H_LON.Enter

        H_LON.Appearance.ForeColor = FARBE_AKT_V
        H_LON.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Lohnnebenkostenprozentsatz %.")
        Me.Refresh()

    End Sub

    Private Sub H_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LON.KeyDown
        ' Down and Enter leave the numeric fields for the first check box, CB_SOLL_LV. Up returns
        ' to H_SOZ.
        Select Case e.KeyValue
            Case Keys.Up
                H_SOZ.Focus()
            Case Keys.Down
                CB_SOLL_LV.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_SOLL_LV.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub H_LON_Leave(sender As Object, e As EventArgs) Handles H_LON.Leave
        H_LON.Value = GL.GLModule.iBSDec(H_LON.Value).ToString("##0.00")
        H_LON.Appearance.ForeColor = FARBE_ANZ_V
        H_LON.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub CB_SOLL_LV_Click(sender As Object, e As EventArgs) Handles CB_SOLL_LV.Click
        ' If the box reads unchecked when the click is handled, it is set checked again. If it
        ' reads checked, CB_SOLL_VA is cleared. Through this handler, clicks make the LV/VA pair
        ' act as a two-way choice rather than two independent flags.
        If CB_SOLL_LV.Checked = False Then
            CB_SOLL_LV.Checked = True
        Else
            CB_SOLL_VA.Checked = False

        End If
    End Sub


    Private Sub CB_SOLL_LV_Enter(sender As Object, e As EventArgs) Handles CB_SOLL_LV.Enter
        Me.iBS_SetStatusText("Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen..")
        Me.Refresh()


        ' The check boxes get only the background highlight, and their ForeColor is left
        ' unchanged.
        CB_SOLL_LV.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_SOLL_LV_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SOLL_LV.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_LON.Focus()
            Case Keys.Down
                CB_SOLL_VA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_SOLL_VA.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub CB_SOLL_LV_Leave(sender As Object, e As EventArgs) Handles CB_SOLL_LV.Leave
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' This opaque light grey replaces the FARBE_AKT_H background set on Enter, rather than
        ' restoring any colour saved earlier.
        CB_SOLL_LV.BackColor = Color.FromArgb(255, 240, 240, 240)


    End Sub

    Private Sub CB_SOLL_VA_Click(sender As Object, e As EventArgs) Handles CB_SOLL_VA.Click
        ' This mirrors CB_SOLL_LV_Click: an unchecked read re-checks this box, and a checked read
        ' clears CB_SOLL_LV.
        If CB_SOLL_VA.Checked = False Then
            CB_SOLL_VA.Checked = True
        Else
            CB_SOLL_LV.Checked = False

        End If
    End Sub

    Private Sub CB_SOLL_VA_Enter(sender As Object, e As EventArgs) Handles CB_SOLL_VA.Enter
        Me.iBS_SetStatusText("Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen..")
        Me.Refresh()


        CB_SOLL_VA.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_SOLL_VA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SOLL_VA.KeyDown
        ' Down and Enter cross from the SOLL pair to the IST pair, and Up goes back to CB_SOLL_LV.
        Select Case e.KeyValue
            Case Keys.Up
                CB_SOLL_LV.Focus()
            Case Keys.Down
                CB_IST_MAS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_IST_MAS.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub CB_SOLL_VA_Leave(sender As Object, e As EventArgs) Handles CB_SOLL_VA.Leave
        Me.iBS_SetStatusText("")
        Me.Refresh()


        CB_SOLL_VA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_IST_MAS_Click(sender As Object, e As EventArgs) Handles CB_IST_MAS.Click
        ' This follows the same pair rule for the IST boxes: CB_IST_MAS is re-checked if it reads
        ' unchecked, and otherwise CB_IST_SFA is cleared.
        If CB_IST_MAS.Checked = False Then
            CB_IST_MAS.Checked = True
        Else
            CB_IST_SFA.Checked = False

        End If
    End Sub

    Private Sub CB_IST_MAS_Enter(sender As Object, e As EventArgs) Handles CB_IST_MAS.Enter
        Me.iBS_SetStatusText("Aktiviert: Als Istmenge wird die Mengenermittlung genommen..")
        Me.Refresh()


        ' As with the SOLL boxes, only the background is highlighted while this box has focus.
        CB_IST_MAS.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_IST_MAS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_IST_MAS.KeyDown
        ' Down and Enter go to CB_IST_SFA, the last stop in this chain, and Up goes back to
        ' CB_SOLL_VA.
        Select Case e.KeyValue
            Case Keys.Up
                CB_SOLL_VA.Focus()
            Case Keys.Down
                CB_IST_SFA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_IST_SFA.Focus()
            Case Keys.End

        End Select
    End Sub

#End Region


End Class
