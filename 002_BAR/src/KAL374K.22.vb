' Handles focus, keyboard and validation for a column of cost-type entry fields (KA71 to KA75,
' then KA81) checked against the rows of the KAANZ grid. On entry a field takes the active colors
' and a status hint, and any value it already holds is located and selected in KAANZ. Up, Down and
' Enter move focus along the chain KA71, KA72, KA73, KA74, KA75, KA81, KA82. On leaving, a
' non-empty value must match a trimmed NUMMER cell in KAANZ; if none matches, a one-button message
' is built in ASKText and shown through ASK. The field is then cleared and takes focus again. All
' handlers share ASKText, DollarStatus and the color fields from the base form.
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time KA71 loses focus: it restores the display colors, then validates the entered
    ''' cost type against the KAANZ rows.
    ''' </summary>
    Private Sub KA71_Leave(sender As Object, e As EventArgs) Handles KA71.Leave
        KA71.Appearance.ForeColor = FARBE_ANZ_V
        KA71.Appearance.BackColor = FARBE_ANZ_H
        ' The status hint set on entry is cleared here, so it shows only while a field has focus.
        iBS_SetStatusText("")
        Refresh()
        Try
            ' An empty field ends the check with no lookup and no message; if the comparison
            ' itself throws, the Catch resets the field to an empty string and also stops.
            If KA71.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA71.Value = ""
            Exit Sub
        End Try
        ' A linear scan over the grid; the first row whose trimmed NUMMER equals the field value
        ' is activated and selected, and the handler stops there with the value left unchanged.
        For Each Row In KAANZ.Rows
            ' Only the grid cell text is trimmed; the field value is compared exactly as entered.
            If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA71.Value Then
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ' ASKText is emptied first so that items from an earlier prompt cannot carry over into
        ' this one.
        ASKText = ""
        ' T0 carries the only message line, with the rejected value embedded; T1 to T5 are set
        ' empty.
        GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA71.Value & "' ist nicht vorhanden!")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        ' B0 is the only button with a caption, so the prompt offers just OK.
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "F")
        ' DollarStatus is set to 0 right before ASK in every prompt in this file.
        DollarStatus = 0
        ASK()
        ' Clearing the value makes the next Leave stop at the empty check. For example, if 4711
        ' matches no NUMMER, the message appears, the field goes blank and takes focus back, and
        ' leaving it again while still blank brings no second message.
        KA71.Value = Nothing
        KA71.Focus()
    End Sub

    ''' <summary>
    ''' On entry KA72 takes the active colors and the hint, and any value it already holds is shown
    ''' by selecting its row in KAANZ.
    ''' </summary>
    Private Sub KA72_Enter(sender As Object, e As EventArgs) Handles KA72.Enter
        KA72.Appearance.ForeColor = FARBE_AKT_V
        KA72.Appearance.BackColor = FARBE_AKT_H
        ' KA72 to KA75 all show the hint for column 7; KA81 shows the one for column 8.
        iBS_SetStatusText("Kostenart der Spalte 7..")
        Refresh()
        ' An empty field skips the search, so the grid selection stays as it was.
        If GL.iBSStr(KA72.Value) <> "" Then
            For Each Row In KAANZ.Rows
                If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA72.Value Then
                    Row.Activated = True
                    Row.Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the previous field, and Down or Enter moves to the next one in the chain.
    ''' </summary>
    Private Sub KA72_KeyDown(sender As Object, e As KeyEventArgs) Handles KA72.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                KA71.Focus()
            Case 40 'DOWN
                KA73.Focus()
            ' Right, Left, Page Down, Home and End are listed without an action, so these keys do
            ' nothing extra here.
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'Pos 1
            Case 13 'Enter
                KA73.Focus()
            ' The key the code labels Del clicks the F7 button and runs whatever its Click handler
            ' does.
            Case 127 'Del
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub

    ''' <summary>
    ''' Same checks as KA71_Leave, applied to KA72: an empty value stops, a matching NUMMER row is
    ''' selected, and an unknown value brings the message, then clears the field and returns focus.
    ''' </summary>
    Private Sub KA72_Leave(sender As Object, e As EventArgs) Handles KA72.Leave
        KA72.Appearance.ForeColor = FARBE_ANZ_V
        KA72.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA72.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA72.Value = ""
            Exit Sub
        End Try
        For Each Row In KAANZ.Rows
            If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA72.Value Then
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA72.Value & "' ist nicht vorhanden!")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' Focus returns to KA72 itself, so an unknown value has to be corrected or removed before
        ' the user can move on.
        KA72.Value = Nothing
        KA72.Focus()
    End Sub

    ''' <summary>
    ''' Shows KA73's current value in the grid when the field gains focus.
    ''' </summary>
    Private Sub KA73_Enter(sender As Object, e As EventArgs) Handles KA73.Enter
        KA73.Appearance.ForeColor = FARBE_AKT_V
        KA73.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 7..")
        Refresh()
        If GL.iBSStr(KA73.Value) <> "" Then
            For Each Row In KAANZ.Rows
                If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA73.Value Then
                    Row.Activated = True
                    Row.Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' KA73 sits between KA72 above and KA74 below.
    ''' </summary>
    Private Sub KA73_KeyDown(sender As Object, e As KeyEventArgs) Handles KA73.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                KA72.Focus()
            Case 40 'DOWN
                KA74.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'Pos 1
            Case 13 'Enter
                KA74.Focus()
            Case 127 'Del
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub

    ''' <summary>
    ''' Validates KA73 in the same way when it loses focus.
    ''' </summary>
    Private Sub KA73_Leave(sender As Object, e As EventArgs) Handles KA73.Leave
        KA73.Appearance.ForeColor = FARBE_ANZ_V
        KA73.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA73.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA73.Value = ""
            Exit Sub
        End Try
        For Each Row In KAANZ.Rows
            If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA73.Value Then
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA73.Value & "' ist nicht vorhanden!")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' The cleared field takes focus again after the message.
        KA73.Value = Nothing
        KA73.Focus()
    End Sub

    ''' <summary>
    ''' Entry handling for KA74, using the same colors, hint and grid lookup as the fields before
    ''' it.
    ''' </summary>
    Private Sub KA74_Enter(sender As Object, e As EventArgs) Handles KA74.Enter
        KA74.Appearance.ForeColor = FARBE_AKT_V
        KA74.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 7..")
        Refresh()
        If GL.iBSStr(KA74.Value) <> "" Then
            For Each Row In KAANZ.Rows
                If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA74.Value Then
                    Row.Activated = True
                    Row.Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' KA74 sits between KA73 above and KA75 below.
    ''' </summary>
    Private Sub KA74_KeyDown(sender As Object, e As KeyEventArgs) Handles KA74.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                KA73.Focus()
            Case 40 'DOWN
                KA75.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'Pos 1
            Case 13 'Enter
                KA75.Focus()
            Case 127 'Del
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub

    ''' <summary>
    ''' Validates KA74 in the same way when it loses focus.
    ''' </summary>
    Private Sub KA74_Leave(sender As Object, e As EventArgs) Handles KA74.Leave
        KA74.Appearance.ForeColor = FARBE_ANZ_V
        KA74.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA74.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA74.Value = ""
            Exit Sub
        End Try
        For Each Row In KAANZ.Rows
            If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA74.Value Then
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA74.Value & "' ist nicht vorhanden!")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        KA74.Value = Nothing
        KA74.Focus()
    End Sub

    ''' <summary>
    ''' Entry handling for KA75, the last field that shows the column 7 hint.
    ''' </summary>
    Private Sub KA75_Enter(sender As Object, e As EventArgs) Handles KA75.Enter
        KA75.Appearance.ForeColor = FARBE_AKT_V
        KA75.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 7..")
        Refresh()
        If GL.iBSStr(KA75.Value) <> "" Then
            For Each Row In KAANZ.Rows
                If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA75.Value Then
                    Row.Activated = True
                    Row.Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Down and Enter leave the column 7 group here and continue at KA81; Up returns to KA74.
    ''' </summary>
    Private Sub KA75_KeyDown(sender As Object, e As KeyEventArgs) Handles KA75.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                KA74.Focus()
            Case 40 'DOWN
                KA81.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'Pos 1
            Case 13 'Enter
                KA81.Focus()
            Case 127 'Del
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub

    ''' <summary>
    ''' Validates KA75 in the same way when it loses focus.
    ''' </summary>
    Private Sub KA75_Leave(sender As Object, e As EventArgs) Handles KA75.Leave
        KA75.Appearance.ForeColor = FARBE_ANZ_V
        KA75.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If KA75.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA75.Value = ""
            Exit Sub
        End Try
        For Each Row In KAANZ.Rows
            If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA75.Value Then
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA75.Value & "' ist nicht vorhanden!")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        KA75.Value = Nothing
        KA75.Focus()
    End Sub

    ''' <summary>
    ''' KA81 begins the column 8 group; apart from the hint text, its entry handling matches the
    ''' column 7 fields.
    ''' </summary>
    Private Sub KA81_Enter(sender As Object, e As EventArgs) Handles KA81.Enter
        KA81.Appearance.ForeColor = FARBE_AKT_V
        KA81.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 8..")
        Refresh()
        If GL.iBSStr(KA81.Value) <> "" Then
            For Each Row In KAANZ.Rows
                If GL.iBSStr(Row.Cells("NUMMER").Value).Trim = KA81.Value Then
                    Row.Activated = True
                    Row.Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up leads back across the group boundary to KA75, while Down and Enter continue to KA82.
    ''' </summary>
    Private Sub KA81_KeyDown(sender As Object, e As KeyEventArgs) Handles KA81.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                KA75.Focus()
            Case 40 'DOWN
                KA82.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'Pos 1
            Case 13 'Enter
                KA82.Focus()
            Case 127 'Del
                ' Del here also clicks F7, the same as in every field above.
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub
End Class
