' A settings form that edits global program settings. They are kept as keyed items inside the text
' column DRVOR of the one KAVOR row whose PROGRAMM is "GLOBAL" and BENUTZER is "ALLE". F8 first
' checks the PDF viewer path. It then saves every field through L_SETZE_VG("F8"), which reloads
' the globals, and offers to close. F7, Escape or key value 127 in a directory field save only the
' shared part (barcode, window position, PDF viewer, tsm_SCHRIST) and then close. The directory
' fields highlight while focused, warn on leave when the folder is missing, and pass focus down
' the chain BAUAKTE, ARCHIV, ANZ_INFO, PROG.
Imports GL

Partial Public Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the settings row, rewrites items of its DRVOR string and writes it back. With _ft =
    ''' "F8" it also stores the tab-page fields and updates RTF_AKTIV, GRADEINGABEN and ALF_FNR. Any
    ''' other _ft stores only the shared items. On any exception SpeicherFehler becomes True,
    ''' nothing is written and LADE_GLOBAL is skipped.
    ''' </summary>
    Private Sub L_SETZE_VG(_ft As String)

        Dim A1MD As New Odbc.OdbcCommand
        'Prg-Codes setzen
        SpeicherFehler = False

        A1MD.Parameters.Clear()

        Try

            '--------------------Tabelle KAVOR  Prg-Name = GLOBAL
            A1MD.Connection = cnnPGMKAIBS
            ' The two ? markers are positional ODBC parameters, so the order of the Add calls
            ' below must match their order in the text, not their names.
            A1MD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            A1MD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            A1MD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            A1MD.CommandType = System.Data.CommandType.Text

            daKAVOR.SelectCommand = A1MD
            dtKAVOR.Clear()
            ' Clearing first keeps the table to just this query's rows, so Rows(0) below is the
            ' freshly read row.
            daKAVOR.Fill(dtKAVOR)

            '...Daten-Update vorbereiten
            Dim custCB_KAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            'diese Anweisungen generieren die InsertCommand, UpdateCommand und DeleteCommand- Eigenschaften des OdbcDataAdapter.
            daKAVOR.InsertCommand = custCB_KAVOR.GetInsertCommand(True)
            ' The builder derives these commands from the SELECT above. They are what lets
            ' daKAVOR.Update write the edited row back; without them Update has no command for a
            ' modified row.
            daKAVOR.UpdateCommand = custCB_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custCB_KAVOR.GetDeleteCommand(True)

            Dim _x As String = ""
            ' If no GLOBAL/ALLE row exists, Rows(0) throws. The Catch block then reports it and
            ' sets SpeicherFehler, and nothing is saved.
            _x = dtKAVOR.Rows(0).Item("DRVOR")
            Dim drx As DataRow = dtKAVOR.Rows(0)

            If _ft = "F8" Then

                '/ Eingabe des Tab-Blattes KAL
                UFModule.PutItemID(_x, "ARCHIV", ARCHIV.Value)
                UFModule.PutItemID(_x, "BAUAKTE", BAUAKTE.Value)

                UFModule.PutItemID(_x, "DLL", PROG.Value)
                UFModule.PutItemID(_x, "EXL", EXL.Value)
                UFModule.PutItemID(_x, "FASTVIEWER", FASTVIEWER.Value)
                UFModule.PutItemID(_x, "INFO", ANZ_INFO.Value)
                UFModule.PutItemID(_x, "DRUCK", DRUCKVORLAGEN.Value)
                UFModule.PutItemID(_x, "REB", REB.Value)

                UFModule.PutItemID(_x, "TMP", TMP.Value)


                UFModule.PutItemID(_x, "LL_DLL", LL_DLL.Value)

                UFModule.PutItemID(_x, "SQL_DEVELOPER", SQL_DEVELOPER.Value)
                UFModule.PutItemID(_x, "RTF_CPI", SP_RTF_CPI.Value)

                ' The checkbox is stored as "T"/"F" and also applied at once to RTF_AKTIV, so it
                ' takes effect without waiting for a reload.
                If CB_RTF.Checked Then
                    UFModule.PutItemID(_x, "RTF", "T")
                    RTF_AKTIV = True
                Else
                    UFModule.PutItemID(_x, "RTF", "F")
                    RTF_AKTIV = False
                End If

                ' The flags are inverted: a checked ALTGRAD stores "T" but sets GRADEINGABEN to
                ' "0", and an unchecked one stores "F" and sets "1".
                If CB_ALTGRAD.Checked Then
                    UFModule.PutItemID(_x, "ALTGRAD", "T")
                    GRADEINGABEN = "0"
                Else
                    UFModule.PutItemID(_x, "ALTGRAD", "F")
                    GRADEINGABEN = "1"
                End If

                '/ Altform Var auf PR_Firma setzen
                If CB_ALF_FIRMA.Checked Then
                    UFModule.PutItemID(_x, "CB_ALF_FIRMA", "T")
                    ALF_FNR = PR_FIRMA
                Else
                    UFModule.PutItemID(_x, "CB_ALF_FIRMA", "F")
                    ALF_FNR = AppVar.FIRMA
                End If

                UFModule.PutItemID(_x, "BAUAKTE_PR", BAUAKTE_PR.Value)
            End If

            ' From here on the items are written for both F7 and F8, so closing with F7 still
            ' keeps these values.
            If tsm_SCHRIST.Checked Then
                UFModule.PutItemID(_x, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(_x, "tsm_SCHRIST", "F")
            End If

            UFModule.PutItemID(_x, "BARCODE", BARCODE.Value)

            '/ Formularposition setzen
            UFModule.PutItemID(_x, "X_POS", Me.Location.X)
            ' The current window coordinates are saved so the form position is kept, for example
            ' X_POS 120 and Y_POS 80.
            UFModule.PutItemID(_x, "Y_POS", Me.Location.Y)

            UFModule.PutItemID(_x, "PDFVIEWER", iBSStr(PDF_VIEWER.Value).Trim)
            ' The trimmed viewer path is also copied into BAR_Global, so it applies in this
            ' session straight away.
            BAR_Global.PDFVIEWER = iBSStr(PDF_VIEWER.Value).Trim

            ' PutItemID only changed the local copy _x. Assigning it back to the row marks the row
            ' modified, so Update sends it through UpdateCommand.
            drx("DRVOR") = _x
            drx("PROGRAMM") = "GLOBAL"
            drx("BENUTZER") = "ALLE"
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False)

            ' Exit Sub leaves before LADE_GLOBAL, so a failed save does not reload the globals.
            ' The Finally block still disposes the command.
            SpeicherFehler = True
            Exit Sub

        Finally

            If Not A1MD Is Nothing Then A1MD.Dispose()

        End Try

        '/----------------- Globaldaten neu laden
        BAR_Subs.LADE_GLOBAL()

    End Sub

    ''' <summary>
    ''' Runs L_START before translating the form's controls.
    ''' </summary>
    Private Sub KADGL920_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    Private Sub KADGL920_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Only when "920" is not among VerboteneVarianten does the form flash F7 and close both
        ' ODBC connections.
        If VerboteneVarianten.IndexOf("920") < 0 Then

            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' A non-modal instance reports its end to the menu by form name. A modal caller handles
        ' the end itself.
        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub

    Dim Me_Text As String = "Globaldaten [03.03.2024]"

    ''' <summary>
    ''' One-shot flag: only the first Paint moves focus to BAUAKTE. Later repaints return at once.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private Sub KADGL920_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Not (StartMerker) Then Exit Sub
        StartMerker = False
        BAUAKTE.Focus()

    End Sub
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Private AppVar As New AppVariable

    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    Dim LaufWerk As String = "C:"
    ''' <summary>
    ''' Set by L_SETZE_VG and read by F8_Click right after it, to decide whether to confirm the
    ''' save.
    ''' </summary>
    Private SpeicherFehler As Boolean = False
    Dim RBarCode As String = ""

#Region "GL Header"

    ''' <summary>
    ''' Maps F3, F7/Escape and F8 to clicks on the matching buttons. Focusing the button first makes
    ''' the current field's Leave handler run before the click. Other keys, and the bare Control
    ''' key, go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData <> Keys.Control Then

            '----------------------F3
            If keyData = Keys.F3 Then
                F3.Focus()
                F3.PerformClick()
                Return True
            End If

            '----------F7
            If (keyData = Keys.F7) OrElse (keyData = Keys.Escape) Then
                F7.Focus()
                F7.PerformClick()
                Return True
            End If

            '----------------F8
            If keyData = Keys.F8 Then
                F8.Focus()
                F8.PerformClick()
                Return True
            End If

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            ' Enter is turned into Tab only when LParam carries exactly this value. Any other
            ' Enter goes on unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

    Private Sub F3_Click(sender As Object, e As System.EventArgs) Handles F3.Click

        ' Opens a new Explorer window. A failure to start it goes to Fehlermeldung instead of
        ' propagating.
        Dim myProcess As New System.Diagnostics.Process()
        Try
            myProcess.StartInfo.FileName = "explorer"
            myProcess.StartInfo.Arguments = "/n,/e,"
            myProcess.Start()
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False)

        End Try

    End Sub

    ''' <summary>
    ''' F7 saves only the shared items (the "F7" branch) and closes even if that save set
    ''' SpeicherFehler.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = BAR_Global.F7_FARBE_H

        Me.Refresh()

        L_SETZE_VG("F7")

        Me.Close()
    End Sub

    Private Sub F8_Click(sender As Object, e As System.EventArgs) Handles F8.Click

        'kein gültiger PDF Viewer
        If Not (System.IO.File.Exists(PDF_VIEWER.Value) Or iBSStr(PDF_VIEWER.Value).Trim = "") Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Das PDF Anzeigeprogramm '" + iBSStr(PDF_VIEWER.Value).Trim + "' ist nicht vorhanden!")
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
            ' DollarStatus is reset before each ASK so the value read afterwards comes from that
            ' dialog alone.
            DollarStatus = 0

            ASK()

            PDF_VIEWER.Focus()

            Return
        End If

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H

        Me.Refresh()

        ' L_SETZE_VG catches its own errors and sets SpeicherFehler, so L_SETZE_FM and the
        ' confirmation run only after a successful save.
        L_SETZE_VG("F8")
        If SpeicherFehler Then Return
        L_SETZE_FM()

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Globaldaten wurden gespeichert.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK und Programmende")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0

        ASK()

        ' Only when ASK leaves DollarStatus at 2 does the form close. The offered buttons are "OK"
        ' and "OK und Programmende".
        If DollarStatus = 2 Then Me.Close()

    End Sub
