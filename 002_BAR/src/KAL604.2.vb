' Gives two input fields of the form their colours and status-line hints. Entering a field
' switches it to the active colours and shows a hint. Leaving the power field normalises its value
' and restores the display colours. Down, Enter and Tab in the power field move focus to the
' catalogue field.
Imports GL

Partial Public Class KAL604

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "EVENT PROCEDURES"

    Private Sub H_LEISTUNG_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_LEISTUNG.Enter

        H_LEISTUNG.Appearance.ForeColor = FARBE_AKT_V
        H_LEISTUNG.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Ab dieser Leistung [KW] erfolgt der Ausdruck eines Gerätes.")
        Refresh()

    End Sub
    Private Sub H_LEISTUNG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_LEISTUNG.KeyDown

        ' Only Down, Enter and Tab act here, each moving focus to H_KATALOG; the other listed keys
        ' are matched but do nothing.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Up

            Case Windows.Forms.Keys.Down
                H_KATALOG.Focus()

            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                H_KATALOG.Focus()

            Case Windows.Forms.Keys.Tab
                H_KATALOG.Focus()

            Case Windows.Forms.Keys.End

        End Select

    End Sub
    Private Sub H_LEISTUNG_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_LEISTUNG.Leave

        ' The value goes through iBSInt and the format "#########0", which writes no group
        ' separators and at least one digit, so 0 shows as "0".
        H_LEISTUNG.Value = iBSInt(H_LEISTUNG.Value).ToString("#########0")

        H_LEISTUNG.Appearance.ForeColor = FARBE_ANZ_V
        H_LEISTUNG.Appearance.BackColor = FARBE_ANZ_H

        ' Clears the hint that Enter set, so it does not stay shown once the field has lost focus.
        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub H_KATALOG_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_KATALOG.Enter

        H_KATALOG.Appearance.ForeColor = FARBE_AKT_V
        H_KATALOG.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Gerätekatalog.")
        Refresh()

    End Sub

#End Region 'EVENT PROCEDURES

End Class
