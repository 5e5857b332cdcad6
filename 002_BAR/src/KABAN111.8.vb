' Handles the toolbar, menu and button commands of the project letter form. It starts external
' tools and helper forms, reads the global INFO directory and the project record through the
' shared cnnPGMKAIBS connection, and switches the address and WB panels. Every query follows the
' same pattern: a fresh parameterised OdbcCommand becomes the SelectCommand of a form-level
' adapter, which refills its DataTable. The result is then copied into form fields or the caption.
' Handlers that change layout or font set return early while StartMerker is still True, and modal
' dialogs disable this form until they close.
Imports System.Data
Imports System.Data.Odbc
Imports GL


Partial Friend Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Caption text for the form; L_HOLE_PR appends the project number and short name to whatever
    ''' Me.Text holds when it runs.
    ''' </summary>
    Private Me_Text As String = "Projektanschreiben [03.03.2024]"

    Private AppVar As New AppVariable()

    Private AppFarbe As New AppFarben

    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection

    Private daGLSL_UST As New OdbcDataAdapter
    Private dtGLSL_UST As New DataTable

    Private daGLADAP As New OdbcDataAdapter
    Private dtGLADAP As New DataTable

    ''' <summary>
    ''' Filled by tsm_INFO_Click with the KAVOR row for PROGRAMM GLOBAL and BENUTZER ALLE; only the
    ''' first row's DRVOR column is read.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable

    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable

    Private daKASTEX As New OdbcDataAdapter
    Private dtKASTEX As New DataTable
    Private dtTEX As New DataTable
    Private dtAG As New DataTable
    Private dtWB As New DataTable


    Private daGLRTFTEXT As New OdbcDataAdapter
    Private dtGLRTFTEXT As New DataTable
    Private cbGLRTFTEXT As New OdbcCommandBuilder

    'Schreibadapter KABPRO
    Private daKABPRO As New OdbcDataAdapter
    ''' <summary>
    ''' Filled by L_HOLE_PR; its first row is the source of the PR_ fields and of the BAUHERR1
    ''' number passed to L_HOLE_AG.
    ''' </summary>
    Private dtKABPRO As New DataTable
    Private cbKABPRO As New OdbcCommandBuilder

    'Schreibadapter KABPRN
    Private daKABPRN As New OdbcDataAdapter
    Private dtKABPRN As New DataTable
    Private cbKABPRN As New OdbcCommandBuilder

    'Schreibadapter KABPRZ
    Private daKABPRZ As New OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private cbKABPRZ As New OdbcCommandBuilder

    Private LLDRUCK As New DataSet

    Dim LLDesignerAufrufen As Boolean = False

    Private letztesFeld As Boolean = False 'für Prüfung letztes Feld bei Absatz

    ''' <summary>
    ''' Starts True; tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return without doing anything
    ''' while it is still True.
    ''' </summary>
    Private P_TRE As Boolean = True  'Kopie von der KASTX001

    Private StartMerker As Boolean = True

    Private SM_DADI As Boolean = True

    Private ebene As Integer = 1

    Private nicht_da_pr As Boolean = True


    Private AKT_FELD As String = ""
    Private P_SORT As String = ""

    Private nichts_machen As Boolean = False

    Private HITS As Integer = 0
    Private hits_ba As Integer = 0

    Private ADNR As Integer = 0

    ''' <summary>
    ''' Start position of 100,100; tsm_NORM_Click resets both to 0 before placing the window.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private rsplitter As Integer = 0

    Private AG_Adresse As String = ""

    Private AG_Name1 As String = ""
    Private AG_Name2 As String = ""
    Private AG_Name3 As String = ""
    Private AG_Name4 As String = ""
    Private AG_STR As String = ""
    Private AG_LKZ As String = ""
    Private AG_PLZ As String = ""
    Private AG_ORT As String = ""
    Private AG_PLZ_PF As String = ""
    Private AG_ORT_PF As String = ""

    Private AG_Mitarbeiter_1_Name As String = ""
    Private AG_Mitarbeiter_1_Tel As String = ""
    Private AG_Mitbearbeiter_1_Mail As String = ""
    Private AG_Mitbearbeiter_2_Name As String = ""
    Private AG_Mitbearbeiter_2_Tel As String = ""
    Private AG_Mitbearbeiter_2_Mail As String = ""

    ''' <summary>
    ''' Copied from the first KABPRO row by L_HOLE_PR, trimmed; they keep their old values when the
    ''' project is not found or the query fails.
    ''' </summary>
    Private PR_Projektnummer As String = ""
    Private PR_Kurzbezeichnung_1 As String = ""
    Private PR_Kurzbezeichnung_2 As String = ""
    Private PR_Kurzbezeichnung_3 As String = ""

    Private BAUAKTE_PROJEKT As String = ""

    ''' <summary>
    ''' Bold hover font for F7, created on mouse enter only if not already present and disposed on
    ''' mouse leave, so at most one instance exists at a time.
    ''' </summary>
    Private F7_HoverFont As System.Drawing.Font = Nothing

#Region "Formular Operatives"

    ''' <summary>
    ''' Rechner aufrufen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click

        System.Diagnostics.Process.Start("calc.exe")

    End Sub

    ''' <summary>
    ''' Standarteditor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click

        System.Diagnostics.Process.Start("notepad.exe")

    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        ' The button takes the pressed colour, Refresh paints it at once and the 100 ms pause
        ' keeps it visible before the colour is reset and the form closes.
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H
        Me.Close() 'Abbruch

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' Same press feedback as F7: pressed colour, forced repaint and a 100 ms pause, then
        ' L_SPEICHERN runs before the colour is restored.
        F8.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)

        L_SPEICHERN()

        F8.BackColor = F8_FARBE_H


    End Sub

    Private Sub tsm_ENDE1(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        Me.Close() 'dann gleich Ende

    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        'Rechner

        BAR_Subs.RECHNER()

    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        GLModule.HardCopy(Me)

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Skipped during startup so the fixed layout is not applied while the form is still being
        ' initialised.
        If StartMerker Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0

        ' Fixed normal size of 1170 by 884 pixels placed at the top-left corner of the desktop.
        Me.Width = 1170
        Me.Height = 884

        SPLITTER_VER.SplitterDistance = 350 'rechts geschlossen
        SPLITTER_LHO.SplitterDistance = 570 'unten offen

        ' The window is restored to Normal before SetDesktopBounds so the position and size apply
        ' to a normal window rather than a maximised one.
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()


    End Sub
    Private Sub B_Excel_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub RTF_TEXT_KeyDown(sender As Object, e As KeyEventArgs)

        ' Only F7 and F8 do anything here; they focus the matching button and raise its Click, so
        ' the keyboard takes the same path as the mouse. The other listed keys fall through.
        Select Case e.KeyValue
            Case Keys.Up
                'F3
            Case Keys.Down
                'F4
            Case Keys.Right
                'F5
            Case Keys.Left
                'F6
            Case Keys.PageDown
                'F7
            Case Keys.Home
                'F8
            Case Keys.Enter
                'F9
            Case Keys.F7
                F7.Focus()
                F7.PerformClick()
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
        End Select

    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True 'Tool Tipps einschalten
        Else
            UTOOLTIP.Enabled = False 'Tool Tipps ausschalten
        End If

        ' Clicking the item closes the Options menu; reopening it lets the user see the changed
        ' check state straight away.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click

        BAR_Subs.EDITOR()

    End Sub
    ''' <summary>
    ''' Angebote Info Dateien anzeigen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        'Hole Verzeichnis der INFO Dateien aus der Datenbank
        Dim cmmKAIBS As New OdbcCommand
        ' The command is created per call and disposed in Finally, so no parameters carry over
        ' between calls.
        cmmKAIBS.Parameters.Clear()

        ' A failed query or a missing DRVOR value is reported in the Catch, and ANZINFO is not
        ' opened.
        Try '6.11.2023

            cmmKAIBS.Connection = cnnPGMKAIBS

            cmmKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' The global row is keyed by the fixed values GLOBAL and ALLE rather than by the
            ' current program or user.
            cmmKAIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmmKAIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmmKAIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmmKAIBS

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim hverz As String = ""

            If dtKAVOR.Rows.Count = 0 Then

                ' ASK reads its message from ASKText: T0 carries the text and B0 the only button
                ' label; the other text and button slots are cleared.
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
            End If
            hverz = dtKAVOR.Rows(0).Item("DRVOR")

            ' Example: if the INFO entry read from DRVOR is "D:\Info " after iBSStr, trimming and
            ' appending give "D:\Info\Angebotstexte".
            PROGRAMM_INFO = GLModule.iBSStr(GetItemID(hverz, "INFO")).Trim & "\Angebotstexte"

        Catch ex As Exception

            Dim objST As New StackTrace
            Dim objEM As New Fehlermeldung(objST, ex, False, "")
            Exit Sub

        Finally
            If Not cmmKAIBS Is Nothing Then cmmKAIBS.Dispose()
        End Try


        ' ANZINFO is only reached when PROGRAMM_INFO was set, because the empty-result and
        ' exception paths both exit the Sub before this point.
        Dim ANZI As New ANZINFO

        ' Owned by this form but shown modeless with its own taskbar entry, so both forms stay
        ' usable.
        Me.AddOwnedForm(ANZI)
        ANZI.ShowInTaskbar = True

        ANZI.Text = "Angebotstexte "

        Try '6.11.2023

            ANZI.Show()
            ANZI.Activate()

        Catch ex As Exception

            Dim objST As New StackTrace
            Dim objEM As New Fehlermeldung(objST, ex, False, "")

        Finally

        End Try

    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_KASTX009_Click(sender As Object, e As EventArgs) Handles tsm_KASTX009.Click

        Dim KASTX As New KASTX009()

        KASTX.ShowInTaskbar = False

        Try

            ' This form is disabled while the modal KASTX009 dialog runs; Finally re-enables it
            ' even if the dialog throws.
            Me.Enabled = False
            KASTX.ShowDialog()
            KASTX.Dispose()

        Catch ex As Exception

            Dim objST As New StackTrace
            Dim objEM As New Fehlermeldung(objST, ex, False, "")

        Finally

            Me.Enabled = True

        End Try

        ' L_HOLE_TX runs after the dialog closes, also after an error was reported, and focus then
        ' returns to the text editor.
        L_HOLE_TX()

        RTF_TEXT.Focus()

    End Sub
    Private Sub L_HOLE_PR()
        '################################################################################################

        Dim cmmKAIBS As New OdbcCommand
        cmmKAIBS.Parameters.Clear()

        Try '6.11.2023

            cmmKAIBS.Connection = cnnPGMKAIBS

            ' Looks up the project by company (PR_FIRMA) and project number (PROJEKT_NR).
            cmmKAIBS.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmmKAIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmmKAIBS.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmmKAIBS.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmmKAIBS

            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then

                ' With no matching project a message is shown and the Sub exits, so the PR_
                ' fields, the caption and L_HOLE_AG are left untouched.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden !")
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
            End If

            ' Each call appends " · number · short name" to the current caption; calling it twice
            ' adds the text twice.
            Me.Text = Me.Text & " · " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        Catch ex As Exception

            Dim objST As New StackTrace
            Dim objEM As New Fehlermeldung(objST, ex, False, "")
            Exit Sub

        Finally
            If Not cmmKAIBS Is Nothing Then cmmKAIBS.Dispose()
        End Try


        ' Rows(0) is only reached when the query returned at least one row, because the
        ' empty-result and exception paths both leave earlier.
        PR_Projektnummer = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
        PR_Kurzbezeichnung_1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        PR_Kurzbezeichnung_2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        PR_Kurzbezeichnung_3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim


        '###########################################################
        'wenn Bh vorhanden einlesen
        '###########################################################

        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) > 0 Then
            ' L_HOLE_AG is called only for a BAUHERR1 value above zero; zero or a value that
            ' iBSInt turns into zero skips loading the client.
            L_HOLE_AG(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")))
        End If


    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker = True Then
            Exit Sub 'wenn der Schriftsatz verändert
        End If

        L_SCHRIST()

        ' Changing the check state closes the Options menu, so it is opened again afterwards.
        tsm_OPTIONEN.ShowDropDown() 'wegen der Menüanzeige beim Wechsel das Menü hinterher ausklappen

    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        ' The bold font is built only when none is cached, so repeated enter events without a
        ' leave reuse the same instance.
        If F7_HoverFont Is Nothing Then F7_HoverFont = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = F7_HoverFont
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        ' The cached font is disposed only after F7 has been switched back to FTAf0, so the button
        ' never holds a disposed font.
        If F7_HoverFont IsNot Nothing Then
            F7_HoverFont.Dispose()
            F7_HoverFont = Nothing
        End If

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        ' Unlike F7, F8, F11 and F12 build a new bold font on every mouse enter and switch back to
        ' FTAf0 on leave.
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter

        F11.ForeColor = FTAbs
        F11.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()

    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave

        F11.ForeColor = FTAbi
        F11.Font = FTAf0

    End Sub

    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter

        F12.ForeColor = FTAbs
        F12.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()

    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave

        F12.ForeColor = FTAbi
        F12.Font = FTAf0

    End Sub
    ''' <summary>
    ''' Acts only when the AG panel is not already shown. It fills the area with AGANZ, hides the
    ''' text and WB panels and resets their menu items to the header colour.
    ''' </summary>
    Private Sub tsb_AG_Click(sender As Object, e As EventArgs) Handles tsb_AG.Click
        'AG in Erfassung holen und in Grid anzeigen

        If tsm_AG.Checked = False Then

            'AGANZ einblenden
            AGANZ.Visible = True
            tsm_AG.Checked = True
            tsm_AG.BackColor = Color.Aquamarine

            AGANZ.Dock = DockStyle.Fill

            'TEXTE ausblenden
            TXANZ.Visible = False
            tsm_TX.BackColor = HeaderFarbe
            tsm_TX.Checked = False

            'WB ausblenden
            WBANZ.Visible = False
            tsm_WB.BackColor = HeaderFarbe
            tsm_WB.Checked = False

            ' Repaints the panel switch before the modal message below, so the user sees the empty
            ' AG panel behind it.
            Refresh()

            ' An empty dtAG means no client data was loaded, for example when the project has no
            ' BAUHERR1 above zero.
            If dtAG.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine AG Daten vorhanden oder kein Bauherr (AG) im Projekt vorhanden!")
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

        End If

    End Sub
    Private Sub tsb_WB_Click(sender As Object, e As EventArgs) Handles tsb_WB.Click

        ' Same switch as tsb_AG_Click but for WBANZ; there is no check for empty data here.
        If tsm_WB.Checked = False Then

            'Grid einblenden
            WBANZ.Visible = True
            tsm_WB.Checked = True
            tsm_WB.BackColor = Color.Aquamarine

            WBANZ.Dock = DockStyle.Fill

            'TEXTE ausblenden
            TXANZ.Visible = False
            tsm_TX.BackColor = BAR_Global.HeaderFarbe
            tsm_TX.Checked = False

            'AG ausblenden
            AGANZ.Visible = False
            tsm_AG.BackColor = BAR_Global.HeaderFarbe
            tsm_AG.Checked = False

            Refresh()

        End If
    End Sub

    Private Sub B_BA_ANZ_Click(sender As Object, e As EventArgs) Handles B_BA_ANZ.Click


        'oder FBD Sichern
        Try
            ' If BA_ANZ does not yield a usable path, the exception is swallowed and the dialog
            ' opens at its default folder.
            FBD.SelectedPath = iBSStr(BA_ANZ.Value).Trim
        Catch ex As Exception

        End Try

        ' Only OK writes the chosen folder back to BA_ANZ; Cancel leaves the previous value.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            BA_ANZ.Value = FBD.SelectedPath
        Else

        End If


    End Sub

    Private Sub tsm_GLADRESSEN_Click(sender As Object, e As EventArgs) Handles tsm_GLADRESSEN.Click

        ' When VerboteneVarianten contains "002", PASUCH opens as a modal dialog with this form
        ' disabled; otherwise GLADRESSEN opens modeless with its own taskbar entry.
        If VerboteneVarianten.IndexOf("002") >= 0 Then

            'A2_NEU bzw GLA2
            Cursor.Current = Cursors.WaitCursor
            Dim GLA2 As New PASUCH
            GLA2.ShowInTaskbar = False
            Try

                Me.Enabled = False
                GLA2.ShowDialog()
                GLA2.Dispose()

            Catch ex As Exception

                Dim objST As New StackTrace
                Dim objEM As New Fehlermeldung(objST, ex, False, "")

            Finally

                Me.Enabled = True

            End Try

            ' DollarStatus is reset only on the PASUCH path, after the dialog has closed.
            DollarStatus = 0

        Else

            'A2_NEU bzw GLA2
            Cursor.Current = Cursors.WaitCursor
            Dim GLA2 As New GLADRESSEN
            GLA2.ShowInTaskbar = True
            Try

                GLA2.Show()
                GLA2.Activate()

            Catch ex As Exception

                Dim objST As New StackTrace
                Dim objEM As New Fehlermeldung(objST, ex, False, "")

            Finally

            End Try

        End If
    End Sub

#End Region


#Region "Formular Gestaltung"
    Private Sub B_EM_MouseEnter(sender As Object, e As EventArgs) Handles B_EM.MouseEnter


        ' Hovering shows the current mail template path in the status bar; leaving clears it.
        Me.iBS_SetStatusText("Anschreiben eMail aus:" & PfadnameMail)

    End Sub

    Private Sub B_EM_MouseLeave(sender As Object, e As EventArgs) Handles B_EM.MouseLeave

        Me.iBS_SetStatusText("")

    End Sub

    Private Sub B_EM_Click(sender As Object, e As EventArgs) Handles B_EM.Click

        OFD.Filter = "Alle(*.*)|*.*"         'Filter setzen
        ' The dialog starts from the last chosen file, and a successful pick replaces
        ' PfadnameMail, so the next hover and click use the new path.
        OFD.FileName = PfadnameMail          'Anzeigename setzen
        OFD.RestoreDirectory = True           'immer aktuelles Verzeichnis verwenden
        OFD.CheckFileExists = True           'Prüfung auf existierende Datei

        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PfadnameMail = OFD.FileName      'Name des ausgewählten Dokumentes abholen
            ' The path is wrapped in double quotes so WordPad receives it as one argument even
            ' when it contains spaces.
            Process.Start("wordpad.exe", """" & PfadnameMail & """") 'oder Textpad
        End If


    End Sub

#End Region
End Class
