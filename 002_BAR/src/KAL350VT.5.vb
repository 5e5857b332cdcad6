' Holds the local input check, window reset, hover styling and keyboard navigation for the
' KAL350VT form, all wired to control events. L_VERBZEI scans a name for forbidden characters,
' reports the result through the shared DollarStatus flag (-1 rejected, 0 accepted), and shows a
' one-button message via ASKText and ASK. The KeyDown handlers chain the fields VT09_DRU, VT10,
' VT10_DRA, VT10_NDB, VT10_DRU and F8, with Down or Enter moving forward and Up moving back. Enter
' and Leave handlers switch highlight colours and the status-bar hint as focus moves.
Imports GL.UFModule

Partial Public Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "lokale Prozeduren"

    ''' <summary>
    ''' Rejects a name containing any of the listed characters, leaving DollarStatus at -1 for the
    ''' caller when rejected and 0 otherwise; empty text matches nothing and returns 0.
    ''' </summary>
    Private Sub L_VERBZEI(_text As String)
        Dim zei As String
        DollarStatus = 0
        zei = ""
        ' The characters are tested in this fixed order, so the message names the first listed
        ' character found, not the first one in the text. For example, "A/B.C" reports "." because
        ' "." is checked before "/".
        If _text.IndexOf(".") >= 0 Then
            zei = "."
            DollarStatus = -1
        ElseIf _text.IndexOf("*") >= 0 Then
            zei = "*"
            DollarStatus = -1
        ElseIf _text.IndexOf("\") >= 0 Then
            zei = "\"
            DollarStatus = -1
        ElseIf _text.IndexOf("\") >= 0 Then
            zei = "\"
            DollarStatus = -1
        ElseIf _text.IndexOf("<") >= 0 Then
            zei = "<"
            DollarStatus = -1
        ElseIf _text.IndexOf(">") >= 0 Then
            zei = ">"
            DollarStatus = -1
        ElseIf _text.IndexOf("|") >= 0 Then
            zei = "|"
            DollarStatus = -1
        ElseIf _text.IndexOf("/") >= 0 Then
            zei = "/"
            DollarStatus = -1
        End If
        If DollarStatus < 0 Then
            ' ASKText is rebuilt from empty so no slot from an earlier dialog survives. Only T0
            ' carries text and only B0 is labelled "OK"; the other text and button slots are set
            ' to empty strings.
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Verteilername darf das Zeichen '" & zei & "' nicht enthalten!")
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
            PutItemID(ASKText, "BI", "I")
            ' DollarStatus is zeroed just for the ASK call and then set back to -1, so the caller
            ' still sees the rejection after the dialog closes.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
        End If
    End Sub

#End Region

#Region "Buttons/Menüs"

    ''' <summary>
    ''' The toolbar button reuses the menu item's handler, so both reset the window the same way.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves the form to the desktop origin at 920 by 460 in normal state, then calls L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        x_pos = 0
        y_pos = 0

        Me.Width = 920
        Me.Height = 460
        ' The window is put into Normal state before the bounds are applied, so the new position
        ' and size act on the visible window and not only on its restore bounds.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' On hover, F7 gets the highlight colour and a new bold 8-point font in the FTAfx family, and
    ''' takes focus.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs

        With F7
            .Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        End With

        F7.Focus()
    End Sub

    ''' <summary>
    ''' Restores the colour and font that F7 has when it is not hovered.
    ''' </summary>
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi

        With F7
            .Font = FTAf0
        End With
    End Sub

    ''' <summary>
    ''' Same hover styling as F7, applied to F8.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs

        With F8
            .Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        End With

        F8.Focus()
    End Sub

    ''' <summary>
    ''' Restores the colour and font that F8 has when it is not hovered.
    ''' </summary>
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi

        With F8
            .Font = FTAf0
        End With
    End Sub


    ''' <summary>
    ''' The menu item clicks F7, so both run F7's Click handler.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' Option controls go back to opaque light grey (240,240,240) on Leave, while the text fields
    ''' use FARBE_ANZ_V and FARBE_ANZ_H instead.
    ''' </summary>
    Private Sub VT09_NDB_Leave(sender As Object, e As EventArgs) Handles VT09_NDB.Leave
        iBS_SetStatusText("")
        VT09_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub VT09_DRU_Enter(sender As Object, e As EventArgs) Handles VT09_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT09_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up moves back to VT09_NDB, and Down or Enter moves to VT10.
    ''' </summary>
    Private Sub VT09_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT09_DRU.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                VT09_NDB.Focus()
            Case Keys.Down
                VT10.Focus()

            ' These keys, including Keys.Next (Page Down), have empty cases and trigger no action.
            Case Keys.Right

            Case Keys.Left

            Case Keys.Next

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                VT10.Focus()
            Case Keys.F16

        End Select
    End Sub

    Private Sub VT09_DRU_Leave(sender As Object, e As EventArgs) Handles VT09_DRU.Leave
        iBS_SetStatusText("")
        VT09_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' The text fields set both fore and back colour on Enter, while the option controls change
    ''' only the back colour.
    ''' </summary>
    Private Sub VT10_Enter(sender As Object, e As EventArgs) Handles VT10.Enter
        VT10.ForeColor = FARBE_AKT_V
        VT10.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Up goes to VT09_DRU, and Down or Enter goes to VT10_DRA.
    ''' </summary>
    Private Sub VT10_KeyDown(sender As Object, e As KeyEventArgs) Handles VT10.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                VT09_DRU.Focus()
            Case Keys.Down
                VT10_DRA.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.Next

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                VT10_DRA.Focus()

            Case Keys.F16

        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours that VT10_Enter replaced and clears the hint.
    ''' </summary>
    Private Sub VT10_Leave(sender As Object, e As EventArgs) Handles VT10.Leave
        VT10.ForeColor = FARBE_ANZ_V
        VT10.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT10_DRA_Enter(sender As Object, e As EventArgs) Handles VT10_DRA.Enter
        VT10_DRA.ForeColor = FARBE_AKT_V
        VT10_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub

    ''' <summary>
    ''' Up goes to VT10, and Down or Enter goes to VT10_NDB.
    ''' </summary>
    Private Sub VT10_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT10_DRA.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                VT10.Focus()
            Case Keys.Down
                VT10_NDB.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.Next

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                VT10_NDB.Focus()

            Case Keys.F16

        End Select
    End Sub

    Private Sub VT10_DRA_Leave(sender As Object, e As EventArgs) Handles VT10_DRA.Leave
        VT10_DRA.ForeColor = FARBE_ANZ_V
        VT10_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT10_NDB_Enter(sender As Object, e As EventArgs) Handles VT10_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT10_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to VT10_DRA, and Down or Enter goes to VT10_DRU.
    ''' </summary>
    Private Sub VT10_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT10_NDB.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                VT10_DRA.Focus()
            Case Keys.Down
                VT10_DRU.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.Next

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                VT10_DRU.Focus()
            Case Keys.F16

        End Select
    End Sub

    Private Sub VT10_NDB_Leave(sender As Object, e As EventArgs) Handles VT10_NDB.Leave
        iBS_SetStatusText("")

        VT10_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub VT10_DRU_Enter(sender As Object, e As EventArgs) Handles VT10_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT10_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Last field in the chain: Down or Enter hands focus to the F8 button, and Up goes back to
    ''' VT10_NDB.
    ''' </summary>
    Private Sub VT10_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT10_DRU.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                VT10_NDB.Focus()
            Case Keys.Down
                F8.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.Next

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                F8.Focus()

            Case Keys.F16

        End Select
    End Sub

    ''' <summary>
    ''' Uses the same grey literal as the other option controls, not FARBE_ANZ_H.
    ''' </summary>
    Private Sub VT10_DRU_Leave(sender As Object, e As EventArgs) Handles VT10_DRU.Leave
        iBS_SetStatusText("")

        VT10_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

#End Region

End Class
