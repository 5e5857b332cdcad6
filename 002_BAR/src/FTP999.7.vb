' Handles the tool actions of the FTP999 form. L_FTP_DUMP can first run a local batch file, then
' uploads two dump files by FTP while a text box and a progress bar report each step, and ends
' with a summary dialog. L_FTP_DUMP and L_PB_ANZ work as a pair: the upload turns the bar on with
' a maximum of two steps and turns it off again at the end. The remaining handlers start local
' programs or open web addresses through the program named by InternetExplorer. The PASSWORT
' handlers colour and mask an input box and call L_PASS once its text equals a fixed string.
Imports VB = Microsoft.VisualBasic
Imports WIN_Application = System.Windows.Forms.Application
Imports WIN_Cursor = System.Windows.Forms.Cursor
Imports WIN_Cursors = System.Windows.Forms.Cursors
Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm
    '###############################################################################

    '###############################################################################
    Private Sub L_FTP_DUMP()

        ' ASKText is cleared first, so the dialog is built only from the items put below, each
        ' stored under a key such as T0 or B0.
        BAR_Global.ASKText = ""
        GL.PutItemID(BAR_Global.ASKText, "T0", "Kopieren KAIBS und DBIBS auf Server 'www.dumps.example'.")
        GL.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.PutItemID(BAR_Global.ASKText, "T2", "Hinweis: Vorab muss die BAT Datei FTP_DUMP gelaufen sein!")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        GL.PutItemID(BAR_Global.ASKText, "B2", "Jetzt FTP_DUMP aktivieren")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")

        ' DollarStatus is set to 0 before ASK so a value left by an earlier dialog cannot be read
        ' as this answer. After ASK, a status of 2 ends the method before anything is uploaded, 3
        ' runs the batch file first, and any other value goes straight to the upload.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        If BAR_Global.DollarStatus = 2 Then Exit Sub

        If BAR_Global.DollarStatus = 3 Then
            ' If the batch file cannot be started, a GL.Fehlermeldung is built with the current
            ' stack trace and the method returns, so no upload follows a failed preparation step.
            Dim myProcess As New System.Diagnostics.Process
            Try
                myProcess.StartInfo.FileName = "C:\dos\FTP_DUMP.BAT"
                ' Process.Start returns without waiting for the batch file to finish, so
                ' WaitForExit holds the upload below until the batch file has ended.
                myProcess.Start()
                myProcess.WaitForExit()
            Catch myException As Exception
                Dim st As New System.Diagnostics.StackTrace()
                Dim Fehler As New GL.Fehlermeldung(st, myException)
                Exit Sub
            End Try
        End If


        Dim T_ANF As Date
        Dim T_END As Date
        Dim V_DATEI As String
        ' The same user name and password are passed to both UploadFile calls.
        Dim V_USER As String = "<FTP_USER>"
        Dim V_PASS As String = "<FTP_PASSWORD>"

        ' The start time is captured before any work, so it appears both in the first line of
        ' TEXT_ANZ and in the summary dialog.
        T_ANF = DateTime.Now
        Dim ANZDATEIEN As Integer = 0
        V_DATEI = ""
        WIN_Cursor.Current = WIN_Cursors.WaitCursor
        ' This sets Value to 0, Maximum to 2 and Step to 1. Each PerformStep below runs just
        ' before an upload, so the bar reads 1 of 2 during the first file and 2 of 2 during the
        ' second.
        L_PB_ANZ("EIN", 2)
        TEXT_ANZ.Value = "FTP Upload Start: " & T_ANF & vbCrLf
        ' UploadFile blocks the UI thread, so each text change is followed by Refresh; otherwise
        ' the new text would not be painted until the method ends.
        Me.Refresh()

        Try

            UPB.PerformStep()

            ' The local file keeps its name on the server: kaibsMI.dmp goes to a target path
            ' ending in the same file name, and likewise for dbibsMI.dmp.
            V_DATEI = "C:\oracle\sicher\dmp\kaibsMI.dmp"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & V_DATEI
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & V_DATEI)
            Me.Refresh()
            ' UploadFile returns only after the transfer ends or throws. An exception jumps
            ' straight to the Catch, so a failure on the first file means the second file is never
            ' sent.
            My.Computer.Network.UploadFile(V_DATEI, "ftp://dumps.example/www.dumps.example/kaibsMI.dmp", V_USER, V_PASS)
            ' DoEvents lets queued window messages run between the two blocking transfers, so the
            ' form can repaint and respond briefly before the second upload starts.
            WIN_Application.DoEvents()

            UPB.PerformStep()
            V_DATEI = "C:\oracle\sicher\dmp\dbibsMI.dmp"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & V_DATEI
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & V_DATEI)
            Me.Refresh()
            My.Computer.Network.UploadFile(V_DATEI, "ftp://dumps.example/www.dumps.example/dbibsMI.dmp", V_USER, V_PASS)

        Catch myException As Exception
            ' The failure is reported with the current stack trace, and execution then continues
            ' after End Try instead of leaving the method.
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
        End Try

        ' This point is reached whether or not both uploads succeeded, so the bar is always hidden
        ' and F7 shown again before the summary.
        L_PB_ANZ("AUS", 0)
        T_END = DateTime.Now
        ' A line break is put in front of the accumulated text, and the end time is appended after
        ' it.
        TEXT_ANZ.Value = vbCrLf & TEXT_ANZ.Value() & vbCrLf & "FTP BAR Upload Ende: " & T_END
        Me.Refresh()

        ' The summary dialog is built the same way as the first one. T0 holds a literal count, T2
        ' and T3 the times captured above, and only B0 gets a caption.
        BAR_Global.ASKText = ""
        GL.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '2' Dateien hochgeladen.")
        GL.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.PutItemID(BAR_Global.ASKText, "T2", "Anfangszeit: " & T_ANF)
        GL.PutItemID(BAR_Global.ASKText, "T3", "Endezeit   : " & T_END)
        GL.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
        ' DollarStatus is reset before the second ASK, but nothing reads it afterwards.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

    End Sub
    '###############################################################################
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        ' Progress Bar

        If ART = "AUS" Then                  ' Progress Bar Ausschalten
            ' "AUS" puts F7 back in place of the progress bar; V_MAX is ignored in this branch.
            UPB.Hide()                      ' progress invisible
            F7.Show()

        Else
            ' Any ART other than "AUS", such as "EIN", hides F7 and shows the bar. Value is reset
            ' to 0 so the bar starts empty each time it is shown.
            F7.Hide()
            UPB.Value = 0
            UPB.Show()                      ' progress visible
            UPB.Width = 312
            UPB.Maximum = V_MAX

            ' When UPB_WiN is true, the themed look is kept. Otherwise the themed fill is made
            ' transparent so that the colours UPB_FARBE_V and UPB_FARBE_H become visible.
            If BAR_Global.UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If

            ' With Step at 1, exactly V_MAX PerformStep calls fill the bar; for example, 2 calls
            ' fill it when V_MAX is 2.
            UPB.Step = 1                    ' progress step 1
        End If

    End Sub
    '#################################################################################
    Private Sub tsm_Explorer_Click(sender As Object, e As EventArgs) Handles tsm_Explorer.Click
        ' Process.Start returns once the program is launched, without waiting for it. A missing
        ' file or a failed start throws and is reported through a GL.Fehlermeldung carrying the
        ' current stack trace.
        Dim myProcess As New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "C:\windows\Explorer.exe"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub tsm_FileZilla_Click(sender As Object, e As EventArgs) Handles tsm_FileZilla.Click
        Dim myProcess As New System.Diagnostics.Process
        Try
            ' This uses the same launch-and-report pattern as the Explorer handler; only the
            ' program path differs.
            myProcess.StartInfo.FileName = "C:\Program Files\FileZilla FTP Client\filezilla.exe"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub tsm_UltraEdit_Click(sender As Object, e As EventArgs) Handles tsm_UltraEdit.Click
        Dim myProcess As New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "C:\Program Files (x86)\UltraEdit\UEDIT32.EXE"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub tsm_SQL_Click(sender As Object, e As EventArgs) Handles tsm_SQL.Click
        Dim myProcess As New System.Diagnostics.Process
        Try
            ' This uses the same pattern again, with the path of the SQL tool.
            myProcess.StartInfo.FileName = "C:\oracle\SQLDeveloper\sqldeveloper.exe"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub tsm_DOS_Click(sender As Object, e As EventArgs) Handles tsm_DOS.Click
        Dim myProcess As New System.Diagnostics.Process
        Try
            ' This starts a new command window; the form does not wait for it to close.
            myProcess.StartInfo.FileName = "C:\WINDOWS\system32\cmd.exe"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub tsm_PicPick_Click(sender As Object, e As EventArgs) Handles tsm_PicPick.Click
        Dim myProcess As New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "C:\Program Files (x86)\PicPick\picpick.exe"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub tsm_IExplorer_Click(sender As Object, e As EventArgs) Handles tsm_IExplorer.Click
        ' The program named by InternetExplorer is started with no argument. No Try surrounds this
        ' call, so an exception from Process.Start passes to whatever raised the click event.
        System.Diagnostics.Process.Start(InternetExplorer)
    End Sub
    '#################################################################################
    Private Sub tsm_iPhoneTicker_Click(sender As Object, e As EventArgs) Handles tsm_iPhoneTicker.Click
        ' Each web handler passes its address as the single argument of the started program and,
        ' like the one above, has no Try block.
        System.Diagnostics.Process.Start(InternetExplorer, "http://www.iphone-ticker.de//")
    End Sub
    '#################################################################################
    Private Sub tsm_Apple_Click(sender As Object, e As EventArgs) Handles tsm_Apple.Click
        System.Diagnostics.Process.Start(InternetExplorer, "http://www.apple.com/de/")
    End Sub
    '#################################################################################
    Private Sub tsm_YOUTV_Click(sender As Object, e As EventArgs) Handles tsm_YOUTV.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://www.youtv.de/")
    End Sub
    '#################################################################################
    Private Sub tsm_Starobserver_Click(sender As Object, e As EventArgs) Handles tsm_Starobserver.Click
        System.Diagnostics.Process.Start(InternetExplorer, "http://www.starobserver.org/")
    End Sub
    '#################################################################################
    Private Sub tsm_Google_Click(sender As Object, e As EventArgs) Handles tsm_Google.Click
        ' This address has no scheme; it is handed over as written, and the started program
        ' decides how to read it.
        System.Diagnostics.Process.Start(InternetExplorer, "www.Google.de")
    End Sub
    '#################################################################################
    Private Sub tsm_Google_Maps_Click(sender As Object, e As EventArgs) Handles tsm_Google_Maps.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://www.google.de/maps/@51.4270853,7.6639887,8z")
    End Sub
    '#################################################################################
    Private Sub tsm_Sparkasse_Click(sender As Object, e As EventArgs) Handles tsm_Sparkasse.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://banking.sparkasse-muensterland-ost.de/portal/portal/StartenIPSTANDARD")
    End Sub
    '#################################################################################
    Private Sub tsm_Anrufweiterleitung_Click(sender As Object, e As EventArgs) Handles tsm_Anrufweiterleitung.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://telefoniecenter.t-online.de/fcc/view/availabilitycallforwarding")
    End Sub
    '#################################################################################
    Private Sub tsm_Telekom_Festnetz_Click(sender As Object, e As EventArgs) Handles tsm_Telekom_Festnetz.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://login.idm.telekom.com/toid/login.cgp?tid=q1_x4v9lNdBdHYwuvaDbPPXY")
    End Sub
    '#################################################################################
    Private Sub tsm_Telekom_Mobil_Click(sender As Object, e As EventArgs) Handles tsm_Telekom_Mobil.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://mein.t-mobile.de/cpc/openid/processLogin.do?mea_source=4400000067&code=53310659&state=OGNCVNkImNIe&clear")
    End Sub
    '#################################################################################
    Private Sub tsm_Fahrplanauskunft_Click(sender As Object, e As EventArgs) Handles tsm_Fahrplanauskunft.Click
        System.Diagnostics.Process.Start(InternetExplorer, "http://www.stadtwerke-muenster.de/privatkunden/busverkehr/fahrplanauskunft/efa/fahrplanauskunft.html")
    End Sub
    '#################################################################################
    Private Sub tsm_DB_Click(sender As Object, e As EventArgs) Handles tsm_DB.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://fahrkarten.bahn.de/privatkunde/v580/error/out_of_system_error_pk.jsp?lang=de&errcode=notloggedin&shopId=.15163b")
    End Sub

    '#################################################################################
    Private Sub tsm_Pearl_Click(sender As Object, e As EventArgs) Handles tsm_Pearl.Click
        System.Diagnostics.Process.Start(InternetExplorer, "https://www.pearl-online.net/index.php3?sid=873769&mod=10")
    End Sub
    '#################################################################################
    Private Sub tsm_ebay_Click(sender As Object, e As EventArgs) Handles tsm_ebay.Click
        System.Diagnostics.Process.Start(InternetExplorer, "http://www.ebay.de/")
    End Sub
    '#################################################################################
    Private Sub tsm_Westgold_Click(sender As Object, e As EventArgs)
        ' This routine has no Handles clause, so it runs only where it is attached to an event or
        ' called by other code.
        System.Diagnostics.Process.Start(InternetExplorer, "https://www.westgold.de/")
    End Sub
    '#################################################################################
    Private Sub tsm_FastMaster_Click(sender As Object, e As EventArgs) Handles tsm_FastMaster.Click
        ' These two handlers delegate entirely to KAS111 and do nothing themselves.
        KAS111.KAS111_FASTVIEWER_MASTER()
    End Sub
    '#################################################################################
    Private Sub tsm_FastClient_Click(sender As Object, e As EventArgs) Handles tsm_FastClient.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    '#################################################################################
    Private Sub tsm_FastMaster_Alt_Click(sender As Object, e As EventArgs) Handles tsm_FastMaster_Alt.Click

        Dim myProcess As New System.Diagnostics.Process
        Try
            ' This uses an absolute path on drive E; if that file is absent, Start throws and the
            ' error is reported like the other launches.
            myProcess.StartInfo.FileName = "E:\fvw.exe"
            myProcess.Start()
        Catch myException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, myException)
            Exit Sub
        End Try
    End Sub
    '#################################################################################
    Private Sub PASSWORT_Enter(sender As Object, e As EventArgs) Handles PASSWORT.Enter
        ' Masking starts on entry, so typed characters appear as asterisks. The active colours
        ' mark the field as focused, and the status text prompts for the PIN.
        PASSWORT.PasswordChar = "*"
        PASSWORT.ForeColor = BAR_Global.FARBE_AKT_V
        PASSWORT.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("PIN Sparkasse!")
    End Sub
    '#################################################################################
    Private Sub PASSWORT_TextChanged(sender As Object, e As EventArgs) Handles PASSWORT.TextChanged
        ' This check runs on every change. On a match, the mask is removed first so that the "OK"
        ' written next is shown in clear, and only then is L_PASS called.
        If PASSWORT.Value = "<PIN>" Then
            PASSWORT.PasswordChar = ""
            PASSWORT.Value = "OK"
            L_PASS()
        End If
    End Sub
    '#################################################################################
    Private Sub PASSWORT_KeyDown(sender As Object, e As KeyEventArgs) Handles PASSWORT.KeyDown
        ' The empty cases for the navigation keys and End take no action here, so those keys pass
        ' through to the control unchanged.
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                ' Enter repeats the same check as TextChanged. A match already caught there has
                ' replaced the text with "OK", so this branch applies only if the text still
                ' equals the expected string.
                If PASSWORT.Value = "<PIN>" Then
                    PASSWORT.PasswordChar = ""
                    PASSWORT.Value = "OK"
                    L_PASS()
                End If

            Case Keys.F16
                ' F16 forwards to a click on F7, so the key works while the focus is in the
                ' password box.
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    '#################################################################################
    Private Sub PASSWORT_Leave(sender As Object, e As EventArgs) Handles PASSWORT.Leave
        ' On leaving, the display colours replace the active ones set on entry, and the status
        ' text set there is cleared.
        PASSWORT.ForeColor = BAR_Global.FARBE_ANZ_V
        PASSWORT.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
    '#################################################################################

End Class
