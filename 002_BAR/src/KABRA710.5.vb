' Drives the interactive side of the project re-archiving mask: highlighting fields and showing
' status-bar hints on focus, moving focus with arrow and Enter keys, and handling the toolbar,
' menu and footer buttons. Focus runs from FIRMA through PROJEKT, MUSTER and ADDIDENT to the CB_
' checkboxes and on to F8, whose click starts L_REARCHIV. F16 in any input field clicks F7. Every
' message box here is built the same way: the shared ASKText is cleared, filled through PutItemID
' with text lines T0–T5, buttons B0–B5 and icon BI, DollarStatus is set to 0, and ASK is called.
' Colors (FARBE_*), fonts (FTA*) and flags such as StartMerker and FolgeProgramm are shared fields
' used by all handlers.
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABRA710
    Inherits iBSForm

#Region "Variablen"
#End Region

#Region "Leave-Anzeigefarben!"
    ''' <summary>
    ''' On leaving FIRMA the display colors are restored and the hint is cleared. The entered number
    ''' is then compared with PR_FIRMA. A mismatch only raises an info message (icon "I", one OK
    ''' button) and the entered value is kept. For example, PR_FIRMA = 1 and input 2 shows a message
    ''' quoting '1'.
    ''' </summary>
    Private Sub FIRMA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FIRMA.Leave
        FIRMA.Appearance.ForeColor = FARBE_ANZ_V : FIRMA.Appearance.BackColor = FARBE_ANZ_H : Me.iBS_SetStatusText("") : Me.Refresh()

        ' iBSInt converts the editor value so the comparison is numeric rather than textual.
        If PR_FIRMA <> iBSInt(FIRMA.Value) Then
            ASKText = "" : PutItemID(ASKText, "T0", "Sie haben die Firmennummer zum Rearchivieren geändert, obwohl '" & CStr(PR_FIRMA) & "' die eigentliche Tabellenfirma ist!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I") : DollarStatus = 0 : ASK()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Each Enter handler switches the editor to the active colors (FARBE_AKT_V/H) and shows a
    ''' field-specific hint. The matching Leave handler switches back to the display colors
    ''' (FARBE_ANZ_V/H) and clears the hint.
    ''' </summary>
    Private Sub PROJEKT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PROJEKT.Enter
        PROJEKT.Appearance.ForeColor = FARBE_AKT_V : PROJEKT.Appearance.BackColor = FARBE_AKT_H : Me.iBS_SetStatusText("Projektkennung, unter der dieses Projekt rearchiviert werden soll") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up, Down and Enter move focus. Right, Left, PageDown, Home and End are listed with no
    ''' action, so those keys do nothing extra here. F16 clicks F7 programmatically. Every KeyDown
    ''' handler below follows this same shape with different targets.
    ''' </summary>
    Private Sub PROJEKT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PROJEKT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : FIRMA.Focus()
            Case Keys.Down : CB_PRO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_PRO.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub PROJEKT_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PROJEKT.Leave
        PROJEKT.Appearance.ForeColor = FARBE_ANZ_V : PROJEKT.Appearance.BackColor = FARBE_ANZ_H : Me.iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' The hint describes MUSTER as a position pattern. Each digit entered names which position of
    ''' the original project number goes into that place, so an input starting with 3 puts the
    ''' original third character first.
    ''' </summary>
    Private Sub MUSTER_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MUSTER.Enter
        MUSTER.Appearance.ForeColor = FARBE_AKT_V : MUSTER.Appearance.BackColor = FARBE_AKT_H : Me.iBS_SetStatusText("Neuaufbau der Projektnummer: z.B. Die 1.Stelle bei der Eingabe = '3' bedeutet, dass die '3'.Stelle der Originalprojektnummer zur 1.Stelle wird usw.") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' From MUSTER, Up goes back to PROJEKT and Down or Enter continues to ADDIDENT.
    ''' </summary>
    Private Sub MUSTER_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MUSTER.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : PROJEKT.Focus()
            Case Keys.Down : ADDIDENT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : ADDIDENT.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub MUSTER_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MUSTER.Leave
        MUSTER.Appearance.ForeColor = FARBE_ANZ_V : MUSTER.Appearance.BackColor = FARBE_ANZ_H : Me.iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' The hint states that this number is added to every ident number of the addresses in the
    ''' project.
    ''' </summary>
    Private Sub ADDIDENT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADDIDENT.Enter
        ADDIDENT.Appearance.ForeColor = FARBE_AKT_V : ADDIDENT.Appearance.BackColor = FARBE_AKT_H : Me.iBS_SetStatusText("Um diese Zahl werden alle Identnummern der im Projekt vorhandenen Adressen erhöht!") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' ADDIDENT leads on to the first checkbox, CB_PRO, on Down or Enter.
    ''' </summary>
    Private Sub ADDIDENT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ADDIDENT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : MUSTER.Focus()
            Case Keys.Down : CB_PRO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_PRO.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub ADDIDENT_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADDIDENT.Leave
        ADDIDENT.Appearance.ForeColor = FARBE_ANZ_V : ADDIDENT.Appearance.BackColor = FARBE_ANZ_H : Me.iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' The checkboxes are colored through BackColor instead of Appearance. Entering uses the active
    ''' background color; leaving sets a fixed ARGB value.
    ''' </summary>
    Private Sub CB_PRO_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PRO.Enter
        Me.iBS_SetStatusText("Aktiviert: Die Projektkopfdaten werden übernommen") : Me.Refresh() : CB_PRO.BackColor = FARBE_AKT_H   'CHK_FAV im Farbton von FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' From CB_PRO, Up jumps to PROJEKT rather than to ADDIDENT.
    ''' </summary>
    Private Sub CB_PRO_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_PRO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : PROJEKT.Focus()
            Case Keys.Down : CB_POS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_POS.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_PRO_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PRO.Leave
        ' The leave color is the literal ARGB(255,240,240,240), not the FARBE_ANZ_H field.
        ' Changing FARBE_ANZ_H therefore does not change how the checkboxes look after focus
        ' leaves.
        Me.iBS_SetStatusText("") : Me.Refresh() : CB_PRO.BackColor = Color.FromArgb(255, 240, 240, 240)   'CHK_FAV im Farbton von FARBE_ANZ_H
    End Sub
    Private Sub CB_POS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_POS.Enter
        Me.iBS_SetStatusText("Aktiviert: Die vorhandenen Positionen werden übernommen") : Me.Refresh() : CB_POS.BackColor = FARBE_AKT_H   'CHK_FAV im Farbton von FARBE_AKT_H
    End Sub
    Private Sub CB_POS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_POS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_PRO.Focus()
            Case Keys.Down : CB_KAL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_KAL.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_POS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_POS.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : CB_POS.BackColor = Color.FromArgb(255, 240, 240, 240)   'CHK_FAV im Farbton von FARBE_ANZ_H
    End Sub
    ''' <summary>
    ''' CB_KAL follows the same enter/leave coloring as the other checkboxes; its hint concerns the
    ''' cost entries taken over during re-archiving.
    ''' </summary>
    Private Sub CB_KAL_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_KAL.Enter
        Me.iBS_SetStatusText("Aktiviert: Die vorhandenen Kostenansätze werden übernommen") : Me.Refresh() : CB_KAL.BackColor = FARBE_AKT_H   'CHK_FAV im Farbton von FARBE_AKT_H
    End Sub
    Private Sub CB_KAL_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KAL.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_POS.Focus()
            Case Keys.Down : CB_MAS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_MAS.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_KAL_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_KAL.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : CB_KAL.BackColor = Color.FromArgb(255, 240, 240, 240)   'CHK_FAV im Farbton von FARBE_ANZ_H
    End Sub
    Private Sub CB_MAS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_MAS.Enter
        Me.iBS_SetStatusText("Aktiviert: Die vorhandenen Mengenermittlungen werden übernommen") : Me.Refresh() : CB_MAS.BackColor = FARBE_AKT_H   'CHK_FAV im Farbton von FARBE_AKT_H
    End Sub
    Private Sub CB_MAS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_MAS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_KAL.Focus()
            Case Keys.Down : CB_AUS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_AUS.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_MAS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_MAS.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : CB_MAS.BackColor = Color.FromArgb(255, 240, 240, 240)   'CHK_FAV im Farbton von FARBE_ANZ_H
    End Sub
    ''' <summary>
    ''' CB_AUS marks whether the tender data are taken over; it sits between CB_MAS and CB_ADR in
    ''' the focus chain.
    ''' </summary>
    Private Sub CB_AUS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_AUS.Enter
        Me.iBS_SetStatusText("Aktiviert: Die vorhandenen Ausschreibungsdaten werden übernommen") : Me.Refresh() : CB_AUS.BackColor = FARBE_AKT_H   'CHK_FAV im Farbton von FARBE_AKT_H
    End Sub
    Private Sub CB_AUS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_AUS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_MAS.Focus()
            Case Keys.Down : CB_ADR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : CB_ADR.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_AUS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_AUS.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : CB_AUS.BackColor = Color.FromArgb(255, 240, 240, 240)   'CHK_FAV im Farbton von FARBE_ANZ_H
    End Sub
    ''' <summary>
    ''' CB_ADR is the last checkbox in the chain; its hint says archived addresses are moved into
    ''' the address management.
    ''' </summary>
    Private Sub CB_ADR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ADR.Enter
        Me.iBS_SetStatusText("Aktiviert: Eine evtl. vorhandene archivierte Anschriften werden in die Adressenverwaltung übernommen.") : Me.Refresh() : CB_ADR.BackColor = FARBE_AKT_H   'CHK_FAV im Farbton von FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter on CB_ADR hand focus to the F8 button, so Enter through the whole chain ends
    ''' at the action button.
    ''' </summary>
    Private Sub CB_ADR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ADR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_AUS.Focus()
            Case Keys.Down : F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : F8.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_ADR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ADR.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : CB_ADR.BackColor = Color.FromArgb(255, 240, 240, 240)   'CHK_FAV im Farbton von FARBE_ANZ_H
    End Sub
