' Checks the cost-type entry fields KA51 to KA55 and KA61 against the grid KAANZ and moves focus
' between them. On enter, a field takes the active colours and shows a status hint; if it already
' holds a value, the first grid row whose trimmed NUMMER equals that value is activated and
' selected. Up, Down and Enter move focus along the chain KA51, KA52 … KA55, KA61, KA62, and F16
' clicks the F7 button. On leave, the field gets its display colours back and the status text is
' cleared. A value that matches no grid row builds a one-button prompt in the shared ASKText,
' resets DollarStatus and calls ASK, then the field is emptied and gets focus back.
Imports GL

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Leaving validates the value: an empty value passes, a value found in the NUMMER column
    ''' selects that row, and any other value is rejected with a prompt and then cleared.
    ''' </summary>
    Private Sub KA51_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA51.Leave
        ' Colours and status text are reset before any check, so this happens whether the value
        ' passes or fails.
        KA51.Appearance.ForeColor = FARBE_ANZ_V
        KA51.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Repaint now so the colour change shows before the grid scan and the prompt.
        Refresh()
        Try
            ' Under VB comparison rules an empty string equals Nothing, so an empty field also
            ' leaves here without a check.
            If KA51.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            ' If the comparison itself throws for the current value, the field is set to an empty
            ' string and the handler ends without searching the grid.
            KA51.Value = ""
            Exit Sub
        End Try

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' A linear scan in grid order, where the first match wins. Only the cell side is trimmed,
        ' so cell "4711 " matches input "4711", but input " 4711" matches no row.
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
        While enumerator.MoveNext()
            row = enumerator.Current
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA51.Value Then
                ' A match makes the row active and selected and ends the handler. The prompt below
                ' is therefore reached only when no row matched, which includes an empty grid.
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        End While
        ' The prompt is built item by item, starting from an empty ASKText. T0 carries the message
        ' with the rejected value, T1 to T5 and B1 to B5 are set empty, B0 is the only button
        ' (OK), and BI is set to F.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA51.Value & "' ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        ' DollarStatus is set to 0, and ASK is called only after every item of ASKText is in
        ' place.
        DollarStatus = 0
        ASK()
        ' The rejected value is discarded and focus goes back to the field, so the next leave
        ' starts from an empty value and passes the Nothing check.
        KA51.Value = Nothing
        KA51.Focus()
    End Sub

    ''' <summary>
    ''' Entering switches KA52 to the active colours and a status hint, then preselects its grid
    ''' row. Unlike on leave, a value with no matching row is ignored silently here.
    ''' </summary>
    Private Sub KA52_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA52.Enter
        KA52.Appearance.ForeColor = FARBE_AKT_V
        KA52.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 5..")
        Refresh()

        ' F7-Fenster Positionieren

        If iBSStr(KA52.Value) <> "" Then
            ' Aktive Zeile filtern
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' This is the same first-match scan as on leave. When nothing matches, no row is
            ' touched and the previously active row stays as it was.
            Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
            While enumerator.MoveNext()
                row = enumerator.Current
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA52.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit Sub
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' Up returns to KA51, Down and Enter go on to KA53, and F16 acts as a click on F7. Right,
    ''' Left, PageDown, Home and End are matched but do nothing. Because e.Handled is never set,
    ''' every key still gets the control's default handling.
    ''' </summary>
    Private Sub KA52_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA52.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA51.Focus()
            Case Keys.Down
                KA53.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA53.Focus()
            Case Keys.F16
                ' PerformClick runs the F7 button's click handling, so the key and the button
                ' share one path.
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as for KA51: an empty value passes, a known cost type selects its row, and
    ''' an unknown one triggers the prompt and is cleared, with focus returned to KA52.
    ''' </summary>
    Private Sub KA52_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA52.Leave
        KA52.Appearance.ForeColor = FARBE_ANZ_V
        KA52.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            ' For example, a value of "" ends the handler here, while "12" goes on to the grid
            ' scan.
            If KA52.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA52.Value = ""
            Exit Sub
        End Try

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' With rows whose NUMMER is "10" and "12", input "12" activates the second row. Input "13"
        ' passes both rows and falls through to the prompt.
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
        While enumerator.MoveNext()
            row = enumerator.Current
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA52.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        End While
        ASKText = ""
        ' The rejected value is quoted inside the T0 text.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA52.Value & "' ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' Clearing only after ASK returns keeps the value visible in the message, but not in the
        ' field.
        KA52.Value = Nothing
        KA52.Focus()
    End Sub

    ''' <summary>
    ''' KA53 enters like KA52: FARBE_AKT_V becomes the foreground and FARBE_AKT_H the background.
    ''' </summary>
    Private Sub KA53_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA53.Enter
        KA53.Appearance.ForeColor = FARBE_AKT_V
        KA53.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 5..")
        Refresh()

        ' F7-Fenster Positionieren

        If iBSStr(KA53.Value) <> "" Then
            ' Aktive Zeile filtern
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' If several rows trim to the same NUMMER, only the first one in grid order is
            ' activated.
            Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
            While enumerator.MoveNext()
                row = enumerator.Current
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA53.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit Sub
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' Up goes to KA52, Down or Enter to KA54, and F16 to the F7 button.
    ''' </summary>
    Private Sub KA53_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA53.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA52.Focus()
            Case Keys.Down
                KA54.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA54.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' KA53 follows the same leave steps as the other fields. Because each field has its own copy
    ''' of the match rule and prompt text, a change must be repeated in every leave handler.
    ''' </summary>
    Private Sub KA53_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA53.Leave
        KA53.Appearance.ForeColor = FARBE_ANZ_V
        KA53.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA53.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA53.Value = ""
            Exit Sub
        End Try

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
        While enumerator.MoveNext()
            row = enumerator.Current
            ' The cell value is turned into text by iBSStr before trimming, so a non-string NUMMER
            ' is compared by that text.
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA53.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        End While
        ' Of the thirteen items set below, only T0, B0 and BI are non-empty.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA53.Value & "' ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        KA53.Value = Nothing
        KA53.Focus()
    End Sub

    ''' <summary>
    ''' The scan runs only when iBSStr of KA54's value is non-empty. The comparison itself uses the
    ''' raw value.
    ''' </summary>
    Private Sub KA54_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA54.Enter
        KA54.Appearance.ForeColor = FARBE_AKT_V
        KA54.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 5..")
        Refresh()

        ' F7-Fenster Positionieren

        If iBSStr(KA54.Value) <> "" Then
            ' Aktive Zeile filtern
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
            While enumerator.MoveNext()
                row = enumerator.Current
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA54.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit Sub
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' Up goes to KA53, Down or Enter to KA55.
    ''' </summary>
    Private Sub KA54_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA54.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA53.Focus()
            Case Keys.Down
                KA55.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA55.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Leave validation for KA54; a rejected value leaves the field empty and focused.
    ''' </summary>
    Private Sub KA54_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA54.Leave
        KA54.Appearance.ForeColor = FARBE_ANZ_V
        KA54.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA54.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA54.Value = ""
            Exit Sub
        End Try

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
        While enumerator.MoveNext()
            row = enumerator.Current
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA54.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        End While
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA54.Value & "' ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        ' DollarStatus is reset right before ASK, as in every prompt in this class.
        DollarStatus = 0
        ASK()
        KA54.Value = Nothing
        KA54.Focus()
    End Sub

    ''' <summary>
    ''' KA55 enters with the same colours and hint text as KA52 to KA54.
    ''' </summary>
    Private Sub KA55_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA55.Enter
        KA55.Appearance.ForeColor = FARBE_AKT_V
        KA55.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 5..")
        Refresh()

        ' F7-Fenster Positionieren

        If iBSStr(KA55.Value) <> "" Then
            ' Aktive Zeile filtern
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
            While enumerator.MoveNext()
                row = enumerator.Current
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA55.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit Sub
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' Down and Enter leave the KA5x fields for KA61, and Up returns to KA54.
    ''' </summary>
    Private Sub KA55_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA55.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA54.Focus()
            Case Keys.Down
                KA61.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA61.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Leave validation for KA55, the last field checked on leave in this class.
    ''' </summary>
    Private Sub KA55_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA55.Leave
        KA55.Appearance.ForeColor = FARBE_ANZ_V
        KA55.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA55.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA55.Value = ""
            Exit Sub
        End Try

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
        While enumerator.MoveNext()
            row = enumerator.Current
            ' A row counts only if its trimmed NUMMER equals the value exactly, since there is no
            ' partial or case-insensitive match.
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA55.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        End While
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA55.Value & "' ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' Emptying and refocusing means that after the prompt KA55 can only be left empty or with
        ' a known cost type.
        KA55.Value = Nothing
        KA55.Focus()
    End Sub

    ''' <summary>
    ''' KA61 enters the same way as the KA5x fields, except that its status hint names column 6.
    ''' </summary>
    Private Sub KA61_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA61.Enter
        KA61.Appearance.ForeColor = FARBE_AKT_V
        KA61.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 6..")
        Refresh()

        ' F7-Fenster Positionieren

        If iBSStr(KA61.Value) <> "" Then
            ' Aktive Zeile filtern
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator = KAANZ.Rows.GetEnumerator()
            While enumerator.MoveNext()
                row = enumerator.Current
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA61.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit Sub
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' Up leads back to KA55 and Down or Enter on to KA62, joining KA55 and KA62 through KA61 in
    ''' one focus chain.
    ''' </summary>
    Private Sub KA61_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA61.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA55.Focus()
            Case Keys.Down
                KA62.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA62.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

End Class
