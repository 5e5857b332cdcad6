' Validates the arithmetic sign typed into R08 when the field is left, rejecting anything else
' with a one-button message. It then resets the field's colours and status text, and fires F8 when
' the sign is "=".
Imports System.Data.OleDb
Imports CYLARIA.ENTW.iBS.ModZeich
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Buttons

Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub R08_Leave(sender As Object, e As System.EventArgs) Handles R08.Leave

        ' The empty branches accept +, -, *, /, ^, = and a blank field; any other value, such as
        ' "x", reaches Else.
        If R08.Value = "+" Then
        ElseIf R08.Value = "-" Then
        ElseIf R08.Value = "*" Then
        ElseIf R08.Value = "/" Then
        ElseIf R08.Value = "^" Then
        ElseIf R08.Value = "=" Then
        ElseIf R08.Value = "" Then
        Else
            ' ASKText is cleared first, then slots T1-T5 and B1-B5 are blanked, so the message
            ' shows one text line and only OK.
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben ein falsches Rechenzeichen eingegeben [Nur +,-,*,/,^ und = erlaubt].")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' Clearing the rejected value stops the later "=" check from firing F8.
            R08.Value = ""
        End If

        R08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        R08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")

        Refresh()

        ' Entering "=" enables F8 and clicks it in code.
        If R08.Value = "=" Then
            F8.Enabled = True
            F8.PerformClick()
        End If

    End Sub

End Class
