' Event handlers for a settings form that holds directory and program paths, option checkboxes, a
' password-gated group of controls and toolbar actions. Each field runs one cycle: Enter paints it
' with the FARBE_AKT colors and shows a status hint, KeyDown moves focus along a fixed chain (EXL,
' SQL_DEVELOPER, PDF_VIEWER, CB_ALTGRAD, CB_RTF, SP_RTF_CPI, then F8 on Enter), and Leave restores
' the FARBE_ANZ colors and clears the status text. On the path fields, Leave also checks the value
' on disk. When the path is missing, it shows a message through ASK and puts focus back on the
' field. Every message uses the shared ASKText and DollarStatus pair: ASKText is cleared and
' refilled with PutItemID, and DollarStatus is reset to 0 before ASK is called. Menu presets
' overwrite eight path fields at once, and the drive buttons store a letter in LaufWerk before
' calling L_LW.
Imports Infragistics.Shared
Imports Infragistics.Win.Misc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Colors and status text are restored first, so the field looks inactive even when validation
    ''' sends focus back. An empty value is accepted, and only a non-empty value that names no
    ''' existing directory raises the message.
    ''' </summary>
    Private Sub EXL_Leave(sender As Object, e As System.EventArgs) Handles EXL.Leave

        EXL.Appearance.ForeColor = FARBE_ANZ_V
        EXL.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        ' Refresh repaints the cleared status line and the restored colors before any message is
        ' shown.
        Me.Refresh()

        If (EXL.Value = "") Then Exit Sub

        ' EXL must name a directory. SQL_DEVELOPER and PDF_VIEWER are checked with File.Exists
        ' instead, so a path to an existing file still fails here.
        If (System.IO.Directory.Exists(EXL.Value)) Then Exit Sub

        ' ASKText is shared by every message on this form, so it is reset before its keys are
        ' written. All keys T0–T5, B0–B5 and BI are then set, and the unused ones get empty
        ' strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Das Verzeichnis: '" & EXL.Value & "' ist nicht vorhanden!")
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
        ' BI gets "W" for the missing-path messages, "I" for the RTF notice and "?" for the preset
        ' confirmations.
        PutItemID(ASKText, "BI", "W")
        ' DollarStatus is reset before ASK. Nothing reads it after this message, because "OK" is
        ' the only button text supplied.
        DollarStatus = 0
        ASK()
        ' Focus goes back to EXL, so the user stays on a missing directory until it is corrected
        ' or cleared; an empty field passes the next Leave check.
        EXL.Focus()

    End Sub

    ''' <summary>
    ''' Only .exe files are listed, and CheckFileExists makes the dialog refuse a name that does not
    ''' exist. The current value seeds FileName so the dialog opens at the configured program, and
    ''' RestoreDirectory puts the process working directory back after browsing.
    ''' </summary>
    Private Sub B_SQL_DEVELOPER_Click(sender As System.Object, e As System.EventArgs) Handles B_SQL_DEVELOPER.Click

        OFD.Filter = "Programme(*.exe)|*.exe"
        OFD.FileName = SQL_DEVELOPER.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        ' Only an OK result writes back; cancelling leaves SQL_DEVELOPER unchanged.
        If (OFD.ShowDialog() = DialogResult.OK) Then SQL_DEVELOPER.Value = OFD.FileName

    End Sub

    Private Sub SQL_DEVELOPER_Enter(sender As Object, e As System.EventArgs) Handles SQL_DEVELOPER.Enter

        SQL_DEVELOPER.Appearance.ForeColor = FARBE_AKT_V
        SQL_DEVELOPER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("SQL_DEVELOPER Datei")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' KeyValue 38 (Up) moves focus to EXL, and 40 (Down) and 13 (Enter) move it to PDF_VIEWER. The
    ''' other listed codes have empty cases and do nothing, while 127 triggers F7's click handler,
    ''' just as the ENDE menu item does.
    ''' </summary>
    Private Sub SQL_DEVELOPER_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SQL_DEVELOPER.KeyDown

        Select Case e.KeyValue

            Case 38
                EXL.Focus()
            Case 40
                PDF_VIEWER.Focus()
            Case 39                 ' RECHTS
            Case 37                 ' LINKS
            Case 34                 ' PG-DOWN
            Case 36                 ' POS1
            Case 13

                PDF_VIEWER.Focus()

            Case 127                ' ENTFERNEN
                F7.PerformClick()
            Case 35                 ' ENDE

        End Select


    End Sub

    ''' <summary>
    ''' Same cycle as EXL_Leave, but the value must be an existing file; an empty value is accepted
    ''' without a message.
    ''' </summary>
    Private Sub SQL_DEVELOPER_Leave(sender As Object, e As System.EventArgs) Handles SQL_DEVELOPER.Leave

        SQL_DEVELOPER.Appearance.ForeColor = FARBE_ANZ_V
        SQL_DEVELOPER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        If (SQL_DEVELOPER.Value = "") Then Exit Sub

        If (System.IO.File.Exists(SQL_DEVELOPER.Value)) Then Exit Sub

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Datei: '" & SQL_DEVELOPER.Value & "' ist nicht vorhanden!")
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
        ' Refocusing keeps the user on SQL_DEVELOPER while the named file is missing.
        SQL_DEVELOPER.Focus()

    End Sub

    ''' <summary>
    ''' Same browse logic as B_SQL_DEVELOPER_Click, writing into PDF_VIEWER and again accepting only
    ''' existing .exe files.
    ''' </summary>
    Private Sub B_PDF_VIEWER_Click(sender As System.Object, e As System.EventArgs) Handles B_PDF_VIEWER.Click

        OFD.Filter = "Programme(*.exe)|*.exe"
        OFD.FileName = PDF_VIEWER.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If (OFD.ShowDialog() = DialogResult.OK) Then PDF_VIEWER.Value = OFD.FileName

    End Sub

    ''' <summary>
    ''' The hint only tells the user about the AcroRd32.exe default; this form stores whatever is
    ''' typed, and PDF_VIEWER_Leave accepts an empty value.
    ''' </summary>
    Private Sub PDF_VIEWER_Enter(sender As Object, e As System.EventArgs) Handles PDF_VIEWER.Enter

        PDF_VIEWER.Appearance.ForeColor = FARBE_AKT_V
        PDF_VIEWER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("PDF Standardanzeigeprogramm (Keine Eingabe, dann AcroRd32.exe).")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes back to SQL_DEVELOPER, and Down and Enter go on to CB_ALTGRAD.
    ''' </summary>
    Private Sub PDF_VIEWER_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles PDF_VIEWER.KeyDown

        Select Case e.KeyValue

            Case 38
                SQL_DEVELOPER.Focus()
            Case 40
                CB_ALTGRAD.Focus()
            Case 39                 ' RECHTS
            Case 37                 ' LINKS
            Case 34                 ' PG-DOWN
            Case 36                 ' POS1
            Case 13

                CB_ALTGRAD.Focus()

            Case 127                ' ENTFERNEN
                F7.PerformClick()
            Case 35                 ' ENDE

        End Select


    End Sub

    ''' <summary>
    ''' Same existence check as SQL_DEVELOPER_Leave, using File.Exists on PDF_VIEWER.
    ''' </summary>
    Private Sub PDF_VIEWER_Leave(sender As Object, e As System.EventArgs) Handles PDF_VIEWER.Leave

        PDF_VIEWER.Appearance.ForeColor = FARBE_ANZ_V
        PDF_VIEWER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        If (PDF_VIEWER.Value = "") Then Exit Sub

        If (System.IO.File.Exists(PDF_VIEWER.Value)) Then Exit Sub

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Datei: '" & PDF_VIEWER.Value & "' ist nicht vorhanden!")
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
        ' Focus returns to PDF_VIEWER while the named file is missing.
        PDF_VIEWER.Focus()

    End Sub

    ''' <summary>
    ''' Checkboxes change only BackColor on Enter, not ForeColor or Appearance as the editors do,
    ''' and no Me.Refresh follows.
    ''' </summary>
    Private Sub CB_ALTGRAD_Enter(sender As Object, e As System.EventArgs) Handles CB_ALTGRAD.Enter

        iBS_SetStatusText("Aktiviert: Alle Winkeleingaben werden in Altgrad berechnet. Deaktiviert: Standard in Neugrad.")
        CB_ALTGRAD.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes to PDF_VIEWER, and Down and Enter go to CB_RTF. Here 127 has an empty case, so
    ''' unlike the text fields it does not trigger F7.
    ''' </summary>
    Private Sub CB_ALTGRAD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_ALTGRAD.KeyDown

        Select Case e.KeyValue

            Case 38
                PDF_VIEWER.Focus()
            Case 40
                Me.CB_RTF.Focus()
            Case 39                 ' RECHTS
            Case 37                 ' LINKS
            Case 34                 ' PG-DOWN
            Case 36                 ' POS1
            Case 35                 ' ENDE

            Case 13
                Me.CB_RTF.Focus()
            Case 127                ' ENTFERNEN

        End Select

    End Sub

    Private Sub CB_ALTGRAD_Leave(sender As Object, e As System.EventArgs) Handles CB_ALTGRAD.Leave

        iBS_SetStatusText("")
        ' Leave paints a fixed opaque light gray (alpha 255, RGB 240/240/240) rather than
        ' FARBE_ANZ_H, so changing the display color values does not affect the checkboxes.
        CB_ALTGRAD.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_RTF_Enter(sender As Object, e As System.EventArgs) Handles CB_RTF.Enter

        iBS_SetStatusText("Aktiviert: Textbearbeitsungsfunktionen für Positionen, Angebotstexte...")
        CB_RTF.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes to CB_ALTGRAD, and Down and Enter go to SP_RTF_CPI; 127 again does nothing.
    ''' </summary>
    Private Sub CB_RTF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_RTF.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_ALTGRAD.Focus()
            Case 40
                SP_RTF_CPI.Focus()
            Case 39                 ' RECHTS
            Case 37                 ' LINKS
            Case 34                 ' PG-DOWN
            Case 36                 ' POS1
            Case 35                 ' ENDE

            Case 13
                SP_RTF_CPI.Focus()
            Case 127                ' ENTFERNEN

        End Select

    End Sub

    Private Sub CB_RTF_Leave(sender As Object, e As System.EventArgs) Handles CB_RTF.Leave

        iBS_SetStatusText("")
        CB_RTF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' Unlike the path fields, this control sets ForeColor and BackColor directly rather than
    ''' through Appearance.
    ''' </summary>
    Private Sub SP_RTF_CPI_Enter(sender As Object, e As System.EventArgs) Handles SP_RTF_CPI.Enter

        SP_RTF_CPI.ForeColor = FARBE_AKT_V
        SP_RTF_CPI.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Standardzeichengröße bei RTF.")

    End Sub

    ''' <summary>
    ''' Up and Down have empty cases, so focus leaves SP_RTF_CPI by key only through Enter, which
    ''' moves to F8; 127 triggers F7.
    ''' </summary>
    Private Sub SP_RTF_CPI_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SP_RTF_CPI.KeyDown

        Select Case e.KeyValue

            Case 38
            Case 40

            Case 39                 ' RECHTS
            Case 37                 ' LINKS
            Case 34                 ' PG-DOWN
            Case 36                 ' POS1

            Case 13
                F8.Focus()

            Case 127                ' ENTFERNEN
                F7.PerformClick()
            Case 35                 ' ENDE

        End Select

    End Sub

    Private Sub SP_RTF_CPI_Leave(sender As Object, e As System.EventArgs) Handles SP_RTF_CPI.Leave

        SP_RTF_CPI.ForeColor = FARBE_ANZ_V
        SP_RTF_CPI.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' The mask character is set on Enter and cleared on Leave, so PASSWORT text is masked only
    ''' while the field has focus.
    ''' </summary>
    Private Sub PASSWORT_Enter(sender As Object, e As System.EventArgs) Handles PASSWORT.Enter

        PASSWORT.PasswordChar = "*"
        PASSWORT.ForeColor = FARBE_AKT_V
        PASSWORT.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")

    End Sub
    ''' <summary>
    ''' Typing exactly "ELSE" enables eight controls (CB_KAL, CB_AUS, CB_ALF, CB_MAS, CB_DB, LIZMAX,
    ''' LIZAKT and AUANZ) and moves focus to CB_KAL. Any other text does nothing here.
    ''' </summary>
    Private Sub PASSWORT_TextChanged(sender As Object, e As System.EventArgs) Handles PASSWORT.TextChanged

        If (PASSWORT.Value = "ELSE") Then

            ' Writing "OK" raises TextChanged again, but "OK" fails the comparison, so the handler
            ' runs only once more and changes nothing.
            PASSWORT.Value = "OK"
            Me.CB_KAL.Enabled = True
            Me.CB_AUS.Enabled = True
            Me.CB_ALF.Enabled = True
            Me.CB_MAS.Enabled = True
            Me.CB_DB.Enabled = True
            Me.LIZMAX.Enabled = True
            Me.LIZAKT.Enabled = True
            Me.AUANZ.Enabled = True
            Me.CB_KAL.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Down moves to CB_KAL without any unlock test. Enter repeats the test from
    ''' PASSWORT_TextChanged.
    ''' </summary>
    Private Sub PASSWORT_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles PASSWORT.KeyDown

        Select Case e.KeyValue

            Case 38
            Case 40
                Me.CB_KAL.Focus()
            Case 39                 ' RECHTS
            Case 37                 ' LINKS
            Case 34                 ' PG-DOWN
            Case 36                 ' POS1

            Case 13                 ' ENTER

                If PASSWORT.Value = "ELSE" Then

                    PASSWORT.Value = "OK"
                    Me.CB_KAL.Enabled = True
                    Me.CB_AUS.Enabled = True
                    Me.CB_ALF.Enabled = True
                    Me.CB_MAS.Enabled = True
                    Me.CB_DB.Enabled = True
                    Me.LIZMAX.Enabled = True
                    Me.LIZAKT.Enabled = True
                    Me.AUANZ.Enabled = True
                    Me.CB_KAL.Focus()

                Else

                    ' Any other value is overwritten with "XX" and focus jumps to BAUAKTE, so the
                    ' typed text does not stay in the field.
                    PASSWORT.Value = "XX"
                    Me.BAUAKTE.Focus()

                End If

            Case 127                ' ENTFERNEN
                F7.PerformClick()
            Case 35                 ' ENDE

        End Select

    End Sub
    ''' <summary>
    ''' Clearing the mask character after the colors are restored leaves the field's current value
    ''' readable while it is inactive.
    ''' </summary>
    Private Sub PASSWORT_Leave(sender As Object, e As System.EventArgs) Handles PASSWORT.Leave

        PASSWORT.ForeColor = FARBE_ANZ_V
        PASSWORT.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        PASSWORT.PasswordChar = ""

    End Sub

    ''' <summary>
    ''' The notice appears only when CB_RTF reads as checked in this handler; an unchecked state
    ''' shows nothing.
    ''' </summary>
    Private Sub CB_RTF_Click(sender As Object, e As System.EventArgs) Handles CB_RTF.Click

        If (CB_RTF.Checked = True) Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Bei der RTF Aktivierung bitte folgendes beachten:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "1. Die Textbausteine müßen neu erfaßt, bzw. aus den 'alten' Textbausteinen übernommen werden!")
            PutItemID(ASKText, "T3", "2. Bei der Angebots- und Rechnungsschreibung ggf. die Anfangs/Endetexte auf 'RTF' umstellen!")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            ' No DollarStatus check follows, so CB_RTF keeps its state whatever ASK leaves behind.
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

        End If

    End Sub

    ''' <summary>
    ''' The menu item delegates to F7, so it takes the same path as the F7 button and the 127 key in
    ''' the field handlers.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click

        F7.PerformClick()

    End Sub

    Private Sub tsb_CALC_Click(sender As System.Object, e As System.EventArgs) Handles tsb_CALC.Click

        RECHNER()

    End Sub

    Private Sub tsb_EDITOR_Click(sender As System.Object, e As System.EventArgs) Handles tsb_EDITOR.Click

        EDITOR()

    End Sub

    Private Sub tsb_HardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsb_HardCopy.Click

        ' HardCopy receives the form itself.
        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' Asks for confirmation with "OK" and "Abbruch", then overwrites eight path fields (BAUAKTE,
    ''' ARCHIV, ANZ_INFO, FASTVIEWER, EXL, PROG, DRUCKVORLAGEN and REB) with paths under the root
    ''' shown in T2.
    ''' </summary>
    Private Sub tssi_I_NEU_Click(sender As System.Object, e As System.EventArgs) Handles tssi_I_NEU.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Vorgabe für:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "I:\DOTNET\iBSBAR")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "erzeugen?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Any DollarStatus above 1 after ASK leaves every field untouched; 0 or 1 lets the preset
        ' run.
        If (DollarStatus > 1) Then Exit Sub

        ' The values are assigned directly, so the Leave existence checks run on them only when
        ' the user later enters and leaves each field. No preset touches SQL_DEVELOPER or
        ' PDF_VIEWER.
        BAUAKTE.Value = "I:\DOTNET\iBSBAR\BAUAKTE"
        Me.ARCHIV.Value = "I:\DOTNET\iBSBAR\ARCHIV"
        ANZ_INFO.Value = "I:\DOTNET\iBSBAR\INFO"
        FASTVIEWER.Value = "I:\DOTNET\iBSBAR\Programm\FastClient.exe"
        EXL.Value = "I:\DOTNET\iBSBAR\EXCEL"
        PROG.Value = "I:\DOTNET\iBSBAR\Programm"
        DRUCKVORLAGEN.Value = "I:\DOTNET\iBSBAR\Druckvorlagen"
        REB.Value = "I:\DOTNET\iBSBAR\REB"

    End Sub

    ''' <summary>
    ''' Same flow as tssi_I_NEU_Click. Here ANZ_INFO, FASTVIEWER, PROG, DRUCKVORLAGEN and REB lie
    ''' under the T2 root, while BAUAKTE, ARCHIV and EXL lie one level higher, under I:\IBS\KA.
    ''' </summary>
    Private Sub tssi_I_ALT_Click(sender As System.Object, e As System.EventArgs) Handles tssi_I_ALT.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Vorgabe für:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "I:\IBS\KA\DOTNET")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "erzeugen?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If (DollarStatus > 1) Then Exit Sub

        BAUAKTE.Value = "I:\IBS\KA\BAUAKTE"
        Me.ARCHIV.Value = "I:\IBS\KA\ARCHIV"
        ANZ_INFO.Value = "I:\IBS\KA\DOTNET\INFO"
        FASTVIEWER.Value = "I:\IBS\KA\DOTNET\FastClient.exe"
        EXL.Value = "I:\IBS\KA\EXCEL"
        PROG.Value = "I:\IBS\KA\DOTNET"
        DRUCKVORLAGEN.Value = "I:\IBS\KA\DOTNET\DRUCKVORLAGEN"
        REB.Value = "I:\IBS\KA\DOTNET\REB"

    End Sub

    ''' <summary>
    ''' Same flow, but not every path lies under the T2 root. BAUAKTE and ARCHIV both get
    ''' E:\BAUAKTE, and EXL and PROG lie under C:\BAU rather than C:\BAU\DOTNET.
    ''' </summary>
    Private Sub tssi_MB_Click(sender As System.Object, e As System.EventArgs) Handles tssi_MB.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Vorgabe für:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "C:\BAU\DOTNET")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "erzeugen?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If (DollarStatus > 1) Then Exit Sub

        BAUAKTE.Value = "E:\BAUAKTE"
        Me.ARCHIV.Value = "E:\BAUAKTE"
        ANZ_INFO.Value = "C:\BAU\DOTNET\INFO"
        FASTVIEWER.Value = "C:\BAU\DOTNET\FastClient.exe"
        EXL.Value = "C:\BAU\EXCEL"
        PROG.Value = "C:\BAU\DLL"
        DRUCKVORLAGEN.Value = "C:\BAU\DOTNET\DRUCKVORLAGEN"
        REB.Value = "C:\BAU\DOTNET\REB"

    End Sub

    ''' <summary>
    ''' Each of the fourteen drive buttons, C: through P:, stores its letter with a colon and no
    ''' backslash in LaufWerk. L_LW takes no argument, so LaufWerk is always set before the call.
    ''' </summary>
    Private Sub tssb_LW_C_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_C.Click

        LaufWerk = "C:"
        L_LW()

    End Sub

    Private Sub tssb_LW_D_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_D.Click

        LaufWerk = "D:"
        L_LW()

    End Sub

    Private Sub tssb_LW_E_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_E.Click

        LaufWerk = "E:"
        L_LW()

    End Sub

    Private Sub tssb_LW_F_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_F.Click

        LaufWerk = "F:"
        L_LW()

    End Sub

    Private Sub tssb_LW_G_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_G.Click

        LaufWerk = "G:"
        L_LW()

    End Sub

    Private Sub tssb_LW_H_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_H.Click

        LaufWerk = "H:"
        L_LW()

    End Sub

    Private Sub tssb_LW_I_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_I.Click

        LaufWerk = "I:"
        L_LW()

    End Sub

    Private Sub tssb_LW_J_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_J.Click

        LaufWerk = "J:"
        L_LW()

    End Sub

    Private Sub tssb_LW_K_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_K.Click

        LaufWerk = "K:"
        L_LW()

    End Sub

    Private Sub tssb_LW_L_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_L.Click

        LaufWerk = "L:"
        L_LW()

    End Sub

    Private Sub tssb_LW_M_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_M.Click

        LaufWerk = "M:"
        L_LW()

    End Sub

    Private Sub tssb_LW_N_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_N.Click

        LaufWerk = "N:"
        L_LW()

    End Sub

    Private Sub tssb_LW_O_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_O.Click

        LaufWerk = "O:"
        L_LW()

    End Sub

    Private Sub tssb_LW_P_Click(sender As System.Object, e As System.EventArgs) Handles tssb_LW_P.Click

        LaufWerk = "P:"
        L_LW()

    End Sub

End Class
