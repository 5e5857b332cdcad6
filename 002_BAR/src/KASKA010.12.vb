' Handles part of this form's window behaviour. It refuses minimising while the form is shown
' modally, swaps two panels between the halves of a splitter and reloads through L_HOLE_KA, and
' reopens the options menu after the tsm_SCHRIST check changes. It also restyles the F1, F5–F8,
' F11 and F12 controls on mouse enter and leave. PanReLi records which side each panel is on, so
' every swap flips it. FTAfHover caches one bold font that all the enter handlers share.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports IBS_Controls
Imports iBSWindowsControls2
Imports System.Net.Mail


Imports System.Threading

Partial Friend Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Only a modal form is held back from minimising; a non-modal form can still be minimised
    ''' normally.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        If Me.Modal Then
            If Me.WindowState = FormWindowState.Minimized Then
                ' ASKText is cleared first so that no items from an earlier message are left in
                ' it. Then all slots are filled: T0 holds the text ("this form cannot be minimised
                ' in this environment"), B0 holds the only button caption, and the other T and B
                ' slots are set empty.
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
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
                GL.UFModule.PutItemID(ASKText, "BI", "I")
                ' DollarStatus is reset to 0 before ASK runs, so ASK starts from a known status.
                DollarStatus = 0 : ASK()
                ' Restoring the Normal state after the message undoes the minimise that raised
                ' this event.
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' StartMerker blocks L_SCHRIST while it is set, so changes made to the check state during
        ' that time do not trigger it.
        If StartMerker Then Exit Sub
        Call L_SCHRIST()
        ' The drop-down closes when the item is clicked, so it is opened again to let further
        ' options be changed straight away.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_PANRELI_Click(sender As Object, e As EventArgs) Handles tsb_PANRELI.Click
        ' With PanReLi = 0, Panel_LI is in Panel1 and Panel_RE in Panel2. This branch takes both
        ' out and puts each into the other half, then sets PanReLi to 1. The Else branch restores
        ' the original layout.
        If PanReLi = 0 Then
            SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_RE)
            PanReLi = 1
        Else
            SPLITTER_VER.Panel1.Controls.Remove(Panel_RE)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_RE)
            PanReLi = 0
        End If
        ' L_HOLE_KA runs after both branches, whichever way the panels were swapped.
        Call L_HOLE_KA()
    End Sub

    Private FTAfHover As System.Drawing.Font

    Private Function HoverFont() As System.Drawing.Font
        ' The font is built on first use and then reused, so repeated hovers do not create new
        ' Font objects.
        If FTAfHover Is Nothing Then FTAfHover = New System.Drawing.Font(FTAfx, 8.0, FontStyle.Bold)
        Return FTAfHover
    End Function

    Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F1.MouseEnter
        ' Moving the mouse over the control also moves keyboard focus to it.
        F1.ForeColor = FTAbs : F1.Font = HoverFont() : F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F1.MouseLeave
        ' Setting FTAf0 on leave only undoes the enter styling; the shared hover font stays cached
        ' for the next hover.
        F1.ForeColor = FTAbi : F1.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs : F5.Font = HoverFont() : F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi : F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs : F6.Font = HoverFont() : F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi : F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs : F7.Font = HoverFont() : F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi : F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs : F8.Font = HoverFont() : F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi : F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs : F11.Font = HoverFont() : F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi : F11.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs : F12.Font = HoverFont() : F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi : F12.Font = FTAf0
    End Sub
End Class
