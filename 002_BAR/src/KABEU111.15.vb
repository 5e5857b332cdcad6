' Keeps several groups of check boxes on this form mutually exclusive and handles highlighting and
' keyboard navigation for the two record-range input fields, EIN_VON and EIN_BIS. In each group,
' checking a box clears all of its siblings. For every box except the N variants, it then passes a
' three-character code to L_PRUEF_PKT. Clearing a box does nothing. Each code copies the last
' character of the box name and lowers the group number by two, so CB_193 sends "173" and CB_20P
' sends "18P". The input fields share one pattern: Enter paints the active colours and sets a
' status prompt, Leave restores the display colours and empties the status line, and KeyDown moves
' focus between the two fields.
Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Gruppen 1&2"
    ''' <summary>
    ''' Clearing the siblings raises their own CheckedChanged events. Those handlers act only when
    ''' their box becomes checked, so the cascade stops after one level and no box is checked again.
    ''' </summary>
    Private Sub CB_181_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_181.CheckedChanged
        If CB_181.Checked Then
            CB_184.Checked = False
            CB_183.Checked = False
            CB_182.Checked = False
            CB_185.Checked = False
            CB_18P.Checked = False
            CB_18I.Checked = False
            CB_18N.Checked = False
            ' This call comes after the siblings are cleared, so L_PRUEF_PKT sees a group in which
            ' only CB_181 is checked. Boxes in group 18 send codes that start with "16".
            L_PRUEF_PKT("161")
        End If
    End Sub

    ''' <summary>
    ''' Uses the same pattern as CB_181, with the letter suffix kept in the code, so CB_18P sends
    ''' "16P".
    ''' </summary>
    Private Sub CB_18P_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_18P.CheckedChanged
        If CB_18P.Checked Then
            CB_184.Checked = False
            CB_183.Checked = False
            CB_182.Checked = False
            CB_181.Checked = False
            CB_185.Checked = False
            CB_18I.Checked = False
            CB_18N.Checked = False
            ' Runs only after the seven sibling boxes have been cleared, like every other code
            ' call in this region.
            L_PRUEF_PKT("16P")
        End If
    End Sub

    Private Sub CB_18I_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_18I.CheckedChanged
        If CB_18I.Checked Then
            CB_184.Checked = False
            CB_183.Checked = False
            CB_182.Checked = False
            CB_181.Checked = False
            CB_18P.Checked = False
            CB_185.Checked = False
            CB_18N.Checked = False
            L_PRUEF_PKT("16I")
        End If
    End Sub

    ''' <summary>
    ''' Clears the other seven boxes like its siblings but never calls L_PRUEF_PKT, so checking N
    ''' only removes a previous choice in group 18.
    ''' </summary>
    Private Sub CB_18N_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_18N.CheckedChanged
        If CB_18N.Checked Then
            CB_184.Checked = False
            CB_183.Checked = False
            CB_182.Checked = False
            CB_181.Checked = False
            CB_18P.Checked = False
            CB_18I.Checked = False
            CB_185.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The group 19 handlers repeat the pattern with codes that start with "17". CB_195 sends "175"
    ''' after clearing the other seven boxes.
    ''' </summary>
    Private Sub CB_195_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_195.CheckedChanged
        If CB_195.Checked Then
            CB_194.Checked = False
            CB_193.Checked = False
            CB_192.Checked = False
            CB_191.Checked = False
            CB_19P.Checked = False
            CB_19I.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("175")
        End If
    End Sub

    ''' <summary>
    ''' Each box clears the seven others in the group rather than only the box that was checked
    ''' before, so the result does not depend on the earlier state.
    ''' </summary>
    Private Sub CB_194_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_194.CheckedChanged
        If CB_194.Checked Then
            CB_195.Checked = False
            CB_193.Checked = False
            CB_192.Checked = False
            CB_191.Checked = False
            CB_19P.Checked = False
            CB_19I.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("174")
        End If
    End Sub

    ''' <summary>
    ''' CB_193 sends "173". The order of the False assignments does not matter, because each cleared
    ''' box's handler does nothing.
    ''' </summary>
    Private Sub CB_193_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_193.CheckedChanged
        If CB_193.Checked Then
            CB_194.Checked = False
            CB_195.Checked = False
            CB_192.Checked = False
            CB_191.Checked = False
            CB_19P.Checked = False
            CB_19I.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("173")
        End If
    End Sub

    Private Sub CB_192_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_192.CheckedChanged
        If CB_192.Checked Then
            CB_194.Checked = False
            CB_193.Checked = False
            CB_195.Checked = False
            CB_191.Checked = False
            CB_19P.Checked = False
            CB_19I.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("172")
        End If
    End Sub

    Private Sub CB_191_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_191.CheckedChanged
        If CB_191.Checked Then
            CB_194.Checked = False
            CB_193.Checked = False
            CB_192.Checked = False
            CB_195.Checked = False
            CB_19P.Checked = False
            CB_19I.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("171")
        End If
    End Sub

    ''' <summary>
    ''' The P box of group 19 sends "17P" after clearing its siblings.
    ''' </summary>
    Private Sub CB_19P_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_19P.CheckedChanged
        If CB_19P.Checked Then
            CB_194.Checked = False
            CB_193.Checked = False
            CB_192.Checked = False
            CB_191.Checked = False
            CB_195.Checked = False
            CB_19I.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("17P")
        End If
    End Sub

    Private Sub CB_19I_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_19I.CheckedChanged
        If CB_19I.Checked Then
            CB_194.Checked = False
            CB_193.Checked = False
            CB_192.Checked = False
            CB_191.Checked = False
            CB_19P.Checked = False
            CB_195.Checked = False
            CB_19N.Checked = False
            L_PRUEF_PKT("17I")
        End If
    End Sub

    ''' <summary>
    ''' Like CB_18N, the N box of group 19 clears the others without calling L_PRUEF_PKT.
    ''' </summary>
    Private Sub CB_19N_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_19N.CheckedChanged
        If CB_19N.Checked Then
            CB_194.Checked = False
            CB_193.Checked = False
            CB_192.Checked = False
            CB_191.Checked = False
            CB_19P.Checked = False
            CB_19I.Checked = False
            CB_195.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The group 20 handlers send codes that start with "18". CB_205 sends "185", which reuses the
    ''' prefix that group 18's own boxes do not send.
    ''' </summary>
    Private Sub CB_205_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_205.CheckedChanged
        If CB_205.Checked Then
            CB_204.Checked = False
            CB_203.Checked = False
            CB_202.Checked = False
            CB_201.Checked = False
            CB_20P.Checked = False
            CB_20I.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("185")
        End If
    End Sub

    Private Sub CB_204_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_204.CheckedChanged
        If CB_204.Checked Then
            CB_205.Checked = False
            CB_203.Checked = False
            CB_202.Checked = False
            CB_201.Checked = False
            CB_20P.Checked = False
            CB_20I.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("184")
        End If
    End Sub

    Private Sub CB_203_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_203.CheckedChanged
        If CB_203.Checked Then
            CB_204.Checked = False
            CB_205.Checked = False
            CB_202.Checked = False
            CB_201.Checked = False
            CB_20P.Checked = False
            CB_20I.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("183")
        End If
    End Sub

    Private Sub CB_202_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_202.CheckedChanged
        If CB_202.Checked Then
            CB_204.Checked = False
            CB_203.Checked = False
            CB_205.Checked = False
            CB_201.Checked = False
            CB_20P.Checked = False
            CB_20I.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("182")
        End If
    End Sub

    ''' <summary>
    ''' CB_201 sends "181", following the digit-suffix rule of the other boxes in group 20.
    ''' </summary>
    Private Sub CB_201_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_201.CheckedChanged
        If CB_201.Checked Then
            CB_204.Checked = False
            CB_203.Checked = False
            CB_202.Checked = False
            CB_205.Checked = False
            CB_20P.Checked = False
            CB_20I.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("181")
        End If
    End Sub

    Private Sub CB_20P_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_20P.CheckedChanged
        If CB_20P.Checked Then
            CB_204.Checked = False
            CB_203.Checked = False
            CB_202.Checked = False
            CB_201.Checked = False
            CB_205.Checked = False
            CB_20I.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("18P")
        End If
    End Sub

    Private Sub CB_20I_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_20I.CheckedChanged
        If CB_20I.Checked Then
            CB_204.Checked = False
            CB_203.Checked = False
            CB_202.Checked = False
            CB_201.Checked = False
            CB_20P.Checked = False
            CB_205.Checked = False
            CB_20N.Checked = False
            L_PRUEF_PKT("18I")
        End If
    End Sub

    ''' <summary>
    ''' The N box of group 20 only clears its siblings and makes no L_PRUEF_PKT call.
    ''' </summary>
    Private Sub CB_20N_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_20N.CheckedChanged
        If CB_20N.Checked Then
            CB_204.Checked = False
            CB_203.Checked = False
            CB_202.Checked = False
            CB_201.Checked = False
            CB_20P.Checked = False
            CB_20I.Checked = False
            CB_205.Checked = False
        End If
    End Sub
