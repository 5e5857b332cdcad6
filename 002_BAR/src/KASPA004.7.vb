' Handles the menu, toolbar and function-button events of the position-types form: an info window
' whose folder comes from the global settings, a quick-view dialog, help and sound messages, and
' hover styling of the function buttons. Every user message goes through the shared ASKText
' string: a handler fills text slots T0 to T5, button slots B0 to B5 and the BI slot with
' PutItemID, sets DollarStatus to 0 and then calls ASK. The info handler reads one KAVOR row,
' takes the INFO item from its DRVOR column and sets PROGRAMM_INFO before opening ANZINFO.
Imports System
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        ' The command is disposed in the Finally block on every path, including the early exits.
        Dim cmdKAVOR As OdbcCommand = New OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' ODBC binds the ? placeholders by position, not by name, so these two parameters must
            ' stay in the same order as in the SQL text.
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            ' Fill appends to an existing table, so clearing it first keeps rows from an earlier
            ' click from piling up.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
            ' With no settings row the user gets a single-OK message and the handler returns
            ' before ANZINFO is created.
            If dtKAVOR.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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

                Exit Sub

            Else

                ' Only the first row is used; for example, an INFO item of "X:\Info " becomes
                ' "X:\Info\004 Positionsarten" after Trim and the suffix.
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\004 Positionsarten"

            End If

        Catch ex As Exception
            ' Any failure while querying or reading the row goes to Fehlermeldung, and Exit Sub
            ' keeps the info window from opening.
            Dim Fehler As Fehlermeldung
            Fehler = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally

            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If

        End Try

        Dim frminfo As ANZINFO
        frminfo = New ANZINFO
        ' Owning the window ties it to this form, while Show leaves it modeless so the form stays
        ' usable.
        Me.AddOwnedForm(frminfo)
        frminfo.ShowInTaskbar = True
        frminfo.Text = "Positionsarten"

        Try
            frminfo.Show()
            frminfo.Activate()
        Catch ex As Exception
            Dim Fehler As Fehlermeldung
            Fehler = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click


        '   Aufruf zur Hilfestellung des Anwenders

        KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click

        ' Reopens the Options menu and its export-type submenu, so the menu is still open after
        ' this entry is clicked.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button delegates to the menu item, so both run the same code.
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        'Aufruf der QuickyMaske - Benötigt den eigentlichen Maskennamen
        Dim QUICKY As QUICKY
        QUICKY = New QUICKY
        ' QUICKY receives this form's name to identify which form called it.
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "004" + vbCrLf + "P o s i t i o n s a r t e n"
        QUICKY.ShowInTaskbar = False

        Try
            ' The form is disabled while the dialog runs, and the Finally block re-enables it even
            ' when an error leads to Exit Sub.
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()
        Catch ex As Exception
            Dim Fehler As Fehlermeldung
            Fehler = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' An empty FolgeProgramm leaves the form as it is. Any other value triggers F7.
        If FolgeProgramm = "" Then
        Else
            F7.PerformClick()
        End If

    End Sub

    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click

        ASKText = ""

        ' After the user confirms the hint, focus moves to H_NUMMER so the number can be typed at
        ' once.
        PutItemID(ASKText, "T0", "Geben Sie eine neue 'Positionsartennummer' ein.")
        PutItemID(ASKText, "T1", "Lösen Sie dann mit 'Enter' aus und geben Sie die entsprechenden Daten ein.")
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

        DollarStatus = 0
        ASK()

        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        ' The message is only informational. SOUND is called afterwards whether or not it was
        ' shown.
        If SoundOnOff = False Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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

            DollarStatus = 0
            ASK()

        End If

        SOUND(TonProgrammEnde, 1000)

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' Minimizing is blocked only when the form runs modally. After the message the window is
        ' set back to Normal.
        If Me.Modal = False Then

        ElseIf Me.WindowState = FormWindowState.Minimized Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

            DollarStatus = 0
            ASK()

            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' While StartMerker is True the change is ignored, so L_SCHRIST runs and the menu reopens
        ' only when it is False.
        If StartMerker = True Then Exit Sub

        L_SCHRIST()


        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Holds the one bold font that all function buttons share for their hover state.
    ''' </summary>
    Private _FTAfett As Font

    Private Function FettFont() As Font
        ' The font is built on first use from FTAfx at 8 points and then reused, so repeated
        ' hovering creates no new Font objects.
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Return _FTAfett
    End Function

    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter
        ' Hover shows the button in colour FTAbs and in bold and gives it focus. MouseLeave
        ' restores FTAbi and FTAf0, and every F button below follows the same pair.
        F1.ForeColor = FTAbs
        F1.Font = FettFont()
        ' Moving focus here means that a key that activates the focused button acts on the button
        ' under the mouse.
        F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = FettFont()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = FettFont()
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = FettFont()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    ''' <summary>
    ''' F12 uses the same hover pair as the other buttons, so a style change must be made in every
    ''' handler or in FettFont.
    ''' </summary>
    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = FettFont()
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0

    End Sub
End Class
