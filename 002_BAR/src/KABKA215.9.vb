' Handles the user actions of the KABKA215 form. The F8, F11 and F12 click handlers count marked
' rows in the ZPANZ or QPANZ grids. They then either show a notice or, after a prompt, run the
' matching step, while the menu items toggle tooltips, open an info window and reload data. Every
' prompt is built the same way: BAR_Global.ASKText is emptied, filled through PutItemID under the
' keys T0 to T5, B0 to B5 and BI, DollarStatus is set to 0, and BAR_Subs.ASK is called. A
' DollarStatus above 1 afterwards ends the handler. The SUEIN handlers run an incremental search
' over dvKABPRO and hand focus to PRANZ, and several handlers return early while StartMerker is
' set.
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKA215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        BAR_Global.ASKText = ""
        Dim anzahl As Integer = 0
        ' A target row counts as marked when its QUOZ cell is not an empty string, and the count
        ' is quoted in the prompt, so three such rows give '3'.
        For Each row As UltraGridRow In ZPANZ.Rows
            If row.Cells("QUOZ").Value <> "" Then anzahl += 1
        Next
        ' With nothing counted, only a notice with a single OK entry is shown and nothing else
        ' happens.
        If anzahl = 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Zielpositionen markiert!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen die '" & CStr(anzahl) & "' markierten Zielpositionen jetzt abgeglichen werden?")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            ' DollarStatus is reset before ASK so the check that follows sees only this prompt's
            ' result; any value above 1 leaves L_ABGLEICH unrun.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus > 1 Then Exit Sub
            ' The colour change, Refresh and 100 ms pause let the new BackColor be painted before
            ' L_ABGLEICH runs synchronously in this handler. F8Farbe shows while it works, and
            ' F8_FARBE_H is set once it returns.
            F8.BackColor = BAR_Global.F8Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            L_ABGLEICH()
            F8.BackColor = BAR_Global.F8_FARBE_H
        End If
    End Sub

    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        BAR_Global.ASKText = ""
        Dim anzahl As Integer = 0
        For Each row As UltraGridRow In QPANZ.Rows
            ' Source rows count as marked when their MARK cell equals True.
            If row.Cells("MARK").Value = True Then anzahl += 1
        Next
        If anzahl = 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Quellpositionen markiert!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            ' Unlike F8 and F12 there is no second prompt: as soon as one source row is marked,
            ' every QPANZ row is deselected and its MARK cell set to False.
            For Each row As UltraGridRow In QPANZ.Rows
                row.Selected = False
                row.Cells("MARK").Value = False
            Next
        End If
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        BAR_Global.ASKText = ""
        Dim anzahl As Integer = 0
        For Each row As UltraGridRow In ZPANZ.Rows
            If row.Cells("QUOZ").Value <> "" Then anzahl += 1
        Next
        If anzahl = 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Zielpositionen markiert!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen die '" & CStr(anzahl) & "' markierten Zielpositionen demarkiert werden?")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' Past the prompt, every ZPANZ row is cleared, not only the counted ones, and emptying
            ' QUOZ means the row no longer passes the count test. Example: with 3 of 10 rows
            ' marked, the prompt names 3 and all 10 rows get empty QDOZ and QUOZ cells.
            If BAR_Global.DollarStatus > 1 Then Exit Sub
            For Each row As UltraGridRow In ZPANZ.Rows
                row.Selected = False
                row.Cells("QDOZ").Value = ""
                row.Cells("QUOZ").Value = ""
            Next
        End If
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Tooltips follow the item's check state, and ShowDropDown reopens tsm_OPTIONEN so the
        ' menu is shown again after the click.
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Dim frmInfo As ANZINFO
        ' Using disposes the command on every exit from the block, including the Exit Sub paths
        ' inside it.
        Using cmd
            Try
                cmd.Connection = cnnPGMKAIBS
                ' ODBC placeholders are positional, so the parameters must be added in the order
                ' PROGRAMM, BENUTZER; the row is looked up for program GLOBAL and user ALLE.
                cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                cmd.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmd
                ' dtKAVOR is cleared first so Fill does not add to rows left from an earlier load.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim vorgaben As String = ""
                ' Without a settings row the info directory cannot be derived, so a warning is
                ' shown and no window opens.
                If dtKAVOR.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
                ' Only the first row is used: the INFO item is read from its DRVOR value, trimmed
                ' and extended with the fixed subfolder, so an INFO value of X gives
                ' X\Kostenabgleich.
                vorgaben = CStr(dtKAVOR.Rows(0)("DRVOR"))
                BAR_Global.PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(vorgaben, "INFO")).Trim() & "\Kostenabgleich"
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End Using
        ' PROGRAMM_INFO is already set when ANZINFO is created. As an owned form it is tied to
        ' this form, yet it still shows in the taskbar under this form's caption.
        frmInfo = New ANZINFO
        Me.AddOwnedForm(frmInfo)
        frmInfo.ShowInTaskbar = True
        frmInfo.Text = Me.Text
        Try
            frmInfo.Show()
            frmInfo.Activate()
        Catch ex As Exception
            Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        ' The status text explains the search syntax that SUEIN_TextChanged applies.
        MyBase.iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter' oder den 'Pfeiltasten' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub

    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim suchText As String = GL.GLModule.iBSStr(SUEIN.Value).Trim()
        Dim beginntMit As Boolean = True
        ' Empty or whitespace-only input starts no search.
        If suchText = "" Then Exit Sub
        ' A leading '#' selects begins-with mode and is stripped, so '#AB' searches 'AB' with
        ' beginntMit True. A lone '#' searches nothing, and text without '#' is passed whole with
        ' beginntMit False.
        If suchText.Substring(0, 1) = "#" Then
            Dim laenge As Integer = suchText.Length
            If laenge = 1 Then Exit Sub
            beginntMit = True
            suchText = suchText.Substring(1, laenge - 1)
        Else
            beginntMit = False
        End If
        BAR_Subs.SUCHEN(dvKABPRO, suchText, beginntMit)
    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        ' Keys are ignored while StartMerker is set.
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            ' Up, Down and Enter hand focus to PRANZ and clear the search box, and if clearing
            ' raises TextChanged, its empty-text check stops a new search. The other listed keys
            ' are caught and have no effect.
            Case Keys.Up
                PRANZ.Focus()
                SUEIN.Value = ""
            Case Keys.Down
                PRANZ.Focus()
                SUEIN.Value = ""
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                PRANZ.Focus()
                SUEIN.Value = ""
            Case Keys.End
        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        ' The search text is dropped whenever the box loses focus, so coming back starts a fresh
        ' search.
        SUEIN.Value = ""
    End Sub

    Private Sub tsm_REF_Click(sender As Object, e As EventArgs) Handles tsm_REF.Click
        L_HOLE_PR()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set the check change is ignored; otherwise L_SCHRIST runs before
        ' the options menu is reopened.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_ZEP_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_ZEP.CheckedChanged
        If StartMerker Then Exit Sub
        ' The options menu is only kept open here; the new check state is not acted on in this
        ' handler.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        ' Hovering highlights the control with FTAbs and an 8-point bold font of FTAfx and moves
        ' keyboard focus to it. The leave handler restores FTAbi and FTAf0, and a new Font object
        ' is created on every enter.
        F3.ForeColor = BAR_Global.FTAbs
        F3.Font = New Font(BAR_Global.FTAfx, 8.0F, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = BAR_Global.FTAbi
        F3.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Same hover highlight and focus move as F3.
        F7.ForeColor = BAR_Global.FTAbs
        F7.Font = New Font(BAR_Global.FTAfx, 8.0F, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        ' Same hover pattern, so merely pointing at F8 gives it focus before any click.
        F8.ForeColor = BAR_Global.FTAbs
        F8.Font = New Font(BAR_Global.FTAfx, 8.0F, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        ' Same hover pattern as the other controls.
        F11.ForeColor = BAR_Global.FTAbs
        F11.Font = New Font(BAR_Global.FTAfx, 8.0F, FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = BAR_Global.FTAbi
        F11.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        ' F12 follows the same pattern, so hovering over any of these five controls moves keyboard
        ' focus to it.
        F12.ForeColor = BAR_Global.FTAbs
        F12.Font = New Font(BAR_Global.FTAfx, 8.0F, FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = BAR_Global.FTAbi
        F12.Font = BAR_Global.FTAf0
    End Sub
End Class
