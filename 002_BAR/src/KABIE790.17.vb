' Handles editing of a source and a target company number, plus several help menu items. Leaving
' either field rewrites its number as three zero-padded digits, or clears both fields when the
' number is zero. Leaving the source also copies its number into the target, so the target starts
' out equal to the source. Entering the target highlights it and explains the import mapping in
' the status bar.
#Disable Warning BC42105 ' Die Funktion hat für nicht alle Codepfade einen Wert zurückgegeben
Imports System.Data.SqlClient
Imports GL
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub FIRMA_Q_Leave(sender As Object, e As EventArgs) Handles FIRMA_Q.Leave
        FIRMA_Q.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FIRMA_Q.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' A zero from iBSInt clears both fields. Otherwise, if iBSInt yields 7, both fields become
        ' "007".
        If GL.GLModule.iBSInt(FIRMA_Q.Value) = 0 Then
            FIRMA_Q.Value = ""
            FIRMA_Z.Value = ""
        Else
            FIRMA_Q.Value = GL.GLModule.iBSInt(FIRMA_Q.Value).ToString("000")
            FIRMA_Z.Value = GL.GLModule.iBSInt(FIRMA_Q.Value).ToString("000")
        End If
    End Sub
    Private Sub FIRMA_Z_Enter(sender As Object, e As EventArgs) Handles FIRMA_Z.Enter
        FIRMA_Z.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        FIRMA_Z.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Aus der Firmennummer '" & FIRMA_Q.Value & "' wird beim Importieren diese Firmennummer")
        Me.Refresh()
    End Sub
    Private Sub FIRMA_Z_KeyDown(sender As Object, e As KeyEventArgs) Handles FIRMA_Z.KeyDown
        ' Up returns to the source field, and Down or Enter moves on to F8. The other listed keys
        ' do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                FIRMA_Q.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
            Case Keys.End
        End Select
    End Sub
    Private Sub FIRMA_Z_Leave(sender As Object, e As EventArgs) Handles FIRMA_Z.Leave
        FIRMA_Z.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FIRMA_Z.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' Zero in the target also clears the source, so no source number is left without a target.
        If GL.GLModule.iBSInt(FIRMA_Z.Value) = 0 Then
            FIRMA_Q.Value = ""
            FIRMA_Z.Value = ""
        Else
            FIRMA_Z.Value = GL.GLModule.iBSInt(FIRMA_Z.Value).ToString("000")
        End If
    End Sub
    Private Sub tsm_INFO_I_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_INFO_I.Click
        ' Forwards to tsm_INFO so both menu entries run the same info action.
        tsm_INFO.PerformClick()
    End Sub
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        ' This handler and the three below it each open the same web page through Process.Start.
        Process.Start("http://www.software-service.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.software-service.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.software-service.example/")
    End Sub
    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click
        Process.Start("http://www.software-service.example/")
    End Sub
End Class
#Enable Warning BC42105 ' Die Funktion hat für nicht alle Codepfade einen Wert zurückgegeben
