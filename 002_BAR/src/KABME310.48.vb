' Partial class whose handlers manage the address and KTR fields of the DA11 group box. Enter and
' Leave switch each field between the FARBE_AKT and FARBE_ANZ colours and set or clear the status
' text. Leaving the address field checks its format; on failure it builds a message in ASKText,
' calls ASK and puts focus back on the field. Keys in KTR move focus to the address field or
' DA11_OK, or trigger F7. DA11_AB closes the group box, shows OZANZ, clears the address and moves
' focus to H_POS.
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub DA11_ADR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DA11_ADR.Leave
        DA11_ADR.Appearance.ForeColor = FARBE_ANZ_V
        DA11_ADR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' An empty address skips the format check, so the field may be left blank.
        If DA11_ADR.Value = "" Then Exit Sub

        ' Needs at least 6 characters, a nonzero iBSInt result for the first four, a letter A–Z
        ' fifth and a digit sixth. For example "0012B3" passes, "12AB" fails on length, and
        ' characters after the sixth are never checked.
        Dim PASSTEST As Boolean = False
        If DA11_ADR.TextLength < 6 Then
        ElseIf GL.GLModule.iBSInt(DA11_ADR.Value.Substring(0, 4)) = 0 Then
        ElseIf DA11_ADR.Value.Substring(4, 1) < "A" Then
        ElseIf DA11_ADR.Value.Substring(4, 1) > "Z" Then
        ElseIf DA11_ADR.Value.Substring(5, 1) < "0" Then
        ElseIf DA11_ADR.Value.Substring(5, 1) > "9" Then
        Else
            PASSTEST = True
        End If

        If Not PASSTEST Then
            ' ASKText is rebuilt from empty. Only T0, T1, B0 and BI get values; the other IDs are
            ' set empty.
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & DA11_ADR.Value & "' ist nicht plausibel!")
            GL.UFModule.PutItemID(ASKText, "T1", "Bitte stellengerecht im Format '0001A0' eingeben!")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' Focus returns here, so leaving the field again repeats this check.
            DA11_ADR.Focus()
        Else
        End If
    End Sub
    Private Sub DA11_KTR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DA11_KTR.Enter
        DA11_KTR.Appearance.ForeColor = FARBE_AKT_V
        DA11_KTR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenträgernummer")
        Refresh()
    End Sub
    Private Sub DA11_KTR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DA11_KTR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                                    ' Cursor nach oben
                DA11_ADR.Focus()
            Case Keys.Down                                  ' Cursor nach unten
                DA11_OK.Focus()
            Case Keys.Right                                 ' Cursor nach rechts
            Case Keys.Left                                  ' Cursor nach links
            Case Keys.PageDown                              ' nächstes
            Case Keys.Home                                  ' erstes
            Case Keys.Enter                                 ' OK
                DA11_OK.Focus()
            ' F16 is routed to the F7 button's click handler.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End                                   ' letztes
        End Select
    End Sub
    Private Sub DA11_KTR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DA11_KTR.Leave
        ' Undoes the active colours set in DA11_KTR_Enter.
        DA11_KTR.Appearance.ForeColor = FARBE_ANZ_V
        DA11_KTR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub DA11_AB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DA11_AB.Click
        GB_DA11.Hide()
        OZANZ.Show()
        ' Clearing the address means the ADR Leave check passes on its empty-value exit.
        DA11_ADR.Value = ""
        H_POS.Focus()
    End Sub

End Class
