' Rebuilds a grid of CB_ check boxes from the characters at positions 16 to 30 of MUSTER when F2
' is clicked, with positions 16 to 30 mapped to box groups 01 to 15. The number of dots in that
' range, from 0 to 4, selects one of five walking loops. Each dot checks its group's N box. Every
' other non-space character checks the box whose suffix equals the number of dots still to its
' right, and characters after the last dot check the P box. An empty MUSTER, or five or more dots,
' instead fills ASKText with a single message, sets DollarStatus to 0 and calls ASK before
' leaving.
Imports CYLARIA.ENTW.iBS
Imports VS.iBF
Imports VS.FBS.TouchPoint
Imports CYLARIA.ENTW
Imports iBSEntityManager.[Interface]
Imports iBSEntityManager
Imports iBSWindowsControls2
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL


Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs on each F2 click and rebuilds the whole grid from the current MUSTER text, so nothing
    ''' from an earlier click carries over once the clearing step has run. The method ends in one of
    ''' three ways: the empty-MUSTER message, the message for more than four dots, or the normal end
    ''' after one level loop has walked positions 16 to 30.
    ''' </summary>
    Private Sub F2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2.Click
        ' GB_EIN is made visible before any check, so it stays shown even when one of the messages
        ' below ends the click early.
        If Not GB_EIN.Visible Then
            GB_EIN.Visible = True
        End If

        ' An empty MUSTER ends the click before the clearing step, so the check boxes keep the
        ' state the previous click left them in. A non-empty text shorter than 31 characters
        ' passes this test but makes the Substring calls below throw ArgumentOutOfRangeException,
        ' so MUSTER must hold at least 31 characters from here on.
        If MUSTER.Text = "" Then
            ' ASKText is reset to an empty string so PutItemID starts from a fresh set of entries
            ' and does not add to those of an earlier message.
            ASKText = ""
            ' Only T0 carries text; T1 to T5 are written as empty strings so every text slot is
            ' set explicitly for this message.
            PutItemID(ASKText, "T0", "Es ist kein Muster vorhanden. Klicken Sie bitte auf eine Ordnungszahl")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            ' B0 is the only non-empty B entry, so the message offers a single OK label; B1 to B5
            ' are set to empty.
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            ' BI is set to I, the same value the second message below uses.
            PutItemID(ASKText, "BI", "I")
            ' DollarStatus is set to 0 right before ASK is called, in the same order as in the
            ' second message.
            DollarStatus = 0
            ' Exit Sub follows ASK directly, so no box is cleared or set for an empty MUSTER.
            ASK()
            Exit Sub
        End If

        ' i1 has two roles: first the For counter of the dot count, then the character position
        ' walked by the level loops, so it must be reset between them.
        Dim i1 As Integer

        CB_015.Checked = False
        CB_014.Checked = False
        CB_013.Checked = False
        CB_012.Checked = False
        CB_011.Checked = False
        CB_01P.Checked = False
        CB_01I.Checked = False
        CB_01N.Checked = False

        CB_025.Checked = False
        CB_024.Checked = False
        CB_023.Checked = False
        CB_022.Checked = False
        CB_021.Checked = False
        CB_02P.Checked = False
        CB_02I.Checked = False
        CB_02N.Checked = False

        CB_035.Checked = False
        CB_034.Checked = False
        CB_033.Checked = False
        CB_032.Checked = False
        CB_031.Checked = False
        CB_03P.Checked = False
        CB_03I.Checked = False
        CB_03N.Checked = False

        CB_045.Checked = False
        CB_044.Checked = False
        CB_043.Checked = False
        CB_042.Checked = False
        CB_041.Checked = False
        CB_04P.Checked = False
        CB_04I.Checked = False
        CB_04N.Checked = False

        CB_055.Checked = False
        CB_054.Checked = False
        CB_053.Checked = False
        CB_052.Checked = False
        CB_051.Checked = False
        CB_05P.Checked = False
        CB_05I.Checked = False
        CB_05N.Checked = False

        CB_065.Checked = False
        CB_064.Checked = False
        CB_063.Checked = False
        CB_062.Checked = False
        CB_061.Checked = False
        CB_06P.Checked = False
        CB_06I.Checked = False
        CB_06N.Checked = False

        CB_075.Checked = False
        CB_074.Checked = False
        CB_073.Checked = False
        CB_072.Checked = False
        CB_071.Checked = False
        CB_07P.Checked = False
        CB_07I.Checked = False
        CB_07N.Checked = False

        CB_085.Checked = False
        CB_084.Checked = False
        CB_083.Checked = False
        CB_082.Checked = False
        CB_081.Checked = False
        CB_08P.Checked = False
        CB_08I.Checked = False
        CB_08N.Checked = False

        CB_095.Checked = False
        CB_094.Checked = False
        CB_093.Checked = False
        CB_092.Checked = False
        CB_091.Checked = False
        CB_09P.Checked = False
        CB_09I.Checked = False
        CB_09N.Checked = False

        CB_105.Checked = False
        CB_104.Checked = False
        CB_103.Checked = False
        CB_102.Checked = False
        CB_101.Checked = False
        CB_10P.Checked = False
        CB_10I.Checked = False
        CB_10N.Checked = False

        CB_115.Checked = False
        CB_114.Checked = False
        CB_113.Checked = False
        CB_112.Checked = False
        CB_111.Checked = False
        CB_11P.Checked = False
        CB_11I.Checked = False
        CB_11N.Checked = False

        CB_125.Checked = False
        CB_124.Checked = False
        CB_123.Checked = False
        CB_122.Checked = False
        CB_121.Checked = False
        CB_12P.Checked = False
        CB_12I.Checked = False
        CB_12N.Checked = False

        CB_135.Checked = False
        CB_134.Checked = False
        CB_133.Checked = False
        CB_132.Checked = False
        CB_131.Checked = False
        CB_13P.Checked = False
        CB_13I.Checked = False
        CB_13N.Checked = False

        CB_145.Checked = False
        CB_144.Checked = False
        CB_143.Checked = False
        CB_142.Checked = False
        CB_141.Checked = False
        CB_14P.Checked = False
        CB_14I.Checked = False
        CB_14N.Checked = False

        ' Groups 16 to 18 are cleared like the others, but positions 16 to 30 only reach groups 01
        ' to 15, so these boxes stay unchecked after the click.
        CB_155.Checked = False
        CB_154.Checked = False
        CB_153.Checked = False
        CB_152.Checked = False
        CB_151.Checked = False
        CB_15P.Checked = False
        CB_15I.Checked = False
        CB_15N.Checked = False

        CB_165.Checked = False
        CB_164.Checked = False
        CB_163.Checked = False
        CB_162.Checked = False
        CB_161.Checked = False
        CB_16P.Checked = False
        CB_16I.Checked = False
        CB_16N.Checked = False

        CB_175.Checked = False
        CB_174.Checked = False
        CB_173.Checked = False
        CB_172.Checked = False
        CB_171.Checked = False
        CB_17P.Checked = False
        CB_17I.Checked = False
        CB_17N.Checked = False

        CB_185.Checked = False
        CB_184.Checked = False
        CB_183.Checked = False
        CB_182.Checked = False
        CB_181.Checked = False
        CB_18P.Checked = False
        CB_18I.Checked = False
        CB_18N.Checked = False

        ' i counts the dots among positions 16 to 30, and the level loops later count it back down
        ' to 0 as they pass each dot.
        Dim i As Integer = 0

        ' The counter runs from 15 to 29 and the test reads i1 + 1, so the positions checked are
        ' 16 to 30, the same range the level loops walk. For example, if positions 16 to 30 hold
        ' '12.3.4' followed by spaces, then i = 2.
        For i1 = 15 To 29
            If MUSTER.Text.Substring(i1 + 1, 1) = "." Then
                i += 1
            End If
        Next

        ' Five or more dots end the click with a message. The boxes have already been cleared at
        ' this point, so they all stay False. From zero to four dots, each count has a level loop
        ' below with matching suffix digits.
        If i > 4 Then
            ASKText = ""
            ' The message is built with the same slot layout as the empty-MUSTER message and
            ' differs only in the T0 text.
            PutItemID(ASKText, "T0", "Ordnungszahlen der Stufe grösser '4' werden noch nicht unterstützt.")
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
            Exit Sub
        End If


        ' After the For loop ends, i1 holds 30, so it is set back to 16, the first position the
        ' level loops read. Each loop stops only when i1 equals 31 exactly, which works because i1
        ' only ever rises by one.
        i1 = 16
        ' With no dots, every non-space character in positions 16 to 30 checks the P box of its
        ' group, and a space leaves its group unchecked. Position p maps to group p - 15, so
        ' position 23 checks CB_08P.
        If i = 0 Then
            Do Until i1 = 31
                ' A space takes the empty Then branch, so no box is checked for it, and i1 still
                ' advances at the bottom of the loop.
                If MUSTER.Text.Substring(i1, 1) = " " Then
                Else
                    ' Each If compares i1 to a single position, so only one box is checked for
                    ' each non-space character.
                    If i1 = 16 Then CB_01P.Checked = True
                    If i1 = 17 Then CB_02P.Checked = True
                    If i1 = 18 Then CB_03P.Checked = True
                    If i1 = 19 Then CB_04P.Checked = True
                    If i1 = 20 Then CB_05P.Checked = True

                    If i1 = 21 Then CB_06P.Checked = True
                    If i1 = 22 Then CB_07P.Checked = True
                    If i1 = 23 Then CB_08P.Checked = True
                    If i1 = 24 Then CB_09P.Checked = True
                    If i1 = 25 Then CB_10P.Checked = True

                    If i1 = 26 Then CB_11P.Checked = True
                    If i1 = 27 Then CB_12P.Checked = True
                    If i1 = 28 Then CB_13P.Checked = True
                    If i1 = 29 Then CB_14P.Checked = True
                    If i1 = 30 Then CB_15P.Checked = True
                End If
                ' This one increment serves both branches, since this loop has no Continue Do.
                i1 += 1
            Loop
        End If

        ' The blocks are tested in the order 0, 1, 2, 3, 4, and only the one that matches the dot
        ' count does any work. That block counts i down to 0 and leaves i1 at 31, so every later
        ' block is skipped by its If.
        If i = 1 Then
            Do Until i1 = 31
                ' A dot lowers i by one, so for any later character i equals the number of dots
                ' still to its right.
                If MUSTER.Text.Substring(i1, 1) = "." Then
                    i = i - 1
                    ' The dot itself is shown by the N box of its group and never checks a
                    ' numbered or P box.
                    If i1 = 16 Then CB_01N.Checked = True
                    If i1 = 17 Then CB_02N.Checked = True
                    If i1 = 18 Then CB_03N.Checked = True
                    If i1 = 19 Then CB_04N.Checked = True
                    If i1 = 20 Then CB_05N.Checked = True

                    If i1 = 21 Then CB_06N.Checked = True
                    If i1 = 22 Then CB_07N.Checked = True
                    If i1 = 23 Then CB_08N.Checked = True
                    If i1 = 24 Then CB_09N.Checked = True
                    If i1 = 25 Then CB_10N.Checked = True

                    If i1 = 26 Then CB_11N.Checked = True
                    If i1 = 27 Then CB_12N.Checked = True
                    If i1 = 28 Then CB_13N.Checked = True
                    If i1 = 29 Then CB_14N.Checked = True
                    If i1 = 30 Then CB_15N.Checked = True
                Else
                    ' A space is skipped without checking a box. i1 must be increased before
                    ' Continue Do, because Continue Do jumps past the increment at the bottom and
                    ' the loop would otherwise test the same position forever.
                    If MUSTER.Text.Substring(i1, 1) = " " Then
                        i1 += 1
                        Continue Do
                    End If
                    ' With one dot, characters before it still see i = 1 and check their 1 box.
                    ' After the dot, i is 0 and the Else branch checks the P box instead.
                    If i = 1 Then
                        If i1 = 16 Then CB_011.Checked = True
                        If i1 = 17 Then CB_021.Checked = True
                        If i1 = 18 Then CB_031.Checked = True
                        If i1 = 19 Then CB_041.Checked = True
                        If i1 = 20 Then CB_051.Checked = True

                        If i1 = 21 Then CB_061.Checked = True
                        If i1 = 22 Then CB_071.Checked = True
                        If i1 = 23 Then CB_081.Checked = True
                        If i1 = 24 Then CB_091.Checked = True
                        If i1 = 25 Then CB_101.Checked = True

                        If i1 = 26 Then CB_111.Checked = True
                        If i1 = 27 Then CB_121.Checked = True
                        If i1 = 28 Then CB_131.Checked = True
                        If i1 = 29 Then CB_141.Checked = True
                        If i1 = 30 Then CB_151.Checked = True

                    Else
                        ' i is 0 here, meaning the character lies after the only dot, so its
                        ' group's P box is checked.
                        If i1 = 16 Then CB_01P.Checked = True
                        If i1 = 17 Then CB_02P.Checked = True
                        If i1 = 18 Then CB_03P.Checked = True
                        If i1 = 19 Then CB_04P.Checked = True
                        If i1 = 20 Then CB_05P.Checked = True

                        If i1 = 21 Then CB_06P.Checked = True
                        If i1 = 22 Then CB_07P.Checked = True
                        If i1 = 23 Then CB_08P.Checked = True
                        If i1 = 24 Then CB_09P.Checked = True
                        If i1 = 25 Then CB_10P.Checked = True

                        If i1 = 26 Then CB_11P.Checked = True
                        If i1 = 27 Then CB_12P.Checked = True
                        If i1 = 28 Then CB_13P.Checked = True
                        If i1 = 29 Then CB_14P.Checked = True
                        If i1 = 30 Then CB_15P.Checked = True
                    End If
                End If
                i1 += 1
            Loop
        End If

        ' This is the same walk with two dots: characters before the first dot check the 2 box,
        ' those between the dots the 1 box, and those after the second dot the P box. For '12.3.4'
        ' at positions 16 to 21, '1' and '2' check CB_012 and CB_022. The dot at 18 checks CB_03N
        ' and lowers i to 1, so '3' checks CB_041. The dot at 20 checks CB_05N and lowers i to 0,
        ' so '4' checks CB_06P.
        If i = 2 Then
            Do Until i1 = 31
                ' The decrement happens before the next character is read, so the branch chosen
                ' for that character always uses the number of dots that remain.
                If MUSTER.Text.Substring(i1, 1) = "." Then
                    i = i - 1
                    If i1 = 16 Then CB_01N.Checked = True
                    If i1 = 17 Then CB_02N.Checked = True
                    If i1 = 18 Then CB_03N.Checked = True
                    If i1 = 19 Then CB_04N.Checked = True
                    If i1 = 20 Then CB_05N.Checked = True

                    If i1 = 21 Then CB_06N.Checked = True
                    If i1 = 22 Then CB_07N.Checked = True
                    If i1 = 23 Then CB_08N.Checked = True
                    If i1 = 24 Then CB_09N.Checked = True
                    If i1 = 25 Then CB_10N.Checked = True

                    If i1 = 26 Then CB_11N.Checked = True
                    If i1 = 27 Then CB_12N.Checked = True
                    If i1 = 28 Then CB_13N.Checked = True
                    If i1 = 29 Then CB_14N.Checked = True
                    If i1 = 30 Then CB_15N.Checked = True
                Else
                    ' Spaces are skipped as in the one-dot loop, with i1 increased before Continue
                    ' Do so the loop moves on.
                    If MUSTER.Text.Substring(i1, 1) = " " Then
                        i1 += 1
                        Continue Do
                    End If
                    ' The branch depends on how many dots are still ahead: 2 before the first dot,
                    ' 1 between the two dots.
                    If i = 2 Then
                        If i1 = 16 Then CB_012.Checked = True
                        If i1 = 17 Then CB_022.Checked = True
                        If i1 = 18 Then CB_032.Checked = True
                        If i1 = 19 Then CB_042.Checked = True
                        If i1 = 20 Then CB_052.Checked = True

                        If i1 = 21 Then CB_062.Checked = True
                        If i1 = 22 Then CB_072.Checked = True
                        If i1 = 23 Then CB_082.Checked = True
                        If i1 = 24 Then CB_092.Checked = True
                        If i1 = 25 Then CB_102.Checked = True

                        If i1 = 26 Then CB_112.Checked = True
                        If i1 = 27 Then CB_122.Checked = True
                        If i1 = 28 Then CB_132.Checked = True
                        If i1 = 29 Then CB_142.Checked = True
                        If i1 = 30 Then CB_152.Checked = True

                    ElseIf i = 1 Then
                        If i1 = 16 Then CB_011.Checked = True
                        If i1 = 17 Then CB_021.Checked = True
                        If i1 = 18 Then CB_031.Checked = True
                        If i1 = 19 Then CB_041.Checked = True
                        If i1 = 20 Then CB_051.Checked = True

                        If i1 = 21 Then CB_061.Checked = True
                        If i1 = 22 Then CB_071.Checked = True
                        If i1 = 23 Then CB_081.Checked = True
                        If i1 = 24 Then CB_091.Checked = True
                        If i1 = 25 Then CB_101.Checked = True

                        If i1 = 26 Then CB_111.Checked = True
                        If i1 = 27 Then CB_121.Checked = True
                        If i1 = 28 Then CB_131.Checked = True
                        If i1 = 29 Then CB_141.Checked = True
                        If i1 = 30 Then CB_151.Checked = True

                    Else
                        ' The final Else is reached only once i has fallen to 0, which happens
                        ' after the second dot.
                        If i1 = 16 Then CB_01P.Checked = True
                        If i1 = 17 Then CB_02P.Checked = True
                        If i1 = 18 Then CB_03P.Checked = True
                        If i1 = 19 Then CB_04P.Checked = True
                        If i1 = 20 Then CB_05P.Checked = True

                        If i1 = 21 Then CB_06P.Checked = True
                        If i1 = 22 Then CB_07P.Checked = True
                        If i1 = 23 Then CB_08P.Checked = True
                        If i1 = 24 Then CB_09P.Checked = True
                        If i1 = 25 Then CB_10P.Checked = True

                        If i1 = 26 Then CB_11P.Checked = True
                        If i1 = 27 Then CB_12P.Checked = True
                        If i1 = 28 Then CB_13P.Checked = True
                        If i1 = 29 Then CB_14P.Checked = True
                        If i1 = 30 Then CB_15P.Checked = True
                    End If
                End If
                ' i1 advances here for dots and for non-space characters. When it reaches 31, i is
                ' back at 0, because the dot count covered exactly positions 16 to 30.
                i1 += 1
            Loop
        End If

        ' Three dots split the range into four segments, which check boxes with suffixes 3, 2, 1
        ' and then P from left to right. For example, 'A.B.C.D' at positions 16 to 22 checks
        ' CB_013, CB_02N, CB_032, CB_04N, CB_051, CB_06N and CB_07P.
        If i = 3 Then
            Do Until i1 = 31
                If MUSTER.Text.Substring(i1, 1) = "." Then
                    i = i - 1
                    If i1 = 16 Then CB_01N.Checked = True
                    If i1 = 17 Then CB_02N.Checked = True
                    If i1 = 18 Then CB_03N.Checked = True
                    If i1 = 19 Then CB_04N.Checked = True
                    If i1 = 20 Then CB_05N.Checked = True

                    If i1 = 21 Then CB_06N.Checked = True
                    If i1 = 22 Then CB_07N.Checked = True
                    If i1 = 23 Then CB_08N.Checked = True
                    If i1 = 24 Then CB_09N.Checked = True
                    If i1 = 25 Then CB_10N.Checked = True

                    If i1 = 26 Then CB_11N.Checked = True
                    If i1 = 27 Then CB_12N.Checked = True
                    If i1 = 28 Then CB_13N.Checked = True
                    If i1 = 29 Then CB_14N.Checked = True
                    If i1 = 30 Then CB_15N.Checked = True
                Else
                    If MUSTER.Text.Substring(i1, 1) = " " Then
                        i1 += 1
                        Continue Do
                    End If
                    ' The suffix digit of the checked box equals i, the number of dots still to
                    ' the right of this character.
                    If i = 3 Then
                        If i1 = 16 Then CB_013.Checked = True
                        If i1 = 17 Then CB_023.Checked = True
                        If i1 = 18 Then CB_033.Checked = True
                        If i1 = 19 Then CB_043.Checked = True
                        If i1 = 20 Then CB_053.Checked = True

                        If i1 = 21 Then CB_063.Checked = True
                        If i1 = 22 Then CB_073.Checked = True
                        If i1 = 23 Then CB_083.Checked = True
                        If i1 = 24 Then CB_093.Checked = True
                        If i1 = 25 Then CB_103.Checked = True

                        If i1 = 26 Then CB_113.Checked = True
                        If i1 = 27 Then CB_123.Checked = True
                        If i1 = 28 Then CB_133.Checked = True
                        If i1 = 29 Then CB_143.Checked = True
                        If i1 = 30 Then CB_153.Checked = True

                    ElseIf i = 2 Then
                        If i1 = 16 Then CB_012.Checked = True
                        If i1 = 17 Then CB_022.Checked = True
                        If i1 = 18 Then CB_032.Checked = True
                        If i1 = 19 Then CB_042.Checked = True
                        If i1 = 20 Then CB_052.Checked = True

                        If i1 = 21 Then CB_062.Checked = True
                        If i1 = 22 Then CB_072.Checked = True
                        If i1 = 23 Then CB_082.Checked = True
                        If i1 = 24 Then CB_092.Checked = True
                        If i1 = 25 Then CB_102.Checked = True

                        If i1 = 26 Then CB_112.Checked = True
                        If i1 = 27 Then CB_122.Checked = True
                        If i1 = 28 Then CB_132.Checked = True
                        If i1 = 29 Then CB_142.Checked = True
                        If i1 = 30 Then CB_152.Checked = True

                    ElseIf i = 1 Then
                        If i1 = 16 Then CB_011.Checked = True
                        If i1 = 17 Then CB_021.Checked = True
                        If i1 = 18 Then CB_031.Checked = True
                        If i1 = 19 Then CB_041.Checked = True
                        If i1 = 20 Then CB_051.Checked = True

                        If i1 = 21 Then CB_061.Checked = True
                        If i1 = 22 Then CB_071.Checked = True
                        If i1 = 23 Then CB_081.Checked = True
                        If i1 = 24 Then CB_091.Checked = True
                        If i1 = 25 Then CB_101.Checked = True

                        If i1 = 26 Then CB_111.Checked = True
                        If i1 = 27 Then CB_121.Checked = True
                        If i1 = 28 Then CB_131.Checked = True
                        If i1 = 29 Then CB_141.Checked = True
                        If i1 = 30 Then CB_151.Checked = True

                    Else
                        ' This branch is reached only after the third dot, when i has fallen to 0.
                        If i1 = 16 Then CB_01P.Checked = True
                        If i1 = 17 Then CB_02P.Checked = True
                        If i1 = 18 Then CB_03P.Checked = True
                        If i1 = 19 Then CB_04P.Checked = True
                        If i1 = 20 Then CB_05P.Checked = True

                        If i1 = 21 Then CB_06P.Checked = True
                        If i1 = 22 Then CB_07P.Checked = True
                        If i1 = 23 Then CB_08P.Checked = True
                        If i1 = 24 Then CB_09P.Checked = True
                        If i1 = 25 Then CB_10P.Checked = True

                        If i1 = 26 Then CB_11P.Checked = True
                        If i1 = 27 Then CB_12P.Checked = True
                        If i1 = 28 Then CB_13P.Checked = True
                        If i1 = 29 Then CB_14P.Checked = True
                        If i1 = 30 Then CB_15P.Checked = True
                    End If
                End If
                i1 += 1
            Loop
        End If

        ' Four dots, the most the check above lets through, give five segments with suffixes 4, 3,
        ' 2, 1 and P. Any character before the first dot checks a 4 box, so a character at
        ' position 16 checks CB_014.
        If i = 4 Then
            Do Until i1 = 31
                If MUSTER.Text.Substring(i1, 1) = "." Then
                    i = i - 1
                    If i1 = 16 Then CB_01N.Checked = True
                    If i1 = 17 Then CB_02N.Checked = True
                    If i1 = 18 Then CB_03N.Checked = True
                    If i1 = 19 Then CB_04N.Checked = True
                    If i1 = 20 Then CB_05N.Checked = True

                    If i1 = 21 Then CB_06N.Checked = True
                    If i1 = 22 Then CB_07N.Checked = True
                    If i1 = 23 Then CB_08N.Checked = True
                    If i1 = 24 Then CB_09N.Checked = True
                    If i1 = 25 Then CB_10N.Checked = True

                    If i1 = 26 Then CB_11N.Checked = True
                    If i1 = 27 Then CB_12N.Checked = True
                    If i1 = 28 Then CB_13N.Checked = True
                    If i1 = 29 Then CB_14N.Checked = True
                    If i1 = 30 Then CB_15N.Checked = True
                Else
                    If MUSTER.Text.Substring(i1, 1) = " " Then
                        i1 += 1
                        Continue Do
                    End If
                    ' Each ElseIf tests one suffix lower, matching i after each dot already
                    ' passed. Two dots side by side check two N boxes in a row and skip a suffix:
                    ' with two dots, '1..2' checks the 2 box for '1', then two N boxes, then the P
                    ' box for '2'.
                    If i = 4 Then
                        If i1 = 16 Then CB_014.Checked = True
                        If i1 = 17 Then CB_024.Checked = True
                        If i1 = 18 Then CB_034.Checked = True
                        If i1 = 19 Then CB_044.Checked = True
                        If i1 = 20 Then CB_054.Checked = True

                        If i1 = 21 Then CB_064.Checked = True
                        If i1 = 22 Then CB_074.Checked = True
                        If i1 = 23 Then CB_084.Checked = True
                        If i1 = 24 Then CB_094.Checked = True
                        If i1 = 25 Then CB_104.Checked = True

                        If i1 = 26 Then CB_114.Checked = True
                        If i1 = 27 Then CB_124.Checked = True
                        If i1 = 28 Then CB_134.Checked = True
                        If i1 = 29 Then CB_144.Checked = True
                        If i1 = 30 Then CB_154.Checked = True

                    ElseIf i = 3 Then
                        If i1 = 16 Then CB_013.Checked = True
                        If i1 = 17 Then CB_023.Checked = True
                        If i1 = 18 Then CB_033.Checked = True
                        If i1 = 19 Then CB_043.Checked = True
                        If i1 = 20 Then CB_053.Checked = True

                        If i1 = 21 Then CB_063.Checked = True
                        If i1 = 22 Then CB_073.Checked = True
                        If i1 = 23 Then CB_083.Checked = True
                        If i1 = 24 Then CB_093.Checked = True
                        If i1 = 25 Then CB_103.Checked = True

                        If i1 = 26 Then CB_113.Checked = True
                        If i1 = 27 Then CB_123.Checked = True
                        If i1 = 28 Then CB_133.Checked = True
                        If i1 = 29 Then CB_143.Checked = True
                        If i1 = 30 Then CB_153.Checked = True

                    ElseIf i = 2 Then
                        If i1 = 16 Then CB_012.Checked = True
                        If i1 = 17 Then CB_022.Checked = True
                        If i1 = 18 Then CB_032.Checked = True
                        If i1 = 19 Then CB_042.Checked = True
                        If i1 = 20 Then CB_052.Checked = True

                        If i1 = 21 Then CB_062.Checked = True
                        If i1 = 22 Then CB_072.Checked = True
                        If i1 = 23 Then CB_082.Checked = True
                        If i1 = 24 Then CB_092.Checked = True
                        If i1 = 25 Then CB_102.Checked = True

                        If i1 = 26 Then CB_112.Checked = True
                        If i1 = 27 Then CB_122.Checked = True
                        If i1 = 28 Then CB_132.Checked = True
                        If i1 = 29 Then CB_142.Checked = True
                        If i1 = 30 Then CB_152.Checked = True

                    ElseIf i = 1 Then
                        If i1 = 16 Then CB_011.Checked = True
                        If i1 = 17 Then CB_021.Checked = True
                        If i1 = 18 Then CB_031.Checked = True
                        If i1 = 19 Then CB_041.Checked = True
                        If i1 = 20 Then CB_051.Checked = True

                        If i1 = 21 Then CB_061.Checked = True
                        If i1 = 22 Then CB_071.Checked = True
                        If i1 = 23 Then CB_081.Checked = True
                        If i1 = 24 Then CB_091.Checked = True
                        If i1 = 25 Then CB_101.Checked = True

                        If i1 = 26 Then CB_111.Checked = True
                        If i1 = 27 Then CB_121.Checked = True
                        If i1 = 28 Then CB_131.Checked = True
                        If i1 = 29 Then CB_141.Checked = True
                        If i1 = 30 Then CB_151.Checked = True

                    Else
                        ' Only characters after the fourth dot reach this branch, and they check P
                        ' boxes.
                        If i1 = 16 Then CB_01P.Checked = True
                        If i1 = 17 Then CB_02P.Checked = True
                        If i1 = 18 Then CB_03P.Checked = True
                        If i1 = 19 Then CB_04P.Checked = True
                        If i1 = 20 Then CB_05P.Checked = True

                        If i1 = 21 Then CB_06P.Checked = True
                        If i1 = 22 Then CB_07P.Checked = True
                        If i1 = 23 Then CB_08P.Checked = True
                        If i1 = 24 Then CB_09P.Checked = True
                        If i1 = 25 Then CB_10P.Checked = True

                        If i1 = 26 Then CB_11P.Checked = True
                        If i1 = 27 Then CB_12P.Checked = True
                        If i1 = 28 Then CB_13P.Checked = True
                        If i1 = 29 Then CB_14P.Checked = True
                        If i1 = 30 Then CB_15P.Checked = True
                    End If
                End If
                ' After position 30, i1 reaches 31 and the loop ends, which also ends the click
                ' with no further state written.
                i1 += 1
            Loop
        End If
    End Sub

End Class
