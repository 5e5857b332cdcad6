' Shows a help and change-notes browser, with a tree of topics on the left and a rich-text pane on
' the right. On load, L_START opens two ODBC connections. L_HOLE_VG then restores the window
' position, size and splitter width from this user's KAVOR row for this form. L_INFO reads the
' help folder root from the GLOBAL/ALLE KAVOR row into PROGRAMM_INFO. Selecting a tree node either
' loads a local RTF file below that root or downloads a file by FTP into TMPDIR, and closing the
' form writes the current layout back to the user's KAVOR row, which must already exist by then.
Imports System.Data.Odbc
Imports GL
Imports GL.iBSTranslate
Public Class BIS990
    ''' <summary>
    ''' Base window title; L_START appends ": " and the user name to it.
    ''' </summary>
    Dim Me_Text As String = "BauauftragsInformationsSystem [15.05.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Connection for the KAVOR settings table. Every KAVOR query in this form runs on it, so it
    ''' has to stay open until L_SETZE_VG has run in FormClosed.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection
    ''' <summary>
    ''' Bold hover font, built on the first mouse-over and then shared by the F7 and F11 buttons.
    ''' </summary>
    Dim FTAfHover As Font

    ''' <summary>
    ''' Fixed start order: general settings, then the font style, then both connections, then the
    ''' layout, the window title and the status bar, and last the help root.
    ''' </summary>
    Sub L_START()
        START_INI()                 ' Allg. Festlegungen
        L_SCHRIST()
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' -999 in the shared status marks the failed open. Execution continues, so L_HOLE_VG
            ' still runs; its query then fails inside its own empty catch, and the form keeps its
            ' designer bounds.
            DollarStatus = -999
            MessageBox.Show("Fehler beim Öffnen der Datenbankverbindung", Me.Text,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        L_HOLE_VG()
        Me.Text = Me_Text & ": " & AppVar.BENUTZER
        iBS_SetStatusTextWidth(9999)
        ' Without the settings connection no help root is read, so PROGRAMM_INFO keeps whatever
        ' value it already held.
        If cnnPGMKAIBS.State = ConnectionState.Open Then L_INFO()
    End Sub

    ''' <summary>
    ''' Adapter and table shared by L_HOLE_VG, L_SETZE_VG and L_INFO. Each of them rebinds
    ''' SelectCommand and clears dtKAVOR before filling, so the routine that ran last decides their
    ''' content.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    ''' <summary>
    ''' Saved desktop position as restored from KAVOR; tsm_NORM sets both back to 0.
    ''' </summary>
    Private x_pos As Integer = 0
    Private y_pos As Integer = 0

    Private dtPROTO As New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow
    Private InternetExplorer As String = "c:\program files\Internet Explorer\iexplore.exe"

    ''' <summary>
    ''' Loads this user's layout row for this form, or inserts one with default values, then applies
    ''' size, position and splitter width. Finally it moves the window back onto a screen if the
    ''' saved corner is off all current screens.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmdKAVOR As New OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete statements from the
            ' select; True makes parameter names follow column names. They are needed for the
            ' Update of a new row here and for the Update in L_SETZE_VG.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' The row count returned by Fill decides the case. With no row yet, a row is inserted
            ' with position 0/0, size 1400×880 and splitter 300, and DRVOR keeps those values for
            ' the steps below.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim draKAVOR As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1400")
                PutItemID(DRVOR, "ME_Y", "880")
                PutItemID(DRVOR, "SPLITTER_VER", "300")

                draKAVOR("DRVOR") = DRVOR
                draKAVOR("PROGRAMM") = Me.Name
                draKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(draKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' DRVOR packs all layout values as keyed entries, which are read back through
                ' GetItemID.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            Dim me_x As Integer = 1400
            Dim me_y As Integer = 880
            ' Sizes below 200 count as unusable. A stored ME_X of 150 becomes 1400, while 900 is
            ' kept, and an unreadable entry falls back to 1400×880 for both.
            Try
                me_x = iBSInt(GetItemID(DRVOR, "ME_X"))
                me_y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                If me_x < 200 Then me_x = 1400
                If me_y < 200 Then me_y = 880
            Catch ex As Exception
                me_x = 1400
                me_y = 880
            End Try

            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))
            ' Negative coordinates are replaced by fixed ones: a stored X_POS of -8 becomes 177,
            ' and a Y_POS of -8 becomes 129.
            If x_pos < 0 Then x_pos = 177
            If y_pos < 0 Then y_pos = 129

            Dim splitter_wert As Integer = 0
            ' 0 and anything under 300 become 300, while a stored 450 is applied as is. If setting
            ' the distance throws, 300 is used instead.
            Try
                splitter_wert = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If splitter_wert = 0 Then splitter_wert = 300
                If splitter_wert < 300 Then splitter_wert = 300

                SPLITTER_VER.SplitterDistance = splitter_wert
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 300
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            ' meine Maske soll dort liegen, wo sie zuletzt war oder auf dem Bildschirm wo der Taskbar ist [hier Mitte Unten]
            Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)
            ' The saved top-left corner must lie on one of the current screens. For example, X_POS
            ' 2500 with only a 1920-pixel-wide screen matches none, so tsm_NORM moves the window
            ' to 0/0 with the default size.
            Dim scrn = Screen.AllScreens

            Dim flg As Boolean = False
            Dim boundx As Integer
            Dim boundy As Integer
            Dim zeile As String = ""
            For Each scr As Screen In scrn
                zeile = zeile & scr.DeviceName
                boundx = scr.Bounds.Width
                boundy = scr.Bounds.Height
                If scr.Bounds.Contains(x_pos, y_pos) Then
                    flg = True
                    Exit For
                End If
            Next
            If flg = False Then tsm_NORM.PerformClick()

        Catch ex As Exception

        Finally
            cmdKAVOR.Dispose()
        End Try
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

    End Sub

    ''' <summary>
    ''' Re-reads this user's KAVOR row and writes the current position, size and splitter distance
    ''' into its DRVOR string. Row 0 is read unconditionally, so it depends on L_HOLE_VG having
    ''' found or created the row; with no row the index throws and the catch shows the write-error
    ''' message.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR As New OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            ' The select is rebound here because L_INFO, which runs after L_HOLE_VG, left daKAVOR
            ' pointing at the GLOBAL/ALLE row.
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' Starts from the stored string, and PutItemID then sets the five layout keys in it.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                PutItemID(DRVOR, "X_POS", CType(Me.Location.X, String))
                PutItemID(DRVOR, "Y_POS", CType(Me.Location.Y, String))
                PutItemID(DRVOR, "ME_X", CType(Me.Width, String))
                PutItemID(DRVOR, "ME_Y", CType(Me.Height, String))

                Dim splitter_wert As Integer = 0
                splitter_wert = SPLITTER_VER.SplitterDistance
                PutItemID(DRVOR, "SPLITTER_VER", CType(splitter_wert, String))
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            ' Writes through the update command built above from the rebound select.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der Vorgaben", Me.Text,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdKAVOR.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the global SCHRIST value as an 8-point font. Only the form's direct child controls
    ''' are visited, and any value other than "Bold" or "Regular" leaves the fonts as designed.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            Next
        End If
    End Sub

    Private Sub BIS990_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Flashes F7 for 100 ms and then saves the layout. The connections are closed only afterwards
    ''' because L_SETZE_VG needs cnnPGMKAIBS.
    ''' </summary>
    Private Sub BIS990_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' F7 and Escape both trigger the F7 button, which closes the form, and F11 triggers printing;
    ''' returning True stops further key handling. Control and End reach the base handling
    ''' unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        ' An Enter whose LParam equals this fixed value is turned into a Tab keystroke and
        ' consumed. Every other Enter goes to the base handling.
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Sleep blocks the UI thread, so Refresh is called before and after it. That repaint keeps the
    ''' highlight colour visible for 200 ms before the form closes.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        Me.Close()
    End Sub

    Private Sub BIS990_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        iBS_SetStatusText("Bereit...")
        Me.Refresh()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsb_HardCopy_Click(sender As Object, e As EventArgs) Handles tsb_HardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Resets the position to 0/0, the size to 1400×880 and the splitter to 300, and leaves a
    ''' maximized or minimized state. L_HOLE_VG also calls it when the saved position lies on no
    ''' screen.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.Width = 1400
        Me.Height = 880
        SPLITTER_VER.SplitterDistance = 300
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' Programm beenden
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the shared GLOBAL/ALLE KAVOR row and takes its trimmed INFO entry as the root folder
    ''' for the help RTF files. Without that row it only shows a warning dialog, and topic files are
    ''' later built from the unchanged PROGRAMM_INFO.
    ''' </summary>
    Private Sub L_INFO()
        Dim cmdKAVOR As New OdbcCommand
        Dim DRVOR As String = ""

        cmdKAVOR.Parameters.Clear()
        With cmdKAVOR
            .Connection = cnnPGMKAIBS
            .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            .CommandType = CommandType.Text
        End With

        daKAVOR.SelectCommand = cmdKAVOR
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)

        If dtKAVOR.Rows.Count = 0 Then
            ' ASKText carries the dialog content as keyed entries: T0–T5 are text lines, B0–B5 are
            ' button captions and BI is a symbol code. DollarStatus is set to 0 before each ASK
            ' call; elsewhere in this form, its value after ASK selects the action.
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
        Else
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim
        End If

        cmdKAVOR.Dispose()
    End Sub
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_DRUCKEN()
    End Sub
    ''' <summary>
    ''' Saves the current rich text to TMPDIR as BIS_&lt;user&gt;.rtf and opens it in an external
    ''' program. With user ABC and no TMPDIR set, the global TMPDIR becomes C:\BAU\TMP and the file
    ''' is C:\BAU\TMP\BIS_ABC.rtf. The path is quoted so that spaces survive as a single argument.
    ''' </summary>
    Private Sub L_DRUCKEN()
        If TMPDIR = "" Then
            TMPDIR = "C:\BAU\TMP"
        End If
        Dim dateiname As String = TMPDIR & "\BIS_" & AppVar.BENUTZER & ".rtf"
        RTB.SaveFile(dateiname)

        Process.Start("WordPad", """" & dateiname & """")
    End Sub

    ''' <summary>
    ''' CheckState records whether the tree is expanded: unchecked expands all and checks, and
    ''' checked collapses all and unchecks. The icon shows back_16 for about 100 ms before settling
    ''' on up_16 (expanded) or down_16 (collapsed).
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            TV.ExpandAll()
            tsb_EXPAND.CheckState = CheckState.Checked
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            TV.CollapseAll()
            tsb_EXPAND.CheckState = CheckState.Unchecked
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Shows the content for the selected node in RTB, which is cleared first. Five change-note
    ''' nodes, and any node whose text contains KAL350, are served by FTP download into TMPDIR.
    ''' Every other recognised topic maps to a local RTF file under PROGRAMM_INFO\BIS, and unmatched
    ''' nodes leave RTB empty.
    ''' </summary>
    Private Sub TV_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TV.AfterSelect
        iBS_SetStatusText(e.Node.Text)
        Me.Refresh()
        Dim datei As String = ""
        RTB.Clear()
        Dim infotext As String = ""
        If e.Node.Text = "Allgemeine Änderungen" Or e.Node.Text = "Änderungen in der Kalkulation" _
                    Or e.Node.Text = "Änderungen in der Mengenermittlung" Or e.Node.Text = "Änderungen in der Ausschreibung" _
                    Or e.Node.Text = "Änderungen in der Allgemeinfaktura" Or e.Node.Text.IndexOf("KAL350") >= 0 Then
            ' Each change-note node has its own fixed file name; the KAL350 case overrides
            ' infotext below.
            If e.Node.Text = "Allgemeine Änderungen" Then infotext = "BAR_ALL.RTF"
            If e.Node.Text = "Änderungen in der Kalkulation" Then infotext = "BAR_KAL.RTF"
            If e.Node.Text = "Änderungen in der Mengenermittlung" Then infotext = "BAR_MAS.RTF"
            If e.Node.Text = "Änderungen in der Ausschreibung" Then infotext = "BAR_AUS.RTF"
            If e.Node.Text = "Änderungen in der Allgemeinfaktura" Then infotext = "BAR_ALF.RTF"

            ' The KAL350 file is downloaded but not displayed. The user is told to copy it and may
            ' open TMPDIR, and the handler then returns.
            If e.Node.Text.IndexOf("KAL350") >= 0 Then
                infotext = "KAL350_STD_1619.LST"

                ' An existing copy is deleted first because DownloadFile, called without an
                ' overwrite argument, fails when the target already exists. A failed delete is
                ' ignored and then shows up as a download error.
                Try
                    If System.IO.File.Exists(TMPDIR & "\" & infotext) Then
                        System.IO.File.Delete(TMPDIR & "\" & infotext)
                    End If
                Catch ex As Exception
                End Try
                Try
                    My.Computer.Network.DownloadFile(
                                  "ftp://files.example/www.files.example/INFO/" & infotext,
                                  TMPDIR & "\" & infotext,
                                  "<FTP_USER>", "<FTP_PASSWORD>")

                Catch ex As Exception
                    ' On download failure the dialog names the file and the target folder. The
                    ' exception goes to Fehlermeldung with a stack trace, and the handler returns
                    ' without further steps.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & infotext & "' konnte nicht herunter geladen werden!")
                    PutItemID(ASKText, "T1", "Eventuell haben Sie keine Verbindung zum Internet oder die Firewall läßt den Download nicht zu?")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "Zielverzeichnis: " & TMPDIR)
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "Beachten Sie bitte auch die anschließende Systemfehlermeldung!")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    iBS_SetStatusText("")
                    Me.Refresh()
                    Dim fm990 As New Fehlermeldung(New StackTrace(), ex, False, "")
                    Exit Sub
                End Try
                iBS_SetStatusText("")
                Me.Refresh()

                ASKText = ""
                PutItemID(ASKText, "T0", "Kopieren Sie diese Druckvorlage anschließend bitte auch in Ihr Druckvorlagenverzeichnis.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Druckvorlagenverzeichnis (Standard) = I:\DOTNET\iBSBAR\Druckvorlagen")
                PutItemID(ASKText, "T3", "Standardlistenname = KAL350_STD_1619")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Verzeichnis öffnen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' This code reads 2 as the B1 button, so choosing "Verzeichnis öffnen" passes
                ' TMPDIR to Process.Start. A start failure goes to Fehlermeldung.
                If DollarStatus = 2 Then
                    Dim Prozess As New Process
                    Try
                        Prozess.StartInfo.FileName = TMPDIR
                        Prozess.Start()
                    Catch ex As Exception
                        Dim fm500 As New Fehlermeldung(New StackTrace(), ex, False, "")
                    End Try
                End If

                Exit Sub
            End If

            ' Change notes take the same delete-then-download path as the KAL350 file, but the
            ' result is then read into RTB as RTF text.
            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Download Änderungsmitteilungen [" & infotext & "] aktiv...]")
            Me.Refresh()

            Try
                If System.IO.File.Exists(TMPDIR & "\" & infotext) Then
                    System.IO.File.Delete(TMPDIR & "\" & infotext)
                End If
            Catch ex As Exception
            End Try

            Try
                My.Computer.Network.DownloadFile(
                              "ftp://files.example/www.files.example/INFO/" & infotext,
                              TMPDIR & "\" & infotext,
                              "<FTP_USER>", "<FTP_PASSWORD>")
                ' Setting Rtf inside the same Try means a file that is not valid RTF is reported
                ' exactly like a failed download.
                RTB.Rtf = System.IO.File.ReadAllText(TMPDIR & "\" & infotext)

            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & infotext & "' konnte nicht herunter geladen werden!")
                PutItemID(ASKText, "T1", "Eventuell haben Sie keine Verbindung zum Internet oder die Firewall läßt den Download nicht zu?")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "Zielverzeichnis: " & TMPDIR)
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Beachten Sie bitte auch die anschließende Systemfehlermeldung!")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                iBS_SetStatusText("")
                Me.Refresh()
                Dim fm990 As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try


            iBS_SetStatusText("")
            Me.Refresh()

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Änderungsmitteilungen jetzt auch in 'WORD' oder 'WORDPAD' geöffnet werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Hinweis: Wenn Sie eigene Änderungen in den Änderungsmitteilungen einpflegen,")
            PutItemID(ASKText, "T3", "diese dann unter einem anderen Namen oder an einem anderem Ort speichern!")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "WORD")
            PutItemID(ASKText, "B2", "WORDPAD")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Result 2 (button B1) and result 3 (button B2) start the two external programs by
            ' executable name, with the downloaded file quoted as the argument. A start failure
            ' shows a warning and returns; B0 only clears the status text.
            If DollarStatus = 2 Then
                Cursor.Current = Cursors.WaitCursor
                Try
                    iBS_SetStatusText("Aufrufen von WORD aktiv...]")
                    Me.Refresh()
                    System.Diagnostics.Process.Start("winword.exe", """" & TMPDIR & "\" & infotext & """")
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kann WORD nicht öffnen!?")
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
                End Try
            ElseIf DollarStatus = 3 Then
                Cursor.Current = Cursors.WaitCursor
                Try
                    iBS_SetStatusText("Aufrufen von WORDPAD aktiv...]")
                    Me.Refresh()
                    System.Diagnostics.Process.Start("wordpad.exe", """" & TMPDIR & "\" & infotext & """")
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kann WORDPAD nicht öffnen!?")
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
                End Try
            End If

            iBS_SetStatusText("")
            Me.Refresh()

            Exit Sub
        End If

        ' Each topic text selects a subfolder of PROGRAMM_INFO\BIS (ALG, KAL, MAS, AUS, ALF, STA,
        ' DAT or FAQ), and the trimmed node text becomes the file name. For example,
        ' "Schnellkalkulation" gives PROGRAMM_INFO\BIS\KAL\Schnellkalkulation.rtf, so the node
        ' text must match the file name exactly.
        If e.Node.Text = "Aufgabenstellung Bauauftragsrechnung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Wahl des Startmenüs" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Grundsätzliche Einstellungen" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Programmfavoriten" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Projektfavoriten" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Projekte anlegen und verwalten" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Positionen verwalten" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALG\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Allgemeines zur Kalkulation" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\KAL\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Stammdaten Kalkulation" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\KAL\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Schnellkalkulation" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\KAL\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Kurzkalkulation" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\KAL\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Tabellarische Kalkulation" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\KAL\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "EKT Kalkulation" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\KAL\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Allgemeines zur Mengenermittlung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\MAS\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Stammdaten Mengenermittlung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\MAS\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Gesamtmengenfaktura" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\MAS\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Teilmengenfaktura" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\MAS\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Mengenermittlung" Then
            ' The text Mengenermittlung loads a file only for the node named MAS_005; other nodes
            ' with that text load nothing.
            If e.Node.Name = "MAS_005" Then
                Cursor.Current = Cursors.WaitCursor
                datei = PROGRAMM_INFO & "\BIS\MAS\" & iBSStr(e.Node.Text).Trim & ".rtf"
            End If
        ElseIf e.Node.Text = "Allgemeines zur Ausschreibung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\AUS\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Stammdaten Ausschreibung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\AUS\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Ausschreibung" Then
            ' Only a node at Level 1 with this text loads a file, and the same holds for
            ' Allgemeinfaktura below.
            If e.Node.Level = 1 Then
                Cursor.Current = Cursors.WaitCursor
                datei = PROGRAMM_INFO & "\BIS\AUS\" & iBSStr(e.Node.Text).Trim & ".rtf"
            End If
        ElseIf e.Node.Text = "Allgemeines zur Allgemeinfaktura" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALF\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Stammdaten Allgemeinfaktura" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\ALF\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Allgemeinfaktura" Then
            If e.Node.Level = 1 Then
                Cursor.Current = Cursors.WaitCursor
                datei = PROGRAMM_INFO & "\BIS\ALF\" & iBSStr(e.Node.Text).Trim & ".rtf"
            End If

        ElseIf e.Node.Text = "Allgemeines zu den Stammdaten" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\STA\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Globaldaten" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\STA\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Allgemeines zum Datenaustausch" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\DAT\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Projekte archivieren • rearchivieren" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\DAT\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Datenimport" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\DAT\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Datenexport" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\DAT\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Anmeldung vereinfachen" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Neuen Benutzer anlegen [löschen]" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Zwei Projekte zu einem machen" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Eine neue höchste Stufe erzeugen [löschen]" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Probleme beim Update der Bauauftragsrechnung (Terminalserver)" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "ZUGFeRD" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "XRechnung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Warum drei Einheitspreise" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Runden von Rechenansätzen" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Nachlässe in Rechnungen" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Kostenträgersteuerung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        ElseIf e.Node.Text = "Kopieren oder Verschieben innerhalb der Mengenermitlung" Then
            Cursor.Current = Cursors.WaitCursor
            datei = PROGRAMM_INFO & "\BIS\FAQ\" & iBSStr(e.Node.Text).Trim & ".rtf"
        End If
        ' Unmatched nodes, and the same-text nodes rejected above, end here with RTB left empty.
        If datei = "" Then Exit Sub
        Try
            RTB.LoadFile(datei)
        Catch ex As Exception
            ' The failure is classified by a substring of the exception message, so the check
            ' depends on the runtime's message language. That text is reported as the file being
            ' used by another program, and any other error, including a wrong PROGRAMM_INFO, is
            ' reported as file not found.
            If ex.Message.IndexOf("Der Prozess kann nicht auf die Datei") >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Infodatei:")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", datei)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "wird gerade von einem anderen Programm bearbeitet!")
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
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Infodatei:")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", datei)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "wurde nicht gefunden!")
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
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Hover highlight: ForeColor FTAbs and the shared bold font, and focus moves to the button as
    ''' well.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Font = FTAfHover
        F7.Focus()
    End Sub

    ''' <summary>
    ''' Restores ForeColor FTAbi and the normal font FTAf0.
    ''' </summary>
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover handling as F7. Both buttons share FTAfHover, so it is created only once.
    ''' </summary>
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F11.Font = FTAfHover
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
End Class
