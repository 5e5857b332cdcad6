' Handles focus, keys and validation for the cost-type input fields KA11 to KA15 and KA21, which
' are checked against the rows of the KAANZ grid. Entering a field highlights it, sets a status
' text and selects the first grid row whose trimmed NUMMER equals the field's value. Up, Down and
' Enter move focus along a fixed chain: CB_IST_SFA, KA11, KA12, KA13, KA14, KA15, KA21. Leaving a
' field restores the display colors and searches the grid again. When no row matches, a one-button
' message is built into the shared ASKText, shown through ASK, and the field is cleared and
' refocused. Option Strict Off is needed because the fields' Value is compared late-bound with
' Nothing and with strings.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports GL.GLMODULE
Imports GL.UFMODULE
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Clears the status text and sets CB_IST_MAS, not the combo being left, to opaque light gray
    ''' (alpha 255, RGB 240,240,240).
    ''' </summary>
    Private Sub CB_IST_SFA_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CB_IST_SFA.Leave
        iBS_SetStatusText("")
        CB_IST_MAS.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' Switches to the active colors and repaints before searching, so the highlight shows even
    ''' while a long grid is scanned.
    ''' </summary>
    Private Sub KA11_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA11.Enter
        KA11.Appearance.ForeColor = FARBE_AKT_V
        KA11.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 1..")
        Me.Refresh()
        ' An empty field skips the search and leaves the grid's current selection as it is.
        If iBSStr(KA11.Value) <> "" Then

            Dim row As UltraGridRow
            For Each row In KAANZ.Rows
                ' Only the cell side is trimmed, so the cell "4711  " matches the entry "4711",
                ' but the entry " 4711" matches nothing.
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA11.Value Then
                    row.Activated = True
                    row.Selected = True
                    ' Stops at the first match, so later rows with the same NUMMER are never
                    ' selected.
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Only Up, Down, Enter and F16 do anything. The other listed keys fall through with no action,
    ''' and e.Handled is never set, so the control's default key handling still runs.
    ''' </summary>
    Private Sub KA11_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA11.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_IST_SFA.Focus()
            Case Keys.Down
                KA12.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA12.Focus()
            ' F16 acts as a shortcut for clicking F7, the same in every field of the chain.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colors before validating, so a field that fails validation is shown in
    ''' display colors until it gets focus again.
    ''' </summary>
    Private Sub KA11_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA11.Leave

        KA11.Appearance.ForeColor = FARBE_ANZ_V
        KA11.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            ' An empty field is accepted without a grid check. If the late-bound comparison throws
            ' for the value's type, the catch clears the field to "" and also skips validation.
            If KA11.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA11.Value = ""
            Exit Sub
        End Try

        Dim row As UltraGridRow
        ' On a match the row is activated and selected, and the method returns without any
        ' message. Reaching the code after the loop therefore means the entry is unknown.
        For Each row In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA11.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next

        ' ASKText is reset first so no keys from an earlier message carry over. T0 holds the only
        ' text line, and B0 "OK" is the only labelled button. T1 to T5 and B1 to B5 are written as
        ' empty strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA11.Value & "' ist nicht vorhanden!")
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
        ' DollarStatus is set to 0 right before ASK, in the same order in every Leave handler
        ' here.
        DollarStatus = 0
        ASK()
        ' Clearing the value and pulling focus back keeps the user in this field until a valid
        ' entry or an empty value is given. On re-entry the empty value skips the grid search.
        KA11.Value = Nothing
        KA11.Focus()
    End Sub

    ''' <summary>
    ''' Works like KA11_Enter, including the status text for column 1.
    ''' </summary>
    Private Sub KA12_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA12.Enter
        KA12.Appearance.ForeColor = FARBE_AKT_V
        KA12.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 1..")
        Me.Refresh()
        If iBSStr(KA12.Value) <> "" Then

            Dim row As UltraGridRow
            For Each row In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA12.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Middle link of the chain: Up goes back to KA11, while Down and Enter go on to KA13.
    ''' </summary>
    Private Sub KA12_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA12.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA11.Focus()
            Case Keys.Down
                KA13.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA13.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Works like KA11_Leave: an empty value passes, a NUMMER match selects the row, and an unknown
    ''' value triggers the message, then clears the field and refocuses it.
    ''' </summary>
    Private Sub KA12_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA12.Leave

        KA12.Appearance.ForeColor = FARBE_ANZ_V
        KA12.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA12.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA12.Value = ""
            Exit Sub
        End Try

        Dim row As UltraGridRow
        For Each row In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA12.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA12.Value & "' ist nicht vorhanden!")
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
        KA12.Value = Nothing
        KA12.Focus()
    End Sub

    ''' <summary>
    ''' Works like KA11_Enter for KA13, with the same column 1 status text.
    ''' </summary>
    Private Sub KA13_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA13.Enter
        KA13.Appearance.ForeColor = FARBE_AKT_V
        KA13.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 1..")
        Me.Refresh()
        If iBSStr(KA13.Value) <> "" Then

            Dim row As UltraGridRow
            For Each row In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA13.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Up returns to KA12, while Down and Enter advance to KA14.
    ''' </summary>
    Private Sub KA13_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA13.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA12.Focus()
            Case Keys.Down
                KA14.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA14.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Works like KA11_Leave for KA13. The message quotes the raw entry, so an unmatched "12"
    ''' produces "Die eingegebene Kostenart '12' ist nicht vorhanden!".
    ''' </summary>
    Private Sub KA13_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA13.Leave

        KA13.Appearance.ForeColor = FARBE_ANZ_V
        KA13.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA13.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA13.Value = ""
            Exit Sub
        End Try

        Dim row As UltraGridRow
        For Each row In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA13.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA13.Value & "' ist nicht vorhanden!")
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
        KA13.Value = Nothing
        KA13.Focus()
    End Sub

    ''' <summary>
    ''' Works like KA11_Enter for KA14.
    ''' </summary>
    Private Sub KA14_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA14.Enter
        KA14.Appearance.ForeColor = FARBE_AKT_V
        KA14.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 1..")
        Me.Refresh()
        If iBSStr(KA14.Value) <> "" Then

            Dim row As UltraGridRow
            For Each row In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA14.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Up returns to KA13, while Down and Enter advance to KA15.
    ''' </summary>
    Private Sub KA14_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA14.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA13.Focus()
            Case Keys.Down
                KA15.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA15.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Works like KA11_Leave for KA14, with the same empty check, grid search, message, clear and
    ''' refocus.
    ''' </summary>
    Private Sub KA14_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA14.Leave

        KA14.Appearance.ForeColor = FARBE_ANZ_V
        KA14.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA14.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA14.Value = ""
            Exit Sub
        End Try

        Dim row As UltraGridRow
        For Each row In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA14.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA14.Value & "' ist nicht vorhanden!")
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
        KA14.Value = Nothing
        KA14.Focus()
    End Sub

    ''' <summary>
    ''' Works like KA11_Enter for KA15, the last field that shows the column 1 status text.
    ''' </summary>
    Private Sub KA15_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA15.Enter
        KA15.Appearance.ForeColor = FARBE_AKT_V
        KA15.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 1..")
        Me.Refresh()
        If iBSStr(KA15.Value) <> "" Then

            Dim row As UltraGridRow
            For Each row In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA15.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Down and Enter cross from the last column 1 field to KA21, the first column 2 field. Up
    ''' returns to KA14.
    ''' </summary>
    Private Sub KA15_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA15.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA14.Focus()
            Case Keys.Down
                KA21.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KA21.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Works like KA11_Leave for KA15. A failed check refocuses KA15 rather than letting focus move
    ''' on to KA21.
    ''' </summary>
    Private Sub KA15_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA15.Leave

        KA15.Appearance.ForeColor = FARBE_ANZ_V
        KA15.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA15.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA15.Value = ""
            Exit Sub
        End Try

        Dim row As UltraGridRow
        For Each row In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA15.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA15.Value & "' ist nicht vorhanden!")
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
        KA15.Value = Nothing
        KA15.Focus()
    End Sub

    ''' <summary>
    ''' Same highlight and grid lookup as the column 1 fields, but the status text names column 2.
    ''' </summary>
    Private Sub KA21_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA21.Enter
        KA21.Appearance.ForeColor = FARBE_AKT_V
        KA21.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 2..")
        Me.Refresh()
        If iBSStr(KA21.Value) <> "" Then

            Dim row As UltraGridRow
            For Each row In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA21.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

End Class
