' Event handlers for one part of the KABUP113 form: the old-position index field IND_ALT and the
' level entry fields ST5_NEU down to ST1_NEU, with each level's required digit count in G_OZST5 to
' G_OZST1. Enter in IND_ALT jumps to the highest level whose digit count is above zero, and each
' level's Enter or Down key then moves one level lower, ending at POS_NEU. Each Enter handler
' highlights its field and shows that level's digit count in the status bar. Each Leave handler
' restores the colours and checks the typed level number: it pads short entries with zeros and
' rejects entries that contain a dot or are too long through the shared ASK dialog.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only Up and Enter do anything here; the other listed keys are matched and ignored.
    ''' </summary>
    Private Sub IND_ALT_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : POS_ALT.Focus()
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ' Checks the levels from 5 down to 1 and focuses the first one with a nonzero
                ' digit count, so levels with a count of 0 are skipped; with no levels at all,
                ' focus goes straight to POS_NEU.
                If G_OZST5 > 0 Then
                    ST5_NEU.Focus()
                ElseIf G_OZST4 > 0 Then
                    ST4_NEU.Focus()
                ElseIf G_OZST3 > 0 Then
                    ST3_NEU.Focus()
                ElseIf G_OZST2 > 0 Then
                    ST2_NEU.Focus()
                ElseIf G_OZST1 > 0 Then
                    ST1_NEU.Focus()
                Else
                    POS_NEU.Focus()
                End If
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the index field restores the normal colours and, unless CB_STUFE is checked, reloads
    ''' the grid data for the old position made of ST5_ALT through IND_ALT.
    ''' </summary>
    Private Sub IND_ALT_Leave(sender As Object, e As EventArgs) Handles IND_ALT.Leave
        IND_ALT.Appearance.ForeColor = FARBE_ANZ_V
        IND_ALT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Refresh repaints the form at once, so the restored colours and the cleared status text
        ' show before the slower reload below runs.
        Refresh()

        ' When CB_STUFE is checked, only the visual reset above happens and no data is reloaded.
        If CB_STUFE.Checked = True Then Exit Sub

        ' Passes the old level values, POS_ALT and IND_ALT together with LEPO and an empty second
        ' argument; what KAS113_RSHIFT does with them is defined elsewhere.
        KAS113_RSHIFT(LEPO, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, POS_ALT.Value, IND_ALT.Value)
        ' Walks the OZANZ rows in order and stops at the first row for which L_HOLE_OZ returns
        ' True; if none does, every row is visited.
        For Each row As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(row) = True Then Exit For
        Next row
        ' Runs after the row loop whether or not it stopped early.
        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' DollarStatus is reset to 0 on entry to every level field, matching the value set just before
    ''' each ASK call below.
    ''' </summary>
    Private Sub ST5_NEU_Enter(sender As Object, e As EventArgs) Handles ST5_NEU.Enter
        DollarStatus = 0
        ' Entering level 5 clears level 4, so the lower level has to be typed again whenever the
        ' top level is revisited.
        ST4_NEU.Value = ""
        ST5_NEU.Appearance.ForeColor = FARBE_AKT_V
        ST5_NEU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 5: Stellenanzahl=" & G_OZST5 & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up on the top level has no higher field, so it just keeps focus here; Down and Enter both
    ''' move to level 4.
    ''' </summary>
    Private Sub ST5_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_NEU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : ST5_NEU.Focus()
            Case Keys.Down : ST4_NEU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : ST4_NEU.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Validates the entered level number after the colours and status text are reset; an empty
    ''' value is accepted as it is.
    ''' </summary>
    Private Sub ST5_NEU_Leave(sender As Object, e As EventArgs) Handles ST5_NEU.Leave
        ST5_NEU.Appearance.ForeColor = FARBE_ANZ_V
        ST5_NEU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If ST5_NEU.Value = "" Then Exit Sub
        Dim i As Integer = 0
        ' Any dot makes IndexOf return 0 or more; this check runs before the length check, so a
        ' dotted entry is never padded.
        i = ST5_NEU.Text.IndexOf(".")
        If i >= 0 Then
            ' ASKText is cleared and then every text slot T0 to T5 and button slot B0 to B5 is
            ' written, so no text from an earlier dialog carries over; only T0 holds the message
            ' and B0 the single OK button.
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
            ' DollarStatus is 0 while the dialog is open and is left at -1 afterwards; the Enter
            ' handlers set it back to 0.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            ' Puts focus back on this field so the entry can be corrected.
            ST5_NEU.Focus()
        Else
            ' Reuses i for the text length. Example with G_OZST5 = 3: "7" has length 1, and the
            ' loop makes "07" and then "007", ending with i = 3.
            i = ST5_NEU.Text.Length
            If i < G_OZST5 Then
                Do Until i = G_OZST5
                    ST5_NEU.Text = "0" & ST5_NEU.Text
                    i += 1
                Loop
            End If
            ' After padding, i equals G_OZST5, so this only fires for entries that were too long
            ' from the start, for example "12345" with G_OZST5 = 3. A level whose count is 0
            ' rejects any non-empty entry here.
            If i > G_OZST5 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST5 & "' Stellen lang sein!")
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
                ST5_NEU.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same highlighting and status text as level 5, using G_OZST4; unlike level 5, entering here
    ''' does not clear the level below.
    ''' </summary>
    Private Sub ST4_NEU_Enter(sender As Object, e As EventArgs) Handles ST4_NEU.Enter
        DollarStatus = 0
        ST4_NEU.Appearance.ForeColor = FARBE_AKT_V
        ST4_NEU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 4: Stellenanzahl=" & G_OZST4 & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up clears this level before moving to level 5, so going back up leaves no stale value in a
    ''' lower level.
    ''' </summary>
    Private Sub ST4_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_NEU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : ST4_NEU.Value = "" : ST5_NEU.Focus()
            Case Keys.Down : ST3_NEU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : ST3_NEU.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same checks as ST5_NEU_Leave, using G_OZST4 as the required length.
    ''' </summary>
    Private Sub ST4_NEU_Leave(sender As Object, e As EventArgs) Handles ST4_NEU.Leave
        ST4_NEU.Appearance.ForeColor = FARBE_ANZ_V
        ST4_NEU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' An empty value skips both the dot check and the padding.
        If ST4_NEU.Value = "" Then Exit Sub
        Dim i As Integer = 0
        i = ST4_NEU.Text.IndexOf(".")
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
            ST4_NEU.Focus()
        Else
            i = ST4_NEU.Text.Length
            ' Prepends zeros one at a time until the length equals G_OZST4; for example, "42" with
            ' 4 digits becomes "0042".
            If i < G_OZST4 Then
                Do Until i = G_OZST4
                    ST4_NEU.Text = "0" & ST4_NEU.Text
                    i += 1
                Loop
            End If
            ' Only an entry already longer than G_OZST4 reaches this branch, because padding ends
            ' at exactly that length.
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
                ST4_NEU.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights level 3 and shows its digit count G_OZST3 in the status bar.
    ''' </summary>
    Private Sub ST3_NEU_Enter(sender As Object, e As EventArgs) Handles ST3_NEU.Enter
        DollarStatus = 0
        ST3_NEU.Appearance.ForeColor = FARBE_AKT_V
        ST3_NEU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 3: Stellenanzahl=" & G_OZST3 & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as level 4: Up clears this field and moves to level 4, and Down or
    ''' Enter moves to level 2.
    ''' </summary>
    Private Sub ST3_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_NEU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : ST3_NEU.Value = "" : ST4_NEU.Focus()
            Case Keys.Down : ST2_NEU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : ST2_NEU.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as the higher levels, against G_OZST3.
    ''' </summary>
    Private Sub ST3_NEU_Leave(sender As Object, e As EventArgs) Handles ST3_NEU.Leave
        ST3_NEU.Appearance.ForeColor = FARBE_ANZ_V
        ST3_NEU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If ST3_NEU.Value = "" Then Exit Sub
        Dim i As Integer = 0
        i = ST3_NEU.Text.IndexOf(".")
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
            ST3_NEU.Focus()
        Else
            i = ST3_NEU.Text.Length
            ' Example with G_OZST3 = 2: "5" becomes "05"; "05" is left as it is; "123" is not
            ' padded and is rejected below.
            If i < G_OZST3 Then
                Do Until i = G_OZST3
                    ST3_NEU.Text = "0" & ST3_NEU.Text
                    i += 1
                Loop
            End If
            ' Rejects entries longer than G_OZST3 and returns focus to ST3_NEU.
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
                ST3_NEU.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights level 2 and shows its digit count G_OZST2; the status text names a lot as an
    ''' example.
    ''' </summary>
    Private Sub ST2_NEU_Enter(sender As Object, e As EventArgs) Handles ST2_NEU.Enter
        DollarStatus = 0
        ST2_NEU.Appearance.ForeColor = FARBE_AKT_V
        ST2_NEU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 2 [z.B. Los]: Stellenanzahl=" & G_OZST2 & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up clears level 2 and moves to level 3; Down and Enter move to level 1.
    ''' </summary>
    Private Sub ST2_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_NEU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : ST2_NEU.Value = "" : ST3_NEU.Focus()
            Case Keys.Down : ST1_NEU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : ST1_NEU.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as the higher levels, against G_OZST2.
    ''' </summary>
    Private Sub ST2_NEU_Leave(sender As Object, e As EventArgs) Handles ST2_NEU.Leave
        ST2_NEU.Appearance.ForeColor = FARBE_ANZ_V
        ST2_NEU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If ST2_NEU.Value = "" Then Exit Sub
        Dim i As Integer = 0
        i = ST2_NEU.Text.IndexOf(".")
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
            ST2_NEU.Focus()
        Else
            i = ST2_NEU.Text.Length
            ' Left-pads with zeros up to G_OZST2 digits; if the entry already has that many
            ' digits, nothing changes.
            If i < G_OZST2 Then
                Do Until i = G_OZST2
                    ST2_NEU.Text = "0" & ST2_NEU.Text
                    i += 1
                Loop
            End If
            ' Only entries longer than G_OZST2 reach this branch; the dialog states the exact
            ' length required.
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
                ST2_NEU.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights level 1 and shows its digit count G_OZST1; the status text names a title as an
    ''' example.
    ''' </summary>
    Private Sub ST1_NEU_Enter(sender As Object, e As EventArgs) Handles ST1_NEU.Enter
        DollarStatus = 0
        ST1_NEU.Appearance.ForeColor = FARBE_AKT_V
        ST1_NEU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 1 [z.B. Titel]: Stellenanzahl=" & G_OZST1 & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Level 1 is the lowest level, so Down and Enter leave the level fields for POS_NEU.
    ''' </summary>
    Private Sub ST1_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_NEU.KeyDown
        Select Case e.KeyValue
            ' As on the other lower levels, Up clears this field before going back to level 2.
            Case Keys.Up : ST1_NEU.Value = "" : ST2_NEU.Focus()
            Case Keys.Down : POS_NEU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : POS_NEU.Focus()
            Case Keys.End
        End Select
    End Sub

End Class
