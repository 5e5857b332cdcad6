' Drives a column of cost-type entry fields, EPAUF_KA2 to EPAUF_KA6, plus the EPAUF_VER field, and
' keeps each one tied to the KAANZ grid, whose NUMMER column holds the valid values. On Enter a
' field gets the active colors and a status text, stores its own name in AKT_FELD, and makes the
' grid row whose NUMMER equals the field's value the active row. The KeyDown handlers chain the
' fields: Up goes to the previous field, Down or Enter to the next, KA6 leads to EPAUF_VER, and
' F16 clicks F7. On Leave a non-empty value must match a grid row. Otherwise a one-button message
' is built in ASKText, DollarStatus is set to 0, ASK is called, and the field is cleared and
' refocused.
Option Explicit On
Option Strict Off
Imports  System
Imports  GL.GLModule
Imports  GL.UFModule
Imports  InfraDaten.InfraDaten
Imports  System.Data.SqlClient
Imports  System.math
Imports  Infragistics.Win
Imports  Infragistics.Win.UltraWinGrid
Imports  Infragistics.Win.UltraWinEditors
Imports  Infragistics.Win.UltraWinDataSource
Imports  CYLARIA.ENTW.iBS

Partial Class KABEA111
    Inherits iBSForm

    ''' <summary>
    ''' Validates the KA2 value on leaving, after first restoring the display colors and clearing
    ''' the status text. An empty field is accepted, a value that matches a grid row activates that
    ''' row, and any other value triggers the warning and sends focus back.
    ''' </summary>
    Private Sub EPAUF_KA2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA2.Leave

        EPAUF_KA2.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try

            ' Or does not short-circuit, so both comparisons always run. If comparing the
            ' late-bound Value throws, the catch sets the field to an empty string and leaves
            ' without checking it.
            If EPAUF_KA2.Value = Nothing Or EPAUF_KA2.Value = "" Then
                Return
            End If

        Catch ex As Exception
            EPAUF_KA2.Value = ""
            Return

        End Try

        ' Checks every KAANZ row in order and stops at the first match. The NUMMER cell goes
        ' through iBSStr and is trimmed, so " 42 " in the grid matches an input of "42". The input
        ' itself is not trimmed, so an input of "42 " finds no match.
        For Each r In KAANZ.Rows

            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA2.Value Then
                ' Activating the match makes it the grid's current row. Return skips the warning,
                ' so only values that find no row reach the dialog.
                r.Activated = True
                Return

            End If

        Next

        ' ASKText is emptied first so that no entries from an earlier message remain. T0 holds the
        ' text with the rejected value, T1 to T5 are blank, B0 "OK" is the only labelled button,
        ' B1 to B5 are blank, and BI is "F".
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_KA2.Value & "' ist nicht vorhanden")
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

        ' ASKText is fully built and DollarStatus is set to 0 before ASK is called. Keep this
        ' order if the message fields change.
        DollarStatus = 0
        ASK()
        ' The bad value is cleared before focus returns. If the user leaves again without typing,
        ' the empty-value branch lets them out.
        EPAUF_KA2.Value = Nothing

        EPAUF_KA2.Focus()

    End Sub
    ''' <summary>
    ''' Highlights KA3 and stores its name in AKT_FELD as a string. It then preselects the grid row
    ''' for the current value, so the grid follows whichever field is active.
    ''' </summary>
    Private Sub EPAUF_KA3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA3.Enter

        EPAUF_KA3.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_KA3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart")
        Refresh()
        AKT_FELD = "EPAUF_KA3"

        ' Unlike Leave, there is no Try block here and no separate check for an empty string. An
        ' empty value just runs the scan and finds no row.
        If EPAUF_KA3.Value = Nothing Then Return

        For Each r In KAANZ.Rows
            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA3.Value Then
                r.Activated = True
                Return

            End If

        Next

    End Sub
    ''' <summary>
    ''' KA3 sits between KA2 (Up) and KA4 (Down or Enter). F16 is passed on as a click on F7. Right,
    ''' Left, PageDown, Home and End have empty cases, so they do nothing here.
    ''' </summary>
    Private Sub EPAUF_KA3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPAUF_KA3.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                EPAUF_KA2.Focus()
            Case Keys.Down
                EPAUF_KA4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EPAUF_KA4.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' Validates KA3 exactly as the KA2 handler does, down to the same message keys. A change to
    ''' the rule has to be made in each copy.
    ''' </summary>
    Private Sub EPAUF_KA3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA3.Leave

        EPAUF_KA3.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try

            If EPAUF_KA3.Value = Nothing Or EPAUF_KA3.Value = "" Then
                Return
            End If

        Catch ex As Exception
            EPAUF_KA3.Value = ""
            Return

        End Try

        For Each r In KAANZ.Rows

            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA3.Value Then
                r.Activated = True
                Return

            End If

        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_KA3.Value & "' ist nicht vorhanden")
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
        EPAUF_KA3.Value = Nothing

        EPAUF_KA3.Focus()

    End Sub
    ''' <summary>
    ''' Activates KA4 in the same way: colors, status text, AKT_FELD, then the matching grid row.
    ''' </summary>
    Private Sub EPAUF_KA4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA4.Enter

        EPAUF_KA4.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_KA4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart")
        Refresh()
        AKT_FELD = "EPAUF_KA4"

        If EPAUF_KA4.Value = Nothing Then Return

        For Each r In KAANZ.Rows
            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA4.Value Then
                r.Activated = True
                Return

            End If

        Next


    End Sub
    ''' <summary>
    ''' KA4 sits between KA3 (Up) and KA5 (Down or Enter), with F16 mapped to the F7 button.
    ''' </summary>
    Private Sub EPAUF_KA4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPAUF_KA4.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                EPAUF_KA3.Focus()
            Case Keys.Down
                EPAUF_KA5.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EPAUF_KA5.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' Validates KA4 on leaving. If no row matches, the value is cleared and focus returns to KA4
    ''' itself.
    ''' </summary>
    Private Sub EPAUF_KA4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA4.Leave

        EPAUF_KA4.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try

            If EPAUF_KA4.Value = Nothing Or EPAUF_KA4.Value = "" Then
                Return
            End If

        Catch ex As Exception
            EPAUF_KA4.Value = ""
            Return

        End Try

        For Each r In KAANZ.Rows

            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA4.Value Then
                r.Activated = True
                Return

            End If

        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_KA4.Value & "' ist nicht vorhanden")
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
        EPAUF_KA4.Value = Nothing

        EPAUF_KA4.Focus()

    End Sub
    ''' <summary>
    ''' Activates KA5 and preselects the grid row that matches its value, if it has one.
    ''' </summary>
    Private Sub EPAUF_KA5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA5.Enter

        EPAUF_KA5.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_KA5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart")
        Refresh()
        AKT_FELD = "EPAUF_KA5"

        If EPAUF_KA5.Value = Nothing Then Return

        For Each r In KAANZ.Rows
            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA5.Value Then
                r.Activated = True
                Return

            End If

        Next

    End Sub
    ''' <summary>
    ''' KA5 sits between KA4 (Up) and KA6 (Down or Enter).
    ''' </summary>
    Private Sub EPAUF_KA5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPAUF_KA5.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                EPAUF_KA4.Focus()
            Case Keys.Down
                EPAUF_KA6.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EPAUF_KA6.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' Validates KA5 against NUMMER. An empty field is accepted, and an unknown value is rejected
    ''' with the same one-button message.
    ''' </summary>
    Private Sub EPAUF_KA5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA5.Leave

        EPAUF_KA5.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA5.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try

            If EPAUF_KA5.Value = Nothing Or EPAUF_KA5.Value = "" Then
                Return
            End If

        Catch ex As Exception
            EPAUF_KA5.Value = ""
            Return

        End Try

        For Each r In KAANZ.Rows

            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA5.Value Then
                r.Activated = True
                Return

            End If

        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_KA5.Value & "' ist nicht vorhanden")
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
        EPAUF_KA5.Value = Nothing

        EPAUF_KA5.Focus()

    End Sub
    ''' <summary>
    ''' Activates KA6, the last cost-type field, and records it in AKT_FELD.
    ''' </summary>
    Private Sub EPAUF_KA6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA6.Enter

        EPAUF_KA6.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_KA6.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart")
        Refresh()
        AKT_FELD = "EPAUF_KA6"

        If EPAUF_KA6.Value = Nothing Then Return

        For Each r In KAANZ.Rows
            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA6.Value Then
                r.Activated = True
                Return

            End If

        Next

    End Sub
    ''' <summary>
    ''' Down and Enter from KA6 go to EPAUF_VER, which ends the chain. Up returns to KA5.
    ''' </summary>
    Private Sub EPAUF_KA6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPAUF_KA6.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                EPAUF_KA5.Focus()
            Case Keys.Down
                EPAUF_VER.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EPAUF_VER.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' Validates KA6 the same way as the other fields, with the rejected value quoted in T0 of the
    ''' message.
    ''' </summary>
    Private Sub EPAUF_KA6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_KA6.Leave

        EPAUF_KA6.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA6.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try

            If EPAUF_KA6.Value = Nothing Or EPAUF_KA6.Value = "" Then
                Return
            End If

        Catch ex As Exception
            EPAUF_KA6.Value = ""
            Return

        End Try

        For Each r In KAANZ.Rows

            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_KA6.Value Then
                r.Activated = True
                Return

            End If

        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_KA6.Value & "' ist nicht vorhanden")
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
        EPAUF_KA6.Value = Nothing

        EPAUF_KA6.Focus()

    End Sub

    ''' <summary>
    ''' Activates EPAUF_VER. Its status text says that cost types not given elsewhere are charged to
    ''' this one. Like the other Enter handlers, it preselects the matching grid row.
    ''' </summary>
    Private Sub EPAUF_VER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPAUF_VER.Enter

        EPAUF_VER.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_VER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Auf diese Kostenart werden die nicht angegebenen Kostenarten verrechnet!")
        Refresh()
        AKT_FELD = "EPAUF_VER"

        ' With no value there is nothing to match, so the grid's active row is left unchanged.
        If EPAUF_VER.Value = Nothing Then Return

        For Each r In KAANZ.Rows
            If iBSStr(r.Cells("NUMMER").Value).Trim = EPAUF_VER.Value Then
                r.Activated = True
                Return

            End If

        Next

    End Sub

End Class
