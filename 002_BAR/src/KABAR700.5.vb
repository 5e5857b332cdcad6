' Event handlers for a project archiving form, whose grid PRANZ lists projects with a MARK
' checkbox column and whose option checkboxes choose what gets archived. F8 starts the archiving
' through L_ARCHIV, and F2 and the delete-release button decide which grid rows are marked
' beforehand. Lookups read ODBC tables through the adapters created in the constructor, using the
' open connection cnnPGMKAIBS. Messages go through one protocol: ASKText is filled with keyed
' items by PutItemID, DollarStatus is reset to 0 and ASK shows the dialog. StartMerker keeps some
' menu handlers inert while the form is still starting up.
Imports Microsoft.Win32
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Threading
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha_ZUGFeRD
Imports Aloaha_ZUGFeRD.ableton.demo.Zugferd10
Imports GL


Partial Friend Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' The caption doubles as the toggle state: it is flipped first, and the new caption then
    ''' decides the value. With the caption reading "Alle Markieren", a click changes it to "Alle
    ''' Demarkieren" and sets MARK to True on every row. Editing either caption string breaks the
    ''' toggle.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        If F2.Text = "F2: Alle Markieren" Then F2.Text = "F2: Alle Demarkieren" Else F2.Text = "F2: Alle Markieren"
        Dim dr As UltraGridRow
        For Each dr In PRANZ.Rows
            If F2.Text = "F2: Alle Demarkieren" Then dr.Cells("MARK").Value = True Else dr.Cells("MARK").Value = False
        Next
    End Sub
    ''' <summary>
    ''' With an empty archive path, the dialog opens at the desktop root; otherwise it preselects
    ''' the current path. Only OK writes the chosen folder back, so cancelling keeps the previous
    ''' value.
    ''' </summary>
    Private Sub B_ARCHIV_Click(sender As Object, e As EventArgs) Handles B_ARCHIV.Click
        If ARCHIV.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = ARCHIV.Value
        End If
        If FBD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ARCHIV.Value = FBD.SelectedPath
        Else
        End If

    End Sub
    ''' <summary>
    ''' Adapters, tables, command builders and flags are created before InitializeComponent, so
    ''' event handlers raised while the designer sets control values find them non-null. StartMerker
    ''' starts as True, which makes tsm_NORM and tsm_SCHRIST ignore clicks until it is cleared.
    ''' drPROTO is created from dtPROTO while that table still has no columns.
    ''' </summary>
    Public Sub New()
        Me_Text = "700 Projektarchivierung [03.03.2024]"
        AppVar = New AppVariable
        AppFarbe = New AppFarben
        cnnPGMDBIBS = New OdbcConnection
        cnnPGMKAIBS = New OdbcConnection
        daKAVOR = New OdbcDataAdapter
        dtKAVOR = New DataTable
        daGLSL_UST = New OdbcDataAdapter
        dtGLSL_UST = New DataTable
        daKASFIT = New OdbcDataAdapter
        dtKASFIT = New DataTable
        daKABPRO = New OdbcDataAdapter
        dtKABPRO = New DataTable
        cbKABPRO = New OdbcCommandBuilder
        daKABPOS = New OdbcDataAdapter
        dtKABPOS = New DataTable
        cbKABPOS = New OdbcCommandBuilder
        daOKABPOS = New OdbcDataAdapter
        dtOKABPOS = New DataTable
        cbOKABPOS = New OdbcCommandBuilder
        dtPROTO = New DataTable
        drPROTO = dtPROTO.NewRow
        AnzahlHinweise = 0
        letztesFeld = False
        P_TRE = True
        StartMerker = True
        ebene = 1
        nicht_da_pr = True
        AKT_FELD = ""
        P_SORT = ""
        loe_projekt = ""
        nichts_machen = False
        HITS = 0
        hits_ba = 0
        ADNR = 0
        X_POS = 100
        Y_POS = 100
        BAUAKTE_PROJEKT = ""
        daKABPRZ = New OdbcDataAdapter
        dtKABPRZ = New DataTable
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Both context menu items start the Windows calculator or editor as separate processes and do
    ''' not wait for them.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    ''' <summary>
    ''' The toolbar button reuses the menu item's handler, so both go through the same StartMerker
    ''' check.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Ignored during startup. Otherwise the form is placed at the desktop's top-left corner (0,0)
    ''' with a fixed size of 818 by 873 in normal state, and L_SETZE_VG then runs on that layout.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0

        Me.Width = 818
        Me.Height = 873
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub
    ''' <summary>
    ''' Every move writes the new screen position to the status bar, for example "X=100 Y=100" at
    ''' the constructor's default.
    ''' </summary>
    Private Sub KABAR700_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim aktpos_x As Integer = Me.Location.X
        Dim aktpos_y As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & aktpos_x & " Y=" & aktpos_y)
        Refresh()
    End Sub
    ''' <summary>
    ''' These six handlers have no Handles clause and empty bodies, so they do nothing unless
    ''' attached with AddHandler.
    ''' </summary>
    Private Sub FIRMA_Leave(sender As Object, e As EventArgs)
    End Sub
    Private Sub FIRMA_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub FIRMA_Enter(sender As Object, e As EventArgs)
    End Sub
    Private Sub PROJEKT_Leave(sender As Object, e As EventArgs)
    End Sub
    Private Sub PROJEKT_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PROJEKT_Enter(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' DollarStatus -1 is set before closing. Refresh repaints the pressed colour before the 100 ms
    ''' pause so the flash is visible. The colour reset after Close acts on the already closed form.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        DollarStatus = -1
        F7.BackColor = F7Farbe
        Refresh()
        Thread.Sleep(100)
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub
    ''' <summary>
    ''' The button colour is restored before L_ARCHIV runs, so the flash ends before the possibly
    ''' long archiving starts.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Refresh()
        Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H
        L_ARCHIV()
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' The info directory comes from the single global settings row in KAVOR (PROGRAMM "GLOBAL",
    ''' BENUTZER "ALLE"). If no row exists, a warning is shown and no window opens. Any exception is
    ''' reported through Fehlermeldung and also stops the window from opening.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdSel As OdbcCommand = New OdbcCommand()
        cmdSel.Parameters.Clear()
        Try
            cmdSel.Connection = cnnPGMKAIBS
            cmdSel.CommandText = "SELECT * FROM KAVOR " &
                                          "WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdSel.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdSel.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdSel.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdSel
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim html_dir As String = ""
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                ' DRVOR holds keyed items, and GetItemID extracts the INFO directory from them.
                ' The program part is the form title before "[": a title "700 Projektarchivierung
                ' [x]" gives "<INFO dir>\700 Projektarchivierung".
                html_dir = dtKAVOR.Rows(0).Item("DRVOR")
                Dim edv_programm As String() = Me.Text.Split(New Char() {"["c})
                PROGRAMM_INFO = iBSStr(GetItemID(html_dir, "INFO")).Trim & "\" & iBSStr(edv_programm(0)).Trim
            End If
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If cmdSel IsNot Nothing Then cmdSel.Dispose()
        End Try
        ' PROGRAMM_INFO is set before the window is created. The window is owned by this form and
        ' shown non-modally with its own taskbar entry.
        Dim AI As New ANZINFO
        AddOwnedForm(AI)
        AI.ShowInTaskbar = True
        AI.Text = Me.Text
        Try
            AI.Show()
            AI.Activate()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
        End Try

    End Sub
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Ticking delete forces calendar-independent parts KAL, MAS and AUS on and ADR off; unticking
    ''' leaves all four as they are.
    ''' </summary>
    Private Sub CB_LOE_CheckedChanged(sender As Object, e As EventArgs) Handles CB_LOE.CheckedChanged
        If CB_LOE.Checked = True Then
            CB_KAL.Checked = True
            CB_MAS.Checked = True
            CB_AUS.Checked = True
            CB_ADR.Checked = False
        Else
        End If
    End Sub
    ''' <summary>
    ''' Loads the project statuses of ST_FIRMA whose LOESCHEN flag is "T". With none, the method
    ''' warns and stops. With several, it warns with the count but goes on using only the first row.
    ''' It then reloads the grid for that status, marks the matching rows and reports how many were
    ''' marked.
    ''' </summary>
    Private Sub tsb_LOE_Click(sender As Object, e As EventArgs) Handles tsb_LOE.Click
        ASKText = ""
        Dim cmd As OdbcCommand = New OdbcCommand()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASPST " &
                          "WHERE FIRMA = ? AND LOESCHEN = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
            cmd.Parameters.Add("LOESCHEN", OdbcType.Char).Value = "T"
            cmd.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmd
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
            If dtKASPST.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es gibt keinen Projektstatus mit der Löschfreigabe!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                If dtKASPST.Rows.Count > 1 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Achtung: Es gibt '" & dtKASPST.Rows.Count & "' Projektstati die mit der Löschfreigabe gekennzeichnet sind!")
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                End If
            End If
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' Only the first status row is used. After the Try block the table has at least one row,
        ' because the empty case has already exited.
        L_PR_LIST(iBSStr(dtKASPST.Rows(0)("STATUS")).Trim)
        Dim dr As UltraGridRow
        Dim anz As Integer = 0
        For Each dr In PRANZ.Rows
            ' Rows are compared by the status description (BEZEICHNUNG), not by the STATUS code
            ' used for the list, because the grid's STATUS cell carries the description. Marks
            ' already set on other rows are kept, and anz counts only the matching rows.
            If iBSStr(dr.Cells("STATUS").Value).Trim = iBSStr(dtKASPST.Rows(0)("BEZEICHNUNG")).Trim Then
                anz = anz + 1
                dr.Cells("MARK").Value = True
            End If
        Next
        ' Ticking CB_LOE triggers CB_LOE_CheckedChanged, which also sets the KAL, MAS, AUS and ADR
        ' options.
        If anz > 0 Then CB_LOE.Checked = True
        ASKText = ""
        PutItemID(ASKText, "T0", "Es sind '" & anz & "' Projekte zum Löschen markiert!")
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
        PRANZ.Focus()
    End Sub
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub
    ''' <summary>
    ''' The form is disabled while the modal dialog is open, and Finally re-enables it even after an
    ''' error. Afterwards a non-empty FolgeProgramm closes this form through F7, which sets
    ''' DollarStatus -1; otherwise focus goes to F8.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUI As New QUICKY
        QUI.QUICKY_NAM = Me.Name
        QUI.QUICKY_BEZ = "700" & vbCrLf & "P r o j e k t a r c h i v i e r u n g"
        QUI.ShowInTaskbar = False
        Try
            Me.Enabled = False
            QUI.AutoScroll = True
            QUI.ShowInTaskbar = False
            QUI.ShowDialog()
            QUI.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' ZeitStempel mirrors the checkbox. The options dropdown is reopened because clicking an item
    ''' closes it.
    ''' </summary>
    Private Sub CB_ZEITSTEMPEL_Click(sender As Object, e As EventArgs) Handles CB_ZEITSTEMPEL.Click
        If CB_ZEITSTEMPEL.Checked = True Then ZeitStempel = True Else ZeitStempel = False
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Only reopens the options dropdown; nothing else reacts to this click here.
    ''' </summary>
    Private Sub CB_SHUTDOWN_Click(sender As Object, e As EventArgs) Handles CB_SHUTDOWN.Click
        tsm_OPTIONEN.ShowDropDown()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Applies only when the form is shown modally. A minimise is answered with a message and
    ''' undone. Setting the state back to Normal raises SizeChanged again, but that call passes
    ''' through without acting.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Me.Modal = False Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then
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
    ''' <summary>
    ''' Skipped during startup so that initial state changes do not run L_SCHRIST.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub CB_LOE_Enter(sender As Object, e As EventArgs) Handles CB_LOE.Enter
        Me.iBS_SetStatusText("Aktiviert: Das archivierte Projekt wird nach dem Archivieren gelöscht.")
        CB_LOE.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Key values 38 (Up), 40 (Down) and 13 (Enter) move along the chain CB_LOE, CB_KAL, CB_MAS,
    ''' CB_AUS, CB_ADR, F8, and Enter acts like Down. Up on CB_LOE stays put. The other listed
    ''' values do nothing.
    ''' </summary>
    Private Sub CB_LOE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LOE.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_LOE.Focus()
            Case 40
                CB_KAL.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_KAL.Focus()
            Case 127
        End Select
    End Sub
    ''' <summary>
    ''' Leave clears the hint and restores a fixed light grey (ARGB 255, 240, 240, 240) rather than
    ''' the control's earlier colour.
    ''' </summary>
    Private Sub CB_LOE_Leave(sender As Object, e As EventArgs) Handles CB_LOE.Leave
        Me.iBS_SetStatusText("")
        CB_LOE.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_KAL_Enter(sender As Object, e As EventArgs) Handles CB_KAL.Enter
        Me.iBS_SetStatusText("Aktiviert: Eine vorhandene Kalkulation/Kostenermittlung wird archiviert.")
        CB_KAL.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_LOE; Down or Enter goes to CB_MAS.
    ''' </summary>
    Private Sub CB_KAL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KAL.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_LOE.Focus()
            Case 40
                CB_MAS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_MAS.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_KAL_Leave(sender As Object, e As EventArgs) Handles CB_KAL.Leave
        Me.iBS_SetStatusText("")
        CB_KAL.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_MAS_Enter(sender As Object, e As EventArgs) Handles CB_MAS.Enter
        Me.iBS_SetStatusText("Aktiviert: Eine vorhandene Mengenermittlung wird archiviert.")
        CB_MAS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_KAL; Down or Enter goes to CB_AUS.
    ''' </summary>
    Private Sub CB_MAS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MAS.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_KAL.Focus()
            Case 40
                CB_AUS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_AUS.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_MAS_Leave(sender As Object, e As EventArgs) Handles CB_MAS.Leave
        Me.iBS_SetStatusText("")
        CB_MAS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_AUS_Enter(sender As Object, e As EventArgs) Handles CB_AUS.Enter
        Me.iBS_SetStatusText("Aktiviert: Eine vorhandene Ausschreibung wird archiviert.")
        CB_AUS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_MAS; Down or Enter goes to CB_ADR.
    ''' </summary>
    Private Sub CB_AUS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AUS.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_MAS.Focus()
            Case 40
                CB_ADR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_ADR.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_AUS_Leave(sender As Object, e As EventArgs) Handles CB_AUS.Leave
        Me.iBS_SetStatusText("")
        CB_AUS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_ADR_Enter(sender As Object, e As EventArgs) Handles CB_ADR.Enter
        Me.iBS_SetStatusText("Aktiviert: Die vorhandenen Adressen in diesem Projekt (Bauherr, Bieter...) werden archiviert.")
        CB_ADR.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Last checkbox in the chain: Down or Enter hands focus to the archive button F8.
    ''' </summary>
    Private Sub CB_ADR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ADR.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_AUS.Focus()
            Case 40
                F8.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                F8.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_ADR_Leave(sender As Object, e As EventArgs) Handles CB_ADR.Leave
        Me.iBS_SetStatusText("")
        CB_ADR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Hovering bolds the caption and also moves keyboard focus to the button. MouseLeave restores
    ''' only colour and font, so the focus stays there.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Forwards to tsm_INFO so both menu entries share the KAVOR lookup.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub
    ''' <summary>
    ''' These four menu items all open the same web address with the default browser.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Galdavel_Click(sender As Object, e As EventArgs) Handles tsm_I_Galdavel.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub
End Class
