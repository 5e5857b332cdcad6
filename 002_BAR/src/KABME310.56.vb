' Swaps the OZANZ display for the GB_FAK panel and back. Opening GB_FAK colours its range, BNR,
' BTX and FAK fields and disables the ST range pairs above the highest G_OZST level that has a
' count above zero. Closing it hides the panel, shows OZANZ again and then calls L_AUF_MIT.
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_GB_FAK_Click(sender As Object, e As EventArgs) Handles tsm_GB_FAK.Click
        OZANZ.Hide()
        ' GB_FAK replaces OZANZ in the same area and is sized from the vertical splitter before it
        ' is shown.
        GB_FAK.Location = New Point(0, 0)
        GB_FAK.Dock = DockStyle.Fill
        GB_FAK.Width = SPLITTER_VER.SplitterDistance
        GB_FAK.Show()

        ' Every VON, BIS, BNR, BTX and FAK field gets the same FARBE_ANZ_V foreground and
        ' FARBE_ANZ_H background.
        GB_FAK_ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_POS_VON.Appearance.BackColor = FARBE_ANZ_H

        GB_FAK_ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_POS_BIS.Appearance.BackColor = FARBE_ANZ_H

        GB_FAK_BNR.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_BNR.Appearance.BackColor = FARBE_ANZ_H
        GB_FAK_BTX.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_BTX.Appearance.BackColor = FARBE_ANZ_H

        GB_FAK_FAK.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_FAK.Appearance.BackColor = FARBE_ANZ_H

        ' Levels are tested from ST5 down, and the first count above zero wins. Each lower branch
        ' disables one more VON/BIS pair. For example, G_OZST5 = 0 and G_OZST4 = 3 disables only
        ' the ST5 pair and focuses ST4_VON. This handler only ever sets Enabled to False, so
        ' disabled pairs stay disabled on a later click.
        If G_OZST5 > 0 Then
            GB_FAK_ST5_VON.Focus()
        ElseIf G_OZST4 > 0 Then
            GB_FAK_ST5_VON.Enabled = False
            GB_FAK_ST5_BIS.Enabled = False
            GB_FAK_ST4_VON.Focus()
        ElseIf G_OZST3 > 0 Then
            GB_FAK_ST5_VON.Enabled = False
            GB_FAK_ST5_BIS.Enabled = False
            GB_FAK_ST4_VON.Enabled = False
            GB_FAK_ST4_BIS.Enabled = False
            GB_FAK_ST3_VON.Focus()
        ElseIf G_OZST2 > 0 Then
            GB_FAK_ST5_VON.Enabled = False
            GB_FAK_ST5_BIS.Enabled = False
            GB_FAK_ST4_VON.Enabled = False
            GB_FAK_ST4_BIS.Enabled = False
            GB_FAK_ST3_VON.Enabled = False
            GB_FAK_ST3_BIS.Enabled = False
            GB_FAK_ST2_VON.Focus()
        ElseIf G_OZST1 > 0 Then
            GB_FAK_ST5_VON.Enabled = False
            GB_FAK_ST5_BIS.Enabled = False
            GB_FAK_ST4_VON.Enabled = False
            GB_FAK_ST4_BIS.Enabled = False
            GB_FAK_ST3_VON.Enabled = False
            GB_FAK_ST3_BIS.Enabled = False
            GB_FAK_ST2_VON.Enabled = False
            GB_FAK_ST2_BIS.Enabled = False
            GB_FAK_ST1_VON.Focus()
        Else
            GB_FAK_ST5_VON.Enabled = False
            GB_FAK_ST5_BIS.Enabled = False
            GB_FAK_ST4_VON.Enabled = False
            GB_FAK_ST4_BIS.Enabled = False
            GB_FAK_ST3_VON.Enabled = False
            GB_FAK_ST3_BIS.Enabled = False
            GB_FAK_ST2_VON.Enabled = False
            GB_FAK_ST2_BIS.Enabled = False
            GB_FAK_ST1_VON.Enabled = False
            GB_FAK_ST1_BIS.Enabled = False
            GB_FAK_POS_VON.Focus()
        End If

        ' This runs after the branch, so GB_FAK_BNR holds focus when the handler returns, whatever
        ' field the branch focused.
        GB_FAK_BNR.Focus()
    End Sub

    Private Sub GB_FAK_AB_Click(sender As Object, e As EventArgs) Handles GB_FAK_AB.Click
        GB_FAK.Hide()
        OZANZ.Show()
        ' L_AUF_MIT runs only after OZANZ is visible again.
        L_AUF_MIT()
    End Sub
End Class
