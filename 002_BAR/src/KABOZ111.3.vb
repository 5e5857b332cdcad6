' Loads one project row from table KABPRO for the current firm and project, shows its digit-count
' settings in seven input fields, and checks those fields as the user moves between them.
' L_ANZ_PRO must fill dtKABPRO before it reads the fields' starting values. If the read fails, it
' shows a dialog and leaves the fields and the title unchanged. Each field has three handlers:
' Enter highlights it and sets a hint, KeyDown moves focus along the chain PO, IX, S1, S2, S3, S4,
' S5, and Leave restores the colours, fills in a default and range-checks the value. All dialogs
' share the form-level ASKText and DollarStatus.
Imports VS
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.WINXX
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule

Partial Friend Class KABOZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the project row selected by PR_FIRMA and PROJEKT_AKT, adds its number and KUBEZ1 to
    ''' the window title, and loads the seven digit-count fields from the columns of the same names.
    ''' </summary>
    Private Sub L_ANZ_PRO()
        '*************************************************************
        '* Lesen von Wert 
        '*************************************************************
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            With cmd
                .Connection = cnnPGMKAIBS
                Dim sSql As String = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .CommandText = sSql
                ' ODBC binds the ? placeholders by position, not by name, so the two Add calls
                ' must stay in the same order as FIRMA and NUMMER in the SQL text.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                .CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmd

                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
                ' An unknown project number is turned into an exception so that it reaches the
                ' same Catch block, and the same message, as a failed query or connection.
                If dtKABPRO.Rows.Count = 0 Then Throw New Exception("Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
            End With
        Catch ex As Exception
            ' ASKText is cleared and then rebuilt key by key: T0 to T5 are text lines, B0 to B5
            ' are button captions, and BI is a further flag. Every dialog in this form fills all
            ' thirteen keys so that nothing is left over from an earlier dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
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
            ' DollarStatus is reset before ASK so that any value read afterwards comes from this
            ' dialog, not from an earlier one.
            DollarStatus = 0
            ASK()
            ' Returning here skips the title change and all field loading, because dtKABPRO has no
            ' usable row 0. The Finally block still disposes the command.
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        ' The title is appended to, not replaced, so each further call to this method adds the
        ' project number and KUBEZ1 again.
        Me.Text = Me.Text & " · " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        ' All fields start in the display colours FARBE_ANZ_V and FARBE_ANZ_H. Enter switches a
        ' field to the FARBE_AKT colours, and Leave switches it back. iBSInt converts each column
        ' before ToString, so every field holds the string form of an integer.
        OZ_S5_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S5_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_S5_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN")).ToString
        OZ_S4_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S4_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_S4_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN")).ToString
        OZ_S3_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S3_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_S3_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN")).ToString
        OZ_S2_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S2_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_S2_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN")).ToString
        OZ_S1_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S1_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_S1_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN")).ToString
        OZ_PO_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_PO_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_PO_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN")).ToString
        OZ_IX_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_IX_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        OZ_IX_STELLEN.Value = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN")).ToString

        ' Focus starts on the position field, the first in the chain, even though S5 is loaded
        ' first. Calling Focus fires that field's Enter handler, which highlights it and sets the
        ' status hint.
        OZ_PO_STELLEN.Focus()
    End Sub

    Private Sub OZ_PO_STELLEN_Enter(sender As Object, e As EventArgs) Handles OZ_PO_STELLEN.Enter
        OZ_PO_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_PO_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Positionsnummer 1-8 Stellen.")
        ' Refresh repaints the form at once so that the new colours and status text show before
        ' any further processing.
        Me.Refresh()
    End Sub

    Private Sub OZ_PO_STELLEN_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_PO_STELLEN.KeyDown
        ' The key codes follow the Windows virtual-key values: 13 is Enter, and 38 and 40 are the
        ' up and down arrows. Enter and Down both move forward in the chain.
        Select Case e.KeyValue
            Case 13
                OZ_IX_STELLEN.Focus()
            Case 38 'Nach oben
                ' The position field is first in the chain, so Up keeps focus where it is.
                OZ_PO_STELLEN.Focus()
            Case 40 'Nach unten
                OZ_IX_STELLEN.Focus()
            Case 39 'Nach rechts
            Case 35 'Nach unten rechts
            Case 37 'Nach links
            Case 36 'Nach oben links
            Case 34 'Nach unten rechts
            Case 127 'Shift-Del
                ' PerformClick runs F7's Click handler as if the button had been clicked.
                F7.PerformClick()
        End Select
    End Sub

    Private Sub OZ_PO_STELLEN_Leave(sender As Object, e As EventArgs) Handles OZ_PO_STELLEN.Leave

        OZ_PO_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_PO_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' An empty position count defaults to "2" before the range check. For example, clearing
        ' the field and tabbing away leaves 2 in it, and no message appears.
        If OZ_PO_STELLEN.Value = Nothing Then OZ_PO_STELLEN.Value = "2"

        ' A value outside 1 to 8 shows a dialog with only an OK button, and the handler then moves
        ' focus back to the field.
        If (OZ_PO_STELLEN.Value < "1" Or OZ_PO_STELLEN.Value > "8") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Positionsnummer ist falsch [1...8 Stellen]!")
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
            ' Moving focus back fires Enter again, so the field is highlighted once more and the
            ' user must correct it before going on.
            OZ_PO_STELLEN.Focus()
        End If
    End Sub

    Private Sub OZ_IX_STELLEN_Enter(sender As Object, e As EventArgs) Handles OZ_IX_STELLEN.Enter
        OZ_IX_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_IX_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl des Positionsindex 0-3 Stellen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The index field comes second in the chain. Up returns to the position field, and Enter or
    ''' Down goes on to level 1.
    ''' </summary>
    Private Sub OZ_IX_STELLEN_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_IX_STELLEN.KeyDown
        Select Case e.KeyValue
            Case 13
                OZ_S1_STELLEN.Focus()
            Case 38 'Nach oben
                OZ_PO_STELLEN.Focus()
            Case 40 'Nach unten
                OZ_S1_STELLEN.Focus()
            Case 39 'Nach rechts
            Case 35 'Nach unten rechts
            Case 37 'Nach links
            Case 36 'Nach oben links
            Case 34 'Nach unten rechts
            Case 127 'Shift-Del
                F7.PerformClick()
        End Select
    End Sub
    Private Sub OZ_IX_STELLEN_Leave(sender As Object, e As EventArgs) Handles OZ_IX_STELLEN.Leave

        OZ_IX_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_IX_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' An empty index count defaults to "0", which is inside the allowed range of 0 to 3, so
        ' clearing the field passes the check.
        If OZ_IX_STELLEN.Value = Nothing Then OZ_IX_STELLEN.Value = "0"

        ' The check is the same as for the level fields, with 0 to 3 digits allowed. Unlike the
        ' position count, zero is a valid value here.
        If (OZ_IX_STELLEN.Value < "0" Or OZ_IX_STELLEN.Value > "3") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl für den Index ist falsch [nur 0...3 Stellen]!")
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
            OZ_IX_STELLEN.Focus()
        End If
    End Sub

    Private Sub OZ_S1_STELLEN_Enter(sender As Object, e As EventArgs) Handles OZ_S1_STELLEN.Enter
        OZ_S1_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_S1_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe [Titel...] 0-3 Stellen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Level 1 sits between the index field and level 2 in the chain.
    ''' </summary>
    Private Sub OZ_S1_STELLEN_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_S1_STELLEN.KeyDown
        Select Case e.KeyValue
            Case 13
                OZ_S2_STELLEN.Focus()
            Case 38 'Nach oben
                OZ_IX_STELLEN.Focus()
            Case 40 'Nach unten
                OZ_S2_STELLEN.Focus()
            Case 39 'Nach rechts
            Case 35 'Nach unten rechts
            Case 37 'Nach links
            Case 36 'Nach oben links
            Case 34 'Nach unten rechts
            Case 127 'Shift-Del
                F7.PerformClick()
        End Select
    End Sub
    Private Sub OZ_S1_STELLEN_Leave(sender As Object, e As EventArgs) Handles OZ_S1_STELLEN.Leave

        OZ_S1_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S1_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' An empty value defaults to "0", as it does for the index and the other levels.
        If OZ_S1_STELLEN.Value = Nothing Then OZ_S1_STELLEN.Value = "0"

        ' Unlike the other fields, a level 1 value outside the range gives a second button,
        ' "Akzeptieren", and BI is set to "W" instead of "F".
        If (OZ_S1_STELLEN.Value < "0" Or OZ_S1_STELLEN.Value > "3") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl für die Stufe 1 ist falsch [nur 0...3 Stellen]!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Akzeptieren")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' When ASK leaves DollarStatus at 2, the handler returns without moving focus back, so
            ' the out-of-range value stays in the field and the user moves on. Any other result
            ' moves focus back to the field, as in the other fields.
            If DollarStatus = 2 Then Exit Sub
            OZ_S1_STELLEN.Focus()
        End If
    End Sub

    Private Sub OZ_S2_STELLEN_Enter(sender As Object, e As EventArgs) Handles OZ_S2_STELLEN.Enter
        OZ_S2_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_S2_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe [Titel...] 0-3 Stellen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Level 2 moves forward to level 3 and back to level 1. Its range check below has no accept
    ''' option, so a wrong value always moves focus back to the field.
    ''' </summary>
    Private Sub OZ_S2_STELLEN_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_S2_STELLEN.KeyDown
        Select Case e.KeyValue
            Case 13
                OZ_S3_STELLEN.Focus()
            Case 38 'Nach oben
                OZ_S1_STELLEN.Focus()
            Case 40 'Nach unten
                OZ_S3_STELLEN.Focus()
            Case 39 'Nach rechts
            Case 35 'Nach unten rechts
            Case 37 'Nach links
            Case 36 'Nach oben links
            Case 34 'Nach unten rechts
            Case 127 'Shift-Del
                F7.PerformClick()
        End Select
    End Sub
    Private Sub OZ_S2_STELLEN_Leave(sender As Object, e As EventArgs) Handles OZ_S2_STELLEN.Leave

        OZ_S2_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S2_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' An empty level 2 count becomes "0" before the check, so only a value that was typed in
        ' can trigger the dialog.
        If OZ_S2_STELLEN.Value = Nothing Then OZ_S2_STELLEN.Value = "0"

        If (OZ_S2_STELLEN.Value < "0" Or OZ_S2_STELLEN.Value > "3") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl für die Stufe ist falsch [nur 0...3 Stellen]!")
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
            OZ_S2_STELLEN.Focus()
        End If
    End Sub
    Private Sub OZ_S3_STELLEN_Enter(sender As Object, e As EventArgs) Handles OZ_S3_STELLEN.Enter
        OZ_S3_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_S3_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe [Titel...] 0-3 Stellen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Level 3 is linked to level 2 above it and level 4 below it, in the same way as the other
    ''' fields.
    ''' </summary>
    Private Sub OZ_S3_STELLEN_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_S3_STELLEN.KeyDown
        Select Case e.KeyValue
            Case 13
                OZ_S4_STELLEN.Focus()
            Case 38 'Nach oben
                OZ_S2_STELLEN.Focus()
            Case 40 'Nach unten
                OZ_S4_STELLEN.Focus()
            Case 39 'Nach rechts
            Case 35 'Nach unten rechts
            Case 37 'Nach links
            Case 36 'Nach oben links
            Case 34 'Nach unten rechts
            Case 127 'Shift-Del
                F7.PerformClick()
        End Select
    End Sub
    Private Sub OZ_S3_STELLEN_Leave(sender As Object, e As EventArgs) Handles OZ_S3_STELLEN.Leave

        OZ_S3_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S3_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        If OZ_S3_STELLEN.Value = Nothing Then OZ_S3_STELLEN.Value = "0"

        ' This uses the same 0 to 3 rule and message text as level 2. Only the level 1 check lets
        ' the user accept an out-of-range value.
        If (OZ_S3_STELLEN.Value < "0" Or OZ_S3_STELLEN.Value > "3") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl für die Stufe ist falsch [nur 0...3 Stellen]!")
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
            OZ_S3_STELLEN.Focus()
        End If
    End Sub

    Private Sub OZ_S4_STELLEN_Enter(sender As Object, e As EventArgs) Handles OZ_S4_STELLEN.Enter
        OZ_S4_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_S4_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe [Titel...] 0-3 Stellen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Level 4 passes focus to S5, the last field in the chain, on Enter or Down, and goes back to
    ''' level 3 on Up.
    ''' </summary>
    Private Sub OZ_S4_STELLEN_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_S4_STELLEN.KeyDown
        Select Case e.KeyValue
            Case 13
                OZ_S5_STELLEN.Focus()
            Case 38 'Nach oben
                OZ_S3_STELLEN.Focus()
            Case 40 'Nach unten
                OZ_S5_STELLEN.Focus()
            Case 39 'Nach rechts
            Case 35 'Nach unten rechts
            Case 37 'Nach links
            Case 36 'Nach oben links
            Case 34 'Nach unten rechts
            Case 127 'Shift-Del
                F7.PerformClick()
        End Select
    End Sub

End Class
