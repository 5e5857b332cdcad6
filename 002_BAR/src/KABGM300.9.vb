' Event handlers for the KABGM300 form. Focus on the checkbox CB_M0 shows a status hint and a
' highlight colour, and leaving it clears both. Hovering over F7 swaps in a bold font that is
' disposed on leave. Three menu items either close the form or reopen an options dropdown.
Imports CIO = CYLARIA.ENTW.iBS.CIO
Imports ENO = CYLARIA.ENTW.iBS.ENO
Imports iBSG = iBS.Global
Imports WTX = CYLARIA.ENTW.iBS.WTX

Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub CB_M0_Enter(sender As Object, e As EventArgs) Handles CB_M0.Enter
        iBS_SetStatusText("Aktiviert: Es werden nur Positionen mit vorhandenen Fakturmengen angezeigt.")
        ' Leave undoes this highlight and the status text.
        CB_M0.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_M0_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_M0.KeyDown
        ' Keys with empty cases do nothing, and unlisted keys also fall through, since e.Handled
        ' is never set.
        Select Case e.KeyValue
            Case WTX.EKey.Left     'links
            Case WTX.EKey.Right    'rechts
            Case WTX.EKey.Up       'auf
                CB_M0.Focus()
            Case WTX.EKey.Down     'ab
                CB_M0.Focus()
            Case WTX.EKey.PageDown 'NachBildschirm
            Case WTX.EKey.Home     'Beginn
            Case WTX.EKey.End      'Ende
            Case WTX.EKey.Enter    'Enter
                CB_M0.Focus()
            Case WTX.EKey.Delete   'Entf
        End Select
    End Sub
    Private Sub CB_M0_Leave(sender As Object, e As EventArgs) Handles CB_M0.Leave
        iBS_SetStatusText("")
        ' This is opaque light grey (alpha 255, RGB 240,240,240) written inline rather than taken
        ' from BAR_Global.
        CB_M0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        ' A new Font is created on every hover, and MouseLeave disposes it.
        F7.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8.0!, System.Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        ' The old font is kept so it can be disposed after the swap. The identity check stops the
        ' shared FTAf0 from being disposed when no hover font was set.
        Dim hoverFont As System.Drawing.Font = F7.Font
        F7.Font = BAR_Global.FTAf0
        If hoverFont IsNot BAR_Global.FTAf0 Then hoverFont.Dispose()
    End Sub
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' tsm_MIT and tsm_OHNE both only reopen the tsm_OPTIONEN_LT dropdown and change no state here.
    ''' </summary>
    Private Sub tsm_MIT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_MIT.Click
        tsm_OPTIONEN_LT.ShowDropDown()
    End Sub
    Private Sub tsm_OHNE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_OHNE.Click
        tsm_OPTIONEN_LT.ShowDropDown()
    End Sub
End Class
