' Links the KAL374K entry fields NPA2 to NPA5 and EPA1 to EPA2 to the PAANZ grid, where a field
' value can match a row by number (PNR) or by short text (KUR). Entering a field paints it in the
' active colors, shows a status hint and moves the grid to the first matching row. Leaving a field
' restores the display colors and checks the value with L_LESE_PA. A negative DollarStatus after
' that check clears the field and puts focus back on it; otherwise the grid moves to the matching
' row again. Enter and the down arrow step forward through NPA3, NPA4, NPA5, EPA1, EPA2 and EPA3,
' the up arrow steps back one field, and the Entf key clicks F7.
Imports GL.GLModule

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Eigenschaft der Tabelle"
    ''' <summary>
    ''' Each leave handler runs the same steps in the same order: colors and status are reset, then
    ''' the empty check, then the L_LESE_PA check, then the grid search. The NPA fields pass "N" and
    ''' the EPA fields pass "E".
    ''' </summary>
    Private Sub NPA2_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NPA2.Leave
        Me.NPA2.Appearance.ForeColor = FARBE_ANZ_V
        Me.NPA2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' The repaint makes the inactive colors visible before the L_LESE_PA call and the grid
        ' search run.
        Me.Refresh()

        ' An empty field skips both the check and the grid search. If comparing the value with
        ' Nothing throws, the field is reset to an empty string and no lookup happens.
        Try
            If Me.NPA2.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.NPA2.Value = ""
            Exit Sub
        End Try

        ' The value is passed twice, once converted by iBSInt and once unconverted, which matches
        ' the two ways the search below compares rows. DollarStatus is read right after this call,
        ' so the check depends on that value being current.
        L_LESE_PA(iBSInt(Me.NPA2.Value), Me.NPA2.Value, "N")
        If DollarStatus < 0 Then
            ' The field is cleared before it is refocused, so leaving it again without typing
            ' stops at the empty check above and does not repeat the failed lookup.
            Me.NPA2.Value = Nothing
            Me.NPA2.Focus()
            Exit Sub
        End If
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Only the first match in grid order is activated and selected; later duplicates are never
        ' reached, and with no match the grid stays as it was. Example: if row A has KUR "7" and
        ' PNR 3 and row B comes later with PNR 7, a field holding 7 selects row A.
        For Each oRow In Me.PAANZ.Rows
            ' VB Or evaluates both comparisons on every row. Only the field text is trimmed here,
            ' not the KUR cell.
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA2.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA2.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Entering a field does not call L_LESE_PA, so a value that has not been checked can still
    ''' move the grid selection.
    ''' </summary>
    Private Sub NPA3_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NPA3.Enter
        Me.NPA3.Appearance.ForeColor = FARBE_AKT_V
        Me.NPA3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nachtragspositionsart.")
        Me.Refresh()

        ' An empty field leaves the current grid selection unchanged.
        If iBSStr(Me.NPA3.Value) = "" Then Exit Sub
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA3.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA3.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                ' Exit For ends the handler just as Exit Sub does in the leave handlers, because
                ' nothing follows the loop.
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Enter and the down arrow go to the next field, the up arrow goes to the previous one, and
    ''' Entf clicks F7. The other listed keys return without action, and e.Handled is never set, so
    ''' the control still processes every key normally.
    ''' </summary>
    Private Sub NPA3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NPA3.KeyDown
        Select Case e.KeyValue
            Case 127 'Entf
                ' PerformClick runs the button's own click handling exactly as a mouse click
                ' would.
                F7.PerformClick()
                Exit Sub
            Case 13 'Enter
                Me.NPA4.Focus()
                Exit Sub
            Case 35 'Ende
                ' End, the left and right arrows, Pos1 and Page-Down are caught only to leave this
                ' handler without moving focus.
                Exit Sub
            Case 40 'Pfeil unten
                Me.NPA4.Focus()
                Exit Sub
            Case 39 'Pfeil re
                Exit Sub
            Case 38 'Pfeil oben
                Me.NPA2.Focus()
                Exit Sub
            Case 37 'Pfeil li
                Exit Sub
            Case 36 'Pos1
                Exit Sub
            Case 34 'Page-Down
                Exit Sub
        End Select
    End Sub

    Private Sub NPA3_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NPA3.Leave
        Me.NPA3.Appearance.ForeColor = FARBE_ANZ_V
        Me.NPA3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If Me.NPA3.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.NPA3.Value = ""
            Exit Sub
        End Try

        ' A rejected code is cleared and the row search below is skipped.
        L_LESE_PA(iBSInt(Me.NPA3.Value), Me.NPA3.Value, "N")
        If DollarStatus < 0 Then
            ' Refocusing raises the Enter event, so NPA3_Enter paints the field in the active
            ' colors again and restores the status hint.
            Me.NPA3.Value = Nothing
            Me.NPA3.Focus()
            Exit Sub
        End If
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' This is the same first-match search as in NPA3_Enter, but it runs only after the value
        ' has passed L_LESE_PA.
        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA3.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA3.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' This mirrors NPA3_Enter: highlight, status hint, and a grid search that is skipped when the
    ''' field is empty.
    ''' </summary>
    Private Sub NPA4_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NPA4.Enter
        Me.NPA4.Appearance.ForeColor = FARBE_AKT_V
        Me.NPA4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nachtragspositionsart.")
        Me.Refresh()

        If iBSStr(Me.NPA4.Value) = "" Then Exit Sub
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA4.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA4.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit For
            End If
        Next

    End Sub

    Private Sub NPA4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NPA4.KeyDown
        Select Case e.KeyValue
            Case 127 'Entf
                F7.PerformClick()
                Exit Sub
            Case 13 'Enter
                ' Moving focus away raises NPA4_Leave, so the value is checked before the user
                ' reaches NPA5.
                Me.NPA5.Focus()
                Exit Sub
            Case 35 'Ende
                Exit Sub
            Case 40 'Pfeil unten
                Me.NPA5.Focus()
                Exit Sub
            Case 39 'Pfeil re
                Exit Sub
            Case 38 'Pfeil oben
                ' The up arrow goes back to NPA3 without any check of NPA4, apart from the one
                ' NPA4_Leave runs as focus moves.
                Me.NPA3.Focus()
                Exit Sub
            Case 37 'Pfeil li
                Exit Sub
            Case 36 'Pos1
                Exit Sub
            Case 34 'Page-Down
                Exit Sub
        End Select
    End Sub

    Private Sub NPA4_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NPA4.Leave
        Me.NPA4.Appearance.ForeColor = FARBE_ANZ_V
        Me.NPA4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If Me.NPA4.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.NPA4.Value = ""
            Exit Sub
        End Try

        ' The value is checked with "N" like the other NPA fields. A rejection clears NPA4 and
        ' keeps focus on it.
        L_LESE_PA(iBSInt(Me.NPA4.Value), Me.NPA4.Value, "N")
        If DollarStatus < 0 Then
            Me.NPA4.Value = Nothing
            Me.NPA4.Focus()
            Exit Sub
        End If
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            ' Any row with a matching PNR or trimmed KUR ends the search at the first hit.
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA4.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA4.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub NPA5_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NPA5.Enter
        Me.NPA5.Appearance.ForeColor = FARBE_AKT_V
        Me.NPA5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nachtragspositionsart.")
        Me.Refresh()

        ' A field with no value keeps the grid where it was.
        If iBSStr(Me.NPA5.Value) = "" Then Exit Sub
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA5.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA5.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit For
            End If
        Next

    End Sub

    Private Sub NPA5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NPA5.KeyDown
        Select Case e.KeyValue
            Case 127 'Entf
                F7.PerformClick()
                Exit Sub
            Case 13 'Enter
                ' NPA5 is the last NPA field, so Enter and the down arrow cross over to EPA1.
                Me.EPA1.Focus()
                Exit Sub
            Case 35 'Ende
                Exit Sub
            Case 40 'Pfeil unten
                Me.EPA1.Focus()
                Exit Sub
            Case 39 'Pfeil re
                Exit Sub
            Case 38 'Pfeil oben
                Me.NPA4.Focus()
                Exit Sub
            Case 37 'Pfeil li
                Exit Sub
            Case 36 'Pos1
                Exit Sub
            Case 34 'Page-Down
                Exit Sub
        End Select
    End Sub

    Private Sub NPA5_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NPA5.Leave
        Me.NPA5.Appearance.ForeColor = FARBE_ANZ_V
        Me.NPA5.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If Me.NPA5.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.NPA5.Value = ""
            Exit Sub
        End Try

        ' NPA5 is still checked with "N"; the switch to "E" starts at EPA1.
        L_LESE_PA(iBSInt(Me.NPA5.Value), Me.NPA5.Value, "N")
        If DollarStatus < 0 Then
            Me.NPA5.Value = Nothing
            Me.NPA5.Focus()
            Exit Sub
        End If
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' The search runs only for a value that L_LESE_PA accepted.
        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.NPA5.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.NPA5.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub EPA1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles EPA1.Enter
        Me.EPA1.Appearance.ForeColor = FARBE_AKT_V
        Me.EPA1.Appearance.BackColor = FARBE_AKT_H
        ' The EPA fields show a different status hint from the NPA fields but share the same grid
        ' search.
        iBS_SetStatusText("Positionsart Entfällt.")
        Me.Refresh()

        If iBSStr(Me.EPA1.Value) = "" Then Exit Sub
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.EPA1.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.EPA1.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit For
            End If
        Next
    End Sub

    Private Sub EPA1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles EPA1.KeyDown
        Select Case e.KeyValue
            Case 127 'Entf
                F7.PerformClick()
                Exit Sub
            Case 13 'Enter
                Me.EPA2.Focus()
                Exit Sub
            Case 35 'Ende
                Exit Sub
            Case 40 'Pfeil unten
                Me.EPA2.Focus()
                Exit Sub
            Case 39 'Pfeil re
                Exit Sub
            Case 38 'Pfeil oben
                ' The up arrow goes back across to NPA5, the last NPA field.
                Me.NPA5.Focus()
                Exit Sub
            Case 37 'Pfeil li
                Exit Sub
            Case 36 'Pos1
                Exit Sub
            Case 34 'Page-Down
                Exit Sub
        End Select
    End Sub

    Private Sub EPA1_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles EPA1.Leave
        Me.EPA1.Appearance.ForeColor = FARBE_ANZ_V
        Me.EPA1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If Me.EPA1.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.EPA1.Value = ""
            Exit Sub
        End Try

        ' EPA1 passes "E" to L_LESE_PA, so the check differs from the NPA fields only in this
        ' argument.
        L_LESE_PA(iBSInt(Me.EPA1.Value), Me.EPA1.Value, "E")
        If DollarStatus < 0 Then
            ' The rejected value is cleared and focus returns to EPA1, keeping the user there
            ' until an accepted or empty value is left.
            Me.EPA1.Value = Nothing
            Me.EPA1.Focus()
            Exit Sub
        End If
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.EPA1.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.EPA1.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub EPA2_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles EPA2.Enter
        Me.EPA2.Appearance.ForeColor = FARBE_AKT_V
        Me.EPA2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Positionsart Entfällt.")
        Me.Refresh()

        ' As in the other enter handlers, an empty EPA2 leaves the grid untouched.
        If iBSStr(Me.EPA2.Value) = "" Then Exit Sub
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.EPA2.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.EPA2.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit For
            End If
        Next

    End Sub

    Private Sub EPA2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles EPA2.KeyDown
        Select Case e.KeyValue
            Case 127 'Entf
                F7.PerformClick()
                Exit Sub
            Case 13 'Enter
                ' Enter and the down arrow move from EPA2 on to EPA3.
                Me.EPA3.Focus()
                Exit Sub
            Case 35 'Ende
                Exit Sub
            Case 40 'Pfeil unten
                Me.EPA3.Focus()
                Exit Sub
            Case 39 'Pfeil re
                Exit Sub
            Case 38 'Pfeil oben
                ' The up arrow returns to EPA1.
                Me.EPA1.Focus()
                Exit Sub
            Case 37 'Pfeil li
                Exit Sub
            Case 36 'Pos1
                Exit Sub
            Case 34 'Page-Down
                Exit Sub
        End Select
    End Sub

    Private Sub EPA2_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles EPA2.Leave
        Me.EPA2.Appearance.ForeColor = FARBE_ANZ_V
        Me.EPA2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If Me.EPA2.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.EPA2.Value = ""
            Exit Sub
        End Try

        ' EPA2 is checked with "E" like EPA1, and a rejection clears it and refocuses it.
        L_LESE_PA(iBSInt(Me.EPA2.Value), Me.EPA2.Value, "E")
        If DollarStatus < 0 Then
            Me.EPA2.Value = Nothing
            Me.EPA2.Focus()
            Exit Sub
        End If
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each oRow In Me.PAANZ.Rows
            ' A PNR match or a trimmed KUR match selects the first such row, and the handler
            ' returns there.
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(Me.EPA2.Value) Or iBSStr(oRow.Cells("KUR").Value) = iBSStr(Me.EPA2.Value).Trim Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Sub
            End If
        Next
    End Sub

#End Region

End Class
