Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checking CB_07I clears the seven other row-07 boxes and then calls L_PRUEF_PKT with "07I",
    ''' which is row "07" followed by suffix "I". Unchecking CB_07I also runs this handler, but the
    ''' If skips everything, so no other box changes and nothing is passed on.
    ''' </summary>
    Private Sub CB_07I_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_07I.CheckedChanged
        If CB_07I.Checked = True Then
            ' Windows Forms raises CheckedChanged only when the value actually changes, so
            ' clearing an already cleared box raises no event. Clearing a checked box runs that
            ' box's handler, which sees Checked False and returns, so these assignments never
            ' cascade.
            CB_074.Checked = False
            CB_073.Checked = False
            CB_072.Checked = False
            CB_071.Checked = False
            CB_07P.Checked = False
            CB_075.Checked = False
            CB_07N.Checked = False
            ' The call comes after all seven boxes are cleared, so CB_07I is the only checked box
            ' of row 07 while L_PRUEF_PKT runs.
            L_PRUEF_PKT("07I")
        End If
    End Sub
    ''' <summary>
    ''' CB_07N clears the same seven row-07 boxes but makes no L_PRUEF_PKT call. Every N handler in
    ''' this class follows this pattern.
    ''' </summary>
    Private Sub CB_07N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_07N.CheckedChanged
        If CB_07N.Checked = True Then
            CB_074.Checked = False
            CB_073.Checked = False
            CB_072.Checked = False
            CB_071.Checked = False
            CB_07P.Checked = False
            CB_07I.Checked = False
            CB_075.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Row 08 starts here. Each of its eight handlers lists the other seven boxes in a different
    ''' order, but the order has no effect because each assignment only clears a box. Example:
    ''' checking CB_085 while CB_083 is checked clears CB_083, whose handler sees Checked False and
    ''' does nothing. Then "085" goes to L_PRUEF_PKT.
    ''' </summary>
    Private Sub CB_085_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_085.CheckedChanged
        If CB_085.Checked = True Then
            CB_084.Checked = False
            CB_083.Checked = False
            CB_082.Checked = False
            CB_081.Checked = False
            CB_08P.Checked = False
            CB_08I.Checked = False
            CB_08N.Checked = False
            ' The key is a string literal, not taken from the control name, so the text passed
            ' depends only on this line.
            L_PRUEF_PKT("085")
        End If
    End Sub
    ''' <summary>
    ''' After CB_084 is checked, it is the only checked box in row 08, and "084" is passed.
    ''' </summary>
    Private Sub CB_084_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_084.CheckedChanged
        If CB_084.Checked = True Then
            CB_085.Checked = False
            CB_083.Checked = False
            CB_082.Checked = False
            CB_081.Checked = False
            CB_08P.Checked = False
            CB_08I.Checked = False
            CB_08N.Checked = False
            L_PRUEF_PKT("084")
        End If
    End Sub
    ''' <summary>
    ''' If code sets CB_083.Checked to True while it is already True, no event is raised, so
    ''' L_PRUEF_PKT is not called a second time for the same box.
    ''' </summary>
    Private Sub CB_083_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_083.CheckedChanged
        If CB_083.Checked = True Then
            CB_084.Checked = False
            CB_085.Checked = False
            CB_082.Checked = False
            CB_081.Checked = False
            CB_08P.Checked = False
            CB_08I.Checked = False
            CB_08N.Checked = False
            L_PRUEF_PKT("083")
        End If
    End Sub
    ''' <summary>
    ''' Checking CB_082 while CB_08P is checked runs two handlers. CB_08P_CheckedChanged runs,
    ''' nested, during the clear and returns at its If. This handler then continues and passes
    ''' "082".
    ''' </summary>
    Private Sub CB_082_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_082.CheckedChanged
        If CB_082.Checked = True Then
            CB_084.Checked = False
            CB_083.Checked = False
            CB_085.Checked = False
            CB_081.Checked = False
            CB_08P.Checked = False
            CB_08I.Checked = False
            CB_08N.Checked = False
            L_PRUEF_PKT("082")
        End If
    End Sub
    ''' <summary>
    ''' A row can also end with no box checked. Unchecking CB_081 by hand leaves all eight row-08
    ''' boxes cleared, and no handler here reacts to that state.
    ''' </summary>
    Private Sub CB_081_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_081.CheckedChanged
        If CB_081.Checked = True Then
            CB_084.Checked = False
            CB_083.Checked = False
            CB_082.Checked = False
            CB_085.Checked = False
            CB_08P.Checked = False
            CB_08I.Checked = False
            CB_08N.Checked = False
            L_PRUEF_PKT("081")
        End If
    End Sub
    Private Sub CB_08P_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_08P.CheckedChanged
        If CB_08P.Checked = True Then
            CB_084.Checked = False
            CB_083.Checked = False
            CB_082.Checked = False
            CB_081.Checked = False
            CB_085.Checked = False
            CB_08I.Checked = False
            CB_08N.Checked = False
            L_PRUEF_PKT("08P")
        End If
    End Sub
    ''' <summary>
    ''' CB_08I likewise passes "08I". Within row 08, only the N box stays out of the L_PRUEF_PKT
    ''' calls.
    ''' </summary>
    Private Sub CB_08I_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_08I.CheckedChanged
        If CB_08I.Checked = True Then
            CB_084.Checked = False
            CB_083.Checked = False
            CB_082.Checked = False
            CB_081.Checked = False
            CB_08P.Checked = False
            CB_085.Checked = False
            CB_08N.Checked = False
            L_PRUEF_PKT("08I")
        End If
    End Sub
    ''' <summary>
    ''' Moving from CB_082 to CB_08N clears CB_082 without any new call. The last call made for row
    ''' 08 therefore remains the earlier one with "082".
    ''' </summary>
    Private Sub CB_08N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_08N.CheckedChanged
        If CB_08N.Checked = True Then
            CB_084.Checked = False
            CB_083.Checked = False
            CB_082.Checked = False
            CB_081.Checked = False
            CB_08P.Checked = False
            CB_08I.Checked = False
            CB_085.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Row 09 repeats the row-08 pattern with prefix 09. Each handler touches only CB_09 boxes, so
    ''' selections in different rows never affect each other.
    ''' </summary>
    Private Sub CB_095_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_095.CheckedChanged
        If CB_095.Checked = True Then
            CB_094.Checked = False
            CB_093.Checked = False
            CB_092.Checked = False
            CB_091.Checked = False
            CB_09P.Checked = False
            CB_09I.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("095")
        End If
    End Sub
    ''' <summary>
    ''' Checking CB_094 clears CB_095 and the rest of row 09, then passes "094".
    ''' </summary>
    Private Sub CB_094_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_094.CheckedChanged
        If CB_094.Checked = True Then
            CB_095.Checked = False
            CB_093.Checked = False
            CB_092.Checked = False
            CB_091.Checked = False
            CB_09P.Checked = False
            CB_09I.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("094")
        End If
    End Sub
    ''' <summary>
    ''' With CB_091 checked, checking CB_093 clears CB_091, and its handler returns at the If. Then
    ''' "093" is passed.
    ''' </summary>
    Private Sub CB_093_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_093.CheckedChanged
        If CB_093.Checked = True Then
            CB_094.Checked = False
            CB_095.Checked = False
            CB_092.Checked = False
            CB_091.Checked = False
            CB_09P.Checked = False
            CB_09I.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("093")
        End If
    End Sub
    ''' <summary>
    ''' CB_092 ends as the only checked row-09 box before "092" is passed.
    ''' </summary>
    Private Sub CB_092_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_092.CheckedChanged
        If CB_092.Checked = True Then
            CB_094.Checked = False
            CB_093.Checked = False
            CB_095.Checked = False
            CB_091.Checked = False
            CB_09P.Checked = False
            CB_09I.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("092")
        End If
    End Sub
    ''' <summary>
    ''' CB_091 passes "091" only on becoming checked, never on being cleared.
    ''' </summary>
    Private Sub CB_091_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_091.CheckedChanged
        If CB_091.Checked = True Then
            CB_094.Checked = False
            CB_093.Checked = False
            CB_092.Checked = False
            CB_095.Checked = False
            CB_09P.Checked = False
            CB_09I.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("091")
        End If
    End Sub
    ''' <summary>
    ''' CB_09P clears the five digit boxes and CB_09I and CB_09N, then passes "09P".
    ''' </summary>
    Private Sub CB_09P_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_09P.CheckedChanged
        If CB_09P.Checked = True Then
            CB_094.Checked = False
            CB_093.Checked = False
            CB_092.Checked = False
            CB_091.Checked = False
            CB_095.Checked = False
            CB_09I.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("09P")
        End If
    End Sub
    ''' <summary>
    ''' CB_09I passes "09I" after the row is reduced to this one box.
    ''' </summary>
    Private Sub CB_09I_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_09I.CheckedChanged
        If CB_09I.Checked = True Then
            CB_094.Checked = False
            CB_093.Checked = False
            CB_092.Checked = False
            CB_091.Checked = False
            CB_09P.Checked = False
            CB_095.Checked = False
            CB_09N.Checked = False
            L_PRUEF_PKT("09I")
        End If
    End Sub
    ''' <summary>
    ''' CB_09N empties the rest of row 09 and makes no call.
    ''' </summary>
    Private Sub CB_09N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_09N.CheckedChanged
        If CB_09N.Checked = True Then
            CB_094.Checked = False
            CB_093.Checked = False
            CB_092.Checked = False
            CB_091.Checked = False
            CB_09P.Checked = False
            CB_09I.Checked = False
            CB_095.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The handlers test the box's own Checked value rather than the sender or the way it changed.
    ''' Setting CB_105.Checked to True from code therefore runs the same clearing and the same "105"
    ''' call as a click.
    ''' </summary>
    Private Sub CB_105_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_105.CheckedChanged
        If CB_105.Checked = True Then
            CB_104.Checked = False
            CB_103.Checked = False
            CB_102.Checked = False
            CB_101.Checked = False
            CB_10P.Checked = False
            CB_10I.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("105")
        End If
    End Sub
    ''' <summary>
    ''' Checking CB_104 clears CB_105 and the other row-10 boxes, then passes "104".
    ''' </summary>
    Private Sub CB_104_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_104.CheckedChanged
        If CB_104.Checked = True Then
            CB_105.Checked = False
            CB_103.Checked = False
            CB_102.Checked = False
            CB_101.Checked = False
            CB_10P.Checked = False
            CB_10I.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("104")
        End If
    End Sub
    ''' <summary>
    ''' If CB_10N was the checked box, checking CB_103 clears it silently, because CB_10N's handler
    ''' does nothing on False. Then "103" is passed.
    ''' </summary>
    Private Sub CB_103_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_103.CheckedChanged
        If CB_103.Checked = True Then
            CB_104.Checked = False
            CB_105.Checked = False
            CB_102.Checked = False
            CB_101.Checked = False
            CB_10P.Checked = False
            CB_10I.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("103")
        End If
    End Sub
    ''' <summary>
    ''' CB_102 passes "102" once the other seven row-10 boxes are cleared.
    ''' </summary>
    Private Sub CB_102_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_102.CheckedChanged
        If CB_102.Checked = True Then
            CB_104.Checked = False
            CB_103.Checked = False
            CB_105.Checked = False
            CB_101.Checked = False
            CB_10P.Checked = False
            CB_10I.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("102")
        End If
    End Sub
    ''' <summary>
    ''' CB_101 follows the same clear-then-call order, ending with "101".
    ''' </summary>
    Private Sub CB_101_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_101.CheckedChanged
        If CB_101.Checked = True Then
            CB_104.Checked = False
            CB_103.Checked = False
            CB_102.Checked = False
            CB_105.Checked = False
            CB_10P.Checked = False
            CB_10I.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("101")
        End If
    End Sub
    ''' <summary>
    ''' CB_10P passes "10P", so the P suffix yields a key as a digit does.
    ''' </summary>
    Private Sub CB_10P_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_10P.CheckedChanged
        If CB_10P.Checked = True Then
            CB_104.Checked = False
            CB_103.Checked = False
            CB_102.Checked = False
            CB_101.Checked = False
            CB_105.Checked = False
            CB_10I.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("10P")
        End If
    End Sub
    ''' <summary>
    ''' CB_10I passes "10I" after clearing the row, including CB_10P and CB_105.
    ''' </summary>
    Private Sub CB_10I_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_10I.CheckedChanged
        If CB_10I.Checked = True Then
            CB_104.Checked = False
            CB_103.Checked = False
            CB_102.Checked = False
            CB_101.Checked = False
            CB_10P.Checked = False
            CB_105.Checked = False
            CB_10N.Checked = False
            L_PRUEF_PKT("10I")
        End If
    End Sub
    ''' <summary>
    ''' CB_10N clears row 10 only and passes nothing.
    ''' </summary>
    Private Sub CB_10N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_10N.CheckedChanged
        If CB_10N.Checked = True Then
            CB_104.Checked = False
            CB_103.Checked = False
            CB_102.Checked = False
            CB_101.Checked = False
            CB_10P.Checked = False
            CB_10I.Checked = False
            CB_105.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Row 11 uses the same eight suffixes. CB_115 clears CB_114 through CB_11N, then passes "115".
    ''' </summary>
    Private Sub CB_115_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_115.CheckedChanged
        If CB_115.Checked = True Then
            CB_114.Checked = False
            CB_113.Checked = False
            CB_112.Checked = False
            CB_111.Checked = False
            CB_11P.Checked = False
            CB_11I.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("115")
        End If
    End Sub
    ''' <summary>
    ''' CB_114 clears CB_115 first, then the remaining boxes, and passes "114".
    ''' </summary>
    Private Sub CB_114_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_114.CheckedChanged
        If CB_114.Checked = True Then
            CB_115.Checked = False
            CB_113.Checked = False
            CB_112.Checked = False
            CB_111.Checked = False
            CB_11P.Checked = False
            CB_11I.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("114")
        End If
    End Sub
    ''' <summary>
    ''' Example: with CB_11P checked, checking CB_113 clears CB_11P, whose handler returns at its
    ''' If, and then passes "113". That is one call in total.
    ''' </summary>
    Private Sub CB_113_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_113.CheckedChanged
        If CB_113.Checked = True Then
            CB_114.Checked = False
            CB_115.Checked = False
            CB_112.Checked = False
            CB_111.Checked = False
            CB_11P.Checked = False
            CB_11I.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("113")
        End If
    End Sub
    ''' <summary>
    ''' CB_112 is left as the only checked row-11 box when "112" is passed.
    ''' </summary>
    Private Sub CB_112_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_112.CheckedChanged
        If CB_112.Checked = True Then
            CB_114.Checked = False
            CB_113.Checked = False
            CB_115.Checked = False
            CB_111.Checked = False
            CB_11P.Checked = False
            CB_11I.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("112")
        End If
    End Sub
    ''' <summary>
    ''' CB_111 passes "111" only when it turns checked.
    ''' </summary>
    Private Sub CB_111_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_111.CheckedChanged
        If CB_111.Checked = True Then
            CB_114.Checked = False
            CB_113.Checked = False
            CB_112.Checked = False
            CB_115.Checked = False
            CB_11P.Checked = False
            CB_11I.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("111")
        End If
    End Sub
    ''' <summary>
    ''' CB_11P clears the digit boxes and CB_11I and CB_11N before passing "11P".
    ''' </summary>
    Private Sub CB_11P_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_11P.CheckedChanged
        If CB_11P.Checked = True Then
            CB_114.Checked = False
            CB_113.Checked = False
            CB_112.Checked = False
            CB_111.Checked = False
            CB_115.Checked = False
            CB_11I.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("11P")
        End If
    End Sub
    ''' <summary>
    ''' CB_11I passes "11I" after the other seven row-11 boxes are cleared.
    ''' </summary>
    Private Sub CB_11I_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_11I.CheckedChanged
        If CB_11I.Checked = True Then
            CB_114.Checked = False
            CB_113.Checked = False
            CB_112.Checked = False
            CB_111.Checked = False
            CB_11P.Checked = False
            CB_115.Checked = False
            CB_11N.Checked = False
            L_PRUEF_PKT("11I")
        End If
    End Sub
    ''' <summary>
    ''' CB_11N clears the rest of row 11 without a call.
    ''' </summary>
    Private Sub CB_11N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_11N.CheckedChanged
        If CB_11N.Checked = True Then
            CB_114.Checked = False
            CB_113.Checked = False
            CB_112.Checked = False
            CB_111.Checked = False
            CB_11P.Checked = False
            CB_11I.Checked = False
            CB_115.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Row 12 starts with CB_125, which clears the other seven row-12 boxes and passes "125".
    ''' </summary>
    Private Sub CB_125_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_125.CheckedChanged
        If CB_125.Checked = True Then
            CB_124.Checked = False
            CB_123.Checked = False
            CB_122.Checked = False
            CB_121.Checked = False
            CB_12P.Checked = False
            CB_12I.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("125")
        End If
    End Sub
    ''' <summary>
    ''' CB_124 passes "124" after clearing CB_125 and the rest of row 12.
    ''' </summary>
    Private Sub CB_124_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_124.CheckedChanged
        If CB_124.Checked = True Then
            CB_125.Checked = False
            CB_123.Checked = False
            CB_122.Checked = False
            CB_121.Checked = False
            CB_12P.Checked = False
            CB_12I.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("124")
        End If
    End Sub
    ''' <summary>
    ''' CB_123 passes "123". Boxes in rows 11 and 13 keep their state.
    ''' </summary>
    Private Sub CB_123_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_123.CheckedChanged
        If CB_123.Checked = True Then
            CB_124.Checked = False
            CB_125.Checked = False
            CB_122.Checked = False
            CB_121.Checked = False
            CB_12P.Checked = False
            CB_12I.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("123")
        End If
    End Sub
    ''' <summary>
    ''' CB_122 clears CB_125 along with the others and passes "122".
    ''' </summary>
    Private Sub CB_122_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_122.CheckedChanged
        If CB_122.Checked = True Then
            CB_124.Checked = False
            CB_123.Checked = False
            CB_125.Checked = False
            CB_121.Checked = False
            CB_12P.Checked = False
            CB_12I.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("122")
        End If
    End Sub
    ''' <summary>
    ''' CB_121 passes "121" once it is the only checked row-12 box.
    ''' </summary>
    Private Sub CB_121_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_121.CheckedChanged
        If CB_121.Checked = True Then
            CB_124.Checked = False
            CB_123.Checked = False
            CB_122.Checked = False
            CB_125.Checked = False
            CB_12P.Checked = False
            CB_12I.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("121")
        End If
    End Sub
    ''' <summary>
    ''' CB_12P passes "12P" after clearing the digit boxes and CB_12I and CB_12N.
    ''' </summary>
    Private Sub CB_12P_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_12P.CheckedChanged
        If CB_12P.Checked = True Then
            CB_124.Checked = False
            CB_123.Checked = False
            CB_122.Checked = False
            CB_121.Checked = False
            CB_125.Checked = False
            CB_12I.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("12P")
        End If
    End Sub
    ''' <summary>
    ''' CB_12I passes "12I". Unchecking it again changes nothing else.
    ''' </summary>
    Private Sub CB_12I_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_12I.CheckedChanged
        If CB_12I.Checked = True Then
            CB_124.Checked = False
            CB_123.Checked = False
            CB_122.Checked = False
            CB_121.Checked = False
            CB_12P.Checked = False
            CB_125.Checked = False
            CB_12N.Checked = False
            L_PRUEF_PKT("12I")
        End If
    End Sub
    ''' <summary>
    ''' CB_12N clears row 12 without calling L_PRUEF_PKT.
    ''' </summary>
    Private Sub CB_12N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_12N.CheckedChanged
        If CB_12N.Checked = True Then
            CB_124.Checked = False
            CB_123.Checked = False
            CB_122.Checked = False
            CB_121.Checked = False
            CB_12P.Checked = False
            CB_12I.Checked = False
            CB_125.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' CB_135 clears CB_134 through CB_13N and then passes "135", in the same order as the other 5
    ''' boxes.
    ''' </summary>
    Private Sub CB_135_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_135.CheckedChanged
        If CB_135.Checked = True Then
            CB_134.Checked = False
            CB_133.Checked = False
            CB_132.Checked = False
            CB_131.Checked = False
            CB_13P.Checked = False
            CB_13I.Checked = False
            CB_13N.Checked = False
            L_PRUEF_PKT("135")
        End If
    End Sub
End Class