#End Region

#Region "Einlesebereich"
    ''' <summary>
    ''' Highlights the field while it has focus. FARBE_AKT_V sets the foreground and FARBE_AKT_H the
    ''' background; EIN_VON_Leave swaps them back to FARBE_ANZ_V and FARBE_ANZ_H.
    ''' </summary>
    Private Sub EIN_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EIN_VON.Enter
        EIN_VON.Appearance.ForeColor = FARBE_AKT_V
        EIN_VON.Appearance.BackColor = FARBE_AKT_H
        ' The status prompt stays until EIN_VON_Leave clears it with an empty string.
        iBS_SetStatusText("Einlesen von Datensatz...")
        ' Refresh repaints the form and its child controls at once instead of waiting for the next
        ' paint message.
        Refresh()
    End Sub

    Private Sub EIN_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EIN_VON.KeyDown
        ' KeyValue holds the key code without modifier bits, so Shift+Down or Ctrl+Enter match the
        ' same cases as the plain keys. Right, Left, PageDown, Home and End have empty branches.
        ' e.Handled is never set, so the control still processes every key in the usual way.
        Select Case e.KeyValue
            Case Keys.Up
                EIN_VON.Focus()
            ' Both Down and Enter move focus to EIN_BIS, so the user can go from the start field
            ' to the end field without the mouse.
            Case Keys.Down
                EIN_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EIN_BIS.Focus()
            ' F16 triggers F7.PerformClick, which runs F7's Click handlers as if it had been
            ' clicked.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Undoes EIN_VON_Enter by restoring the display colours and clearing the status line.
    ''' </summary>
    Private Sub EIN_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EIN_VON.Leave
        EIN_VON.Appearance.ForeColor = FARBE_ANZ_V
        EIN_VON.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same highlighting as EIN_VON_Enter but shows its own prompt.
    ''' </summary>
    Private Sub EIN_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EIN_BIS.Enter
        EIN_BIS.Appearance.ForeColor = FARBE_AKT_V
        EIN_BIS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Einlesen bis Datensatz...")
        Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same key table as EIN_VON_KeyDown. Up returns to EIN_VON, while Down and Enter
    ''' target EIN_BIS itself, so focus stays in this field.
    ''' </summary>
    Private Sub EIN_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EIN_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                EIN_VON.Focus()
            Case Keys.Down
                EIN_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EIN_BIS.Focus()
            ' F16 triggers F7 from this field as well, so the same shortcut works in either range
            ' field.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' The handler name differs in case from the field, but the Handles clause binds it to
    ''' EIN_BIS.Leave and VB identifiers are case-insensitive.
    ''' </summary>
    Private Sub EIN_bis_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EIN_BIS.Leave
        EIN_BIS.Appearance.ForeColor = FARBE_ANZ_V
        EIN_BIS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
#End Region

End Class
