' Drives the cost-type entry fields KA21 to KA25 and KA31 of the form: each field has handlers for
' focus entry, key presses and, for KA21 to KA25, leaving. Entering a field paints it in the
' active colours, shows a status hint and selects the grid row in KAANZ whose NUMMER matches the
' field's value. Leaving a field restores the display colours and checks the value against the
' same grid column. If no row matches, a message block is built in the shared ASKText and shown
' through ASK, and the field is cleared and refocused. Arrow and Return keys move focus along the
' chain KA15, KA21…KA25, KA31, KA32.
Option Explicit On


Imports System.Windows.Forms
Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Focus moves one field up or down the chain; Return behaves like the down arrow, so repeated
    ''' Return walks KA21 → KA22 → … → KA31.
    ''' </summary>
    Private Sub KA21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA21.KeyDown
        ' Cases with no statements do the same as an unlisted key: nothing. Because e.Handled is
        ' never set, every key still reaches the control's own default handling after this runs.
        Select Case e.KeyValue
            Case 38 '!Pfeil hoch
                KA15.Focus()
            Case 40 '!Pfeil runter
                KA22.Focus()
            Case 39 '!Pfeil rechts
            Case 37 '!Pfeil links
            Case 34 '!Bild runter
            Case 36 '!Pos1
            Case 13 '!Return
                KA22.Focus()
            ' Key value 127, marked Entf in its comment, fires the F7 button's Click handlers
            ' through PerformClick, as if the button had been clicked.
            Case 127 '!Entf
                F7.PerformClick()
            Case 35 '!Ende
        End Select
    End Sub

    ''' <summary>
    ''' Validates the value on leaving: a blank value passes, a value matching a NUMMER cell selects
    ''' that row, anything else gets an error message and is wiped.
    ''' </summary>
    Private Sub KA21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA21.Leave
        With KA21
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        Me.iBS_SetStatusText("")
        ' Refresh repaints at once, so the restored colours and cleared status show before any
        ' message box opens.
        Me.Refresh()
        Try
            ' Under VB's comparison rules a null value or an empty string equals Nothing, so a
            ' blank field exits here without touching the grid or showing a message.
            If KA21.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            ' If the comparison itself throws, the field is forced to an empty string and
            ' validation is skipped.
            KA21.Value = ""
            Exit Sub
        End Try
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            ' Only the cell text is trimmed, not the field value: a cell holding " 4711 " matches
            ' a field holding "4711", but a field holding "4711 " matches no row.
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA21.Value Then
                row.Activated = True
                row.Selected = True
                ' The first matching row wins and ends the handler, so with duplicate NUMMER
                ' values only the earliest row is activated and the error path is skipped.
                Exit Sub
            End If
        Next
        ' ASKText is emptied first and every slot T0–T5, B0–B5 and BI is written, so nothing from
        ' an earlier message carries over.
        ASKText = ""
        ' Only T0 carries text; it quotes the rejected value so the user sees what was typed.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA21.Value & "' ist nicht vorhanden!")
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
        Call ASK()
        ' Clearing the value before refocusing means the Enter handler then finds a blank field
        ' and skips its grid search, and a later Leave passes the blank check.
        KA21.Value = Nothing
        KA21.Focus()
    End Sub

    ''' <summary>
    ''' The active colours set here are undone by the matching Leave handler, which switches back to
    ''' the display colours.
    ''' </summary>
    Private Sub KA22_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA22.Enter
        With KA22
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        Me.iBS_SetStatusText("Kostenart der Spalte 2..")
        Me.Refresh()
        ' A blank field skips the search; otherwise the first row whose trimmed NUMMER equals the
        ' value is activated and selected, using the same comparison as the Leave check.
        If iBSStr(KA22.Value) <> "" Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA22.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same key map as KA21, one field further down: up goes to KA21, down and Return go to KA23.
    ''' </summary>
    Private Sub KA22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA22.KeyDown
        Select Case e.KeyValue
            Case 38 '!Pfeil hoch
                KA21.Focus()
            Case 40 '!Pfeil runter
                KA23.Focus()
            Case 39 '!Pfeil rechts
            Case 37 '!Pfeil links
            Case 34 '!Bild runter
            Case 36 '!Pos1
            Case 13 '!Return
                KA23.Focus()
            Case 127 '!Entf
                F7.PerformClick()
            Case 35 '!Ende
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as KA21 Leave, applied to KA22's value.
    ''' </summary>
    Private Sub KA22_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA22.Leave
        With KA22
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Try
            ' Blank check as in KA21 Leave: null or empty values end the handler here.
            If KA22.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA22.Value = ""
            Exit Sub
        End Try
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA22.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA22.Value & "' ist nicht vorhanden!")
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
        Call ASK()
        ' The field is wiped and refocused, so the user cannot move on with a cost type that has
        ' no grid row.
        KA22.Value = Nothing
        KA22.Focus()
    End Sub

    ''' <summary>
    ''' Highlights KA23 and preselects its grid row the same way KA22 Enter does, with the same
    ''' status text.
    ''' </summary>
    Private Sub KA23_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA23.Enter
        With KA23
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        Me.iBS_SetStatusText("Kostenart der Spalte 2..")
        Me.Refresh()
        If iBSStr(KA23.Value) <> "" Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA23.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to KA22; down and Return go on to KA24.
    ''' </summary>
    Private Sub KA23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA23.KeyDown
        Select Case e.KeyValue
            Case 38 '!Pfeil hoch
                KA22.Focus()
            Case 40 '!Pfeil runter
                KA24.Focus()
            Case 39 '!Pfeil rechts
            Case 37 '!Pfeil links
            Case 34 '!Bild runter
            Case 36 '!Pos1
            Case 13 '!Return
                KA24.Focus()
            Case 127 '!Entf
                F7.PerformClick()
            Case 35 '!Ende
        End Select
    End Sub

    ''' <summary>
    ''' Same leave check as the fields above, applied to KA23.
    ''' </summary>
    Private Sub KA23_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA23.Leave
        With KA23
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA23.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA23.Value = ""
            Exit Sub
        End Try
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            ' Exact, case-sensitive string equality against the untrimmed field value decides the
            ' match.
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA23.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA23.Value & "' ist nicht vorhanden!")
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
        Call ASK()
        KA23.Value = Nothing
        KA23.Focus()
    End Sub

    ''' <summary>
    ''' Highlights KA24 and preselects its row in KAANZ when the field already holds a value.
    ''' </summary>
    Private Sub KA24_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA24.Enter
        With KA24
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        Me.iBS_SetStatusText("Kostenart der Spalte 2..")
        Me.Refresh()
        If iBSStr(KA24.Value) <> "" Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA24.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up goes to KA23; down and Return to KA25.
    ''' </summary>
    Private Sub KA24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA24.KeyDown
        Select Case e.KeyValue
            Case 38 '!Pfeil hoch
                KA23.Focus()
            Case 40 '!Pfeil runter
                KA25.Focus()
            Case 39 '!Pfeil rechts
            Case 37 '!Pfeil links
            Case 34 '!Bild runter
            Case 36 '!Pos1
            Case 13 '!Return
                KA25.Focus()
            Case 127 '!Entf
                F7.PerformClick()
            Case 35 '!Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave check for KA24; an unknown value triggers the same single-button message.
    ''' </summary>
    Private Sub KA24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA24.Leave
        With KA24
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA24.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA24.Value = ""
            Exit Sub
        End Try
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA24.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA24.Value & "' ist nicht vorhanden!")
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
        Call ASK()
        KA24.Value = Nothing
        KA24.Focus()
    End Sub

    ''' <summary>
    ''' Highlights KA25 and preselects its row in KAANZ.
    ''' </summary>
    Private Sub KA25_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA25.Enter
        With KA25
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        Me.iBS_SetStatusText("Kostenart der Spalte 2..")
        Me.Refresh()
        If iBSStr(KA25.Value) <> "" Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA25.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' KA25 is the last field of this group: down and Return jump to KA31, the first field of the
    ''' next group.
    ''' </summary>
    Private Sub KA25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA25.KeyDown
        Select Case e.KeyValue
            Case 38 '!Pfeil hoch
                KA24.Focus()
            Case 40 '!Pfeil runter
                KA31.Focus()
            Case 39 '!Pfeil rechts
            Case 37 '!Pfeil links
            Case 34 '!Bild runter
            Case 36 '!Pos1
            Case 13 '!Return
                KA31.Focus()
            Case 127 '!Entf
                F7.PerformClick()
            Case 35 '!Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave check for KA25, with the same three outcomes: blank passes, a matching row is
    ''' selected, anything else is rejected.
    ''' </summary>
    Private Sub KA25_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA25.Leave
        With KA25
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If KA25.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA25.Value = ""
            Exit Sub
        End Try
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = KA25.Value Then
                row.Activated = True
                row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA25.Value & "' ist nicht vorhanden!")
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
        Call ASK()
        ' After ASK returns, the rejected value is removed and focus goes back to KA25.
        KA25.Value = Nothing
        KA25.Focus()
    End Sub

    ''' <summary>
    ''' Unlike KA22 to KA25, the status text here names column 3, as KA31 opens the next group.
    ''' </summary>
    Private Sub KA31_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA31.Enter
        With KA31
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        Me.iBS_SetStatusText("Kostenart der Spalte 3..")
        Me.Refresh()
        ' Preselects the grid row for an existing KA31 value, so returning to a filled field shows
        ' its entry in KAANZ.
        If iBSStr(KA31.Value) <> "" Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = KA31.Value Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up leads back across the group boundary to KA25; down and Return continue to KA32.
    ''' </summary>
    Private Sub KA31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA31.KeyDown
        Select Case e.KeyValue
            Case 38 '!Pfeil hoch
                KA25.Focus()
            Case 40 '!Pfeil runter
                KA32.Focus()
            Case 39 '!Pfeil rechts
            Case 37 '!Pfeil links
            Case 34 '!Bild runter
            Case 36 '!Pos1
            Case 13 '!Return
                KA32.Focus()
            ' As in the other fields, key value 127 clicks F7 rather than editing the field's
            ' text.
            Case 127 '!Entf
                F7.PerformClick()
            ' End, like Home, Page Down and the left and right arrows, is listed with no action,
            ' so only the control's default handling applies.
            Case 35 '!Ende
        End Select
    End Sub


End Class
