' Handles focus and keys for KAL603's power and catalog fields. Entering a field sets active
' colours and a status hint, and leaving sets display colours and clears the hint. Down, Enter or
' Tab in the power field move focus to the catalog field.
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports ET = ENTW.TOOLS
Imports ETW = ENTW.TOOLS_WINFORMS
Imports IND = iBSIND.Main
Imports GLM = GL.GLModule
Imports BdK = BAR.KLASSEN

Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Eigenschaften"
#End Region

#Region "Ereignisse"
    Private Sub H_LEISTUNG_Enter(sender As Object, e As EventArgs) Handles H_LEISTUNG.Enter
        H_LEISTUNG.Appearance.ForeColor = FARBE_AKT_V
        H_LEISTUNG.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Ab dieser Leistung [KW] erfolgt der Ausdruck eines Leistungsgerätes.")
        ' Repaints at once so the new colours and status text show immediately.
        Me.Refresh()
    End Sub

    Private Sub H_LEISTUNG_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LEISTUNG.KeyDown
        ' Only Down, Enter and Tab act; the other listed keys match and do nothing.
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                H_KATALOG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_KATALOG.Focus()
            Case Keys.Tab
                H_KATALOG.Focus()
            Case Keys.End
        End Select
    End Sub

    Private Sub H_LEISTUNG_Leave(sender As Object, e As EventArgs) Handles H_LEISTUNG.Leave
        ' Rewrites the value from GLM.iBSInt as plain digits; the pattern's final 0 makes a zero
        ' value show as "0", not empty.
        H_LEISTUNG.Value = GLM.iBSInt(H_LEISTUNG.Value).ToString("#########0")
        H_LEISTUNG.Appearance.ForeColor = FARBE_ANZ_V
        H_LEISTUNG.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub H_KATALOG_Enter(sender As Object, e As EventArgs) Handles H_KATALOG.Enter
        H_KATALOG.Appearance.ForeColor = FARBE_AKT_V
        H_KATALOG.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Gerätekatalog.")
        Me.Refresh()
    End Sub
#End Region

#Region "Funktionen"
#End Region


End Class
