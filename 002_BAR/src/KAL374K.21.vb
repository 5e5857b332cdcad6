' Drives focus, keyboard navigation and validation for a chain of cost-type entry fields (KA61 to
' KA65, then KA71) against the KAANZ grid. On entering a field, it gets the active colours and a
' status hint, and any value already in the field activates and selects the first grid row whose
' trimmed NUMMER cell equals it. On leaving, the display colours return and the value is looked up
' the same way. If no row matches, an OK-only message is built into the shared ASKText, shown
' through ASK, and the field is emptied and refocused. KeyDown handlers move Up and Down along the
' chain, and Return moves to the next field.
Imports GL
Imports Infragistics.Win

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Event procedures"

    ''' <summary>
    ''' Validates KA61 when focus leaves it. An empty field passes without a lookup, a matching grid
    ''' row is activated, and any other value is rejected with a message.
    ''' </summary>
    Private Sub KA61_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA61.Leave
        KA61.Appearance.ForeColor = FARBE_ANZ_V
        KA61.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Repaints the form so the restored colours and cleared status text show before the grid
        ' scan and any message.
        Me.Refresh()
        Try
            ' Comparing the field value with Nothing treats an empty value as Nothing, so a blank
            ' field leaves without validation. If the comparison throws, the field is set to ""
            ' and the scan below runs with that value.
            If KA61.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA61.Value = ""
        End Try
        ' Only the grid cell is trimmed, not the field value. With NUMMER "4711  " the field value
        ' "4711" matches, but "4711 " does not. The first matching row wins, so later duplicates
        ' are never selected.
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
            If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA61.Value Then
                ROW.Activated = True
                ROW.Selected = True
                Exit Sub
            End If
        Next ROW
        ' ASKText is emptied first so that PutItemID builds the message only from the items set
        ' below.
        ASKText = ""
        ' T0 carries the only text line, with the rejected value quoted. T1 to T5 stay empty.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA61.Value & "' ist nicht vorhanden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        ' B0 is the only button label given. B1 to B5 are set empty.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "F")
        ' DollarStatus is set to 0 right before every ASK call in these handlers.
        DollarStatus = 0
        ASK()
        ' Clearing the field and taking focus back keeps a value that is not in the grid from
        ' staying in the field. The user has to enter another value or leave the field blank.
        KA61.Value = Nothing
        KA61.Focus()
    End Sub

    ''' <summary>
    ''' Highlights KA62 and shows its status hint. If the field already holds a value, the matching
    ''' grid row is shown so the user sees the current choice.
    ''' </summary>
    Private Sub KA62_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA62.Enter
        KA62.Appearance.ForeColor = FARBE_AKT_V
        KA62.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 6..")
        Me.Refresh()
        ' Skips the scan for an empty field, so entering a blank field changes nothing in the
        ' grid.
        If iBSStr(KA62.Value) <> "" Then
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
                If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA62.Value Then
                    ROW.Activated = True
                    ROW.Selected = True
                    ' Stops at the first match and leaves the grid's other selection state as it
                    ' is.
                    Exit Sub
                End If
            Next ROW
        End If
    End Sub

    ''' <summary>
    ''' Up goes to KA61 and Down goes to KA63. Return also moves on to KA63.
    ''' </summary>
    Private Sub KA62_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA62.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA61.Focus()
            Case Keys.Down
                KA63.Focus()
            ' Right, Left, PageDown, Home and End are listed without actions, so these keys
            ' trigger no focus change here.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                KA63.Focus()
            ' Key value 127 triggers the F7 button's click handler, as if F7 were pressed.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same check as KA61_Leave, applied to KA62. It empties KA62 and keeps focus on it when the
    ''' value has no grid row.
    ''' </summary>
    Private Sub KA62_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA62.Leave
        KA62.Appearance.ForeColor = FARBE_ANZ_V
        KA62.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            ' A blank KA62 is accepted here without a lookup, the same rule as for KA61.
            If KA62.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA62.Value = ""
        End Try
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
            If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA62.Value Then
                ROW.Activated = True
                ROW.Selected = True
                Exit Sub
            End If
        Next ROW
        ' The message request is rebuilt from scratch. Its layout matches the one in KA61_Leave
        ' except that KA62's value is quoted.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA62.Value & "' ist nicht vorhanden!")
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
        ' After ASK returns, the rejected value is removed and focus goes back to KA62.
        KA62.Value = Nothing
        KA62.Focus()
    End Sub

    ''' <summary>
    ''' Works the same as KA62_Enter, but for KA63. The status hint text is the same as for KA62.
    ''' </summary>
    Private Sub KA63_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA63.Enter
        KA63.Appearance.ForeColor = FARBE_AKT_V
        KA63.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 6..")
        Me.Refresh()
        If iBSStr(KA63.Value) <> "" Then
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
                If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA63.Value Then
                    ROW.Activated = True
                    ROW.Selected = True
                    Exit Sub
                End If
            Next ROW
        End If
    End Sub

    ''' <summary>
    ''' KA63 sits between KA62 (Up) and KA64 (Down and Return).
    ''' </summary>
    Private Sub KA63_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA63.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA62.Focus()
            Case Keys.Down
                KA64.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                KA64.Focus()
            ' Key value 127 clicks F7 here too, as in every KeyDown handler of the chain.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Validates KA63 on leaving. It stops at the first matching grid row, or else shows the
    ''' not-found message and refocuses the emptied field.
    ''' </summary>
    Private Sub KA63_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA63.Leave
        KA63.Appearance.ForeColor = FARBE_ANZ_V
        KA63.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA63.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA63.Value = ""
        End Try
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
            If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA63.Value Then
                ROW.Activated = True
                ROW.Selected = True
                Exit Sub
            End If
        Next ROW
        ASKText = ""
        ' T0 quotes KA63's own value, so the message names the field the user just left.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA63.Value & "' ist nicht vorhanden!")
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
        KA63.Value = Nothing
        KA63.Focus()
    End Sub

    ''' <summary>
    ''' Works the same as KA62_Enter, but for KA64, with the same status hint text.
    ''' </summary>
    Private Sub KA64_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA64.Enter
        KA64.Appearance.ForeColor = FARBE_AKT_V
        KA64.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 6..")
        Me.Refresh()
        If iBSStr(KA64.Value) <> "" Then
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
                If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA64.Value Then
                    ROW.Activated = True
                    ROW.Selected = True
                    Exit Sub
                End If
            Next ROW
        End If
    End Sub

    ''' <summary>
    ''' KA64 sits between KA63 (Up) and KA65 (Down and Return).
    ''' </summary>
    Private Sub KA64_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA64.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA63.Focus()
            Case Keys.Down
                KA65.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                KA65.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Validates KA64 on leaving, using the same steps as the other Leave handlers.
    ''' </summary>
    Private Sub KA64_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA64.Leave
        KA64.Appearance.ForeColor = FARBE_ANZ_V
        KA64.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA64.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA64.Value = ""
        End Try
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
            If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA64.Value Then
                ROW.Activated = True
                ROW.Selected = True
                Exit Sub
            End If
        Next ROW
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA64.Value & "' ist nicht vorhanden!")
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
        ' Clearing the field before Focus means the Enter handler that follows finds a blank field
        ' and skips its grid scan.
        KA64.Value = Nothing
        KA64.Focus()
    End Sub

    ''' <summary>
    ''' Works the same as KA62_Enter, but for KA65, the last field that shows the column-6 hint.
    ''' </summary>
    Private Sub KA65_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA65.Enter
        KA65.Appearance.ForeColor = FARBE_AKT_V
        KA65.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 6..")
        Me.Refresh()
        If iBSStr(KA65.Value) <> "" Then
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
                If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA65.Value Then
                    ROW.Activated = True
                    ROW.Selected = True
                    Exit Sub
                End If
            Next ROW
        End If
    End Sub

    ''' <summary>
    ''' Down and Return leave the column-6 fields and go to KA71. Up goes back to KA64.
    ''' </summary>
    Private Sub KA65_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA65.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA64.Focus()
            Case Keys.Down
                KA71.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                KA71.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Validates KA65 on leaving, using the same steps as the other Leave handlers.
    ''' </summary>
    Private Sub KA65_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA65.Leave
        KA65.Appearance.ForeColor = FARBE_ANZ_V
        KA65.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA65.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA65.Value = ""
        End Try
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
            If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA65.Value Then
                ROW.Activated = True
                ROW.Selected = True
                Exit Sub
            End If
        Next ROW
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA65.Value & "' ist nicht vorhanden!")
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
        ' The rejected value is dropped and focus stays on KA65, so Down or Return does not reach
        ' KA71 until the field is blank or valid.
        KA65.Value = Nothing
        KA65.Focus()
    End Sub


    ''' <summary>
    ''' Works the same as KA62_Enter, but for KA71, with the hint for column 7.
    ''' </summary>
    Private Sub KA71_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA71.Enter
        KA71.Appearance.ForeColor = FARBE_AKT_V
        KA71.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 7..")
        Me.Refresh()
        If iBSStr(KA71.Value) <> "" Then
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.KAANZ.Rows
                If iBSStr(ROW.Cells.Item("NUMMER").Value).Trim = KA71.Value Then
                    ROW.Activated = True
                    ROW.Selected = True
                    Exit Sub
                End If
            Next ROW
        End If
    End Sub

    ''' <summary>
    ''' Up goes back across the group boundary to KA65. Down and Return go on to KA72.
    ''' </summary>
    Private Sub KA71_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA71.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA65.Focus()
            Case Keys.Down
                KA72.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                KA72.Focus()
            ' Key value 127 clicks F7, as in the column-6 fields.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
#End Region


End Class