#End Region

#Region "F8-Drucken-Button"
    ''' <summary>
    ''' The button is flashed in F8Farbe for 100 ms, then set to F8_FARBE_H before L_REARCHIV runs.
    ''' Refresh forces each color to paint. Thread.Sleep blocks the UI thread for the flash.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H : Me.Refresh() : L_REARCHIV()
    End Sub
#End Region

#Region "Fastviewer"
    ''' <summary>
    ''' The Fastviewer menu item only delegates to KAS111_FASTVIEWER_CLIENT.
    ''' </summary>
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub
#End Region

#Region "Toolstrip"
    ''' <summary>
    ''' Builds the path of the info file for this mask and opens an ANZINFO window. The global
    ''' settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") is read from KAVOR into dtKAVOR. If it is
    ''' missing, a warning is shown and nothing opens. Any exception in the lookup is caught
    ''' silently. In that case PROGRAMM_INFO keeps its previous value and the info window is still
    ''' opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim Command As System.Data.Odbc.OdbcCommand : Command = New System.Data.Odbc.OdbcCommand
        Command.Parameters.Clear()
        Try
            Command.Connection = cnnPGMKAIBS
            ' ODBC binds "?" markers by position, so the two parameters must be added in the same
            ' order as the markers: PROGRAMM first, BENUTZER second.
            Command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            Command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            Command.CommandType = CommandType.Text : daKAVOR.SelectCommand = Command : dtKAVOR.Clear() : daKAVOR.Fill(dtKAVOR)
            ' With no settings row there is no directory to build from. The command is disposed
            ' here because Exit Sub leaves before the Finally further down.
            Dim DR0 As String = "" : If dtKAVOR.Rows.Count = 0 Then
                ASKText = "" : PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
                Command.Dispose() : Exit Sub
            Else
                ' DRVOR holds an item string from which GetItemID extracts the "INFO" directory in
                ' the next steps.
                DR0 = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If
            ' Splitting the window title at "[" keeps the text before the first bracket. A title
            ' "KABRA710 [x]" gives "KABRA710", and a title without "[" is used whole.
            Dim PGNAM As String() : PGNAM = Me.Text.Split("[")   '.......................oder mit "["
            ' The result is the INFO directory, a backslash, and the trimmed title part, for
            ' example "<dir>\KABRA710".
            PROGRAMM_INFO = iBSStr(GetItemID(CStr(DR0), "INFO")).Trim & "\" & iBSStr(PGNAM(0)).Trim
        Catch ex As Exception
        End Try
        '--------------------------------------------------------------------------------------------------------
        Dim frmInfo As ANZINFO : frmInfo = New ANZINFO : Me.AddOwnedForm(frmInfo)
        ' As an owned form, the info window stays in front of this mask and is closed with it. It
        ' takes over the mask's title text.
        frmInfo.ShowInTaskbar = True : frmInfo.Text = Me.Text
        'BAR - Standardanzeige
        Try
            ' Show is modeless, so the mask stays usable while the info window is open. A failure
            ' to show is reported through GL.Fehlermeldung with the stack trace.
            frmInfo.Show() : frmInfo.Activate()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not (Command Is Nothing) Then Command.Dispose()
        End Try      'Dispose muss auch dann erfolgen, wenn eine Exception auftritt
    End Sub
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        ' The options menu item only opens its dropdown and does nothing else.
        tsm_OPTIONEN.ShowDropDown() : Exit Sub
    End Sub
    Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button reuses the menu item's handler.
        tsm_QUICKY.PerformClick() : Exit Sub
    End Sub
    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        ' The QUICKY dialog receives the form name and a two-line label: "710", a line break, and
        ' the letter-spaced title. While the dialog is modal, the mask is disabled. The Finally
        ' block re-enables it even when ShowDialog throws.
        Dim frmQuicky As QUICKY : frmQuicky = New QUICKY : frmQuicky.QUICKY_NAM = Me.Name : frmQuicky.QUICKY_BEZ = "710" & ControlChars.NewLine & "P r o j e k t r e a r c h i v i e r u n g" : frmQuicky.ShowInTaskbar = False
        Try
            Me.Enabled = False : frmQuicky.AutoScroll = True : frmQuicky.ShowInTaskbar = False : frmQuicky.ShowDialog() : frmQuicky.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            ' After an error the handler exits, and the Finally block still runs first, so the
            ' mask is enabled again before returning.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' An empty FolgeProgramm returns focus to F8. Any other value makes the mask click F7
        ' itself.
        If FolgeProgramm = "" Then F8.Focus() Else F7.PerformClick()
        '---------------------------------------------------------------------------------------------------------- 
    End Sub 'NEW 25-06-15
    ''' <summary>
    ''' Only checking the box starts the check; unchecking needs nothing. The box stays checked
    ''' while the warning is shown and focus moves to PASSWORT. Whether it remains checked is
    ''' decided in PASSWORT_Leave.
    ''' </summary>
    Private Sub CB_FIBUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_FIBUCH.Click
        If CB_FIBUCH.Checked = False Then Exit Sub
        ASKText = "" : PutItemID(ASKText, "T0", "Achtung: Das Rearchivieren der FIBUCH ist nur zu Testzwecken erlaubt!")
        PutItemID(ASKText, "T1", "Geben Sie jetzt den Sicherheitscode ein!") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
        PASSWORT.Focus()
    End Sub
    Private Sub PASSWORT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PASSWORT.Enter
        ' The code field is cleared on every entry, so the code must be typed again each time
        ' focus comes back.
        PASSWORT.Value = "" : PASSWORT.Appearance.ForeColor = FARBE_AKT_V : PASSWORT.Appearance.BackColor = FARBE_AKT_H : Me.iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' From PASSWORT, Up returns to CB_FIBUCH and Down or Enter moves to F8, so the check in
    ''' PASSWORT_Leave runs before the re-archiving button gets focus.
    ''' </summary>
    Private Sub PASSWORT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PASSWORT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_FIBUCH.Focus()
            Case Keys.Down : F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : F8.Focus()
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub PASSWORT_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PASSWORT.Leave
        PASSWORT.Appearance.ForeColor = FARBE_ANZ_V : PASSWORT.Appearance.BackColor = FARBE_ANZ_H : Me.iBS_SetStatusText("") : Me.Refresh()
        ' Only an exact match with the fixed code string keeps CB_FIBUCH checked. Any other text,
        ' including an empty field, unchecks it. The check runs only when focus leaves PASSWORT.
        If PASSWORT.Value = "<SICHERHEITSCODE>" Then
        Else
            CB_FIBUCH.Checked = False
        End If
    End Sub
#End Region

#Region "Maskengröße nicht änderbar"
    ' Wenn als Fenster z.B. WindowState = FormWindowState.Normal
    Private Sub ME_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Non-modal windows may be minimized freely. A modal mask is put back to Normal after the
        ' message. That assignment raises SizeChanged again, but the state is then no longer
        ' Minimized, so the handler does not repeat.
        If Me.Modal = False Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I") : DollarStatus = 0 : ASK()
            Me.WindowState = FormWindowState.Normal : Exit Sub
        End If
    End Sub
#End Region

#Region "Schriftgröße kleiner/größer"
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is true, changes to Checked are ignored, so setting the item during
        ' start does not run L_SCHRIST. Afterwards the options dropdown is reopened so the menu
        ' stays visible after the change.
        If StartMerker Then Exit Sub
        L_SCHRIST() : tsm_OPTIONEN.ShowDropDown() : Exit Sub
    End Sub
#End Region

#Region "Coole Maus-Steuerknöpfe am Fußende nach oben schieben"
    ''' <summary>
    ''' Hovering over a footer button draws it in FTAbs with a new bold 8-point font of family FTAfx
    ''' and gives it focus. Leaving restores FTAbi and the shared font FTAf0. F7 and F8 behave the
    ''' same way.
    ''' </summary>
    Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs : F2.Font = New Font(FTAfx, 8, FontStyle.Bold) : F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi : F2.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F7 uses the same hover styling as F2; because hovering also focuses the button, pressing
    ''' Enter right after hovering acts on it.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs : F7.Font = New Font(FTAfx, 8, FontStyle.Bold) : F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi : F7.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F8 uses the same hover styling, so resting the mouse on it gives it focus just as the last
    ''' Enter in the field chain does.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs : F8.Font = New Font(FTAfx, 8, FontStyle.Bold) : F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi : F8.Font = FTAf0
    End Sub
#End Region

#Region "Info tsmi"
    ''' <summary>
    ''' The info submenu entry reuses the tsm_INFO handler, so both build the same info path.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub
    Private Sub tsm_I_Valnolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_I_Valnolio.Click
        ' Process.Start with a web address opens it in the system's default browser. Each of the
        ' four support items opens the same address.
        System.Diagnostics.Process.Start("http://www.support.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_I_Miberen.Click
        System.Diagnostics.Process.Start("http://www.support.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_I_Fenrivia.Click
        System.Diagnostics.Process.Start("http://www.support.example/")
    End Sub
    Private Sub tsm_I_Beck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_I_Beck.Click
        System.Diagnostics.Process.Start("http://www.support.example/")
    End Sub
#End Region

End Class
