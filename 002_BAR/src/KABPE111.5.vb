' Entry fields PA02 to PA07 are kept in step with the PAANZ grid, and an unknown value is rejected
' when the user leaves the field. Enter handlers record the field in AKT_FELD, switch it to the
' active colours, clear the status text and activate the grid row whose NUMMER matches the field
' value. Leave handlers restore the display colours and repeat the lookup; if no row matches, they
' build a one-line message in ASKText, show it with ASK, then empty the field and put focus back
' on it. KeyDown handlers chain the fields so Up goes to the previous field and Down or Enter to
' the next.
Imports System.Windows.Forms
Imports combit.ListLabel27
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Color
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.SQLFunktions
Imports GL

Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' When PA02 gains focus, this marks it as the current field and highlights the matching
    ''' position type in PAANZ, so the grid always shows the row for the value being edited.
    ''' </summary>
    Private Sub PA02_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA02.Enter
        Dim PosArt As UltraWinGrid.UltraGridRow

        ' AKT_FELD is shared form state: it holds the name of whichever field most recently gained
        ' focus.
        AKT_FELD = "PA02"
        PA02.Appearance.ForeColor = FARBE_AKT_V
        PA02.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

        ' VB's comparison with Nothing also treats a zero or empty value as no entry, so those
        ' leave without a grid search. A value that cannot be compared throws, and the catch
        ' handles that case.
        Try
            If PA02.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            ' An uncomparable value is replaced by 0 and the search is skipped; no message is
            ' shown here.
            PA02.Value = 0
            Exit Sub
        End Try

        ' The match is textual, comparing both sides through ToString. A field value of 5 matches
        ' a NUMMER of 5 but not one stored as "05". Only the first matching row is activated.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA02.Value.ToString Then
                PosArt.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Arrow and Enter navigation for PA02: Up goes back to PA01, and Down or Enter go forward to
    ''' PA03.
    ''' </summary>
    Private Sub PA02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA02.KeyDown

        ' KeyValue is the key code without modifier bits, so Shift+Enter or Ctrl+Down also land in
        ' these cases.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                PA01.Focus()
            Case Windows.Forms.Keys.Down
                PA03.Focus()
            ' The empty cases do nothing and leave e.Handled unset, so the control still handles
            ' these keys in its own default way.
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            ' Moving focus away raises PA02_Leave first, so the value is validated before PA03 is
            ' entered.
            Case Windows.Forms.Keys.Enter
                PA03.Focus()
            Case Windows.Forms.Keys.Tab

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Validates PA02 on exit: an empty value passes, a value found in PAANZ activates its row, and
    ''' any other value is rejected with a message.
    ''' </summary>
    Private Sub PA02_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA02.Leave
        Dim PosArt As UltraWinGrid.UltraGridRow

        PA02.Appearance.ForeColor = FARBE_ANZ_V
        PA02.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA02.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA02.Value = 0
            Exit Sub
        End Try
        ' Unlike the Enter handler, a match leaves the method at once; only a failed search falls
        ' through to the message below.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA02.Value.ToString Then
                PosArt.Activated = True
                Exit Sub
            End If
        Next

        ' ASKText is rebuilt from empty so no items from an earlier message remain. Only text line
        ' T0 and button B0 carry content; the other keys are set explicitly to empty strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")    'Puts Key("B0")
        PutItemID(ASKText, "B1", "")      'Puts Key("B1")
        PutItemID(ASKText, "B2", "")      'Puts Key("B2")
        PutItemID(ASKText, "B3", "")      'Puts Key("B3")
        PutItemID(ASKText, "B4", "")      'Puts Key("B4")
        PutItemID(ASKText, "B5", "")      'Puts Key("B5")
        PutItemID(ASKText, "BI", "F")
        ' DollarStatus is cleared just before every ASK call in these handlers.
        DollarStatus = 0
        ASK()
        ' Clearing the value and refocusing keeps the user in the rejected field. The Enter
        ' handler then runs again, restores the active colours and stops early because the value
        ' is now Nothing.
        PA02.Value = Nothing
        PA02.Focus()
    End Sub
    ''' <summary>
    ''' Same logic as PA02_Enter, applied to PA03: it records the field, highlights it and activates
    ''' the PAANZ row whose NUMMER text equals the value.
    ''' </summary>
    Private Sub PA03_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA03.Enter
        Dim PosArt As UltraWinGrid.UltraGridRow

        AKT_FELD = "PA03"
        PA03.Appearance.ForeColor = FARBE_AKT_V
        PA03.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

        ' A zero or empty value exits early, and a value that fails comparison is set to 0.
        Try
            If PA03.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA03.Value = 0
            Exit Sub
        End Try

        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA03.Value.ToString Then
                PosArt.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Up returns to PA02, and Down or Enter advance to PA04. Going to PA04 first runs PA03_Leave
    ''' for validation.
    ''' </summary>
    Private Sub PA03_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA03.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                PA02.Focus()
            Case Windows.Forms.Keys.Down
                PA04.Focus()
            ' These keys are deliberately left without action and fall through to the control's
            ' own handling.
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                PA04.Focus()
            Case Windows.Forms.Keys.Tab

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Same validation as PA02_Leave, for PA03: an unknown position type produces the message, then
    ''' the field is cleared and refocused.
    ''' </summary>
    Private Sub PA03_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA03.Leave
        Dim PosArt As UltraWinGrid.UltraGridRow

        PA03.Appearance.ForeColor = FARBE_ANZ_V
        PA03.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA03.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA03.Value = 0
            Exit Sub
        End Try
        ' Exit Sub on a match is what keeps the message code below from running.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA03.Value.ToString Then
                PosArt.Activated = True
                Exit Sub
            End If
        Next

        ' This is the same message layout as for PA02, with one text line and an OK button.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")    'Puts Key("B0")
        PutItemID(ASKText, "B1", "")      'Puts Key("B1")
        PutItemID(ASKText, "B2", "")      'Puts Key("B2")
        PutItemID(ASKText, "B3", "")      'Puts Key("B3")
        PutItemID(ASKText, "B4", "")      'Puts Key("B4")
        PutItemID(ASKText, "B5", "")      'Puts Key("B5")
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        PA03.Value = Nothing
        PA03.Focus()
    End Sub
    ''' <summary>
    ''' Same as the other Enter handlers, applied to PA04.
    ''' </summary>
    Private Sub PA04_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA04.Enter
        Dim PosArt As UltraWinGrid.UltraGridRow

        AKT_FELD = "PA04"
        PA04.Appearance.ForeColor = FARBE_AKT_V
        PA04.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

        Try
            If PA04.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA04.Value = 0
            Exit Sub
        End Try

        ' The first row whose NUMMER text equals PA04's value becomes the active row; if none
        ' matches, the grid's active row stays as it was.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA04.Value.ToString Then
                PosArt.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Up returns to PA03, and Down or Enter advance to PA05.
    ''' </summary>
    Private Sub PA04_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA04.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                PA03.Focus()
            Case Windows.Forms.Keys.Down
                PA05.Focus()
            ' These keys have no action and are passed on to the control unchanged.
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                PA05.Focus()
            Case Windows.Forms.Keys.Tab

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Validates PA04 on leaving, with the same rules as the PA02 and PA03 handlers.
    ''' </summary>
    Private Sub PA04_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA04.Leave
        Dim PosArt As UltraWinGrid.UltraGridRow

        PA04.Appearance.ForeColor = FARBE_ANZ_V
        PA04.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA04.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA04.Value = 0
            Exit Sub
        End Try
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA04.Value.ToString Then
                PosArt.Activated = True
                Exit Sub
            End If
        Next

        ' Builds the message for an unknown PA04 value before ASK shows it.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")    'Puts Key("B0")
        PutItemID(ASKText, "B1", "")      'Puts Key("B1")
        PutItemID(ASKText, "B2", "")      'Puts Key("B2")
        PutItemID(ASKText, "B3", "")      'Puts Key("B3")
        PutItemID(ASKText, "B4", "")      'Puts Key("B4")
        PutItemID(ASKText, "B5", "")      'Puts Key("B5")
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' PA04 is cleared and refocused, so the user cannot move on with a value that is not in
        ' PAANZ.
        PA04.Value = Nothing
        PA04.Focus()
    End Sub
    ''' <summary>
    ''' Enter handling for PA05, identical in effect to the other fields.
    ''' </summary>
    Private Sub PA05_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA05.Enter
        Dim PosArt As UltraWinGrid.UltraGridRow

        AKT_FELD = "PA05"
        PA05.Appearance.ForeColor = FARBE_AKT_V
        PA05.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

        Try
            ' A zero or empty value exits early, and a value that fails comparison is set to 0
            ' without a message.
            If PA05.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA05.Value = 0
            Exit Sub
        End Try

        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA05.Value.ToString Then
                PosArt.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Up returns to PA04, and Down or Enter advance to PA06.
    ''' </summary>
    Private Sub PA05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA05.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                PA04.Focus()
            Case Windows.Forms.Keys.Down
                PA06.Focus()
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                PA06.Focus()
            Case Windows.Forms.Keys.Tab

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Validates PA05 against PAANZ on leaving and rejects unknown values through ASK.
    ''' </summary>
    Private Sub PA05_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA05.Leave
        Dim PosArt As UltraWinGrid.UltraGridRow

        PA05.Appearance.ForeColor = FARBE_ANZ_V
        PA05.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA05.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA05.Value = 0
            Exit Sub
        End Try
        ' A match activates the row and ends the handler before the message code.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA05.Value.ToString Then
                PosArt.Activated = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")    'Puts Key("B0")
        PutItemID(ASKText, "B1", "")      'Puts Key("B1")
        PutItemID(ASKText, "B2", "")      'Puts Key("B2")
        PutItemID(ASKText, "B3", "")      'Puts Key("B3")
        PutItemID(ASKText, "B4", "")      'Puts Key("B4")
        PutItemID(ASKText, "B5", "")      'Puts Key("B5")
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' After the message, PA05 is emptied and gets focus again.
        PA05.Value = Nothing
        PA05.Focus()
    End Sub
    ''' <summary>
    ''' Enter handling for PA06, with the same colour switch and grid lookup as the other fields.
    ''' </summary>
    Private Sub PA06_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA06.Enter
        Dim PosArt As UltraWinGrid.UltraGridRow

        AKT_FELD = "PA06"
        PA06.Appearance.ForeColor = FARBE_AKT_V
        PA06.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

        Try
            If PA06.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA06.Value = 0
            Exit Sub
        End Try

        ' The comparison is a string match of NUMMER against the field value.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA06.Value.ToString Then
                PosArt.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Up returns to PA05, and Down or Enter advance to PA07.
    ''' </summary>
    Private Sub PA06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA06.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                PA05.Focus()
            Case Windows.Forms.Keys.Down
                PA07.Focus()
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                PA07.Focus()
            Case Windows.Forms.Keys.Tab

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Validates PA06 on leaving, in the same order as the other Leave handlers: restore colours,
    ''' look up the row, otherwise warn, clear and refocus.
    ''' </summary>
    Private Sub PA06_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA06.Leave
        Dim PosArt As UltraWinGrid.UltraGridRow

        PA06.Appearance.ForeColor = FARBE_ANZ_V
        PA06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA06.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA06.Value = 0
            Exit Sub
        End Try
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA06.Value.ToString Then
                PosArt.Activated = True
                Exit Sub
            End If
        Next

        ' Builds the same single-line OK message used by the other fields.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")    'Puts Key("B0")
        PutItemID(ASKText, "B1", "")      'Puts Key("B1")
        PutItemID(ASKText, "B2", "")      'Puts Key("B2")
        PutItemID(ASKText, "B3", "")      'Puts Key("B3")
        PutItemID(ASKText, "B4", "")      'Puts Key("B4")
        PutItemID(ASKText, "B5", "")      'Puts Key("B5")
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        PA06.Value = Nothing
        PA06.Focus()
    End Sub
    ''' <summary>
    ''' Enter handling for PA07, the last field handled here: it sets AKT_FELD, switches to the
    ''' active colours and activates the matching PAANZ row.
    ''' </summary>
    Private Sub PA07_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PA07.Enter
        Dim PosArt As UltraWinGrid.UltraGridRow

        AKT_FELD = "PA07"
        PA07.Appearance.ForeColor = FARBE_AKT_V
        PA07.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

        Try
            If PA07.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            PA07.Value = 0
            Exit Sub
        End Try

        ' The loop stops at the first row whose NUMMER text equals PA07's value.
        For Each PosArt In PAANZ.Rows
            If PosArt.Cells.Item("NUMMER").Value.ToString = PA07.Value.ToString Then
                PosArt.Activated = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Up returns to PA06, and Down or Enter move on to PA08.
    ''' </summary>
    Private Sub PA07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA07.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                PA06.Focus()
            Case Windows.Forms.Keys.Down
                PA08.Focus()
            ' Right, Left, PageDown, Home, Tab and End are matched but do nothing, so the
            ' control's default behaviour still applies.
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                PA08.Focus()
            Case Windows.Forms.Keys.Tab

            Case Windows.Forms.Keys.End

        End Select

    End Sub

End Class
