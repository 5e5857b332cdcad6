' Event handlers for the entry fields BPA1 to BPA5 and APA1, which take a position-type entry and
' keep it in step with the PAANZ grid. Entering a field switches it to the FARBE_AKT colours,
' shows a status hint and selects the grid row that matches any existing value. Leaving a field
' restores the FARBE_ANZ colours, clears the status text and passes the value to L_LESE_PA. A
' negative DollarStatus afterwards sends focus back to the emptied field; otherwise the matching
' row is selected. KeyDown handlers chain the fields with Up, Down and Enter.
Imports GL.GLModule
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each Leave handler in this class follows these steps, differing only in the field it reads
    ''' and the letter it passes to L_LESE_PA.
    ''' </summary>
    Private Sub BPA1_Leave(sender As Object, e As System.EventArgs) Handles BPA1.Leave
        BPA1.Appearance.ForeColor = FARBE_ANZ_V
        BPA1.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        ' An empty field ends the handler with no lookup, because a string equal to Nothing in
        ' VB's comparison includes the empty string. If the comparison itself throws, the field is
        ' reset to an empty string and the handler also ends.
        Try
            If BPA1.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BPA1.Value = ""
            Exit Sub
        End Try
        ' The value is passed twice, once converted through iBSInt and once unconverted, so
        ' L_LESE_PA receives both forms. "B" is passed for the BPA fields and "A" for APA1.
        L_LESE_PA(iBSInt(BPA1.Value), BPA1.Value, "B")
        ' The handler reads DollarStatus only after L_LESE_PA returns, so that call must come
        ' first. On a negative status the entry is cleared and focus is taken back, so the user
        ' cannot move on with a rejected value.
        If DollarStatus < 0 Then
            BPA1.Value = Nothing
            BPA1.Focus()
            Exit Sub
        End If

        ' A row matches when its PNR equals the field through iBSInt, or when its KUR text equals
        ' the trimmed field text. For example, " AB " in the field matches a KUR of "AB". Or does
        ' not short-circuit, so both sides are computed for each row. Only the first matching row
        ' is activated and selected.
        For Each zeile In PAANZ.Rows
            If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA1.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA1.Value).Trim Then
                zeile.Activated = True
                zeile.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter handlers colour the field as active and show the position-type hint in the status bar.
    ''' Refresh repaints the form at once so the change is visible before the grid search.
    ''' </summary>
    Private Sub BPA2_Enter(sender As Object, e As System.EventArgs) Handles BPA2.Enter
        BPA2.Appearance.ForeColor = FARBE_AKT_V
        BPA2.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Bedarfspositionsart.")
        Me.Refresh()
        ' With an empty field the grid selection is left as it is; otherwise the first row found
        ' by the same PNR-or-KUR rule used on Leave is activated.
        If iBSStr(BPA2.Value) <> "" Then
            For Each zeile In PAANZ.Rows
                If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA2.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA2.Value).Trim Then
                    zeile.Activated = True
                    zeile.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up moves to the previous field, and Down and Enter move to the next. F16 fires the F7
    ''' button's click. The other listed keys do nothing here.
    ''' </summary>
    Private Sub BPA2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BPA2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BPA1.Focus()
            Case Keys.Down
                BPA3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                BPA3.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same checks as BPA1_Leave, applied to BPA2 with the "B" lookup kind.
    ''' </summary>
    Private Sub BPA2_Leave(sender As Object, e As System.EventArgs) Handles BPA2.Leave
        BPA2.Appearance.ForeColor = FARBE_ANZ_V
        BPA2.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If BPA2.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BPA2.Value = ""
            Exit Sub
        End Try
        ' A negative DollarStatus after this call clears BPA2 and returns focus to it.
        L_LESE_PA(iBSInt(BPA2.Value), BPA2.Value, "B")
        If DollarStatus < 0 Then
            BPA2.Value = Nothing
            BPA2.Focus()
            Exit Sub
        End If

        For Each zeile In PAANZ.Rows
            If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA2.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA2.Value).Trim Then
                zeile.Activated = True
                zeile.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as BPA2_Enter, for BPA3.
    ''' </summary>
    Private Sub BPA3_Enter(sender As Object, e As System.EventArgs) Handles BPA3.Enter
        BPA3.Appearance.ForeColor = FARBE_AKT_V
        BPA3.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Bedarfspositionsart.")
        Me.Refresh()
        If iBSStr(BPA3.Value) <> "" Then
            For Each zeile In PAANZ.Rows
                If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA3.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA3.Value).Trim Then
                    zeile.Activated = True
                    zeile.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up returns to BPA2; Down and Enter go to BPA4; F16 clicks F7.
    ''' </summary>
    Private Sub BPA3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BPA3.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BPA2.Focus()
            Case Keys.Down
                BPA4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                BPA4.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation and row selection as the other BPA fields, for BPA3.
    ''' </summary>
    Private Sub BPA3_Leave(sender As Object, e As System.EventArgs) Handles BPA3.Leave
        BPA3.Appearance.ForeColor = FARBE_ANZ_V
        BPA3.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If BPA3.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BPA3.Value = ""
            Exit Sub
        End Try
        ' The "B" lookup kind is the same as for BPA1 to BPA5.
        L_LESE_PA(iBSInt(BPA3.Value), BPA3.Value, "B")
        If DollarStatus < 0 Then
            BPA3.Value = Nothing
            BPA3.Focus()
            Exit Sub
        End If

        For Each zeile In PAANZ.Rows
            If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA3.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA3.Value).Trim Then
                zeile.Activated = True
                zeile.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as the other BPA Enter handlers, for BPA4.
    ''' </summary>
    Private Sub BPA4_Enter(sender As Object, e As System.EventArgs) Handles BPA4.Enter
        BPA4.Appearance.ForeColor = FARBE_AKT_V
        BPA4.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Bedarfspositionsart.")
        Me.Refresh()
        If iBSStr(BPA4.Value) <> "" Then
            For Each zeile In PAANZ.Rows
                If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA4.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA4.Value).Trim Then
                    zeile.Activated = True
                    zeile.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up returns to BPA3; Down and Enter go to BPA5; F16 clicks F7.
    ''' </summary>
    Private Sub BPA4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BPA4.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BPA3.Focus()
            Case Keys.Down
                BPA5.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                BPA5.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation and row selection as the other BPA fields, for BPA4.
    ''' </summary>
    Private Sub BPA4_Leave(sender As Object, e As System.EventArgs) Handles BPA4.Leave
        BPA4.Appearance.ForeColor = FARBE_ANZ_V
        BPA4.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If BPA4.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BPA4.Value = ""
            Exit Sub
        End Try
        L_LESE_PA(iBSInt(BPA4.Value), BPA4.Value, "B")
        If DollarStatus < 0 Then
            BPA4.Value = Nothing
            BPA4.Focus()
            Exit Sub
        End If

        For Each zeile In PAANZ.Rows
            If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA4.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA4.Value).Trim Then
                zeile.Activated = True
                zeile.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as the other BPA Enter handlers, for BPA5.
    ''' </summary>
    Private Sub BPA5_Enter(sender As Object, e As System.EventArgs) Handles BPA5.Enter
        BPA5.Appearance.ForeColor = FARBE_AKT_V
        BPA5.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Bedarfspositionsart.")
        Me.Refresh()
        If iBSStr(BPA5.Value) <> "" Then
            For Each zeile In PAANZ.Rows
                If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA5.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA5.Value).Trim Then
                    zeile.Activated = True
                    zeile.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' BPA5 ends the BPA chain, so Down and Enter move on to APA1 rather than another BPA field. Up
    ''' returns to BPA4.
    ''' </summary>
    Private Sub BPA5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BPA5.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BPA4.Focus()
            Case Keys.Down
                APA1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                APA1.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation and row selection as the other BPA fields, for BPA5.
    ''' </summary>
    Private Sub BPA5_Leave(sender As Object, e As System.EventArgs) Handles BPA5.Leave
        BPA5.Appearance.ForeColor = FARBE_ANZ_V
        BPA5.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If BPA5.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BPA5.Value = ""
            Exit Sub
        End Try
        ' BPA5 is the last field passing "B"; APA1 below passes "A".
        L_LESE_PA(iBSInt(BPA5.Value), BPA5.Value, "B")
        If DollarStatus < 0 Then
            BPA5.Value = Nothing
            BPA5.Focus()
            Exit Sub
        End If

        For Each zeile In PAANZ.Rows
            If iBSInt(zeile.Cells("PNR").Value) = iBSInt(BPA5.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(BPA5.Value).Trim Then
                zeile.Activated = True
                zeile.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like the BPA Enter handlers, but the status hint names the alternative position type
    ''' instead.
    ''' </summary>
    Private Sub APA1_Enter(sender As Object, e As System.EventArgs) Handles APA1.Enter
        APA1.Appearance.ForeColor = FARBE_AKT_V
        APA1.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Alternativpositionsart.")
        Me.Refresh()
        If iBSStr(APA1.Value) <> "" Then
            For Each zeile In PAANZ.Rows
                If iBSInt(zeile.Cells("PNR").Value) = iBSInt(APA1.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(APA1.Value).Trim Then
                    zeile.Activated = True
                    zeile.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up goes back across the group boundary to BPA5; Down and Enter go to APA2; F16 clicks F7.
    ''' </summary>
    Private Sub APA1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles APA1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BPA5.Focus()
            Case Keys.Down
                APA2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                APA2.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same steps as the BPA Leave handlers; only the lookup kind passed to L_LESE_PA differs.
    ''' </summary>
    Private Sub APA1_Leave(sender As Object, e As System.EventArgs) Handles APA1.Leave
        APA1.Appearance.ForeColor = FARBE_ANZ_V
        APA1.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If APA1.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            APA1.Value = ""
            Exit Sub
        End Try
        ' "A" is passed here where the BPA fields pass "B". The grid match afterwards still uses
        ' the same PNR-or-KUR rule.
        L_LESE_PA(iBSInt(APA1.Value), APA1.Value, "A")
        If DollarStatus < 0 Then
            APA1.Value = Nothing
            APA1.Focus()
            Exit Sub
        End If

        ' When no row matches, the selection stays unchanged and the handler simply ends.
        For Each zeile In PAANZ.Rows
            If iBSInt(zeile.Cells("PNR").Value) = iBSInt(APA1.Value) Or iBSStr(zeile.Cells("KUR").Value) = iBSStr(APA1.Value).Trim Then
                zeile.Activated = True
                zeile.Selected = True
                Exit Sub
            End If
        Next
    End Sub

End Class
