' Handles keyboard entry of an old level number split into four levels (ST4_ALT down to ST1_ALT),
' an old position number (POS_ALT) and the step into the index field IND_ALT. Each field
' highlights itself and shows its required digit count when it is entered, and it moves focus
' along a fixed chain on Up, Down and Enter. When a field is left, it restores its display colors
' and checks the entry. A '.' is rejected, shorter input is left-padded with zeros to the
' configured length, and longer input is rejected. Each rejection builds a dialog in ASKText,
' shows it through ASK and sends focus back to the field.
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Vom Windows Form Designer generierter Code"

#End Region

    ''' <summary>
    ''' Marks the field as active with the FARBE_AKT colors and shows the required length. For
    ''' example, with G_OZST4 = 3 the status bar reads 'Stufe 4: Stellenanzahl=3 Stelle(n)'.
    ''' DollarStatus is reset to 0 on every entry, which replaces the -1 that a rejected Leave sets.
    ''' </summary>
    Private Sub ST4_ALT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_ALT.Enter
        DollarStatus = 0
        ST4_ALT.Appearance.ForeColor = FARBE_AKT_V
        ST4_ALT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 4: Stellenanzahl=" & G_OZST4 & " Stelle(n)")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Focus runs from the highest level down: Down and Enter go to ST3_ALT, and Up goes back to
    ''' ST5_ALT. Left, Right, Home, PageDown and End are listed but do nothing.
    ''' </summary>
    Private Sub ST4_ALT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' The field is cleared before focus moves, so ST4_ALT_Leave, which returns early
                ' on an empty Value, skips its checks when the user goes back up.
                ST4_ALT.Value = ""
                ST5_ALT.Focus()
            Case Keys.Down
                ST3_ALT.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.Home
            Case Keys.Enter
                ST3_ALT.Focus()
            Case Keys.PageDown
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Colors and status text are restored before any check, so a rejected entry is shown in
    ''' display colors until the refocus runs the Enter handler again.
    ''' </summary>
    Private Sub ST4_ALT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_ALT.Leave
        ST4_ALT.Appearance.ForeColor = FARBE_ANZ_V
        ST4_ALT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' An empty field is accepted as it is: it is not padded, no dialog appears, and focus goes
        ' wherever the user sent it.
        If ST4_ALT.Value = "" Then
            Exit Sub
        End If
        Dim i As Integer = 0
        ' IndexOf returns -1 when there is no '.', so i >= 0 means a dot appears somewhere; for
        ' example, '12.' gives 2.
        i = ST4_ALT.Text.IndexOf(".")
        If i >= 0 Then
            ' The dialog text is rebuilt from an empty ASKText each time. T0 carries the message,
            ' T1 to T5 and B1 to B5 stay empty, B0 is the only button ('OK'), and BI is 'F'.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            ' DollarStatus is 0 while ASK runs and -1 afterwards, and it keeps the -1 until an
            ' Enter handler resets it.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            ' Focus returns to the rejected field so the user must correct it before moving on.
            ST4_ALT.Focus()
            Exit Sub
        End If
        ' i now holds the typed length, and the loop adds one '0' per missing digit. For example,
        ' '7' with G_OZST4 = 3 becomes '007', and the loop leaves i at 3.
        i = ST4_ALT.Text.Length
        If i < G_OZST4 Then
            Do While i < G_OZST4
                ST4_ALT.Text = "0" & ST4_ALT.Text
                i = i + 1
            Loop
        End If
        ' After padding, i equals G_OZST4, so this branch is reached only when the input was too
        ' long to begin with, such as '12345' against 3 digits. Nothing is cut off; the user has
        ' to shorten the entry.
        If i > G_OZST4 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST4 & "' Stellen lang sein!")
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
            DollarStatus = -1
            ST4_ALT.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Activation for level 3, showing G_OZST3 as the digit count.
    ''' </summary>
    Private Sub ST3_ALT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_ALT.Enter
        DollarStatus = 0
        ST3_ALT.Appearance.ForeColor = FARBE_AKT_V
        ST3_ALT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 3: Stellenanzahl=" & G_OZST3 & " Stelle(n)")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter go on to ST2_ALT. Up clears this field and returns to ST4_ALT, so walking
    ''' upward erases each level it passes.
    ''' </summary>
    Private Sub ST3_ALT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST3_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST3_ALT.Value = ""
                ST4_ALT.Focus()
            Case Keys.Down
                ST2_ALT.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.Home
            Case Keys.Enter
                ST2_ALT.Focus()
            Case Keys.PageDown
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Same checks as ST4_ALT_Leave, using G_OZST3 as the required length and in the rejection
    ''' message.
    ''' </summary>
    Private Sub ST3_ALT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_ALT.Leave
        ST3_ALT.Appearance.ForeColor = FARBE_ANZ_V
        ST3_ALT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If ST3_ALT.Value = "" Then
            Exit Sub
        End If
        Dim i As Integer = 0
        i = ST3_ALT.Text.IndexOf(".")
        If i >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            DollarStatus = -1
            ST3_ALT.Focus()
            Exit Sub
        End If
        ' With G_OZST3 = 2, '5' is padded to '05', while '05' stays unchanged because the loop
        ' does not run at equal length.
        i = ST3_ALT.Text.Length
        If i < G_OZST3 Then
            Do While i < G_OZST3
                ST3_ALT.Text = "0" & ST3_ALT.Text
                i = i + 1
            Loop
        End If
        If i > G_OZST3 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST3 & "' Stellen lang sein!")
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
            DollarStatus = -1
            ST3_ALT.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Activation for level 2; the status line adds the hint '[z.B. Los]' in front of the digit
    ''' count G_OZST2.
    ''' </summary>
    Private Sub ST2_ALT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_ALT.Enter
        DollarStatus = 0
        ST2_ALT.Appearance.ForeColor = FARBE_AKT_V
        ST2_ALT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 2 [z.B. Los]: Stellenanzahl=" & G_OZST2 & " Stelle(n)")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter go to ST1_ALT, and Up clears this field and returns to ST3_ALT.
    ''' </summary>
    Private Sub ST2_ALT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST2_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST2_ALT.Value = ""
                ST3_ALT.Focus()
            Case Keys.Down
                ST1_ALT.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.Home
            Case Keys.Enter
                ST1_ALT.Focus()
            Case Keys.PageDown
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' The dot check runs before padding, so '1.5' is rejected instead of being padded to the
    ''' length G_OZST2.
    ''' </summary>
    Private Sub ST2_ALT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_ALT.Leave
        ST2_ALT.Appearance.ForeColor = FARBE_ANZ_V
        ST2_ALT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If ST2_ALT.Value = "" Then
            Exit Sub
        End If
        Dim i As Integer = 0
        i = ST2_ALT.Text.IndexOf(".")
        If i >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            DollarStatus = -1
            ST2_ALT.Focus()
            Exit Sub
        End If
        i = ST2_ALT.Text.Length
        If i < G_OZST2 Then
            Do While i < G_OZST2
                ST2_ALT.Text = "0" & ST2_ALT.Text
                i = i + 1
            Loop
        End If
        ' If G_OZST2 is 0, every non-empty entry ends up here, because the padding loop never runs
        ' and any length is greater than 0.
        If i > G_OZST2 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST2 & "' Stellen lang sein!")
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
            DollarStatus = -1
            ST2_ALT.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Activation for level 1, with the hint '[z.B. Titel]' and G_OZST1 as the digit count.
    ''' </summary>
    Private Sub ST1_ALT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_ALT.Enter
        DollarStatus = 0
        ST1_ALT.Appearance.ForeColor = FARBE_AKT_V
        ST1_ALT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 1 [z.B. Titel]: Stellenanzahl=" & G_OZST1 & " Stelle(n)")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' ST1_ALT is the last of the old levels. Down and Enter go to POS_ALT when it is visible and
    ''' otherwise straight to ST1_NEU, which bypasses POS_ALT and IND_ALT.
    ''' </summary>
    Private Sub ST1_ALT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST1_ALT.Value = ""
                ST2_ALT.Focus()
            Case Keys.Down
                If POS_ALT.Visible = False Then
                    ST1_NEU.Focus()
                Else
                    POS_ALT.Focus()
                End If
            Case Keys.Left
            Case Keys.Right
            Case Keys.Home
            Case Keys.Enter
                If POS_ALT.Visible = False Then
                    ST1_NEU.Focus()
                Else
                    POS_ALT.Focus()
                End If
            Case Keys.PageDown
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Checks against G_OZST1; after a successful Leave, ST1_ALT keeps the padded text.
    ''' </summary>
    Private Sub ST1_ALT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_ALT.Leave
        ST1_ALT.Appearance.ForeColor = FARBE_ANZ_V
        ST1_ALT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If ST1_ALT.Value = "" Then
            Exit Sub
        End If
        Dim i As Integer = 0
        i = ST1_ALT.Text.IndexOf(".")
        If i >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            DollarStatus = -1
            ST1_ALT.Focus()
            Exit Sub
        End If
        ' For example, with G_OZST1 = 4, '12' becomes '0012' in two passes of the loop, and i ends
        ' at 4.
        i = ST1_ALT.Text.Length
        If i < G_OZST1 Then
            Do While i < G_OZST1
                ST1_ALT.Text = "0" & ST1_ALT.Text
                i = i + 1
            Loop
        End If
        If i > G_OZST1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST1 & "' Stellen lang sein!")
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
            DollarStatus = -1
            ST1_ALT.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Activation for the position number, showing G_OZPOS as its required length.
    ''' </summary>
    Private Sub POS_ALT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_ALT.Enter
        DollarStatus = 0
        POS_ALT.Appearance.ForeColor = FARBE_AKT_V
        POS_ALT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Positionsnummer: Stellenanzahl=" & G_OZPOS & " Stelle(n)")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up clears the position and returns to ST1_ALT, while Down and Enter go on to IND_ALT.
    ''' </summary>
    Private Sub POS_ALT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POS_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_ALT.Value = ""
                ST1_ALT.Focus()
            Case Keys.Down
                IND_ALT.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.Home
            Case Keys.Enter
                IND_ALT.Focus()
            Case Keys.PageDown
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Same sequence as the level fields (colors, empty exit, dot check, padding, length check),
    ''' using G_OZPOS and 'Positionsnummer' in the messages.
    ''' </summary>
    Private Sub POS_ALT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_ALT.Leave
        POS_ALT.Appearance.ForeColor = FARBE_ANZ_V
        POS_ALT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If POS_ALT.Value = "" Then
            Exit Sub
        End If
        Dim i As Integer = 0
        i = POS_ALT.Text.IndexOf(".")
        If i >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsnummer darf keinen '.' beinhalten.")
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
            ' This dot dialog passes 'W' as BI, whereas the length dialog below and all level
            ' dialogs pass 'F'.
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            POS_ALT.Focus()
            Exit Sub
        End If
        ' With G_OZPOS = 3, '9' becomes '009'; an entry with more than three characters, such as
        ' '1234', reaches the rejection below.
        i = POS_ALT.Text.Length
        If i < G_OZPOS Then
            Do While i < G_OZPOS
                POS_ALT.Text = "0" & POS_ALT.Text
                i = i + 1
            Loop
        End If
        If i > G_OZPOS Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsnummer muß genau '" & G_OZPOS & "' Stellen lang sein!")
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
            DollarStatus = -1
            POS_ALT.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Highlights the index field and shows G_OZIND as its digit count. Unlike the other Enter
    ''' handlers, it leaves DollarStatus unchanged.
    ''' </summary>
    Private Sub IND_ALT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_ALT.Enter
        IND_ALT.Appearance.ForeColor = FARBE_AKT_V
        IND_ALT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Index der Position: Stellenanzahl=" & G_OZIND & " Stelle(n)")
        Me.Refresh()
    End Sub
End Class
