Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Vom Windows Form-Designer generierter Code"

    ''' <summary>
    ''' Fires whenever CB_134 changes state, whether the user clicks it or code sets it. sender and
    ''' e are not read: the box is addressed by name, so renaming the control means updating both
    ''' the Handles clause and the body.
    ''' </summary>
    Private Sub CB_134_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_134.CheckedChanged
        ' This guard stops the chain. When another group-13 handler sets CB_134 to False, this
        ' handler runs again but sees False and returns. It therefore never clears the group a
        ' second time or reports a code for a box that was just turned off.
        If CB_134.Checked = True Then
            CB_135.Checked = False
            CB_133.Checked = False
            CB_132.Checked = False
            CB_131.Checked = False
            CB_13P.Checked = False
            CB_13I.Checked = False
            CB_13N.Checked = False
            ' The call comes only after all seven siblings are False, so when L_PRUEF_PKT("134")
            ' runs, CB_134 is the only checked box in group 13.
            L_PRUEF_PKT("134")

        End If

    End Sub
    ''' <summary>
    ''' Same pattern as CB_134, with CB_134 moved into the cleared list. Example: with CB_131
    ''' checked, ticking CB_133 sets CB_131 to False. CB_131's handler fires, fails its guard and
    ''' exits, and then "133" is reported.
    ''' </summary>
    Private Sub CB_133_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_133.CheckedChanged
        If CB_133.Checked = True Then
            CB_134.Checked = False
            CB_135.Checked = False
            CB_132.Checked = False
            CB_131.Checked = False
            CB_13P.Checked = False
            CB_13I.Checked = False
            CB_13N.Checked = False
            ' Setting a sibling that is already False raises no CheckedChanged in Windows Forms.
            ' In practice, only the one previously checked box triggers a nested handler before
            ' this call.
            L_PRUEF_PKT("133")

        End If

    End Sub

    ''' <summary>
    ''' Group 13, member 2. The order of the clears differs from handler to handler, but each
    ''' handler clears the same seven siblings, so the order has no effect on the result.
    ''' </summary>
    Private Sub CB_132_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_132.CheckedChanged
        If CB_132.Checked = True Then
            CB_134.Checked = False
            CB_133.Checked = False
            CB_135.Checked = False
            CB_131.Checked = False
            CB_13P.Checked = False
            CB_13I.Checked = False
            CB_13N.Checked = False
            ' The code string is the group digits followed by the member suffix, here "13" plus
            ' "2".
            L_PRUEF_PKT("132")

        End If

    End Sub
    ''' <summary>
    ''' Group 13, member 1. If CB_131 is already checked and is clicked again, it becomes False and
    ''' this handler does nothing, which leaves group 13 with no selection.
    ''' </summary>
    Private Sub CB_131_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_131.CheckedChanged
        If CB_131.Checked = True Then
            CB_134.Checked = False
            CB_133.Checked = False
            CB_132.Checked = False
            CB_135.Checked = False
            CB_13P.Checked = False
            CB_13I.Checked = False
            CB_13N.Checked = False
            L_PRUEF_PKT("131")

        End If

    End Sub

    ''' <summary>
    ''' The letter member P follows exactly the same rules as the numeric members, including the
    ''' report step with the code "13P".
    ''' </summary>
    Private Sub CB_13P_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_13P.CheckedChanged
        If CB_13P.Checked = True Then
            CB_134.Checked = False
            CB_133.Checked = False
            CB_132.Checked = False
            CB_131.Checked = False
            CB_135.Checked = False
            CB_13I.Checked = False
            CB_13N.Checked = False
            L_PRUEF_PKT("13P")

        End If
    End Sub

    ''' <summary>
    ''' Group 13, member I. It clears the other seven members and reports "13I".
    ''' </summary>
    Private Sub CB_13I_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_13I.CheckedChanged
        If CB_13I.Checked = True Then
            CB_134.Checked = False
            CB_133.Checked = False
            CB_132.Checked = False
            CB_131.Checked = False
            CB_13P.Checked = False
            CB_135.Checked = False
            CB_13N.Checked = False
            L_PRUEF_PKT("13I")

        End If
    End Sub

    ''' <summary>
    ''' The N member of group 13 clears its siblings like the others but has no L_PRUEF_PKT call.
    ''' Checking it removes the previous selection without reporting anything.
    ''' </summary>
    Private Sub CB_13N_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_13N.CheckedChanged
        If CB_13N.Checked = True Then
            CB_134.Checked = False
            CB_133.Checked = False
            CB_132.Checked = False
            CB_131.Checked = False
            CB_13P.Checked = False
            CB_13I.Checked = False
            ' This is the last clear, and no report step follows it. Nothing in this handler
            ' reverses the earlier L_PRUEF_PKT call made for the box that N replaced.
            CB_135.Checked = False

        End If
    End Sub

    ''' <summary>
    ''' Group 14 repeats the eight-member layout of group 13 with CB_14x controls and "14x" codes.
    ''' Changes in one group never touch another, so boxes in group 13 and group 14 can be checked
    ''' at the same time.
    ''' </summary>
    Private Sub CB_145_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_145.CheckedChanged
        ' Acts only on a True value, for the same reentrancy reason as in group 13.
        If CB_145.Checked = True Then
            CB_144.Checked = False
            CB_143.Checked = False
            CB_142.Checked = False
            CB_141.Checked = False
            CB_14P.Checked = False
            CB_14I.Checked = False
            CB_14N.Checked = False
            ' Runs after CB_144 through CB_14N have been cleared, so CB_145 is the only checked
            ' member of group 14 at this point.
            L_PRUEF_PKT("145")

        End If

    End Sub
    ''' <summary>
    ''' Group 14, member 4. It clears the other seven members and then reports "144".
    ''' </summary>
    Private Sub CB_144_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_144.CheckedChanged
        If CB_144.Checked = True Then
            CB_145.Checked = False
            CB_143.Checked = False
            CB_142.Checked = False
            CB_141.Checked = False
            CB_14P.Checked = False
            CB_14I.Checked = False
            CB_14N.Checked = False
            L_PRUEF_PKT("144")

        End If

    End Sub

    ''' <summary>
    ''' Group 14, member 3. Example: with CB_14P checked, ticking CB_143 turns CB_14P off, whose
    ''' handler exits on its guard, and then reports "143".
    ''' </summary>
    Private Sub CB_143_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_143.CheckedChanged
        If CB_143.Checked = True Then
            CB_144.Checked = False
            CB_145.Checked = False
            CB_142.Checked = False
            CB_141.Checked = False
            CB_14P.Checked = False
            CB_14I.Checked = False
            CB_14N.Checked = False
            L_PRUEF_PKT("143")

        End If

    End Sub
    ''' <summary>
    ''' Group 14, member 2. It clears the other seven members and reports "142".
    ''' </summary>
    Private Sub CB_142_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_142.CheckedChanged
        If CB_142.Checked = True Then
            CB_144.Checked = False
            CB_143.Checked = False
            CB_145.Checked = False
            CB_141.Checked = False
            CB_14P.Checked = False
            CB_14I.Checked = False
            CB_14N.Checked = False
            L_PRUEF_PKT("142")
        End If


    End Sub

    ''' <summary>
    ''' Group 14, member 1. It clears the other seven members and reports "141".
    ''' </summary>
    Private Sub CB_141_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_141.CheckedChanged
        If CB_141.Checked = True Then
            CB_144.Checked = False
            CB_143.Checked = False
            CB_142.Checked = False
            CB_145.Checked = False
            CB_14P.Checked = False
            CB_14I.Checked = False
            CB_14N.Checked = False
            L_PRUEF_PKT("141")

        End If

    End Sub

    ''' <summary>
    ''' Group 14, member P. It is handled like the numeric members and reports "14P".
    ''' </summary>
    Private Sub CB_14P_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_14P.CheckedChanged
        If CB_14P.Checked = True Then
            CB_144.Checked = False
            CB_143.Checked = False
            CB_142.Checked = False
            CB_141.Checked = False
            CB_145.Checked = False
            CB_14I.Checked = False
            CB_14N.Checked = False
            L_PRUEF_PKT("14P")

        End If
    End Sub

    ''' <summary>
    ''' Group 14, member I. It clears the other seven members and reports "14I".
    ''' </summary>
    Private Sub CB_14I_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_14I.CheckedChanged
        If CB_14I.Checked = True Then
            CB_144.Checked = False
            CB_143.Checked = False
            CB_142.Checked = False
            CB_141.Checked = False
            CB_14P.Checked = False
            CB_145.Checked = False
            CB_14N.Checked = False
            L_PRUEF_PKT("14I")

        End If
    End Sub

    ''' <summary>
    ''' The N member of group 14 only clears its siblings. Like CB_13N, it reports no code.
    ''' </summary>
    Private Sub CB_14N_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_14N.CheckedChanged
        If CB_14N.Checked = True Then
            CB_144.Checked = False
            CB_143.Checked = False
            CB_142.Checked = False
            CB_141.Checked = False
            CB_14P.Checked = False
            CB_14I.Checked = False
            CB_145.Checked = False
        End If

    End Sub


    ''' <summary>
    ''' Group 15 uses the same single-choice rule with CB_15x controls and "15x" codes. CB_155
    ''' clears the other seven members and reports "155".
    ''' </summary>
    Private Sub CB_155_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_155.CheckedChanged
        If CB_155.Checked = True Then
            CB_154.Checked = False
            CB_153.Checked = False
            CB_152.Checked = False
            CB_151.Checked = False
            CB_15P.Checked = False
            CB_15I.Checked = False
            CB_15N.Checked = False
            ' L_PRUEF_PKT is reached only on the unchecked-to-checked transition, never when
            ' CB_155 is turned off.
            L_PRUEF_PKT("155")

        End If

    End Sub
    ''' <summary>
    ''' Group 15, member 4. It clears the other seven members and reports "154".
    ''' </summary>
    Private Sub CB_154_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_154.CheckedChanged
        If CB_154.Checked = True Then
            CB_155.Checked = False
            CB_153.Checked = False
            CB_152.Checked = False
            CB_151.Checked = False
            CB_15P.Checked = False
            CB_15I.Checked = False
            CB_15N.Checked = False
            L_PRUEF_PKT("154")

        End If

    End Sub

    ''' <summary>
    ''' Group 15, member 3. It clears the other seven members and reports "153".
    ''' </summary>
    Private Sub CB_153_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_153.CheckedChanged
        If CB_153.Checked = True Then
            CB_154.Checked = False
            CB_155.Checked = False
            CB_152.Checked = False
            CB_151.Checked = False
            CB_15P.Checked = False
            CB_15I.Checked = False
            CB_15N.Checked = False
            L_PRUEF_PKT("153")

        End If

    End Sub
    ''' <summary>
    ''' Group 15, member 2. It clears the other seven members and reports "152".
    ''' </summary>
    Private Sub CB_152_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_152.CheckedChanged
        If CB_152.Checked = True Then
            CB_154.Checked = False
            CB_153.Checked = False
            CB_155.Checked = False
            CB_151.Checked = False
            CB_15P.Checked = False
            CB_15I.Checked = False
            CB_15N.Checked = False
            L_PRUEF_PKT("152")

        End If

    End Sub

    ''' <summary>
    ''' Group 15, member 1. It clears the other seven members and reports "151".
    ''' </summary>
    Private Sub CB_151_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_151.CheckedChanged
        If CB_151.Checked = True Then
            CB_154.Checked = False
            CB_153.Checked = False
            CB_152.Checked = False
            CB_155.Checked = False
            CB_15P.Checked = False
            CB_15I.Checked = False
            CB_15N.Checked = False
            L_PRUEF_PKT("151")

        End If

    End Sub

    ''' <summary>
    ''' Group 15, member P. It clears the other seven members and reports "15P".
    ''' </summary>
    Private Sub CB_15P_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_15P.CheckedChanged
        If CB_15P.Checked = True Then
            CB_154.Checked = False
            CB_153.Checked = False
            CB_152.Checked = False
            CB_151.Checked = False
            CB_155.Checked = False
            CB_15I.Checked = False
            CB_15N.Checked = False
            L_PRUEF_PKT("15P")

        End If
    End Sub

    ''' <summary>
    ''' Group 15, member I. It clears the other seven members and reports "15I".
    ''' </summary>
    Private Sub CB_15I_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_15I.CheckedChanged
        If CB_15I.Checked = True Then
            CB_154.Checked = False
            CB_153.Checked = False
            CB_152.Checked = False
            CB_151.Checked = False
            CB_15P.Checked = False
            CB_155.Checked = False
            CB_15N.Checked = False
            L_PRUEF_PKT("15I")

        End If
    End Sub

    ''' <summary>
    ''' The N member of group 15 clears the group without a report step.
    ''' </summary>
    Private Sub CB_15N_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_15N.CheckedChanged
        If CB_15N.Checked = True Then
            CB_154.Checked = False
            CB_153.Checked = False
            CB_152.Checked = False
            CB_151.Checked = False
            CB_15P.Checked = False
            CB_15I.Checked = False
            CB_155.Checked = False
        End If

    End Sub


    ''' <summary>
    ''' From group 16 on, the handlers omit ByVal and write System.Object. Visual Basic parameters
    ''' default to ByVal, so these signatures match the earlier groups. CB_165 clears the other
    ''' seven group-16 members and reports "165".
    ''' </summary>
    Private Sub CB_165_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_165.CheckedChanged
        ' Acts only on a True value, which keeps the nested CheckedChanged events caused by the
        ' clears below from doing anything.
        If CB_165.Checked = True Then
            CB_164.Checked = False
            CB_163.Checked = False
            CB_162.Checked = False
            CB_161.Checked = False
            CB_16P.Checked = False
            CB_16I.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("165")

        End If


    End Sub
    ''' <summary>
    ''' Group 16, member 4. It clears the other seven members and reports "164".
    ''' </summary>
    Private Sub CB_164_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_164.CheckedChanged
        If CB_164.Checked = True Then
            CB_165.Checked = False
            CB_163.Checked = False
            CB_162.Checked = False
            CB_161.Checked = False
            CB_16P.Checked = False
            CB_16I.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("164")

        End If

    End Sub

    ''' <summary>
    ''' Group 16, member 3. It clears the other seven members and reports "163".
    ''' </summary>
    Private Sub CB_163_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_163.CheckedChanged
        If CB_163.Checked = True Then
            CB_164.Checked = False
            CB_165.Checked = False
            CB_162.Checked = False
            CB_161.Checked = False
            CB_16P.Checked = False
            CB_16I.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("163")

        End If

    End Sub

    ''' <summary>
    ''' Group 16, member 2. It clears the other seven members and reports "162".
    ''' </summary>
    Private Sub CB_162_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_162.CheckedChanged
        If CB_162.Checked = True Then
            CB_164.Checked = False
            CB_163.Checked = False
            CB_165.Checked = False
            CB_161.Checked = False
            CB_16P.Checked = False
            CB_16I.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("162")

        End If


    End Sub

    ''' <summary>
    ''' Group 16, member 1. It clears the other seven members and reports "161".
    ''' </summary>
    Private Sub CB_161_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_161.CheckedChanged
        If CB_161.Checked = True Then
            CB_164.Checked = False
            CB_163.Checked = False
            CB_162.Checked = False
            CB_165.Checked = False
            CB_16P.Checked = False
            CB_16I.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("161")

        End If


    End Sub

    ''' <summary>
    ''' Group 16, member P. It clears the other seven members and reports "16P".
    ''' </summary>
    Private Sub CB_16P_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_16P.CheckedChanged
        If CB_16P.Checked = True Then
            CB_164.Checked = False
            CB_163.Checked = False
            CB_162.Checked = False
            CB_161.Checked = False
            CB_165.Checked = False
            CB_16I.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("16P")

        End If


    End Sub

    ''' <summary>
    ''' Group 16, member I. It clears the other seven members and reports "16I".
    ''' </summary>
    Private Sub CB_16I_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_16I.CheckedChanged
        If CB_16I.Checked = True Then
            CB_164.Checked = False
            CB_163.Checked = False
            CB_162.Checked = False
            CB_161.Checked = False
            CB_16P.Checked = False
            CB_165.Checked = False
            CB_16N.Checked = False
            L_PRUEF_PKT("16I")

        End If


    End Sub

    ''' <summary>
    ''' The N member of group 16 only clears its siblings. No code is reported.
    ''' </summary>
    Private Sub CB_16N_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_16N.CheckedChanged
        If CB_16N.Checked = True Then
            CB_164.Checked = False
            CB_163.Checked = False
            CB_162.Checked = False
            CB_161.Checked = False
            CB_16P.Checked = False
            CB_16I.Checked = False
            CB_165.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Group 17 uses CB_17x controls and "17x" codes. CB_175 clears the other seven members and
    ''' reports "175".
    ''' </summary>
    Private Sub CB_175_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_175.CheckedChanged
        If CB_175.Checked = True Then
            CB_174.Checked = False
            CB_173.Checked = False
            CB_172.Checked = False
            CB_171.Checked = False
            CB_17P.Checked = False
            CB_17I.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("175")

        End If


    End Sub

    ''' <summary>
    ''' Group 17, member 4. It clears the other seven members and reports "174".
    ''' </summary>
    Private Sub CB_174_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_174.CheckedChanged
        If CB_174.Checked = True Then
            CB_175.Checked = False
            CB_173.Checked = False
            CB_172.Checked = False
            CB_171.Checked = False
            CB_17P.Checked = False
            CB_17I.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("174")

        End If

    End Sub

    ''' <summary>
    ''' Group 17, member 3. It clears the other seven members and reports "173".
    ''' </summary>
    Private Sub CB_173_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_173.CheckedChanged
        If CB_173.Checked = True Then
            CB_174.Checked = False
            CB_175.Checked = False
            CB_172.Checked = False
            CB_171.Checked = False
            CB_17P.Checked = False
            CB_17I.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("173")

        End If


    End Sub

    ''' <summary>
    ''' Group 17, member 2. It clears the other seven members and reports "172".
    ''' </summary>
    Private Sub CB_172_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_172.CheckedChanged
        If CB_172.Checked = True Then
            CB_174.Checked = False
            CB_173.Checked = False
            CB_175.Checked = False
            CB_171.Checked = False
            CB_17P.Checked = False
            CB_17I.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("172")

        End If


    End Sub

    ''' <summary>
    ''' Group 17, member 1. It clears the other seven members and reports "171".
    ''' </summary>
    Private Sub CB_171_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_171.CheckedChanged
        If CB_171.Checked = True Then
            CB_174.Checked = False
            CB_173.Checked = False
            CB_172.Checked = False
            CB_175.Checked = False
            CB_17P.Checked = False
            CB_17I.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("171")

        End If

    End Sub

    ''' <summary>
    ''' Group 17, member P. It clears the other seven members and reports "17P".
    ''' </summary>
    Private Sub CB_17P_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_17P.CheckedChanged
        If CB_17P.Checked = True Then
            CB_174.Checked = False
            CB_173.Checked = False
            CB_172.Checked = False
            CB_171.Checked = False
            CB_175.Checked = False
            CB_17I.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("17P")

        End If

    End Sub

    ''' <summary>
    ''' Group 17, member I. It clears the other seven members and reports "17I".
    ''' </summary>
    Private Sub CB_17I_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_17I.CheckedChanged
        If CB_17I.Checked = True Then
            CB_174.Checked = False
            CB_173.Checked = False
            CB_172.Checked = False
            CB_171.Checked = False
            CB_17P.Checked = False
            CB_175.Checked = False
            CB_17N.Checked = False
            L_PRUEF_PKT("17I")

        End If

    End Sub

    ''' <summary>
    ''' The N member of group 17 clears the group and, like every N handler here, makes no
    ''' L_PRUEF_PKT call.
    ''' </summary>
    Private Sub CB_17N_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_17N.CheckedChanged
        If CB_17N.Checked = True Then
            CB_174.Checked = False
            CB_173.Checked = False
            CB_172.Checked = False
            CB_171.Checked = False
            CB_17P.Checked = False
            CB_17I.Checked = False
            CB_175.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Group 18 uses CB_18x controls and "18x" codes. CB_185 clears CB_184 through CB_18N and
    ''' reports "185".
    ''' </summary>
    Private Sub CB_185_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_185.CheckedChanged
        If CB_185.Checked = True Then
            CB_184.Checked = False
            CB_183.Checked = False
            CB_182.Checked = False
            CB_181.Checked = False
            CB_18P.Checked = False
            CB_18I.Checked = False
            CB_18N.Checked = False
            L_PRUEF_PKT("185")

        End If


    End Sub

    ''' <summary>
    ''' Group 18, member 4. It clears the other seven members and reports "184".
    ''' </summary>
    Private Sub CB_184_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_184.CheckedChanged
        If CB_184.Checked = True Then
            CB_185.Checked = False
            CB_183.Checked = False
            CB_182.Checked = False
            CB_181.Checked = False
            CB_18P.Checked = False
            CB_18I.Checked = False
            CB_18N.Checked = False
            L_PRUEF_PKT("184")

        End If

    End Sub

    ''' <summary>
    ''' Group 18, member 3. Example: with CB_185 checked, ticking CB_183 sets CB_185 to False, whose
    ''' handler exits on its guard, and then reports "183".
    ''' </summary>
    Private Sub CB_183_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_183.CheckedChanged
        If CB_183.Checked = True Then
            CB_184.Checked = False
            CB_185.Checked = False
            CB_182.Checked = False
            CB_181.Checked = False
            CB_18P.Checked = False
            CB_18I.Checked = False
            CB_18N.Checked = False
            L_PRUEF_PKT("183")

        End If

    End Sub

    ''' <summary>
    ''' Group 18, member 2. It clears the other seven members and reports "182".
    ''' </summary>
    Private Sub CB_182_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_182.CheckedChanged
        If CB_182.Checked = True Then
            CB_184.Checked = False
            CB_183.Checked = False
            CB_185.Checked = False
            CB_181.Checked = False
            CB_18P.Checked = False
            CB_18I.Checked = False
            CB_18N.Checked = False
            ' By this point CB_182 is the only checked box in group 18, matching the rule every
            ' non-N handler keeps before it reports.
            L_PRUEF_PKT("182")

        End If

    End Sub
#End Region

End Class