#Region "Verzeichnis"


#Region "Bauakte"
    ''' <summary>
    ''' An empty field starts the folder dialog at the Desktop; otherwise it opens at the current
    ''' path. Cancel leaves the field unchanged.
    ''' </summary>
    Private Sub B_BAUAKTE_Click(sender As Object, e As EventArgs) Handles B_BAUAKTE.Click

        If BAUAKTE.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = BAUAKTE.Value
        End If

        If FBD.ShowDialog() = DialogResult.OK Then
            BAUAKTE.Value = FBD.SelectedPath
        End If

    End Sub
    ''' <summary>
    ''' Highlights the field and shows its help text in the status bar. Leave restores the display
    ''' colours.
    ''' </summary>
    Private Sub BAUAKTE_Enter(sender As Object, e As EventArgs) Handles BAUAKTE.Enter
        BAUAKTE.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BAUAKTE.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Hauptverzeichnis der Bauakte für alle Projekte")
        Me.Refresh()

    End Sub

    Private Sub BAUAKTE_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUAKTE.KeyDown

        ' Down arrow and Enter move to ARCHIV, and up arrow stays on BAUAKTE because it is the
        ' first field. Key value 127 clicks F7, which saves the shared items and closes. The other
        ' listed keys do nothing.
        Select Case e.KeyValue
            Case Is = 40 'nach unten
                ARCHIV.Focus()
            Case Is = 38 'nach oben
                BAUAKTE.Focus()
            Case Is = 39 'nach rechts
            Case Is = 37 'nach links
            Case Is = 34 'nach pgdn
            Case Is = 36 'nach pgup

            Case Is = 13 'Enter
                ARCHIV.Focus()
            Case Is = 127
                F7.PerformClick()
            Case Is = 35


        End Select


    End Sub

    Private Sub BAUAKTE_Leave(sender As Object, e As EventArgs) Handles BAUAKTE.Leave
        BAUAKTE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BAUAKTE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' An empty value is allowed. Only a non-empty path that is not an existing directory
        ' triggers the warning.
        If BAUAKTE.Value = "" Then Return
        If System.IO.Directory.Exists(BAUAKTE.Value) Then Return

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Das Verzeichnis: '" & BAUAKTE.Value & "' ist nicht vorhanden!")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        ' "W" selects the warning style of the ASK dialog, where the save confirmation uses "I".
        PutItemID(BAR_Global.ASKText, "BI", "W")
        BAR_Global.DollarStatus = 0

        ASK()

        ' Focus returns to the field so the missing directory can be corrected. The value itself
        ' is kept and would still be saved by F8.
        BAUAKTE.Focus()

    End Sub

