Imports CYLARIA.ENTW.iBS
Partial Friend Class KABEU111
    Inherits iBSForm
#Region "Bildinhalte Prüfungen"
    ''' <summary>
    ''' Checking CB_022 makes it the only checked box of group 02. For example, with CB_021 checked
    ''' the user ticks CB_022: this handler sets CB_021 and the six other siblings to False, then
    ''' calls L_PRUEF_PKT("022"). That call therefore runs while 022 is the sole checked box of the
    ''' group.
    ''' </summary>
    Private Sub CB_022_CheckedChanged(sender As Object, e As EventArgs) Handles CB_022.CheckedChanged
        ' This guard stops a cascade. Setting a sibling to False may raise that sibling's
        ' CheckedChanged, and every handler in this file does nothing while its own box is
        ' unchecked. For the same reason, unticking CB_022 itself clears nothing and makes no
        ' L_PRUEF_PKT call.
        If CB_022.Checked Then
            ' The order in which siblings are cleared does not matter, because L_PRUEF_PKT is
            ' reached only after all seven assignments are done.
            CB_024.Checked = False
            CB_023.Checked = False
            CB_025.Checked = False
            CB_021.Checked = False
            CB_02P.Checked = False
            CB_02I.Checked = False
            CB_02N.Checked = False
            ' The code passed is the group number followed by the box suffix, which matches the
            ' control name without the CB_ prefix. This is the only point where the handler
            ' reaches beyond the group's own boxes.
            L_PRUEF_PKT("022")
        End If
    End Sub
    ''' <summary>
    ''' Same rule for CB_021: it clears the other seven boxes of group 02, then passes "021" to
    ''' L_PRUEF_PKT.
    ''' </summary>
    Private Sub CB_021_CheckedChanged(sender As Object, e As EventArgs) Handles CB_021.CheckedChanged
        If CB_021.Checked Then
            CB_024.Checked = False
            CB_023.Checked = False
            CB_022.Checked = False
            CB_025.Checked = False
            CB_02P.Checked = False
            CB_02I.Checked = False
            CB_02N.Checked = False
            L_PRUEF_PKT("021")
        End If
    End Sub
    ''' <summary>
    ''' CB_02P uses the same pattern as the numeric boxes but with a letter suffix, so L_PRUEF_PKT
    ''' receives codes ending in a letter as well as codes ending in a digit.
    ''' </summary>
    Private Sub CB_02P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_02P.CheckedChanged
        If CB_02P.Checked Then
            CB_024.Checked = False
            CB_023.Checked = False
            CB_022.Checked = False
            CB_021.Checked = False
            CB_025.Checked = False
            CB_02I.Checked = False
            CB_02N.Checked = False
            L_PRUEF_PKT("02P")
        End If
    End Sub
    ''' <summary>
    ''' CB_02I clears its group the same way and reports "02I".
    ''' </summary>
    Private Sub CB_02I_CheckedChanged(sender As Object, e As EventArgs) Handles CB_02I.CheckedChanged
        If CB_02I.Checked Then
            CB_024.Checked = False
            CB_023.Checked = False
            CB_022.Checked = False
            CB_021.Checked = False
            CB_02P.Checked = False
            CB_025.Checked = False
            CB_02N.Checked = False
            L_PRUEF_PKT("02I")
        End If
    End Sub
    ''' <summary>
    ''' CB_02N differs from its siblings: checking it clears the other seven boxes of group 02 but
    ''' makes no L_PRUEF_PKT call, so selecting N only resets the group.
    ''' </summary>
    Private Sub CB_02N_CheckedChanged(sender As Object, e As EventArgs) Handles CB_02N.CheckedChanged
        If CB_02N.Checked Then
            CB_024.Checked = False
            CB_023.Checked = False
            CB_022.Checked = False
            CB_021.Checked = False
            CB_02P.Checked = False
            CB_02I.Checked = False
            CB_025.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Group 03 repeats the group 02 scheme with its own eight boxes. No handler here clears a box
    ''' outside its own group, so a choice in 03 leaves group 02 untouched.
    ''' </summary>
    Private Sub CB_035_CheckedChanged(sender As Object, e As EventArgs) Handles CB_035.CheckedChanged
        If CB_035.Checked Then
            CB_034.Checked = False
            CB_033.Checked = False
            CB_032.Checked = False
            CB_031.Checked = False
            CB_03P.Checked = False
            CB_03I.Checked = False
            CB_03N.Checked = False
            ' Example: ticking CB_035 while CB_03N is checked unticks CB_03N, whose handler
            ' returns at its guard, and then L_PRUEF_PKT("035") runs exactly once.
            L_PRUEF_PKT("035")
        End If
    End Sub
    ''' <summary>
    ''' Each handler lists the eight boxes of its group minus itself. If a sibling were left out of
    ''' a list, it would stay checked alongside the new choice, so every list has to name all seven
    ''' others.
    ''' </summary>
    Private Sub CB_034_CheckedChanged(sender As Object, e As EventArgs) Handles CB_034.CheckedChanged
        If CB_034.Checked Then
            CB_035.Checked = False
            CB_033.Checked = False
            CB_032.Checked = False
            CB_031.Checked = False
            CB_03P.Checked = False
            CB_03I.Checked = False
            CB_03N.Checked = False
            L_PRUEF_PKT("034")
        End If
    End Sub
    Private Sub CB_033_CheckedChanged(sender As Object, e As EventArgs) Handles CB_033.CheckedChanged
        If CB_033.Checked Then
            CB_034.Checked = False
            CB_035.Checked = False
            CB_032.Checked = False
            CB_031.Checked = False
            CB_03P.Checked = False
            CB_03I.Checked = False
            CB_03N.Checked = False
            L_PRUEF_PKT("033")
        End If
    End Sub
    Private Sub CB_032_CheckedChanged(sender As Object, e As EventArgs) Handles CB_032.CheckedChanged
        If CB_032.Checked Then
            CB_034.Checked = False
            CB_033.Checked = False
            CB_035.Checked = False
            CB_031.Checked = False
            CB_03P.Checked = False
            CB_03I.Checked = False
            CB_03N.Checked = False
            L_PRUEF_PKT("032")
        End If
    End Sub
    Private Sub CB_031_CheckedChanged(sender As Object, e As EventArgs) Handles CB_031.CheckedChanged
        If CB_031.Checked Then
            CB_034.Checked = False
            CB_033.Checked = False
            CB_032.Checked = False
            CB_035.Checked = False
            CB_03P.Checked = False
            CB_03I.Checked = False
            CB_03N.Checked = False
            L_PRUEF_PKT("031")
        End If
    End Sub
    Private Sub CB_03P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_03P.CheckedChanged
        If CB_03P.Checked Then
            CB_034.Checked = False
            CB_033.Checked = False
            CB_032.Checked = False
            CB_031.Checked = False
            CB_035.Checked = False
            CB_03I.Checked = False
            CB_03N.Checked = False
            ' "03P" is sent only after every other box of group 03 has been set to False.
            L_PRUEF_PKT("03P")
        End If
    End Sub
    Private Sub CB_03I_CheckedChanged(sender As Object, e As EventArgs) Handles CB_03I.CheckedChanged
        If CB_03I.Checked Then
            CB_034.Checked = False
            CB_033.Checked = False
            CB_032.Checked = False
            CB_031.Checked = False
            CB_03P.Checked = False
            CB_035.Checked = False
            CB_03N.Checked = False
            L_PRUEF_PKT("03I")
        End If
    End Sub
    ''' <summary>
    ''' As in group 02, the N box of group 03 clears its siblings without calling L_PRUEF_PKT.
    ''' </summary>
    Private Sub CB_03N_CheckedChanged(sender As Object, e As EventArgs) Handles CB_03N.CheckedChanged
        If CB_03N.Checked Then
            CB_034.Checked = False
            CB_033.Checked = False
            CB_032.Checked = False
            CB_031.Checked = False
            CB_03P.Checked = False
            CB_03I.Checked = False
            CB_035.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Group 04 mirrors groups 02 and 03: checking CB_045 clears the seven other 04 boxes and sends
    ''' "045".
    ''' </summary>
    Private Sub CB_045_CheckedChanged(sender As Object, e As EventArgs) Handles CB_045.CheckedChanged
        If CB_045.Checked Then
            CB_044.Checked = False
            CB_043.Checked = False
            CB_042.Checked = False
            CB_041.Checked = False
            CB_04P.Checked = False
            CB_04I.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("045")
        End If
    End Sub
    Private Sub CB_044_CheckedChanged(sender As Object, e As EventArgs) Handles CB_044.CheckedChanged
        If CB_044.Checked Then
            CB_045.Checked = False
            CB_043.Checked = False
            CB_042.Checked = False
            CB_041.Checked = False
            CB_04P.Checked = False
            CB_04I.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("044")
        End If
    End Sub
    Private Sub CB_043_CheckedChanged(sender As Object, e As EventArgs) Handles CB_043.CheckedChanged
        If CB_043.Checked Then
            CB_044.Checked = False
            CB_045.Checked = False
            CB_042.Checked = False
            CB_041.Checked = False
            CB_04P.Checked = False
            CB_04I.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("043")
        End If
    End Sub
    Private Sub CB_042_CheckedChanged(sender As Object, e As EventArgs) Handles CB_042.CheckedChanged
        If CB_042.Checked Then
            CB_044.Checked = False
            CB_043.Checked = False
            CB_045.Checked = False
            CB_041.Checked = False
            CB_04P.Checked = False
            CB_04I.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("042")
        End If
    End Sub
    Private Sub CB_041_CheckedChanged(sender As Object, e As EventArgs) Handles CB_041.CheckedChanged
        If CB_041.Checked Then
            CB_044.Checked = False
            CB_043.Checked = False
            CB_042.Checked = False
            CB_045.Checked = False
            CB_04P.Checked = False
            CB_04I.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("041")
        End If
    End Sub
    Private Sub CB_04P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_04P.CheckedChanged
        If CB_04P.Checked Then
            CB_044.Checked = False
            CB_043.Checked = False
            CB_042.Checked = False
            CB_041.Checked = False
            CB_045.Checked = False
            CB_04I.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("04P")
        End If
    End Sub
    Private Sub CB_04I_CheckedChanged(sender As Object, e As EventArgs) Handles CB_04I.CheckedChanged
        If CB_04I.Checked Then
            CB_044.Checked = False
            CB_043.Checked = False
            CB_042.Checked = False
            CB_041.Checked = False
            CB_04P.Checked = False
            CB_045.Checked = False
            CB_04N.Checked = False
            L_PRUEF_PKT("04I")
        End If
    End Sub
    ''' <summary>
    ''' CB_04N only clears group 04; it passes no code to L_PRUEF_PKT.
    ''' </summary>
    Private Sub CB_04N_CheckedChanged(sender As Object, e As EventArgs) Handles CB_04N.CheckedChanged
        If CB_04N.Checked Then
            CB_044.Checked = False
            CB_043.Checked = False
            CB_042.Checked = False
            CB_041.Checked = False
            CB_04P.Checked = False
            CB_04I.Checked = False
            CB_045.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Group 05 uses the same one-of-eight rule. Every code sent from this file carries its group
    ''' in the first two characters, here "05".
    ''' </summary>
    Private Sub CB_055_CheckedChanged(sender As Object, e As EventArgs) Handles CB_055.CheckedChanged
        If CB_055.Checked Then
            CB_054.Checked = False
            CB_053.Checked = False
            CB_052.Checked = False
            CB_051.Checked = False
            CB_05P.Checked = False
            CB_05I.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("055")
        End If
    End Sub
    Private Sub CB_054_CheckedChanged(sender As Object, e As EventArgs) Handles CB_054.CheckedChanged
        If CB_054.Checked Then
            CB_055.Checked = False
            CB_053.Checked = False
            CB_052.Checked = False
            CB_051.Checked = False
            CB_05P.Checked = False
            CB_05I.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("054")
        End If
    End Sub
    Private Sub CB_053_CheckedChanged(sender As Object, e As EventArgs) Handles CB_053.CheckedChanged
        If CB_053.Checked Then
            CB_054.Checked = False
            CB_055.Checked = False
            CB_052.Checked = False
            CB_051.Checked = False
            CB_05P.Checked = False
            CB_05I.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("053")
        End If
    End Sub
    Private Sub CB_052_CheckedChanged(sender As Object, e As EventArgs) Handles CB_052.CheckedChanged
        If CB_052.Checked Then
            CB_054.Checked = False
            CB_053.Checked = False
            CB_055.Checked = False
            CB_051.Checked = False
            CB_05P.Checked = False
            CB_05I.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("052")
        End If
    End Sub
    ''' <summary>
    ''' Example: checking CB_051 after CB_05P was selected sets CB_05P to False and then sends
    ''' "051". The earlier "05P" choice is not reported again.
    ''' </summary>
    Private Sub CB_051_CheckedChanged(sender As Object, e As EventArgs) Handles CB_051.CheckedChanged
        If CB_051.Checked Then
            CB_054.Checked = False
            CB_053.Checked = False
            CB_052.Checked = False
            CB_055.Checked = False
            CB_05P.Checked = False
            CB_05I.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("051")
        End If
    End Sub
    Private Sub CB_05P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_05P.CheckedChanged
        If CB_05P.Checked Then
            CB_054.Checked = False
            CB_053.Checked = False
            CB_052.Checked = False
            CB_051.Checked = False
            CB_055.Checked = False
            CB_05I.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("05P")
        End If
    End Sub
    Private Sub CB_05I_CheckedChanged(sender As Object, e As EventArgs) Handles CB_05I.CheckedChanged
        If CB_05I.Checked Then
            CB_054.Checked = False
            CB_053.Checked = False
            CB_052.Checked = False
            CB_051.Checked = False
            CB_05P.Checked = False
            CB_055.Checked = False
            CB_05N.Checked = False
            L_PRUEF_PKT("05I")
        End If
    End Sub
    ''' <summary>
    ''' CB_05N resets group 05 without a L_PRUEF_PKT call.
    ''' </summary>
    Private Sub CB_05N_CheckedChanged(sender As Object, e As EventArgs) Handles CB_05N.CheckedChanged
        If CB_05N.Checked Then
            CB_054.Checked = False
            CB_053.Checked = False
            CB_052.Checked = False
            CB_051.Checked = False
            CB_05P.Checked = False
            CB_05I.Checked = False
            CB_055.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Group 06 follows the same scheme, with the code prefix "06".
    ''' </summary>
    Private Sub CB_065_CheckedChanged(sender As Object, e As EventArgs) Handles CB_065.CheckedChanged
        If CB_065.Checked Then
            CB_064.Checked = False
            CB_063.Checked = False
            CB_062.Checked = False
            CB_061.Checked = False
            CB_06P.Checked = False
            CB_06I.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("065")
        End If
    End Sub
    Private Sub CB_064_CheckedChanged(sender As Object, e As EventArgs) Handles CB_064.CheckedChanged
        If CB_064.Checked Then
            CB_065.Checked = False
            CB_063.Checked = False
            CB_062.Checked = False
            CB_061.Checked = False
            CB_06P.Checked = False
            CB_06I.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("064")
        End If
    End Sub
    Private Sub CB_063_CheckedChanged(sender As Object, e As EventArgs) Handles CB_063.CheckedChanged
        If CB_063.Checked Then
            CB_064.Checked = False
            CB_065.Checked = False
            CB_062.Checked = False
            CB_061.Checked = False
            CB_06P.Checked = False
            CB_06I.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("063")
        End If
    End Sub
    Private Sub CB_062_CheckedChanged(sender As Object, e As EventArgs) Handles CB_062.CheckedChanged
        If CB_062.Checked Then
            CB_064.Checked = False
            CB_063.Checked = False
            CB_065.Checked = False
            CB_061.Checked = False
            CB_06P.Checked = False
            CB_06I.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("062")
        End If
    End Sub
    ''' <summary>
    ''' Because unticking is ignored, a user can leave group 06 empty by unticking CB_061, and
    ''' L_PRUEF_PKT is not called for that change.
    ''' </summary>
    Private Sub CB_061_CheckedChanged(sender As Object, e As EventArgs) Handles CB_061.CheckedChanged
        If CB_061.Checked Then
            CB_064.Checked = False
            CB_063.Checked = False
            CB_062.Checked = False
            CB_065.Checked = False
            CB_06P.Checked = False
            CB_06I.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("061")
        End If
    End Sub
    Private Sub CB_06P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_06P.CheckedChanged
        If CB_06P.Checked Then
            CB_064.Checked = False
            CB_063.Checked = False
            CB_062.Checked = False
            CB_061.Checked = False
            CB_065.Checked = False
            CB_06I.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("06P")
        End If
    End Sub
    Private Sub CB_06I_CheckedChanged(sender As Object, e As EventArgs) Handles CB_06I.CheckedChanged
        If CB_06I.Checked Then
            CB_064.Checked = False
            CB_063.Checked = False
            CB_062.Checked = False
            CB_061.Checked = False
            CB_06P.Checked = False
            CB_065.Checked = False
            CB_06N.Checked = False
            L_PRUEF_PKT("06I")
        End If
    End Sub
    ''' <summary>
    ''' CB_06N clears group 06 and, like the other N boxes, sends nothing.
    ''' </summary>
    Private Sub CB_06N_CheckedChanged(sender As Object, e As EventArgs) Handles CB_06N.CheckedChanged
        If CB_06N.Checked Then
            CB_064.Checked = False
            CB_063.Checked = False
            CB_062.Checked = False
            CB_061.Checked = False
            CB_06P.Checked = False
            CB_06I.Checked = False
            CB_065.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Group 07 applies the same clearing rule to CB_075 and its siblings, sending codes with the
    ''' prefix "07".
    ''' </summary>
    Private Sub CB_075_CheckedChanged(sender As Object, e As EventArgs) Handles CB_075.CheckedChanged
        If CB_075.Checked Then
            CB_074.Checked = False
            CB_073.Checked = False
            CB_072.Checked = False
            CB_071.Checked = False
            CB_07P.Checked = False
            CB_07I.Checked = False
            CB_07N.Checked = False
            L_PRUEF_PKT("075")
        End If
    End Sub
    Private Sub CB_074_CheckedChanged(sender As Object, e As EventArgs) Handles CB_074.CheckedChanged
        If CB_074.Checked Then
            CB_075.Checked = False
            CB_073.Checked = False
            CB_072.Checked = False
            CB_071.Checked = False
            CB_07P.Checked = False
            CB_07I.Checked = False
            CB_07N.Checked = False
            L_PRUEF_PKT("074")
        End If
    End Sub
    Private Sub CB_073_CheckedChanged(sender As Object, e As EventArgs) Handles CB_073.CheckedChanged
        If CB_073.Checked Then
            CB_074.Checked = False
            CB_075.Checked = False
            CB_072.Checked = False
            CB_071.Checked = False
            CB_07P.Checked = False
            CB_07I.Checked = False
            CB_07N.Checked = False
            L_PRUEF_PKT("073")
        End If
    End Sub
    Private Sub CB_072_CheckedChanged(sender As Object, e As EventArgs) Handles CB_072.CheckedChanged
        If CB_072.Checked Then
            CB_074.Checked = False
            CB_073.Checked = False
            CB_075.Checked = False
            CB_071.Checked = False
            CB_07P.Checked = False
            CB_07I.Checked = False
            CB_07N.Checked = False
            L_PRUEF_PKT("072")
        End If
    End Sub
    ''' <summary>
    ''' CB_071 clears every other group 07 box, including CB_07I and CB_07N, before sending "071".
    ''' </summary>
    Private Sub CB_071_CheckedChanged(sender As Object, e As EventArgs) Handles CB_071.CheckedChanged
        If CB_071.Checked Then
            CB_074.Checked = False
            CB_073.Checked = False
            CB_072.Checked = False
            CB_075.Checked = False
            CB_07P.Checked = False
            CB_07I.Checked = False
            CB_07N.Checked = False
            L_PRUEF_PKT("071")
        End If
    End Sub
    ''' <summary>
    ''' Ticking CB_07P clears the other seven group 07 boxes and then sends "07P".
    ''' </summary>
    Private Sub CB_07P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_07P.CheckedChanged
        If CB_07P.Checked Then
            CB_074.Checked = False
            CB_073.Checked = False
            CB_072.Checked = False
            CB_071.Checked = False
            CB_075.Checked = False
            CB_07I.Checked = False
            CB_07N.Checked = False
            L_PRUEF_PKT("07P")
        End If
    End Sub
#End Region

End Class
