' Event handlers for a form that edits positions shown in the tree grid OZANZ. The level checkbox
' CB_STUFE clears the old and new level, position and index fields and hides or shows the position
' and index fields. The expand button collapses or expands every grid row, and its menu item only
' forwards to it. The checkboxes and the F2, F7 and F8 buttons change their look and the status
' text on focus or hover. The list option sets P_TREE and rebuilds the grid through L_OZ_TREE, and
' the alternate list option shows a message through ASK.
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub CB_STUFE_CheckedChanged(sender As Object, e As EventArgs) Handles CB_STUFE.CheckedChanged
        ' Turning the mode on collapses the tree and blanks all fourteen old and new fields, so no
        ' earlier selection stays. Only the five level fields on each side stay visible. Turning
        ' it off only shows the fields again; the cleared values are not restored.
        If CB_STUFE.Checked = True Then
            OZANZ.Rows.CollapseAll(True)
            ST5_NEU.Value = ""
            ST4_NEU.Value = ""
            ST3_NEU.Value = ""
            ST2_NEU.Value = ""
            ST1_NEU.Value = ""
            POS_NEU.Value = ""
            IND_NEU.Value = ""
            ST5_ALT.Value = ""
            ST4_ALT.Value = ""
            ST3_ALT.Value = ""
            ST2_ALT.Value = ""
            ST1_ALT.Value = ""
            POS_ALT.Value = ""
            IND_ALT.Value = ""
            POS_NEU.Visible = False
            IND_NEU.Visible = False
            POS_ALT.Visible = False
            IND_ALT.Visible = False
        Else
            POS_NEU.Visible = True
            IND_NEU.Visible = True
            POS_ALT.Visible = True
            IND_ALT.Visible = True
        End If
    End Sub

    Private Sub tsm_EXPAND_Click(sender As Object, e As EventArgs) Handles tsm_EXPAND.Click
        Me.tsb_EXPAND.PerformClick()
    End Sub

    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        ' The button's CheckState holds the expanded or collapsed state. The menu item calls
        ' PerformClick on this button, so the menu text changes with it.
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            ' The two 100 ms sleeps, with a Refresh after each image change, show back_16 briefly
            ' before the final arrow. This blocks the UI thread for about 200 ms per click.
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
            tsm_EXPAND.Text = "Positionsexplorer zuklappen"
        Else
            OZANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
            tsm_EXPAND.Text = "Positionsexplorer aufklappen"
        End If
    End Sub

    Private Sub CB_STUFE_Enter(sender As Object, e As EventArgs) Handles CB_STUFE.Enter
        ' The Enter and Leave handlers work as a pair: Enter sets the status hint and the
        ' FARBE_AKT_H highlight, and Leave clears the text and restores an opaque light gray
        ' (240,240,240).
        iBS_SetStatusText("Aktiviert: Umbenennen einer kompletten Stufe!")
        Me.Refresh()
        CB_STUFE.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_STUFE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_STUFE.KeyDown
        ' Up, Down and Return keep focus on the checkbox. Right, Left, PageDown, Home and End
        ' match cases that do nothing. Key value 127 clicks F7.
        Select Case e.KeyValue
            Case Keys.Up
                CB_STUFE.Focus()
            Case Keys.Down
                CB_STUFE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                CB_STUFE.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub CB_STUFE_Leave(sender As Object, e As EventArgs) Handles CB_STUFE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_STUFE.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_COPY_Enter(sender As Object, e As EventArgs) Handles CB_COPY.Enter
        iBS_SetStatusText("Aktiviert: Die Position wird nicht umbenannt, sondern kopiert.")
        Me.Refresh()
        CB_COPY.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_COPY_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_COPY.KeyDown
        ' Key handling is the same as for CB_STUFE, including key value 127 clicking F7.
        Select Case e.KeyValue
            Case Keys.Up
                CB_COPY.Focus()
            Case Keys.Down
                CB_COPY.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                CB_COPY.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub CB_COPY_Leave(sender As Object, e As EventArgs) Handles CB_COPY.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_COPY.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        ' On hover the button gets colour FTAbs, a new bold 8-point font of family FTAfx, and the
        ' focus. MouseLeave restores FTAbi and FTAf0.
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub tsm_POLI_Click(sender As Object, e As EventArgs) Handles tsm_POLI.Click
        ' P_TREE is set to the opposite of the menu item's checked state. DataSource is cleared
        ' before L_OZ_TREE so the grid binds again from scratch.
        If tsm_POLI.Checked = True Then
            P_TREE = False
        Else
            P_TREE = True
        End If
        OZANZ.DataSource = Nothing
        L_OZ_TREE()
    End Sub

    Private Sub tsm_POLI_ALT_Click(sender As Object, e As EventArgs) Handles tsm_POLI_ALT.Click
        ' Reopening both dropdowns keeps the options menu open after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_POLI.ShowDropDown()
        If tsm_POLI_ALT.Checked = True And tsm_POLI.Checked = False Then
            ' The message appears only when the alternate option is checked while the list option
            ' is not. ASKText is built from keyed items: T0–T5 for text lines, B0–B5 for buttons,
            ' and BI. Only T0, B0 and BI get values, and DollarStatus is set to 0 before ASK runs.
            ASKText = ""
            PutItemID(ASKText, "T0", "Diese Option wird nur bei aktivierter Option 'LV als Liste' berücksichtigt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End If
    End Sub
End Class