#End Region

#Region "Archiv"

    ''' <summary>
    ''' Same dialog behaviour as B_BAUAKTE_Click, applied to the ARCHIV field.
    ''' </summary>
    Private Sub B_ARCHIV_Click(sender As Object, e As EventArgs) Handles B_ARCHIV.Click

        If ARCHIV.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = ARCHIV.Value
        End If

        If FBD.ShowDialog() = DialogResult.OK Then
            ARCHIV.Value = FBD.SelectedPath
        End If

    End Sub

    Private Sub ARCHIV_Enter(sender As Object, e As EventArgs) Handles ARCHIV.Enter
        ARCHIV.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        ARCHIV.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Verzeichnis der archivierten Projekte")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Down arrow and Enter go to ANZ_INFO, and up arrow goes back to BAUAKTE. Key value 127 saves
    ''' and closes through F7.
    ''' </summary>
    Private Sub ARCHIV_KeyDown(sender As Object, e As KeyEventArgs) Handles ARCHIV.KeyDown

        Select Case e.KeyValue
            Case Is = 40 'nach unten
                ANZ_INFO.Focus()
            Case Is = 38 'nach oben
                BAUAKTE.Focus()
            Case Is = 39 'nach rechts
            Case Is = 37 'nach links
            Case Is = 34 'nach pgdn
            Case Is = 36 'nach pgup

            Case Is = 13 'Enter
                ANZ_INFO.Focus()
            Case Is = 127
                F7.PerformClick()
            Case Is = 35


        End Select


    End Sub

    Private Sub ARCHIV_Leave(sender As Object, e As EventArgs) Handles ARCHIV.Leave

        ARCHIV.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ARCHIV.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        ' Same rule as BAUAKTE_Leave: an empty value is accepted, and a missing directory is
        ' reported and refocused.
        If ARCHIV.Value = "" Then Return
        If System.IO.Directory.Exists(ARCHIV.Value) Then Return

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Das Verzeichnis: '" & ARCHIV.Value & "' ist nicht vorhanden!")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "W")
        BAR_Global.DollarStatus = 0

        ASK()

        ARCHIV.Focus()

    End Sub

#End Region

#Region "Info"

    ''' <summary>
    ''' Same dialog behaviour as the other browse buttons, applied to ANZ_INFO.
    ''' </summary>
    Private Sub B_ANZ_INFO_Click(sender As Object, e As EventArgs) Handles B_ANZ_INFO.Click

        If ANZ_INFO.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = ANZ_INFO.Value
        End If

        If FBD.ShowDialog() = DialogResult.OK Then
            ANZ_INFO.Value = FBD.SelectedPath
        End If


    End Sub

    Private Sub ANZ_INFO_Enter(sender As Object, e As EventArgs) Handles ANZ_INFO.Enter
        ANZ_INFO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        ANZ_INFO.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Verzeichnis der INFO Dateien, z.B. I:\DOTNET\IBSBAR\INFO")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down arrow and Enter go to PROG, and up arrow returns to ARCHIV. Key value 127 saves and
    ''' closes through F7.
    ''' </summary>
    Private Sub ANZ_INFO_KeyDown(sender As Object, e As KeyEventArgs) Handles ANZ_INFO.KeyDown

        Select Case e.KeyValue
            Case Is = 40 'nach unten
                PROG.Focus()
            Case Is = 38 'nach oben
                ARCHIV.Focus()
            Case Is = 39 'nach rechts
            Case Is = 37 'nach links
            Case Is = 34 'nach pgdn
            Case Is = 36 'nach pgup

            Case Is = 13 'Enter
                PROG.Focus()
            Case Is = 127
                F7.PerformClick()
            Case Is = 35


        End Select


    End Sub

    Private Sub ANZ_INFO_Leave(sender As Object, e As EventArgs) Handles ANZ_INFO.Leave
        ANZ_INFO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ANZ_INFO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        ' An empty value is accepted. Any other value must be an existing directory, or the
        ' warning appears and focus goes back to ANZ_INFO.
        If ANZ_INFO.Value = "" Then Return
        If System.IO.Directory.Exists(ANZ_INFO.Value) Then Return

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Das Verzeichnis: '" & ANZ_INFO.Value & "' ist nicht vorhanden!")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "W")
        BAR_Global.DollarStatus = 0

        ASK()

        ANZ_INFO.Focus()
    End Sub

#End Region

#End Region

End Class
