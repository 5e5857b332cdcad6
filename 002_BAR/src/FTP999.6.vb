' Uploads a fixed set of info files and a program executable to an FTP server. The steps run in a
' strict order: an OK/cancel prompt, removal of old executables on E:, a batch job that has to
' finish, the uploads, an optional delete and a closing summary. Every prompt goes through shared
' state: BAR_Global.ASKText is built with GL.PutItemID, BAR_Global.DollarStatus is reset to 0,
' then BAR_Subs.ASK is called and the status it leaves is read. The UPB progress bar and the
' TEXT_ANZ log are updated at each step. The DUMP toolbar and menu handlers only forward to
' L_FTP_DUMP.
Imports System
Imports System.Threading
Imports System.IO
Imports CYLARIA.ENTW.iBS


Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The menu item and the toolbar button below both run the same routine, so the two entry
    ''' points behave identically.
    ''' </summary>
    Private Sub tsm_FTP_BAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FTP_BAR.Click

        Call L_FTP_BAR()

    End Sub
    Private Sub tsb_FTP_BAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_FTP_BAR.Click

        Call L_FTP_BAR()

    End Sub
    ''' <summary>
    ''' Runs the whole upload on the UI thread: it sleeps, pumps messages with DoEvents and uploads
    ''' synchronously. anz counts the uploads, while FromDate and ToDate bracket the run for the
    ''' closing summary.
    ''' </summary>
    Private Sub L_FTP_BAR()
        '-----------------------------------------------------------------------
        Dim FromDate As Date
        Dim ToDate As Date
        Dim anz As Integer = 0
        Dim sFile As String = ""

        Dim USER As String = "<ftp-user>"
        Dim PASS As String = "<ftp-password>"

        ' ASKText is cleared and every T and B slot is written, empty ones included, so the dialog
        ' is rebuilt only from the entries set here.
        BAR_Global.ASKText = ""
        GL.PutItemID(BAR_Global.ASKText, "T0", "Kopieren des Programmstandes: 'iBSBAR_LL27.EXE',")
        GL.PutItemID(BAR_Global.ASKText, "T1", "sowie der Änderungsmitteilungen auf Server 'www.files.example'.")
        GL.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
        ' DollarStatus is zeroed before ASK so that the check below reads the answer to this
        ' dialog and not one left from an earlier one.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        ' A status above 1 leaves before anything is deleted or started, so cancelling has no side
        ' effects.
        If BAR_Global.DollarStatus > 1 Then
            Exit Sub
        End If
        '-----------------------------------------------------------------------
        FromDate = System.DateTime.Now

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The progress bar is shown here and hidden by L_PB_ANZ("AUS", 0) near the end; in
        ' between, PerformStep is called 13 times in all.
        Call L_PB_ANZ("EIN", 14)
        TEXT_ANZ.Value = "FTP BAR Upload Start: " & FromDate & vbCrLf
        Me.Refresh()

        ' Any existing copies of the two executables on E: are removed before the batch runs. A
        ' failed delete is reported through GL.Fehlermeldung and the run carries on.
        If (File.Exists("E:\" & "ibsbar_ll27.exe")) Then
            Try
                File.Delete("E:\" & "ibsbar_ll27.exe")

            Catch ex As Exception
                Dim oFM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        End If


        If (File.Exists("E:\" & "dotnet_bar.exe")) Then
            Try
                File.Delete("E:\" & "dotnet_bar.exe")

            Catch ex As Exception
                Dim oFM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        End If

        Me.UPB.PerformStep()

        Dim myProcess As System.Diagnostics.Process
        ' After the countdown below the process handle is waited on until the batch has ended.
        myProcess = System.Diagnostics.Process.Start("C:\DOS\WINRAR\iBSBAR.BAT")

        ' The countdown never checks the batch process: 21 passes from 100 down to 0, with a 5 s
        ' sleep on all but the last, give 100 s in total. If the batch is still running after
        ' that, the uploads wait until it has ended.
        For i As Integer = 100 To 0 Step -5
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Warten auf BatchEnde [noch " & i.ToString("000") & """]..."
            Me.Refresh()
            If (i > 0) Then Thread.Sleep(5000)
            System.Windows.Forms.Application.DoEvents()
        Next
        ' WaitForExit(500) returns True once the batch has ended; until then DoEvents runs every
        ' half second so the form keeps repainting. A Nothing handle skips the wait altogether.
        If myProcess IsNot Nothing Then
            Do Until myProcess.WaitForExit(500)
                System.Windows.Forms.Application.DoEvents()
            Loop
            ' The process handle is only disposed after the batch has exited.
            myProcess.Dispose()
        End If

        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & vbCrLf & "Jetzt geht's los..."
        Me.Refresh()

        ' The five plain info files are not individually guarded, so the first one that fails
        ' jumps to the outer Catch and skips every later upload and the delete prompt. For
        ' example, a failure on bar_aus leaves anz at 2.
        Try
            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\bar_alf"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            'https://docs.microsoft.com/de-de/dotnet/visual-basic/developing-apps/programming/computer-resources/how-to-upload-a-file-to-a-web-server
            '             Any trailing slash added to address will prevent the file name from being appended. For example, m.UploadFile(sFile,"ftp://ftpserver/") will fail.

            My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_ALF", USER, PASS)
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\bar_all"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_ALL", USER, PASS)
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\bar_aus"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_AUS", USER, PASS)
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\bar_kal"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_KAL", USER, PASS)
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\bar_mas"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile & vbCrLf
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_MAS", USER, PASS)
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            ' The five RTF uploads each have their own Try, so a missing or locked RTF only
            ' appends a warning to the log and the run continues.
            sFile = "C:" & "\bau\dotnet\info\BAR_ALL.RTF"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            Try
                My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_ALL.RTF", USER, PASS)
            Catch ex As Exception
                TEXT_ANZ.Value = TEXT_ANZ.Value & " Achtung: Die Datei ist nicht vorhanden oder gerade im Zugriff!"
                Me.Refresh()
            End Try
            ' anz is raised whether or not the RTF upload succeeded, so a full run reports 11:
            ' five plain files, five RTF files and the executable.
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\BAR_KAL.RTF"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            Try
                My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_KAL.RTF", USER, PASS)
            Catch ex As Exception
                TEXT_ANZ.Value = TEXT_ANZ.Value & " Achtung: Die Datei ist nicht vorhanden oder gerade im Zugriff!"
                Me.Refresh()
            End Try
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\BAR_AUS.RTF"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            Try
                My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_AUS.RTF", USER, PASS)
            Catch ex As Exception
                TEXT_ANZ.Value = TEXT_ANZ.Value & " Achtung: Die Datei ist nicht vorhanden oder gerade im Zugriff!"
                Me.Refresh()
            End Try
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\BAR_MAS.RTF"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            Try
                My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_MAS.RTF", USER, PASS)
            Catch ex As Exception
                TEXT_ANZ.Value = TEXT_ANZ.Value & " Achtung: Die Datei ist nicht vorhanden oder gerade im Zugriff!"
                Me.Refresh()
            End Try
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()
            sFile = "C:" & "\bau\dotnet\info\BAR_ALF.RTF"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & sFile & vbCrLf
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile)
            Me.Refresh()
            Try
                My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/INFO/BAR_ALF.RTF", USER, PASS)
            Catch ex As Exception
                TEXT_ANZ.Value = TEXT_ANZ.Value & " Achtung: Die Datei ist nicht vorhanden oder gerade im Zugriff!"
                Me.Refresh()
            End Try
            anz = anz + 1
            System.Windows.Forms.Application.DoEvents()

            ' This timestamp is overwritten before it is read; the value shown in the summary
            ' always comes from the assignment after the outer Try.
            ToDate = System.DateTime.Now
            System.Windows.Forms.Application.DoEvents()

            '============================================
            Me.UPB.PerformStep()

            ToDate = System.DateTime.Now
            ' The executable is taken from E:, where the old copies were deleted before the batch
            ' ran. The log line shows the start time and, after the upload, the finish time.
            sFile = "E:" & "\ibsbar_LL27.exe    "
            TEXT_ANZ.Value = TEXT_ANZ.Value & sFile & "/" & ToDate
            Me.Refresh()
            iBS_SetStatusText("FTP Upload: " & sFile & "/" & ToDate)
            Me.Refresh()
            ' An executable upload failure also goes to the outer Catch, so anz then stays at 10
            ' and the delete prompt is skipped.
            My.Computer.Network.UploadFile(sFile, "ftp://files.example/www.files.example/IBSBAR_LL27.exe", USER, PASS)
            ToDate = System.DateTime.Now
            TEXT_ANZ.Value = TEXT_ANZ.Value & " (" & ToDate.ToLongTimeString & ")" & vbCrLf
            Me.Refresh()
            anz = anz + 1


            '============================================
            Me.UPB.PerformStep()
            ' This second dialog is built the same way, with Ja and Nein buttons. Only status 1
            ' deletes the local executable; any other answer keeps it.
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Soll die Datei: E:\iBSBAR_LL27.EXE gelöscht werden?")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.PutItemID(BAR_Global.ASKText, "B0", "Ja")
            GL.PutItemID(BAR_Global.ASKText, "B1", "Nein")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 1 Then
                TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Löschen E:\ibsbar_LL27.exe" & vbCrLf
                Me.Refresh()
                ' This delete has no Try of its own, so a failure here is reported by the outer
                ' Catch; that is harmless, since only reporting follows.
                File.Delete("E:\ibsbar_LL27.exe")
            End If


        Catch ex As Exception
            Dim oFM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try


        Call L_PB_ANZ("AUS", 0)

        ' ToDate is taken again at this point so the summary's end time is valid even when the Try
        ' ended early.
        ToDate = System.DateTime.Now
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & vbCrLf & "FTP BAR Upload Ende: " & ToDate
        Me.Refresh()

        BAR_Global.ASKText = ""
        ' The summary reports anz, FromDate and ToDate; its single OK button means its answer is
        ' not checked.
        GL.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & anz & "' Dateien hochgeladen.")
        GL.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.PutItemID(BAR_Global.ASKText, "T2", "Anfangszeit: " & FromDate)
        GL.PutItemID(BAR_Global.ASKText, "T3", "Endezeit   : " & ToDate)
        GL.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        ' The status text is reset after the summary has been closed, replacing the last per-file
        ' message.
        iBS_SetStatusText("...")
        Me.Refresh()

        Exit Sub
        '-----------------------------------------------------------------------
    End Sub


    ''' <summary>
    ''' The DUMP toolbar button and menu item below both only call L_FTP_DUMP.
    ''' </summary>
    Private Sub tsb_FTP_DUMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_FTP_DUMP.Click
        Call L_FTP_DUMP()
    End Sub

    Private Sub tsm_FTP_DUMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FTP_DUMP.Click
        Call L_FTP_DUMP()
    End Sub


End Class
