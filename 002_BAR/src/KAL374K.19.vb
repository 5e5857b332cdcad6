' Checks a chain of cost-type entry fields (KA41 to KA45, then KA51) against the NUMMER column of
' the KAANZ grid, and moves focus through that chain. Entering a field paints it in the active
' colors and sets the status text. If the field already holds a value, it activates and selects
' the first grid row whose trimmed NUMMER equals it. Leaving a field restores the display colors
' and repeats the search; when no row matches, it fills ASKText, resets DollarStatus, calls ASK,
' then blanks the field and puts focus back on it. KeyDown handlers move focus up and down the
' chain, with Enter acting like Down and key value 127 clicking F7.
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Leave check for KA41: a nonblank value must match a NUMMER in KAANZ, otherwise the user gets
    ''' a message and the field is cleared. The other Leave handlers below follow the same steps,
    ''' each with its own field.
    ''' </summary>
    Private Sub KA41_Leave(sender As Object, e As EventArgs) Handles KA41.Leave
        ' The display colors replace the active colors that the Enter handlers set, so the field
        ' no longer looks focused.
        KA41.Appearance.ForeColor = BAR.BAR_Global.FARBE_ANZ_V
        KA41.Appearance.BackColor = BAR.BAR_Global.FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        ' Repaints the form at once, so the color and status change are visible before the grid
        ' search or the message.
        Me.Refresh()
        Try
            ' Under VB's = operator an empty string also equals Nothing. A blank field therefore
            ' exits here with no search and no message, and the grid selection stays as it was.
            If KA41.Value = Nothing Then Exit Sub
        Catch ex As Exception
            ' If the comparison throws, the value is replaced by an empty string and the handler
            ' exits, so no message is shown for that input.
            KA41.Value = ""
            Exit Sub
        End Try

        Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Walks the KAANZ.Rows collection in grid order; an empty grid goes straight to the
        ' message below.
        rowEnumerator = KAANZ.Rows.GetEnumerator()

        While rowEnumerator.MoveNext()
            aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
            ' Only the cell side goes through GL.iBSStr and Trim; the field value is compared as
            ' it stands. So a cell holding '4711 ' matches an entry of 4711, but an entry of '4711
            ' ' with a trailing blank matches no cell '4711'.
            If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA41.Value Then
                ' The first matching row becomes active and selected. Exit Sub stops the loop
                ' there, so later rows with the same NUMMER are never reached.
                aRow.Activated = True
                aRow.Selected = True
                Exit Sub
            End If
        End While

        ' Reached only when no row matched. ASKText starts empty, so the items set below are the
        ' only ones in it when ASK is called.
        ASKText = ""
        ' T0 holds the message, with the entered value quoted inside it; T1 to T5 are set to empty
        ' strings.
        GL.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA41.Value & "' ist nicht vorhanden!")
        GL.PutItemID(ASKText, "T1", "")
        GL.PutItemID(ASKText, "T2", "")
        GL.PutItemID(ASKText, "T3", "")
        GL.PutItemID(ASKText, "T4", "")
        GL.PutItemID(ASKText, "T5", "")
        ' Only B0 gets a caption (OK). B1 to B5 are set to empty strings and BI to F.
        GL.PutItemID(ASKText, "B0", "OK")
        GL.PutItemID(ASKText, "B1", "")
        GL.PutItemID(ASKText, "B2", "")
        GL.PutItemID(ASKText, "B3", "")
        GL.PutItemID(ASKText, "B4", "")
        GL.PutItemID(ASKText, "B5", "")
        GL.PutItemID(ASKText, "BI", "F")
        ' DollarStatus is set to 0 just before ASK and is not read again in this handler.
        DollarStatus = 0
        ASK()
        ' After the message, the rejected value is cleared and focus is returned to KA41, so the
        ' unknown cost type cannot stay in the field.
        KA41.Value = Nothing
        KA41.Focus()
    End Sub

    '****************************************************************
    '*** Sprung von Kostenart Spalte 4 auf die KAANZ der Spalte 4 ***
    '****************************************************************
    Private Sub KA42_Enter(sender As Object, e As EventArgs) Handles KA42.Enter
        ' Active colors mark the focused field; the Leave handler swaps them back to the display
        ' colors.
        KA42.Appearance.ForeColor = BAR.BAR_Global.FARBE_AKT_V
        KA42.Appearance.BackColor = BAR.BAR_Global.FARBE_AKT_H
        MyBase.iBS_SetStatusText("Kostenart der Spalte 4..")
        Me.Refresh()
        ' The search runs only for a nonblank value. Unlike the Leave check, a missing match here
        ' does nothing, so no message appears on entry.
        If Not GL.iBSStr(KA42.Value) = "" Then
            Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            rowEnumerator = KAANZ.Rows.GetEnumerator()

            While rowEnumerator.MoveNext()
                aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                ' Same comparison as in the Leave handlers: only the NUMMER cell is trimmed.
                If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA42.Value Then
                    aRow.Activated = True
                    aRow.Selected = True
                    ' Ends at the first match, leaving that row active and selected.
                    Exit Sub
                End If
            End While
        End If
    End Sub

    '*****************************************
    '*** Esc und DEL tasten-Abfrage im KA42 ***
    '*****************************************
    Private Sub KA42_KeyDown(sender As Object, e As KeyEventArgs) Handles KA42.KeyDown
        ' Up moves to KA41; Down and Enter move to KA43. Right, Left, PageDown, Home and End have
        ' empty cases and, like any key not listed, do nothing here.
        Select Case e.KeyValue
            Case Keys.Up
                KA41.Focus()
            Case Keys.Down
                KA43.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA43.Focus()
            ' Key value 127 clicks F7 through PerformClick, so F7's Click handler runs as if the
            ' button had been pressed.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    '*** Prüfen, ob die eingegebene Kostenart im KA42 vorhanden ist ***
    Private Sub KA42_Leave(sender As Object, e As EventArgs) Handles KA42.Leave
        KA42.Appearance.ForeColor = BAR.BAR_Global.FARBE_ANZ_V
        KA42.Appearance.BackColor = BAR.BAR_Global.FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        ' Same Nothing check as in KA41_Leave: a blank value leaves without searching, and a
        ' failing comparison blanks the field.
        Try
            If KA42.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA42.Value = ""
            Exit Sub
        End Try

        Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        rowEnumerator = KAANZ.Rows.GetEnumerator()

        While rowEnumerator.MoveNext()
            aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
            ' First row whose trimmed NUMMER equals the entry wins, and the handler ends there.
            If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA42.Value Then
                aRow.Activated = True
                aRow.Selected = True
                Exit Sub
            End If
        End While

        ' No match: the same message as for KA41, this time naming the value entered in KA42.
        ASKText = ""
        GL.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA42.Value & "' ist nicht vorhanden!")
        GL.PutItemID(ASKText, "T1", "")
        GL.PutItemID(ASKText, "T2", "")
        GL.PutItemID(ASKText, "T3", "")
        GL.PutItemID(ASKText, "T4", "")
        GL.PutItemID(ASKText, "T5", "")
        GL.PutItemID(ASKText, "B0", "OK")
        GL.PutItemID(ASKText, "B1", "")
        GL.PutItemID(ASKText, "B2", "")
        GL.PutItemID(ASKText, "B3", "")
        GL.PutItemID(ASKText, "B4", "")
        GL.PutItemID(ASKText, "B5", "")
        GL.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' KA42 is blanked and refocused, so the user cannot move on with the unknown value still
        ' in it.
        KA42.Value = Nothing
        KA42.Focus()
    End Sub


    '****************************************************************
    '*** Sprung von Kostenart Spalte 5 auf die KAANZ der Spalte 4 ***
    '****************************************************************
    Private Sub KA43_Enter(sender As Object, e As EventArgs) Handles KA43.Enter
        ' Entering KA43 switches it to the active colors; KA43_Leave switches it back.
        KA43.Appearance.ForeColor = BAR.BAR_Global.FARBE_AKT_V
        KA43.Appearance.BackColor = BAR.BAR_Global.FARBE_AKT_H
        ' KA43, KA44 and KA45 show the same status text as KA42.
        MyBase.iBS_SetStatusText("Kostenart der Spalte 4..")
        Me.Refresh()
        ' Searches only for a nonblank value and, on entry, never shows a message when nothing
        ' matches.
        If Not GL.iBSStr(KA43.Value) = "" Then
            Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            rowEnumerator = KAANZ.Rows.GetEnumerator()

            While rowEnumerator.MoveNext()
                aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA43.Value Then
                    aRow.Activated = True
                    aRow.Selected = True
                    Exit Sub
                End If
            End While
        End If
    End Sub

    '*****************************************
    '*** Esc und DEL tasten-Abfrage im KA43 ***
    '*****************************************
    Private Sub KA43_KeyDown(sender As Object, e As KeyEventArgs) Handles KA43.KeyDown
        ' Up goes back to KA42; Down and Enter go on to KA44. The other listed keys have empty
        ' cases and do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                KA42.Focus()
            Case Keys.Down
                KA44.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA44.Focus()
            ' As in KA42, key value 127 triggers F7's Click.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    '*** Prüfen, ob die eingegebene Kostenart im KA43 vorhanden ist ***
    Private Sub KA43_Leave(sender As Object, e As EventArgs) Handles KA43.Leave
        KA43.Appearance.ForeColor = BAR.BAR_Global.FARBE_ANZ_V
        KA43.Appearance.BackColor = BAR.BAR_Global.FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        ' A blank value exits without searching. If the comparison throws, the field becomes an
        ' empty string instead.
        Try
            If KA43.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA43.Value = ""
            Exit Sub
        End Try

        Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        rowEnumerator = KAANZ.Rows.GetEnumerator()

        While rowEnumerator.MoveNext()
            aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
            If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA43.Value Then
                aRow.Activated = True
                aRow.Selected = True
                Exit Sub
            End If
        End While

        ASKText = ""
        ' Reached only when the loop above found no row. The message repeats the entered KA43
        ' value.
        GL.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA43.Value & "' ist nicht vorhanden!")
        GL.PutItemID(ASKText, "T1", "")
        GL.PutItemID(ASKText, "T2", "")
        GL.PutItemID(ASKText, "T3", "")
        GL.PutItemID(ASKText, "T4", "")
        GL.PutItemID(ASKText, "T5", "")
        GL.PutItemID(ASKText, "B0", "OK")
        GL.PutItemID(ASKText, "B1", "")
        GL.PutItemID(ASKText, "B2", "")
        GL.PutItemID(ASKText, "B3", "")
        GL.PutItemID(ASKText, "B4", "")
        GL.PutItemID(ASKText, "B5", "")
        GL.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' The rejected value is cleared and focus returns to KA43.
        KA43.Value = Nothing
        KA43.Focus()
    End Sub

    '****************************************************************
    '*** Sprung von Kostenart Spalte 6  auf die KAANZ der Spalte 4 ***
    '****************************************************************
    Private Sub KA44_Enter(sender As Object, e As EventArgs) Handles KA44.Enter
        ' Same entry behavior as KA42 and KA43: active colors first, then an optional grid jump.
        KA44.Appearance.ForeColor = BAR.BAR_Global.FARBE_AKT_V
        KA44.Appearance.BackColor = BAR.BAR_Global.FARBE_AKT_H
        MyBase.iBS_SetStatusText("Kostenart der Spalte 4..")
        Me.Refresh()
        ' Empty or blank values skip the search, so the grid keeps its current active row.
        If Not GL.iBSStr(KA44.Value) = "" Then
            Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            rowEnumerator = KAANZ.Rows.GetEnumerator()

            While rowEnumerator.MoveNext()
                aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA44.Value Then
                    aRow.Activated = True
                    aRow.Selected = True
                    Exit Sub
                End If
            End While
        End If
    End Sub

    '*****************************************
    '*** Esc und DEL tasten-Abfrage im KA44 ***
    '*****************************************
    Private Sub KA44_KeyDown(sender As Object, e As KeyEventArgs) Handles KA44.KeyDown
        ' Up goes to KA43; Down and Enter go to KA45. Other keys, listed or not, have no effect
        ' here.
        Select Case e.KeyValue
            Case Keys.Up
                KA43.Focus()
            Case Keys.Down
                KA45.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA45.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    '*** Prüfen, ob die eingegebene Kostenart im KA44 vorhanden ist ***
    Private Sub KA44_Leave(sender As Object, e As EventArgs) Handles KA44.Leave
        KA44.Appearance.ForeColor = BAR.BAR_Global.FARBE_ANZ_V
        KA44.Appearance.BackColor = BAR.BAR_Global.FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            ' Blank values and values whose comparison throws end the check without a message.
            If KA44.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA44.Value = ""
            Exit Sub
        End Try

        Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        rowEnumerator = KAANZ.Rows.GetEnumerator()

        While rowEnumerator.MoveNext()
            aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
            If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA44.Value Then
                aRow.Activated = True
                aRow.Selected = True
                Exit Sub
            End If
        End While

        ASKText = ""
        ' Message for an unknown KA44 value, built the same way as for KA41.
        GL.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA44.Value & "' ist nicht vorhanden!")
        GL.PutItemID(ASKText, "T1", "")
        GL.PutItemID(ASKText, "T2", "")
        GL.PutItemID(ASKText, "T3", "")
        GL.PutItemID(ASKText, "T4", "")
        GL.PutItemID(ASKText, "T5", "")
        GL.PutItemID(ASKText, "B0", "OK")
        GL.PutItemID(ASKText, "B1", "")
        GL.PutItemID(ASKText, "B2", "")
        GL.PutItemID(ASKText, "B3", "")
        GL.PutItemID(ASKText, "B4", "")
        GL.PutItemID(ASKText, "B5", "")
        GL.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' Clearing and refocusing keep KA44 from holding a value that has no NUMMER row.
        KA44.Value = Nothing
        KA44.Focus()
    End Sub

    '****************************************************************
    '*** Sprung von Kostenart Spalte 7  auf die KAANZ der Spalte 4 ***
    '****************************************************************
    Private Sub KA45_Enter(sender As Object, e As EventArgs) Handles KA45.Enter
        ' Entering KA45 uses the same active colors and the same status text as KA44.
        KA45.Appearance.ForeColor = BAR.BAR_Global.FARBE_AKT_V
        KA45.Appearance.BackColor = BAR.BAR_Global.FARBE_AKT_H
        MyBase.iBS_SetStatusText("Kostenart der Spalte 4..")
        Me.Refresh()
        ' As in the other Enter handlers, only a nonblank value leads to the grid search.
        If Not GL.iBSStr(KA45.Value) = "" Then
            Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            rowEnumerator = KAANZ.Rows.GetEnumerator()

            While rowEnumerator.MoveNext()
                aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA45.Value Then
                    aRow.Activated = True
                    aRow.Selected = True
                    Exit Sub
                End If
            End While
        End If
    End Sub

    '*****************************************
    '*** Esc und DEL tasten-Abfrage im KA45 ***
    '*****************************************
    Private Sub KA45_KeyDown(sender As Object, e As KeyEventArgs) Handles KA45.KeyDown
        ' Down and Enter leave this group of fields and go to KA51; Up returns to KA44.
        Select Case e.KeyValue
            Case Keys.Up
                KA44.Focus()
            Case Keys.Down
                KA51.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA51.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    '*** Prüfen, ob die eingegebene Kostenart im KA45 vorhanden ist ***
    Private Sub KA45_Leave(sender As Object, e As EventArgs) Handles KA45.Leave
        KA45.Appearance.ForeColor = BAR.BAR_Global.FARBE_ANZ_V
        KA45.Appearance.BackColor = BAR.BAR_Global.FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            ' A blank value leaves the check without a message, and a failing comparison blanks
            ' KA45.
            If KA45.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA45.Value = ""
            Exit Sub
        End Try

        Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        rowEnumerator = KAANZ.Rows.GetEnumerator()

        While rowEnumerator.MoveNext()
            aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
            If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA45.Value Then
                aRow.Activated = True
                aRow.Selected = True
                Exit Sub
            End If
        End While

        ASKText = ""
        ' The KA45 value is shown inside the message when no grid row has that NUMMER.
        GL.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA45.Value & "' ist nicht vorhanden!")
        GL.PutItemID(ASKText, "T1", "")
        GL.PutItemID(ASKText, "T2", "")
        GL.PutItemID(ASKText, "T3", "")
        GL.PutItemID(ASKText, "T4", "")
        GL.PutItemID(ASKText, "T5", "")
        GL.PutItemID(ASKText, "B0", "OK")
        GL.PutItemID(ASKText, "B1", "")
        GL.PutItemID(ASKText, "B2", "")
        GL.PutItemID(ASKText, "B3", "")
        GL.PutItemID(ASKText, "B4", "")
        GL.PutItemID(ASKText, "B5", "")
        GL.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' After the message, KA45 is blank again and keeps the focus.
        KA45.Value = Nothing
        KA45.Focus()
    End Sub

    '****************************************************************
    '*** Sprung von Kostenart Spalte 8  auf die KAANZ der Spalte 5 ***
    '****************************************************************
    Private Sub KA51_Enter(sender As Object, e As EventArgs) Handles KA51.Enter
        ' KA51 starts the next group: same active colors, but its own status text.
        KA51.Appearance.ForeColor = BAR.BAR_Global.FARBE_AKT_V
        KA51.Appearance.BackColor = BAR.BAR_Global.FARBE_AKT_H
        MyBase.iBS_SetStatusText("Kostenart der Spalte 5..")
        Me.Refresh()
        ' The search is the same loop as in the other Enter handlers; a nonblank value with no
        ' matching row simply leaves the grid unchanged.
        If Not GL.iBSStr(KA51.Value) = "" Then
            Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            rowEnumerator = KAANZ.Rows.GetEnumerator()

            While rowEnumerator.MoveNext()
                aRow = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                If GL.iBSStr(aRow.Cells("NUMMER").Value).Trim = KA51.Value Then
                    aRow.Activated = True
                    aRow.Selected = True
                    Exit Sub
                End If
            End While
        End If
    End Sub

    '*****************************************
    '*** Esc und DEL tasten-Abfrage im KA51 ***
    '*****************************************
    Private Sub KA51_KeyDown(sender As Object, e As KeyEventArgs) Handles KA51.KeyDown
        ' Up goes back to KA45, the last field of the previous group; Down and Enter go on to
        ' KA52. Key value 127 again clicks F7.
        Select Case e.KeyValue
            Case Keys.Up
                KA45.Focus()
            Case Keys.Down
                KA52.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA52.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

End Class
