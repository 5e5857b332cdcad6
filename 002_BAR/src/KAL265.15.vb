' Overrides what the Up arrow and Enter keys do in the A2017 grid by replaying fixed, per-row
' scripts of grid navigation actions. A single KeyDown handler reads the index of the active row
' and walks an If chain until a branch for that index matches. The matching branch fires its
' script through PerformAction; most scripts step one row away, end edit mode, move forward with
' two NextRow actions and finish with AboveCell. Up has scripts for indices 1, 2, 6 to 10, 12 to
' 16, 18 to 22, 24 to 28 and 30 to 34. Enter covers every index from 0 to 34 and falls back to a
' single PrevRow for any other index. No state is kept between presses, so each press depends only
' on the key and the active row's index at that moment.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs for every key pressed while A2017 has focus, but only Up and Enter trigger any actions.
    ''' For those two keys the grid must have an active row, because ActiveRow.Index is read with no
    ''' Nothing check and a missing row raises a NullReferenceException. e.Handled and
    ''' e.SuppressKeyPress are never set, so this handler does not suppress the key, and the actions
    ''' below add to whatever else processes it. Every PerformAction call passes True for both of
    ''' its Boolean arguments, the shift and control flags.
    ''' </summary>
    Private Sub A2017_KeyDown(sender As Object, e As KeyEventArgs) Handles A2017.KeyDown
        Dim Suche As String = ""
        ' KeyValue carries only the key code without modifier bits, so Shift+Up or Ctrl+Enter land
        ' in the same cases as plain Up and Enter. Keys with no Case, such as Down or Tab, pass
        ' through with nothing done here.
        Select Case e.KeyValue
            ' Each Up branch below is traced by counting one row per PrevRow, NextRow or AboveCell
            ' action, which holds while the rows passed over exist. Indices with no branch here,
            ' namely 3, 4, 5, 11, 17, 23, 29 and anything above 34, match no test. They reach the
            ' Exit Select after the chain without any action, so Up changes nothing through this
            ' handler on those rows.
            Case Keys.Up
                ' Row 0 has nothing above it, so the handler is left at once with Exit Sub; Exit
                ' Select would end it the same way, since nothing follows the Select block.
                If A2017.ActiveRow.Index = 0 Then
                    Exit Sub
                End If
                ' From row 1: PrevRow to 0, ExitEditMode there, NextRow three times to 1, 2 and 3,
                ' then AboveCell back to 2. By this handler's own actions, Up on row 1 therefore
                ' ends one row lower, on row 2; it is the only Up branch with three NextRow calls.
                If A2017.ActiveRow.Index = 1 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    ' ExitEditMode is issued only after the active row has already moved back, so
                    ' it runs while the earlier row is active, not the row where the key was
                    ' pressed.
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    ' AboveCell closes each script by moving back up one row from where the
                    ' NextRow calls stopped; every Up script and most Enter scripts end this way.
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    ' This Exit Select is required, because the following If tests re-read
                    ' A2017.ActiveRow.Index, which the script has just changed. Row 1's script
                    ' ends on row 2, so without this exit the row-2 test would match next and run
                    ' a second script in the same key press.
                    Exit Select
                End If

                ' From row 2: PrevRow to 1, ExitEditMode, NextRow to 2 and 3, AboveCell to 2. The
                ' active row ends where it started, so the net effect here is that editing is
                ' ended after passing through the neighbouring rows.
                If A2017.ActiveRow.Index = 2 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' From row 6: four PrevRow calls to 5, 4, 3 and 2, ExitEditMode, NextRow to 3 and
                ' 4, AboveCell to 3. Up on row 6 therefore lands three rows higher, on row 3,
                ' which has no Up branch of its own, so a further Up there does nothing in this
                ' handler. Enter then walks 3, 4, 5 one row at a time.
                If A2017.ActiveRow.Index = 6 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' From row 7: PrevRow to 6, ExitEditMode, NextRow to 7 and 8, AboveCell back to 7.
                ' This one-back, two-forward, one-up shape leaves the row unchanged and repeats
                ' for rows 8 to 10, 13 to 16, 19 to 22, 25 to 28 and 31 to 34.
                If A2017.ActiveRow.Index = 7 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If


                ' Same shape as row 7: row 8 goes to 7, then to 8 and 9, and AboveCell returns it
                ' to 8.
                If A2017.ActiveRow.Index = 8 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 9 passes through 8 and 10 and ends again on 9.
                If A2017.ActiveRow.Index = 9 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 10 also ends on itself; the row after it, 11, has no Up branch.
                If A2017.ActiveRow.Index = 10 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' From row 12: two PrevRow calls to 11 and 10, ExitEditMode, NextRow to 11 and 12,
                ' AboveCell to 11. Up here moves exactly one row, onto 11, a row with no Up
                ' branch. The same two-back shape appears at 18, 24 and 30, landing on 17, 23 and
                ' 29.
                If A2017.ActiveRow.Index = 12 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Rows 13 to 16 return to their own index; 13, for instance, visits 12, 13 and 14
                ' before AboveCell settles on 13.
                If A2017.ActiveRow.Index = 13 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 14 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 15 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 16 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' From row 18: back to 17 and 16, forward to 17 and 18, AboveCell to 17, one row
                ' up.
                If A2017.ActiveRow.Index = 18 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 19 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 20 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 21 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 22 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If


                ' Row 24 ends on 23 by the same two-back, two-forward, one-up steps.
                If A2017.ActiveRow.Index = 24 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 25 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 26 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 27 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 28 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If


                ' Row 30 ends on 29, which, like 23 and 17, has no Up branch, so a second Up press
                ' from there changes nothing in this handler.
                If A2017.ActiveRow.Index = 30 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 31 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 32 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 33 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 34 is the last index with an Up script. Its If block has no Exit Select of
                ' its own and needs none, because no test follows and the Exit Select below ends
                ' the case.
                If A2017.ActiveRow.Index = 34 Then
                    Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                End If
                ' Reached by the row-34 script and by every index that has no Up branch.
                Exit Select
            ' Right, Left, PageDown and PageUp are matched only to leave the Select; this handler
            ' performs no action for them, the same as for keys with no Case.
            Case Keys.Right
                Exit Select
            Case Keys.Left
                Exit Select
            Case Keys.PageDown
                Exit Select
            Case Keys.PageUp
                Exit Select
            ' Enter has a branch for every index from 0 to 34, so the PrevRow fallback at the end
            ' of this case runs only for indices outside that range. Traces again count one row
            ' per action. The basic script (one BelowCell, then ExitEditMode, two NextRow and
            ' AboveCell) moves the active row two rows down.
            Case Keys.Enter
                ' From row 0: BelowCell to 1, ExitEditMode, NextRow to 2 and 3, AboveCell to 2.
                ' Enter on row 0 therefore lands on row 2 and skips row 1.
                If A2017.ActiveRow.Index = 0 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 1 goes to 2, 3 and 4 and back to 3, two rows down.
                If A2017.ActiveRow.Index = 1 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' From row 2: four BelowCell calls to 3, 4, 5 and 6, ExitEditMode, NextRow to 7
                ' and 8, AboveCell to 7. Enter jumps five rows, past rows 3 to 6, so Enter from 2
                ' never lands on any of those rows.
                If A2017.ActiveRow.Index = 2 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Rows 3, 4 and 5 get a bare BelowCell, one row down, with no ExitEditMode and no
                ' NextRow or AboveCell steps. Unlike the longer scripts, this one does not itself
                ' end editing. The same bare form is used for 11, 17, 23 and 29.
                If A2017.ActiveRow.Index = 3 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If


                If A2017.ActiveRow.Index = 4 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If

                ' Row 5 moves to 6, and from there the two-row script takes over on the next
                ' Enter.
                If A2017.ActiveRow.Index = 5 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If

                ' From row 6: BelowCell to 7, NextRow to 8 and 9, AboveCell to 8, two rows down.
                ' Rows 7, 8 and 9 follow the same pattern and land on 9, 10 and 11.
                If A2017.ActiveRow.Index = 6 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 7 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 8 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 9 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' From row 10: two BelowCell calls to 11 and 12, ExitEditMode, NextRow to 13 and
                ' 14, AboveCell to 13, three rows down. The same doubled BelowCell appears at 16,
                ' 22, 28 and 30, landing on 19, 25, 31 and 33.
                If A2017.ActiveRow.Index = 10 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 11 moves only to 12, the row that Enter from 10 skips; from 12 the two-row
                ' script resumes.
                If A2017.ActiveRow.Index = 11 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 12 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 13 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 14 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 15 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 16 lands on 19 through the doubled BelowCell, passing 17 and 18.
                If A2017.ActiveRow.Index = 16 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 17 steps one row, to 18.
                If A2017.ActiveRow.Index = 17 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 18 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 19 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 20 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 21 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 22 lands on 25.
                If A2017.ActiveRow.Index = 22 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 23 steps to 24.
                If A2017.ActiveRow.Index = 23 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 24 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 25 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 26 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 27 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 28 lands on 31.
                If A2017.ActiveRow.Index = 28 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 29 steps to 30.
                If A2017.ActiveRow.Index = 29 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Exit Select
                End If


                ' Row 30 also has the doubled BelowCell, even though it follows a bare-step row
                ' rather than preceding one: 31 and 32, then NextRow to 33 and 34, and AboveCell
                ' to 33.
                If A2017.ActiveRow.Index = 30 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If


                If A2017.ActiveRow.Index = 31 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If


                If A2017.ActiveRow.Index = 32 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                If A2017.ActiveRow.Index = 33 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    Exit Select
                End If

                ' Row 34 is the last scripted index: BelowCell to 35, NextRow to 36 and 37,
                ' AboveCell to 36. These moves need rows past 34; if the grid has fewer rows, the
                ' actions cannot move that far and the one-row-per-action trace no longer holds.
                If A2017.ActiveRow.Index = 34 Then
                    Me.A2017.PerformAction(UltraGridAction.BelowCell, True, True)
                    Me.A2017.PerformAction(UltraGridAction.ExitEditMode, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.NextRow, True, True)
                    Me.A2017.PerformAction(UltraGridAction.AboveCell, True, True)
                    ' This Exit Select keeps row 34 from also reaching the PrevRow fallback below,
                    ' which would move the row back up one after the script.
                    Exit Select
                End If

                ' Fallback for Enter on any index outside 0 to 34: a single PrevRow, so Enter on
                ' row 40, for example, moves up to 39 instead of down. It runs only when no branch
                ' matched, since every branch above exits the Select.
                Me.A2017.PerformAction(UltraGridAction.PrevRow, True, True)
                Exit Select
            ' Escape and F7 are matched only to leave the Select, with no action in this handler.
            Case Keys.Escape
                Exit Select
            Case Keys.F7
                Exit Select
        End Select
    End Sub

End Class
