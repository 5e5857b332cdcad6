' Handles window and toolbar events of the KASGW006 form. It keeps the form from being minimized
' while it is shown modally, swaps and reorients the two splitter panels, asks before clearing the
' bidder list grid, and highlights the F controls on hover. Each prompt is built by filling the
' shared ASKText with keyed entries and resetting DollarStatus before ASK is called, and the
' result is read back from DollarStatus. One bold font is built on first use, shared by all hover
' handlers and released when the form is disposed.
Imports GL

Partial Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Only a modal form is kept from minimizing. The prompt has one text line, an OK button
        ' and the "I" marker, and the window is set back to Normal after ASK returns.
        If Me.Modal Then
            'Modal geöffnet
            If Me.WindowState = FormWindowState.Minimized Then
                '≡ Die Maske kann in dieser Umgebung nicht 'minimiert' werden!
                ASKText = ""
                ' ASKText was emptied just above so no entries from an earlier prompt remain.
                ' Every slot from T0 to T5 and from B0 to B5 is written, and it is left empty
                ' where it is not wanted.
                UFModule.PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "I")
                ' DollarStatus is cleared before each ASK call because callers read it afterwards.
                DollarStatus = 0
                ASK()
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, changes to the check mark are ignored, so L_SCHRIST does not
        ' run.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Reopens the options menu after the change so more options can be set without opening it
        ' again.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsb_PANRELI_Click(sender As Object, e As EventArgs) Handles tsb_PANRELI.Click
        ' PanReLi records the arrangement. 0 means Panel_LI is in Panel1 and Panel_RE is in
        ' Panel2, and 1 means they are swapped. Both panels are removed before either is added,
        ' and the flag flips at the end so the next click reverses the swap.
        If PanReLi = 0 Then
            SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_RE)
            PanReLi = 1
        Else
            SPLITTER_VER.Panel1.Controls.Remove(Panel_RE)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_RE)
            PanReLi = 0
        End If
        ' The data is reloaded after the panels change places.
        L_HOLE_GW()
    End Sub

    Private Sub tsb_HORVER_Click(sender As Object, e As EventArgs) Handles tsb_HORVER.Click
        ' The check state also serves as the orientation flag, where checked means horizontal.
        ' Only the horizontal case maximizes the window, and going back to vertical leaves the
        ' window size unchanged.
        If tsb_HORVER.CheckState = CheckState.Unchecked Then
            SPLITTER_VER.Orientation = Orientation.Horizontal
            tsb_HORVER.CheckState = CheckState.Checked
            Threading.Thread.Sleep(100)
            tsb_HORVER.Image = My.Resources.up_16
            Me.Refresh()
            Me.WindowState = FormWindowState.Maximized
        Else
            SPLITTER_VER.Orientation = Orientation.Vertical
            tsb_HORVER.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_HORVER.Image = My.Resources.forwd_16
            Me.Refresh()
        End If
    End Sub

    Private Sub tsm_LOE_Click(sender As Object, e As EventArgs) Handles tsm_LOE.Click
        ' The menu entry runs the same confirmation and clearing as the button.
        B_LOE.PerformClick()
    End Sub

    Private Sub B_LOE_Click(sender As Object, e As EventArgs) Handles B_LOE.Click
        '≡ Soll die Bieterliste gelöscht werden?
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Soll die Bieterliste gelöscht werden?")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "Abbruch")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' The clearing goes ahead only when DollarStatus is 0 or 1 after ASK. Any higher value
        ' ends the handler and leaves the grid untouched.
        If DollarStatus > 1 Then
            Exit Sub
        End If
        ' Only the grid's binding is removed here.
        BIANZ.DataSource = Nothing
    End Sub

    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter
        ' Every F control uses the same pair of handlers. Entering sets FTAbs and the shared bold
        ' font and moves focus to the control. Leaving restores FTAbi and FTAf0 but does not move
        ' focus back.
        F1.ForeColor = FTAbs
        F1.Font = FTAfett()
        F1.Focus()
    End Sub
    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = FTAfett()
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = FTAfett()
        F6.Focus()
    End Sub
    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = FTAfett()
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = FTAfett()
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = FTAfett()
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = FTAfett()
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Bold font shared by all hover handlers. FTAfett builds it on first use and ME_FTAfb_Disposed
    ''' releases it.
    ''' </summary>
    Private FTAfb As Font

    Private Function FTAfett() As Font
        ' The font is created once from FTAfx at size 8, so repeated hovers reuse it instead of
        ' creating a new font each time.
        If FTAfb Is Nothing Then FTAfb = New Font(FTAfx, 8, FontStyle.Bold)
        Return FTAfb
    End Function

    Private Sub ME_FTAfb_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The field is set to Nothing after disposal, so a later FTAfett call builds a new font
        ' instead of returning a disposed one.
        If FTAfb IsNot Nothing Then
            FTAfb.Dispose()
            FTAfb = Nothing
        End If
    End Sub
End Class
