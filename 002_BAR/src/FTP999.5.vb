' Force-closes Outlook and Excel and copies a fixed list of local files to one FTP server with
' My.Computer.Network.UploadFile, all inside the single routine L_FTP_DOTNET of this partial form
' class and all on the calling thread. The shared fields ASKText and DollarStatus carry dialog
' items into ASK and its answer back out. They are used three times: for the optional confirmation
' at the start, for a warning when the mail archive step fails, and for the closing summary.
' Progress shows in three places at once: the TEXT_ANZ log gets one line per file or folder, the
' status line names each file in transfer, and UPB moves through ten PerformStep calls, the number
' passed to L_PB_ANZ. The work is split into three Try blocks, for the archive, the two workbooks
' and the program files, so a failure ends only its own block; inside the program files block the
' first failure skips every file after it. The local counter _Zaehler, reported in the summary,
' grows only after a call has returned.
Imports System.ComponentModel

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Upload"

    ''' <summary>
    ''' Backs up the mail archive, the two spreadsheets and the program's source, designer and
    ''' resource files to the FTP server, then shows how many files went up and how long it took.
    ''' All work runs on the calling thread, one file after another. _janein decides only whether
    ''' the confirmation dialog is shown first.
    ''' </summary>
    Private Sub L_FTP_DOTNET(ByVal _janein As String)

        ' The confirmation dialog is shown only when _janein equals "J". Any other value,
        ' including an empty string, skips the dialog and goes straight to closing Outlook and
        ' uploading.
        If _janein = "J" Then

            ' ASKText is cleared before the items are written so nothing from a previous dialog
            ' carries over. Every text key T0 to T5 and every button key B0 to B5 is then set, the
            ' unused ones to empty strings.
            ASKText = ""
            ' T0 is the headline of the confirmation and names the target server. The remote
            ' addresses in the UploadFile calls further down are written out on their own and do
            ' not read this text, so changing it changes only what the user sees.
            GL.UFModule.PutItemID(ASKText, "T0", "Sicherung aller QuellCodeDateien auf FTP Server 'www.files.example'.")

            ' T1 lists the three files outside the program tree, the mail archive and both
            ' workbooks, which are sent before any source file.
            GL.UFModule.PutItemID(ASKText, "T1", "Sicherung OUTLOOK, B.XLSX und P.XLSX")
            GL.UFModule.PutItemID(ASKText, "T2", "")

            ' This prompt appears before any program is closed. Cancelling here leaves Outlook and
            ' Excel running. Confirming goes on to force-close both programs whether or not the
            ' user has closed them.
            GL.UFModule.PutItemID(ASKText, "T3", "'OUTLOOK' und 'P' jetzt beenden!")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")

            ' Only two buttons get captions, OK in B0 and Abbruch in B1. The check on DollarStatus
            ' below is what decides whether the routine continues.
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            ' B1 carries the cancel caption. This routine never learns directly which button was
            ' pressed; it only tests DollarStatus after ASK returns.
            GL.UFModule.PutItemID(ASKText, "B1", "Abbruch")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")

            ' DollarStatus is reset before ASK so the check below depends on what ASK writes for
            ' this dialog, not on a value left from an earlier call.
            DollarStatus = 0
            ' ASK takes no arguments. The items reach it through the ASKText field filled above,
            ' and the routine reads the outcome only from DollarStatus afterwards.
            Call ASK()
            ' A DollarStatus above 1 ends the routine here, before any process is closed, before
            ' the progress display is switched on and before anything is uploaded. Values 0 and 1
            ' continue.
            If DollarStatus > 1 Then
                ' Leaving here changes nothing on the form. The log box, status line and progress
                ' display still show what they showed before the call, and no file has been read
                ' or sent.
                Exit Sub
            End If

        End If

        ' The start time is taken before the first step. It appears in the first log line and
        ' again in the closing summary, so the reported span includes the wait for Outlook to
        ' close.
        Dim _Start As DateTime = DateTime.Now
        ' The counter is increased only after an UploadFile call has returned. A call that throws
        ' is never counted, so after a failure the summary number shows how many calls finished
        ' before it.
        Dim _Zaehler As Integer = 0

        ' This one variable holds the local path of the file being sent. The status text is built
        ' from it before each upload, so the status line shows the file in transfer, and after a
        ' failure it still names the file that was being sent.
        Dim _Pfad As String = ""

        ' Every UploadFile call below passes these two variables, so the login for all uploads is
        ' set here and nowhere else.
        Dim _User As String = "ftpuser"
        Dim _PW As String = "<FTP-PASSWORT>"

        ' The 10 passed here equals the number of UPB.PerformStep calls that follow. They fall at
        ' the Outlook step, at the start of the program files, after AUS, and at DB,
        ' iBSBibliotheken, KAL, LVS, MAS, STA and TOOLS. ALF and DAT have no step of their own.
        ' Adding or removing a step call without changing this number leaves the bar short or
        ' overfull at the end.
        L_PB_ANZ("EIN", 10)

        ' The log box is assigned here, not appended to, so each run starts with a fresh log.
        ' Later lines add to it with vbNewLine.
        TEXT_ANZ.Value = "FTP DOTNET Upload Start: " & _Start & vbNewLine
        ' The uploads block the UI thread, so nothing repaints on its own while they run. Explicit
        ' Refresh calls like this one are the only points where the form shows the new text.
        Me.Refresh()

        '------------------------------------------------------------------------------------------------------------------
        Try
            ' This is the first of the ten progress steps. It is taken before Outlook is closed,
            ' so the bar moves as soon as the backup starts.
            UPB.PerformStep()

            '	Seit dem 14.12.21 wird die Sicherung der Datei-Outlook.PST gesichert.
            '   -----------------------------------------------------------------------------
            '   Es wird vorher OUTLOOK beendet (soll mal was Gutes tun!) :-)

            iBS_SetStatusText("OUTLOOK wird beendet!")
            ' The status text is painted before taskkill runs, so the user sees why Outlook
            ' disappears.
            Me.Refresh()
            ' taskkill with /F ends Outlook without asking it to save or close cleanly, so the
            ' archive file below is no longer held open by it. Shell only starts taskkill and does
            ' not report its exit code. If Outlook is not running, taskkill fails quietly and no
            ' exception reaches the Catch below.
            Shell("taskkill /F /IM OUTLOOK.EXE", vbMinimizedFocus)
            ' Shell returns as soon as taskkill has been started, not when Outlook has exited. The
            ' two-second pause gives the process time to end and release the archive file before
            ' the upload tries to read it.
            System.Threading.Thread.Sleep(2000)

            ' A fixed local path. The file goes to the root of the remote folder under the same
            ' name.
            _Pfad = "C:\BAU\MIBEREN\OUTLOOK.PST"

            ' The path is added to the log before the upload. If the upload throws, the last line
            ' in the log names the file that failed.
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & _Pfad

            ' The first Refresh paints the log line, and the second paints the status text set
            ' between them. Both happen before the blocking UploadFile call.
            Me.Refresh()
            ' The status line repeats the path behind the prefix 'FTP Upload: ', so during the
            ' archive transfer it reads 'FTP Upload: C:\BAU\MIBEREN\OUTLOOK.PST'.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()

            ' UploadFile reads the whole local file and sends it before it returns. A missing
            ' local file, a refused login or a broken connection raises an exception, which the
            ' Catch below handles for this step only.
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/OUTLOOK.PST", _User, _PW)
            ' This increment is reached only when the archive upload returned normally. When this
            ' step fails, the final count is one lower than a complete run.
            _Zaehler += 1

        Catch ex As Exception

            ' This handler covers taskkill, the pause and the archive upload. After the warning
            ' and the Fehlermeldung call, execution goes on to the spreadsheets, so a failed
            ' archive upload does not stop the rest of the backup.
            ASKText = ""
            ' The warning names both possible causes because one handler covers taskkill and the
            ' upload alike. The exception text is not put into any item, so the dialog does not
            ' say which of the two failed.
            GL.UFModule.PutItemID(ASKText, "T0", "Fehler beim Upload bzw. vom Beenden von OUTLOOK!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            ' B0 is the only captioned button in this warning, so the user can only acknowledge
            ' it.
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "W")

            ' DollarStatus is reset before this dialog as before the first one. The value ASK
            ' returns here is not checked, so either answer leads on to the spreadsheets.
            DollarStatus = 0
            ' The warning is shown before the Fehlermeldung instance is created. The user answers
            ' the dialog first, and the error object is built afterwards from the same exception.
            Call ASK()
            ' The Fehlermeldung instance is built from the current stack trace and the caught
            ' exception, with the same False and empty-string arguments used in the second handler
            ' further down.
            Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

        '	22.04.2023
        '   -----------------------------------------------------------------------------------------------
        '   Excel wird beendet.

        Try
        ' The first workbook's path is set before Excel is closed. Nothing reads it until the log
        ' line below.
        _Pfad = "C:\BAU\MIBEREN\B.XLSX"

        ' Excel is force-closed so the two workbooks are not held open while they are read. This
        ' call and both spreadsheet uploads below share one Try. An exception from them skips the
        ' remaining spreadsheet, and the backup goes on with the source files.
        Shell("taskkill /F /IM EXCEL.EXE", vbMinimizedFocus)

        ' Same order as for the archive: log line first, then status, then upload, so the last log
        ' line names the file in transfer.
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & _Pfad

        Me.Refresh()
        iBS_SetStatusText("FTP Upload: " & _Pfad)
        ' The second Refresh makes the status line show B.XLSX before the blocking upload starts.
        Me.Refresh()

        ' An exception here is caught by the spreadsheet handler below, and the second workbook is
        ' then not sent.
        My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/B.XLSX", _User, _PW)
        ' Counted only when this upload returned. Both spreadsheets together add 2 to the total.
        _Zaehler += 1

        ' The second workbook follows the same steps as the first. Excel has already been closed
        ' by the single taskkill above.
        _Pfad = "C:\BAU\MIBEREN\P.XLSX"

        ' After this line the log holds three file lines, for the archive, B.XLSX and P.XLSX. The
        ' archive line is there even when the archive step failed, because each path is logged
        ' before its upload.
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & _Pfad

        Me.Refresh()
        iBS_SetStatusText("FTP Upload: " & _Pfad)
        Me.Refresh()

        ' Caught like the upload of the first workbook.
        My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/P.XLSX", _User, _PW)
        ' With the archive and both workbooks returned, _Zaehler is 3 here. The program files
        ' block counts on from this value.
        _Zaehler += 1
        Catch ex As Exception
            ' This handler raises no dialog. The exception goes only into the Fehlermeldung
            ' instance, and control falls through to the next progress step and the program files.
            Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

        '-----------------------DOTNET---------------------

        UPB.PerformStep()

        ' One Try covers every source, designer and resource upload up to the TOOLS entries. The
        ' first exception skips all files that remain, and control goes straight to the handler at
        ' the end. The order of the entries therefore decides which files are still sent after a
        ' failure.
        Try

            '   -----------------------------------------------------------------------
            '------------------------------ ALF ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\ALF"

            ' From here on only the folder name goes into the log, not each file. The individual
            ' file shows only in the status line while it is being sent.
            Me.Refresh()

            ' Each form is sent as three files in a fixed order: designer file, resource file,
            ' then code file. The local folder names are lowercase and the remote ones uppercase.
            ' Windows matches the local paths without regard to case, but the remote path is sent
            ' exactly as written.
            _Pfad = "C:\dotnet\bar\bar\alf\KABAD300.designer.vb"
            ' For this first program file the status line reads 'FTP Upload:
            ' C:\dotnet\bar\bar\alf\KABAD300.designer.vb', while the log holds only the ALF folder
            ' line.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            ' The remote address mixes a backslash part, DOTNET\BAR\BAR, with slash-separated
            ' folders after it. Every entry uses the same text, so a new entry has to copy this
            ' prefix character for character to end up beside the existing files on the server.
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABAD300.designer.vb", _User, _PW)
            ' Each increment follows its own UploadFile call directly, so the counter and the
            ' number of calls that returned stay equal inside this block.
            _Zaehler += 1

            ' The resx file is sent second for every form. If this call throws, KABAD300's
            ' designer file is already on the server but its resx and code files are not, and the
            ' handler ends the whole block.
            _Pfad = "C:\dotnet\bar\bar\alf\KABAD300.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABAD300.resx", _User, _PW)
            _Zaehler += 1

            ' Once the code file has returned, all three KABAD300 files have gone up and _Zaehler
            ' stands at 6, provided the archive and both workbooks returned. The running totals
            ' given below for later files assume the same: no earlier failure, three non-source
            ' files counted.
            _Pfad = "C:\dotnet\bar\bar\alf\KABAD300.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABAD300.vb", _User, _PW)
            _Zaehler += 1

            ' KABBU300 follows the same three-call pattern. Over these three uploads _Zaehler
            ' moves from 6 to 9.
            _Pfad = "C:\dotnet\bar\bar\alf\KABBU300.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABBU300.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\alf\KABBU300.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABBU300.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\alf\KABBU300.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABBU300.vb", _User, _PW)
            _Zaehler += 1

            ' KABRK300 is the third ALF form. Its three calls raise _Zaehler from 9 to 12.
            _Pfad = "C:\dotnet\bar\bar\alf\KABRK300.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABRK300.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\alf\KABRK300.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABRK300.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\alf\KABRK300.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KABRK300.vb", _User, _PW)
            _Zaehler += 1

            ' The ALF folder has four forms, KABAD300, KABBU300, KABRK300 and KAL380, which makes
            ' 12 uploads. ALF has no progress step of its own; its files fall under the step taken
            ' before the block.
            _Pfad = "C:\dotnet\bar\bar\alf\KAL380.designer.vb"
            ' The status line now shows the last ALF form. If all three of its calls return, the
            ' count reaches 15: three for the non-source files and 12 for ALF.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KAL380.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\alf\KAL380.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KAL380.resx", _User, _PW)
            _Zaehler += 1

            ' A failure on this last ALF file leaves the count at 14 and skips AUS and every later
            ' folder. UPB has had only two of its ten PerformStep calls at that point.
            _Pfad = "C:\dotnet\bar\bar\alf\KAL380.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/ALF/KAL380.vb", _User, _PW)
            _Zaehler += 1

            ' DoEvents lets pending window messages run between folders, not just repaints. Clicks
            ' and other input queued during the uploads are handled here, so any control on the
            ' form that starts other work can act at this point.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ AUS ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\AUS"

            ' AUS holds five forms, KABGO115, KABPS115, KAL280, KAL285 and KAX285, which makes 15
            ' uploads.
            Me.Refresh()

            ' The local folder is aus in lowercase and the remote folder AUS in uppercase. Windows
            ' treats the local name without regard to case; the remote name is sent as written.
            _Pfad = "C:\dotnet\bar\bar\aus\KABGO115.designer.vb"
            ' This is the first AUS file, and the log's last line is now the AUS folder. If this
            ' call throws, the summary shows 15.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KABGO115.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KABGO115.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KABGO115.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KABGO115.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KABGO115.vb", _User, _PW)
            _Zaehler += 1

            ' KABPS115 is the second AUS form. Its three uploads lift _Zaehler from 18 to 21.
            _Pfad = "C:\dotnet\bar\bar\aus\KABPS115.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KABPS115.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KABPS115.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KABPS115.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KABPS115.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KABPS115.vb", _User, _PW)
            _Zaehler += 1

            ' KAL280 is sent from the aus folder to the remote AUS folder, even though its prefix
            ' matches the name of the KAL folder.
            _Pfad = "C:\dotnet\bar\bar\aus\KAL280.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAL280.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KAL280.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAL280.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KAL280.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAL280.vb", _User, _PW)
            _Zaehler += 1

            ' KAL285 follows directly and raises the count from 24 to 27.
            _Pfad = "C:\dotnet\bar\bar\aus\KAL285.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAL285.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KAL285.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAL285.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KAL285.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAL285.vb", _User, _PW)
            _Zaehler += 1

            ' KAX285 is the last AUS form. After its three calls the count is 30, and the
            ' PerformStep that follows is the third of ten.
            _Pfad = "C:\dotnet\bar\bar\aus\KAX285.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAX285.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KAX285.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAX285.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\aus\KAX285.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/AUS/KAX285.vb", _User, _PW)
            _Zaehler += 1

            ' The second DoEvents point, reached only after all AUS files have returned.
            Application.DoEvents()
            ' This step comes after the AUS files, not before a folder like the later steps. On
            ' the bar it marks the end of ALF and AUS together.
            UPB.PerformStep()

            '   -----------------------------------------------------------------------
            '------------------------------ DAT ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\DAT"

            ' DAT holds seven forms: ARCHIV, KABA8730, KABAR700, KABDT111, KABEU111, KABIE790 and
            ' KABRA710. That makes 21 uploads. DAT has no progress step of its own.
            Me.Refresh()

            ' ARCHIV is the only DAT form without the KAB prefix. It is still sent as the usual
            ' three files.
            _Pfad = "C:\dotnet\bar\bar\dat\ARCHIV.designer.vb"
            ' This is the first DAT upload. DAT has no PerformStep of its own, so UPB stays after
            ' its third step for all 21 DAT files, and a failure here leaves it there.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/ARCHIV.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\ARCHIV.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/ARCHIV.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\ARCHIV.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/ARCHIV.vb", _User, _PW)
            _Zaehler += 1

            ' KABA8730's three uploads move _Zaehler from 33 to 36.
            _Pfad = "C:\dotnet\bar\bar\dat\KABA8730.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABA8730.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABA8730.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABA8730.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABA8730.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABA8730.vb", _User, _PW)
            _Zaehler += 1

            ' KABAR700 raises the count from 36 to 39. A throw on any of its three calls skips the
            ' rest of DAT and everything from DB to TOOLS.
            _Pfad = "C:\dotnet\bar\bar\dat\KABAR700.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABAR700.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABAR700.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABAR700.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABAR700.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABAR700.vb", _User, _PW)
            _Zaehler += 1

            ' KABDT111, together with the KABEU111 group after it, runs the counter from 39 to 45.
            _Pfad = "C:\dotnet\bar\bar\dat\KABDT111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABDT111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABDT111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABDT111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABDT111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABDT111.vb", _User, _PW)
            _Zaehler += 1

            ' These are KABEU111's three calls. If its code file throws, the summary shows 44.
            _Pfad = "C:\dotnet\bar\bar\dat\KABEU111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABEU111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABEU111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABEU111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABEU111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABEU111.vb", _User, _PW)
            _Zaehler += 1

            ' KABIE790 is the sixth of the seven DAT forms and brings the count to 48.
            _Pfad = "C:\dotnet\bar\bar\dat\KABIE790.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABIE790.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABIE790.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABIE790.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABIE790.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABIE790.vb", _User, _PW)
            _Zaehler += 1

            ' KABRA710 closes DAT. Once its code file returns, _Zaehler is 51.
            _Pfad = "C:\dotnet\bar\bar\dat\KABRA710.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABRA710.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABRA710.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABRA710.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\dat\KABRA710.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DAT/KABRA710.vb", _User, _PW)
            _Zaehler += 1

            ' Input is processed here after the 21 DAT uploads and before the DB folder.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ DB ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\DB"

            ' The folder line is painted before the DB step moves the bar, so log and bar change
            ' together.
            Me.Refresh()

            ' From DB on, each folder's step comes after its log line and before its first file.
            UPB.PerformStep()

            ' DB holds the five numbered forms KAL600 to KAL604, which makes 15 uploads.
            _Pfad = "C:\dotnet\bar\bar\db\KAL600.designer.vb"
            ' This is the first DB file, sent after the fourth PerformStep. If it throws, UPB
            ' stays at four steps and the summary shows 51.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL600.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL600.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL600.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL600.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL600.vb", _User, _PW)
            _Zaehler += 1

            ' KAL601 takes the count from 54 to 57.
            _Pfad = "C:\dotnet\bar\bar\db\KAL601.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL601.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL601.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL601.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL601.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL601.vb", _User, _PW)
            _Zaehler += 1

            ' KAL602 is the middle one of the five DB forms. Its uploads bring the count to 60.
            _Pfad = "C:\dotnet\bar\bar\db\KAL602.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL602.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL602.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL602.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL602.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL602.vb", _User, _PW)
            _Zaehler += 1

            ' KAL603 lifts the count to 63.
            _Pfad = "C:\dotnet\bar\bar\db\KAL603.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL603.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL603.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL603.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL603.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL603.vb", _User, _PW)
            _Zaehler += 1

            ' KAL604 is the last DB form. Its three files take the count to 66.
            _Pfad = "C:\dotnet\bar\bar\db\KAL604.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL604.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\db\KAL604.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL604.resx", _User, _PW)
            _Zaehler += 1

            ' A throw on this last DB file skips the library files and every later folder. The
            ' summary would then show 65.
            _Pfad = "C:\dotnet\bar\bar\db\KAL604.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/DB/KAL604.vb", _User, _PW)
            _Zaehler += 1

            ' With DB done, 63 program files have been sent since the Try began, if none failed.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ iBSBibliotheken ------------------------------------
            '   -----------------------------------------------------------------------

            UPB.PerformStep()

            ' iBSBibliotheken is the only folder whose log line comes after its progress step.
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\iBSBibliotheken"

            ' This Refresh paints the library folder line after the fifth PerformStep has already
            ' moved the bar.
            Me.Refresh()

            ' The three files in this folder are plain code files with no designer or resource
            ' part, so each is a single upload.
            _Pfad = "C:\dotnet\bar\bar\iBSBibliotheken\BAR_Global.vb"
            ' The status line now shows BAR_Global.vb. A failure here leaves the count at 66.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/iBSBibliotheken/BAR_Global.vb", _User, _PW)
            _Zaehler += 1

            ' BAR_Subs.vb takes the count to 68.
            _Pfad = "C:\dotnet\bar\bar\iBSBibliotheken\BAR_Subs.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/iBSBibliotheken/BAR_Subs.vb", _User, _PW)
            _Zaehler += 1

            ' BAR_Translate.vb is the last library file. After it the count is 69, and KAL starts
            ' right after the DoEvents below.
            _Pfad = "C:\dotnet\bar\bar\iBSBibliotheken\BAR_Translate.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/iBSBibliotheken/BAR_Translate.vb", _User, _PW)
            _Zaehler += 1

            ' After this point a complete run has sent 66 program files.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ KAL (Kalkulation) ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\KAL"

            ' KAL is the largest folder in the list, so its progress step covers far more files
            ' than the others.
            Me.Refresh()

            ' The step is taken before the first of 102 KAL uploads. The bar stays on this step
            ' while all of them run.
            UPB.PerformStep()

            ' KAL holds 34 forms at three files each, 102 uploads in all. A failure anywhere in
            ' this block skips the rest of KAL and every later folder.
            _Pfad = "C:\dotnet\bar\bar\kal\KABAL220.designer.vb"
            ' This is the first KAL file, sent after the sixth PerformStep. If this call throws,
            ' the summary reports 69.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABAL220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABAL220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABAL220.resx", _User, _PW)
            _Zaehler += 1

            ' After KABAL220's code file the count is 72.
            _Pfad = "C:\dotnet\bar\bar\kal\KABAL220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABAL220.vb", _User, _PW)
            _Zaehler += 1

            ' KABEN220 raises the count from 72 to 75.
            _Pfad = "C:\dotnet\bar\bar\kal\KABEN220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABEN220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABEN220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABEN220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABEN220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABEN220.vb", _User, _PW)
            _Zaehler += 1

            ' If KABEX215's designer file throws, the count stays at 75, and neither its own files
            ' nor the 31 KAL forms after it are sent.
            _Pfad = "C:\dotnet\bar\bar\kal\KABEX215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABEX215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABEX215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABEX215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABEX215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABEX215.vb", _User, _PW)
            _Zaehler += 1

            ' KABKA215 takes the count to 81.
            _Pfad = "C:\dotnet\bar\bar\kal\KABKA215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKA215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABKA215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKA215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABKA215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKA215.vb", _User, _PW)
            _Zaehler += 1

            ' KABKK213's three calls bring the count from 81 to 84.
            _Pfad = "C:\dotnet\bar\bar\kal\KABKK213.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKK213.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABKK213.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKK213.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABKK213.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKK213.vb", _User, _PW)
            _Zaehler += 1

            ' KABKR215, the sixth KAL form, brings _Zaehler to 87.
            _Pfad = "C:\dotnet\bar\bar\kal\KABKR215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKR215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABKR215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKR215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABKR215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABKR215.vb", _User, _PW)
            _Zaehler += 1

            ' KABLE220 starts a run of five forms whose names begin with KABL. KABLE220, KABLG215,
            ' KABLL215, KABLM215 and KABLT215 add 15 and take the count from 87 to 102.
            _Pfad = "C:\dotnet\bar\bar\kal\KABLE220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLE220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLE220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLE220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLE220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLE220.vb", _User, _PW)
            _Zaehler += 1

            ' KABLG215 brings the count to 93.
            _Pfad = "C:\dotnet\bar\bar\kal\KABLG215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLG215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLG215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLG215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLG215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLG215.vb", _User, _PW)
            _Zaehler += 1

            ' KABLL215 brings it to 96. If its resx failed, the summary would show 94, because its
            ' designer file had already been counted.
            _Pfad = "C:\dotnet\bar\bar\kal\KABLL215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLL215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLL215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLL215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLL215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLL215.vb", _User, _PW)
            _Zaehler += 1

            ' KABLM215 brings the count to 99.
            _Pfad = "C:\dotnet\bar\bar\kal\KABLM215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLM215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLM215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLM215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLM215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLM215.vb", _User, _PW)
            _Zaehler += 1

            ' KABLT215 completes the KABL group at a count of 102.
            _Pfad = "C:\dotnet\bar\bar\kal\KABLT215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLT215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLT215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLT215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABLT215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABLT215.vb", _User, _PW)
            _Zaehler += 1

            ' KABML220 moves the count to 105.
            _Pfad = "C:\dotnet\bar\bar\kal\KABML220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABML220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABML220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABML220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABML220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABML220.vb", _User, _PW)
            _Zaehler += 1

            ' KABNO220 moves it to 108.
            _Pfad = "C:\dotnet\bar\bar\kal\KABNO220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABNO220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABNO220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABNO220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABNO220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABNO220.vb", _User, _PW)
            _Zaehler += 1

            ' KABNR220, the fourteenth KAL form, brings the count to 111.
            _Pfad = "C:\dotnet\bar\bar\kal\KABNR220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABNR220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABNR220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABNR220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABNR220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABNR220.vb", _User, _PW)
            _Zaehler += 1

            ' KABOP220 brings the count to 114, fifteen forms into KAL.
            _Pfad = "C:\dotnet\bar\bar\kal\KABOP220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABOP220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABOP220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABOP220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABOP220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABOP220.vb", _User, _PW)
            _Zaehler += 1

            ' KABPA218 brings the count to 117. The four KABP forms, KABPA218, KABPF220, KABPU220
            ' and KABPV215, follow one another and together add 12.
            _Pfad = "C:\dotnet\bar\bar\kal\KABPA218.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPA218.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPA218.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPA218.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPA218.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPA218.vb", _User, _PW)
            _Zaehler += 1

            ' KABPF220 brings the count to 120.
            _Pfad = "C:\dotnet\bar\bar\kal\KABPF220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPF220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPF220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPF220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPF220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPF220.vb", _User, _PW)
            _Zaehler += 1

            ' KABPU220 brings the count to 123.
            _Pfad = "C:\dotnet\bar\bar\kal\KABPU220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPU220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPU220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPU220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPU220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPU220.vb", _User, _PW)
            _Zaehler += 1

            ' KABPV215 brings the count to 126.
            _Pfad = "C:\dotnet\bar\bar\kal\KABPV215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPV215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPV215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPV215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABPV215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABPV215.vb", _User, _PW)
            _Zaehler += 1

            ' KABSK210 is the twentieth KAL form and brings the count to 129.
            _Pfad = "C:\dotnet\bar\bar\kal\KABSK210.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABSK210.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABSK210.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABSK210.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABSK210.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABSK210.vb", _User, _PW)
            _Zaehler += 1

            ' KABTK215 brings the count to 132.
            _Pfad = "C:\dotnet\bar\bar\kal\KABTK215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABTK215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABTK215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABTK215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABTK215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABTK215.vb", _User, _PW)
            _Zaehler += 1

            ' KABUB220 brings the count to 135. A similarly named KABUB795 is sent later from the
            ' mas folder to the remote MAS folder.
            _Pfad = "C:\dotnet\bar\bar\kal\KABUB220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUB220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABUB220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUB220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABUB220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUB220.vb", _User, _PW)
            _Zaehler += 1

            ' KABUM218 brings the count to 138.
            _Pfad = "C:\dotnet\bar\bar\kal\KABUM218.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUM218.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABUM218.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUM218.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABUM218.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUM218.vb", _User, _PW)
            _Zaehler += 1

            ' KABUR255 brings the count to 141.
            _Pfad = "C:\dotnet\bar\bar\kal\KABUR255.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUR255.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABUR255.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUR255.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABUR255.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABUR255.vb", _User, _PW)
            _Zaehler += 1

            ' KABVA220 brings the count to 144.
            _Pfad = "C:\dotnet\bar\bar\kal\KABVA220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABVA220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABVA220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABVA220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABVA220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABVA220.vb", _User, _PW)
            _Zaehler += 1

            ' KABZG220 brings the count to 147. LVS later sends a KABZG111, which has its own
            ' files and remote folder.
            _Pfad = "C:\dotnet\bar\bar\kal\KABZG220.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABZG220.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABZG220.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABZG220.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABZG220.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABZG220.vb", _User, _PW)
            _Zaehler += 1

            ' KABZW215 is the last KAB form in KAL and brings the count to 150.
            _Pfad = "C:\dotnet\bar\bar\kal\KABZW215.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABZW215.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABZW215.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABZW215.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KABZW215.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KABZW215.vb", _User, _PW)
            _Zaehler += 1

            ' KAL250 and KAL250TX are separate forms, each sent with all three of its files.
            _Pfad = "C:\dotnet\bar\bar\kal\KAL250.designer.vb"
            ' This is KAL250's designer file. Over this form the count moves from 150 to 153.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL250.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL250.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL250.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL250.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL250.vb", _User, _PW)
            _Zaehler += 1

            ' KAL250TX brings the count to 156. Its remote names differ from KAL250's, so its
            ' files go to separate entries on the server.
            _Pfad = "C:\dotnet\bar\bar\kal\KAL250TX.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL250TX.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL250TX.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL250TX.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL250TX.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL250TX.vb", _User, _PW)
            _Zaehler += 1

            ' KAL265 brings the count to 159.
            _Pfad = "C:\dotnet\bar\bar\kal\KAL265.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL265.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL265.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL265.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL265.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL265.vb", _User, _PW)
            _Zaehler += 1

            ' KAL266 brings the count to 162.
            _Pfad = "C:\dotnet\bar\bar\kal\KAL266.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL266.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL266.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL266.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL266.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL266.vb", _User, _PW)
            _Zaehler += 1

            ' KAL268 brings the count to 165. Only the two KAX forms remain in KAL after it.
            _Pfad = "C:\dotnet\bar\bar\kal\KAL268.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL268.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL268.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL268.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAL268.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAL268.vb", _User, _PW)
            _Zaehler += 1

            ' The last two KAL forms, KAX265 and KAX266, share the KAX prefix with KAX285 in AUS
            ' but are stored in the KAL folder here and on the server.
            _Pfad = "C:\dotnet\bar\bar\kal\KAX265.designer.vb"
            ' This is KAX265's designer file. The status line shows the kal folder even though the
            ' file name starts with KAX.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAX265.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAX265.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAX265.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAX265.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAX265.vb", _User, _PW)
            _Zaehler += 1

            ' KAX266 is the last KAL form. Its three uploads end the folder at a count of 171.
            _Pfad = "C:\dotnet\bar\bar\kal\KAX266.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAX266.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\kal\KAX266.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAX266.resx", _User, _PW)
            _Zaehler += 1

            ' If this last KAL file throws, the count stays at 170, UPB has had six of its ten
            ' steps, and LVS through TOOLS are not sent.
            _Pfad = "C:\dotnet\bar\bar\kal\KAX266.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/KAL/KAX266.vb", _User, _PW)
            _Zaehler += 1

            ' Input is processed after the 102 KAL uploads, the longest stretch without a DoEvents
            ' point.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ LVS ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\LVS"

            ' LVS runs to 90 UploadFile calls, the second largest block.
            Me.Refresh()

            ' The LVS step is taken before its first file, like the other steps from DB on.
            UPB.PerformStep()

            ' The first 30 LVS calls, up to KABDD113, come before the separator line further down.
            ' The remaining 60 follow it.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABAD111.designer.vb"
            ' This is the first LVS file, sent after the seventh PerformStep. The count before it
            ' is 171.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAD111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABAD111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAD111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABAD111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAD111.vb", _User, _PW)
            _Zaehler += 1

            ' KABAT111 brings the count to 177.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABAT111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAT111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABAT111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAT111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABAT111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAT111.vb", _User, _PW)
            _Zaehler += 1

            ' KABAZ111 brings the count to 180.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABAZ111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAZ111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABAZ111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAZ111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABAZ111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABAZ111.vb", _User, _PW)
            _Zaehler += 1

            ' KABEA111 brings the count to 183.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABEA111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABEA111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABEA111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABEA111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABEA111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABEA111.vb", _User, _PW)
            _Zaehler += 1

            ' KABGL113 brings the count to 186.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABGL113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABGL113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABGL113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABGL113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABGL113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABGL113.vb", _User, _PW)
            _Zaehler += 1

            ' KABKA111 brings the count to 189. The KAL folder's KABKA215 was sent earlier to the
            ' remote KAL folder.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABKA111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKA111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKA111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKA111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKA111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKA111.vb", _User, _PW)
            _Zaehler += 1

            ' KABKD111 brings the count to 192.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABKD111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKD111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKD111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKD111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKD111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKD111.vb", _User, _PW)
            _Zaehler += 1

            ' KABKO111 and KABKO113 below are separate forms with separate files. They bring the
            ' count to 195 and 198.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABKO111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKO111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKO111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKO111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKO111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKO111.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKO113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKO113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKO113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKO113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKO113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKO113.vb", _User, _PW)
            _Zaehler += 1

            ' KABDD113 is the last group before the separator line. It brings the count to 201.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABDD113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABDD113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABDD113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABDD113.resx", _User, _PW)
            _Zaehler += 1

            ' If this code file throws, the summary count is 200 and the part of LVS after the
            ' separator is never reached.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABDD113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABDD113.vb", _User, _PW)
            _Zaehler += 1

            '---------------------

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKT111.designer.vb"
            ' The separator line above only splits the list. Nothing changes in how the following
            ' files are sent or counted.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            ' KABKT111 is the first file after the separator. The count before it is 201.
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKT111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKT111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKT111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABKT111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABKT111.vb", _User, _PW)
            _Zaehler += 1

            ' KABLT113 brings the count to 207. KABLT215, which has the same first five
            ' characters, went to the remote KAL folder earlier.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABLT113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABLT113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABLT113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABLT113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABLT113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABLT113.vb", _User, _PW)
            _Zaehler += 1

            ' KABNL113 brings the count to 210.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABNL113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABNL113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABNL113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABNL113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABNL113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABNL113.vb", _User, _PW)
            _Zaehler += 1

            ' KABOZ111 brings the count to 213.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABOZ111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABOZ111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABOZ111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABOZ111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABOZ111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABOZ111.vb", _User, _PW)
            _Zaehler += 1

            ' KABPA111 brings the count to 216.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABPA111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPA111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPA111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPA111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPA111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPA111.vb", _User, _PW)
            _Zaehler += 1

            ' KABPE111 brings the count to 219.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABPE111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPE111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPE111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPE111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPE111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPE111.vb", _User, _PW)
            _Zaehler += 1

            ' KABPO113 brings the count to 222.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABPO113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPO113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPO113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPO113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPO113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPO113.vb", _User, _PW)
            _Zaehler += 1

            ' KABPR111 brings the count to 225.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABPR111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPR111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPR111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPR111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABPR111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABPR111.vb", _User, _PW)
            _Zaehler += 1

            ' KABSA113 brings the count to 228.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABSA113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSA113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSA113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSA113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSA113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSA113.vb", _User, _PW)
            _Zaehler += 1

            ' KABSB111 brings the count to 231.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.vb", _User, _PW)
            _Zaehler += 1

            ' KABSP111 brings the count to 237.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABSP111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSP111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSP111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSP111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSP111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSP111.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABSB111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABSB111.vb", _User, _PW)
            _Zaehler += 1

            ' KABUP113 brings the count to 243.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABUP113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABUP113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABUP113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABUP113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABUP113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABUP113.vb", _User, _PW)
            _Zaehler += 1

            ' KABZG111 brings the count to 246.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABZG111.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABZG111.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABZG111.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABZG111.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABZG111.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABZG111.vb", _User, _PW)
            _Zaehler += 1

            ' KAL113 is the only KAL-prefixed form in LVS. It brings the count to 249.
            _Pfad = "C:\dotnet\bar\bar\lvs\KAL113.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KAL113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KAL113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KAL113.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KAL113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KAL113.vb", _User, _PW)
            _Zaehler += 1

            ' PASUCH, POSUCH and PRSUCH have no KAB prefix but live in the LVS folder and are sent
            ' as the usual three files each.
            _Pfad = "C:\dotnet\bar\bar\lvs\PASUCH.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/PASUCH.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\PASUCH.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/PASUCH.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\PASUCH.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/PASUCH.vb", _User, _PW)
            _Zaehler += 1

            ' POSUCH brings the count to 255.
            _Pfad = "C:\dotnet\bar\bar\lvs\POSUCH.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/POSUCH.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\POSUCH.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/POSUCH.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\POSUCH.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/POSUCH.vb", _User, _PW)
            _Zaehler += 1

            ' PRSUCH brings the count to 258.
            _Pfad = "C:\dotnet\bar\bar\lvs\PRSUCH.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/PRSUCH.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\PRSUCH.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/PRSUCH.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\PRSUCH.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/PRSUCH.vb", _User, _PW)
            _Zaehler += 1

            ' KABTP113 is the last LVS form. After it a complete run has sent 258 program files.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABTP113.designer.vb"
            ' KABTP113's designer file is call number 259 in the count.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABTP113.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\lvs\KABTP113.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABTP113.resx", _User, _PW)
            _Zaehler += 1

            ' A throw on this last LVS file leaves the summary count at 260, after seven of the
            ' ten PerformStep calls.
            _Pfad = "C:\dotnet\bar\bar\lvs\KABTP113.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/LVS/KABTP113.vb", _User, _PW)
            _Zaehler += 1

            ' Input is processed after all LVS uploads and before the MAS folder.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ MAS ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\MAS"

            ' MAS runs to 66 UploadFile calls, 22 groups of three.
            Me.Refresh()

            ' The MAS step is taken before any of its files are sent.
            UPB.PerformStep()

            ' KAB21310 starts with digits after the prefix, unlike the other MAS forms. It is
            ' still sent as designer, resource and code file.
            _Pfad = "C:\dotnet\bar\bar\mas\KAB21310.designer.vb"
            ' This is the first MAS file, sent after the eighth PerformStep. The count before it
            ' is 261.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAB21310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAB21310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAB21310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAB21310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAB21310.vb", _User, _PW)
            _Zaehler += 1

            ' KABAD310 brings the count to 267. ALF's KABAD300 and LVS's KABAD111 are other forms,
            ' and their files go to their own remote folders.
            _Pfad = "C:\dotnet\bar\bar\mas\KABAD310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABAD310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABAD310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABAD310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABAD310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABAD310.vb", _User, _PW)
            _Zaehler += 1

            ' KABBL310 brings the count to 270.
            _Pfad = "C:\dotnet\bar\bar\mas\KABBL310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABBL310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABBL310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABBL310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABBL310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABBL310.vb", _User, _PW)
            _Zaehler += 1

            ' KABBP310 brings the count to 273.
            _Pfad = "C:\dotnet\bar\bar\mas\KABBP310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABBP310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABBP310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABBP310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABBP310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABBP310.vb", _User, _PW)
            _Zaehler += 1

            ' KABEX310 brings the count to 276. KAL's KABEX215 is a different form.
            _Pfad = "C:\dotnet\bar\bar\mas\KABEX310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABEX310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABEX310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABEX310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABEX310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABEX310.vb", _User, _PW)
            _Zaehler += 1

            ' KABFO310 brings the count to 279.
            _Pfad = "C:\dotnet\bar\bar\mas\KABFO310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABFO310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABFO310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABFO310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABFO310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABFO310.vb", _User, _PW)
            _Zaehler += 1

            ' KABGR310 brings the count to 282.
            _Pfad = "C:\dotnet\bar\bar\mas\KABGR310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABGR310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABGR310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABGR310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABGR310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABGR310.vb", _User, _PW)
            _Zaehler += 1

            ' KABGM300 brings the count to 285. It is the only MAS form whose number is 300.
            _Pfad = "C:\dotnet\bar\bar\mas\KABGM300.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABGM300.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABGM300.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABGM300.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABGM300.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABGM300.vb", _User, _PW)
            _Zaehler += 1

            ' KABKO500 brings the count to 288.
            _Pfad = "C:\dotnet\bar\bar\mas\KABKO500.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABKO500.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABKO500.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABKO500.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABKO500.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABKO500.vb", _User, _PW)
            _Zaehler += 1

            ' KABME310 brings the count to 291.
            _Pfad = "C:\dotnet\bar\bar\mas\KABME310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABME310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABME310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABME310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABME310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABME310.vb", _User, _PW)
            _Zaehler += 1

            ' KABTA315 brings the count to 294.
            _Pfad = "C:\dotnet\bar\bar\mas\KABTA315.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABTA315.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABTA315.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABTA315.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABTA315.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABTA315.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABME310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABME310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABME310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABME310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABME310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABME310.vb", _User, _PW)
            _Zaehler += 1

            ' KABNK510 brings the count to 300.
            _Pfad = "C:\dotnet\bar\bar\mas\KABNK510.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABNK510.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABNK510.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABNK510.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABNK510.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABNK510.vb", _User, _PW)
            _Zaehler += 1

            ' KABNR310 brings the count to 303.
            _Pfad = "C:\dotnet\bar\bar\mas\KABNR310.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABNR310.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABNR310.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABNR310.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABNR310.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABNR310.vb", _User, _PW)
            _Zaehler += 1

            ' KABTM305 brings the count to 306.
            _Pfad = "C:\dotnet\bar\bar\mas\KABTM305.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABTM305.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABTM305.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABTM305.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABTM305.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABTM305.vb", _User, _PW)
            _Zaehler += 1

            ' KABUB795 is the last KAB form in MAS and brings the count to 309.
            _Pfad = "C:\dotnet\bar\bar\mas\KABUB795.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABUB795.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABUB795.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABUB795.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KABUB795.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KABUB795.vb", _User, _PW)
            _Zaehler += 1

            ' KAL350 and KAL350VT, and further down KAL374 and KAL374K, are separate forms, each
            ' with its own three files.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL350.designer.vb"
            ' This is KAL350's designer file. The six KAL forms of MAS start here at a count of
            ' 309.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL350.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL350.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL350.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL350.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL350.vb", _User, _PW)
            _Zaehler += 1

            ' KAL350VT brings the count to 315.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL350VT.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL350VT.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL350VT.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL350VT.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL350VT.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL350VT.vb", _User, _PW)
            _Zaehler += 1

            ' KAL370 brings the count to 318.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL370.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL370.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL370.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL370.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL370.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL370.vb", _User, _PW)
            _Zaehler += 1

            ' KAL373 brings the count to 321.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL373.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL373.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL373.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL373.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL373.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL373.vb", _User, _PW)
            _Zaehler += 1

            ' KAL374 brings the count to 324.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL374.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL374.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL374.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL374.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL374.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL374.vb", _User, _PW)
            _Zaehler += 1

            ' KAL374K is the last MAS form. Its files end the folder at a count of 327.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL374K.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL374K.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\mas\KAL374K.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL374K.resx", _User, _PW)
            _Zaehler += 1

            ' If this code file throws, the count stays at 326 and STA and TOOLS are skipped.
            _Pfad = "C:\dotnet\bar\bar\mas\KAL374K.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/MAS/KAL374K.vb", _User, _PW)
            _Zaehler += 1

            ' Input is processed after the MAS uploads. At this point a complete run has sent 324
            ' program files.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ STA ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\STA"

            ' STA holds 16 forms at three files each, 48 uploads.
            Me.Refresh()
            ' The STA step is the ninth of the ten set up at the start.
            UPB.PerformStep()

            ' All STA forms use the KAS prefix instead of KAB.
            _Pfad = "C:\dotnet\bar\bar\sta\KASBK008.designer.vb"
            ' This is the first STA file, sent after the ninth PerformStep. The count before it is
            ' 327.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASBK008.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASBK008.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASBK008.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASBK008.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASBK008.vb", _User, _PW)
            _Zaehler += 1

            ' KASEU020 brings the count to 333.
            _Pfad = "C:\dotnet\bar\bar\sta\KASEU020.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASEU020.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASEU020.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASEU020.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASEU020.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASEU020.vb", _User, _PW)
            _Zaehler += 1

            ' KASFO080 brings the count to 336.
            _Pfad = "C:\dotnet\bar\bar\sta\KASFO080.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASFO080.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASFO080.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASFO080.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASFO080.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASFO080.vb", _User, _PW)
            _Zaehler += 1

            ' KASFT001 brings the count to 339.
            _Pfad = "C:\dotnet\bar\bar\sta\KASFT001.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASFT001.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASFT001.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASFT001.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASFT001.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASFT001.vb", _User, _PW)
            _Zaehler += 1

            ' KASGE022 brings the count to 342.
            _Pfad = "C:\dotnet\bar\bar\sta\KASGE022.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASGE022.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASGE022.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASGE022.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASGE022.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASGE022.vb", _User, _PW)
            _Zaehler += 1

            ' KASGW006 brings the count to 345.
            _Pfad = "C:\dotnet\bar\bar\sta\KASGW006.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASGW006.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASGW006.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASGW006.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASGW006.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASGW006.vb", _User, _PW)
            _Zaehler += 1

            ' KASKA010 brings the count to 348.
            _Pfad = "C:\dotnet\bar\bar\sta\KASKA010.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASKA010.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASKA010.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASKA010.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASKA010.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASKA010.vb", _User, _PW)
            _Zaehler += 1

            ' KASKT015 brings the count to 351.
            _Pfad = "C:\dotnet\bar\bar\sta\KASKT015.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASKT015.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASKT015.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASKT015.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASKT015.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASKT015.vb", _User, _PW)
            _Zaehler += 1

            ' KASLO024 brings the count to 354.
            _Pfad = "C:\dotnet\bar\bar\sta\KASLO024.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASLO024.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASLO024.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASLO024.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASLO024.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASLO024.vb", _User, _PW)
            _Zaehler += 1

            ' KASMA020 brings the count to 357.
            _Pfad = "C:\dotnet\bar\bar\sta\KASMA020.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASMA020.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASMA020.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASMA020.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASMA020.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASMA020.vb", _User, _PW)
            _Zaehler += 1

            ' KASPA004 brings the count to 360.
            _Pfad = "C:\dotnet\bar\bar\sta\KASPA004.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASPA004.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASPA004.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASPA004.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASPA004.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASPA004.vb", _User, _PW)
            _Zaehler += 1

            ' KASSA012 brings the count to 363.
            _Pfad = "C:\dotnet\bar\bar\sta\KASSA012.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASSA012.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASSA012.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASSA012.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASSA012.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASSA012.vb", _User, _PW)
            _Zaehler += 1

            ' KASSM025 brings the count to 366.
            _Pfad = "C:\dotnet\bar\bar\sta\KASSM025.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASSM025.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASSM025.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASSM025.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASSM025.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASSM025.vb", _User, _PW)
            _Zaehler += 1

            ' KASST007 brings the count to 369.
            _Pfad = "C:\dotnet\bar\bar\sta\KASST007.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASST007.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASST007.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASST007.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASST007.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASST007.vb", _User, _PW)
            _Zaehler += 1

            ' KASTL030 brings the count to 372.
            _Pfad = "C:\dotnet\bar\bar\sta\KASTL030.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASTL030.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASTL030.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASTL030.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASTL030.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASTL030.vb", _User, _PW)
            _Zaehler += 1

            ' KASTX009 is the last STA form and brings the count to 375.
            _Pfad = "C:\dotnet\bar\bar\sta\KASTX009.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASTX009.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\sta\KASTX009.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASTX009.resx", _User, _PW)
            _Zaehler += 1

            ' A throw on this last STA file leaves 374 as the summary count, and no TOOLS file is
            ' sent.
            _Pfad = "C:\dotnet\bar\bar\sta\KASTX009.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/STA/KASTX009.vb", _User, _PW)
            _Zaehler += 1

            ' After STA a complete run has sent 372 program files.
            Application.DoEvents()

            '   -----------------------------------------------------------------------
            '------------------------------ TOOLS ------------------------------------
            '   -----------------------------------------------------------------------

            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & "C:\dotnet\bar\bar\TOOLS"

            ' TOOLS is the last folder. It mixes three-file forms with single code files, 45
            ' uploads in all.
            Me.Refresh()

            ' The last of the ten steps. If every step before it ran, the bar reaches its end here
            ' before the TOOLS files are sent.
            UPB.PerformStep()

            ' AMAIL, ANZINFO, ASKDAT and ASKMESS are each sent as designer, resource and code
            ' file.
            _Pfad = "C:\dotnet\bar\bar\tools\AMAIL.designer.vb"
            ' This is the first TOOLS file, sent after all ten PerformStep calls. The count before
            ' it is 375.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/AMAIL.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\AMAIL.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/AMAIL.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\AMAIL.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/AMAIL.vb", _User, _PW)
            _Zaehler += 1

            ' ANZINFO brings the count to 381.
            _Pfad = "C:\dotnet\bar\bar\tools\ANZINFO.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ANZINFO.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\ANZINFO.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ANZINFO.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\ANZINFO.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ANZINFO.vb", _User, _PW)
            _Zaehler += 1

            ' ASKDAT brings the count to 384.
            _Pfad = "C:\dotnet\bar\bar\tools\ASKDAT.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ASKDAT.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\ASKDAT.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ASKDAT.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\ASKDAT.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ASKDAT.vb", _User, _PW)
            _Zaehler += 1

            ' ASKMESS brings the count to 387.
            _Pfad = "C:\dotnet\bar\bar\tools\ASKMESS.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ASKMESS.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\ASKMESS.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ASKMESS.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\ASKMESS.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/ASKMESS.vb", _User, _PW)
            _Zaehler += 1

            ' Cls_ibs_global is a single code file with no designer or resource part, so it is one
            ' upload, not three.
            _Pfad = "C:\dotnet\bar\bar\tools\Cls_ibs_global.vb"
            ' The single Cls_ibs_global call raises the count by one, to 388.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/Cls_ibs_global.vb", _User, _PW)
            _Zaehler += 1

            ' DRLLVorlage brings the count to 391.
            _Pfad = "C:\dotnet\bar\bar\tools\DRLLVorlage.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/DRLLVorlage.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\DRLLVorlage.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/DRLLVorlage.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\DRLLVorlage.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/DRLLVorlage.vb", _User, _PW)
            _Zaehler += 1

            ' EMAIL brings the count to 394.
            _Pfad = "C:\dotnet\bar\bar\tools\EMAIL.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/EMAIL.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\EMAIL.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/EMAIL.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\EMAIL.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/EMAIL.vb", _User, _PW)
            _Zaehler += 1

            ' The form's own files are in the list. The upload sends the files as they are on
            ' disk, not the code of the build that is running.
            _Pfad = "C:\dotnet\bar\bar\tools\FTP999.designer.vb"
            ' FTP999's three files bring the count to 397.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/FTP999.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\FTP999.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/FTP999.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\FTP999.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/FTP999.vb", _User, _PW)
            _Zaehler += 1

            ' KADFA900 brings the count to 400. The three KAD forms, KADFA900, KADGL920 and
            ' KADPP995, add nine in all.
            _Pfad = "C:\dotnet\bar\bar\tools\KADFA900.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADFA900.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\KADFA900.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADFA900.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\KADFA900.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADFA900.vb", _User, _PW)
            _Zaehler += 1

            ' KADGL920 brings the count to 403.
            _Pfad = "C:\dotnet\bar\bar\tools\KADGL920.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADGL920.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\KADGL920.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADGL920.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\KADGL920.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADGL920.vb", _User, _PW)
            _Zaehler += 1

            ' KADPP995 brings the count to 406.
            _Pfad = "C:\dotnet\bar\bar\tools\KADPP995.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADPP995.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\KADPP995.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADPP995.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\KADPP995.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/KADPP995.vb", _User, _PW)
            _Zaehler += 1

            ' PLASCH brings the count to 409.
            _Pfad = "C:\dotnet\bar\bar\tools\PLASCH.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/PLASCH.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\PLASCH.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/PLASCH.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\PLASCH.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/PLASCH.vb", _User, _PW)
            _Zaehler += 1

            ' QUICKY brings the count to 412.
            _Pfad = "C:\dotnet\bar\bar\tools\QUICKY.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/QUICKY.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\QUICKY.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/QUICKY.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\QUICKY.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/QUICKY.vb", _User, _PW)
            _Zaehler += 1

            ' TP001 brings the count to 415.
            _Pfad = "C:\dotnet\bar\bar\tools\TP001.designer.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/TP001.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\TP001.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/TP001.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\TP001.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/TP001.vb", _User, _PW)
            _Zaehler += 1

            ' The local files are named BIS990, but the remote address names them INFO990. On the
            ' server these three files are found under INFO990.
            _Pfad = "C:\dotnet\bar\bar\tools\BIS990.designer.vb"
            ' The status line shows the local BIS990 name while the file is stored under INFO990.
            ' For these three files, the status text and the name on the server differ.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/INFO990.designer.vb", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\BIS990.resx"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/INFO990.resx", _User, _PW)
            _Zaehler += 1

            _Pfad = "C:\dotnet\bar\bar\tools\BIS990.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/INFO990.vb", _User, _PW)
            _Zaehler += 1

            ' rechenfunctionen and rechnen are single code files and close the list. After rechnen
            ' a complete run has sent 417 program files.
            _Pfad = "C:\dotnet\bar\bar\tools\rechenfunctionen.vb"
            ' rechenfunctionen.vb raises the count to 419.
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/rechenfunctionen.vb", _User, _PW)
            _Zaehler += 1

            ' rechnen.vb is the last upload of the routine. When it returns, the count is 420.
            _Pfad = "C:\dotnet\bar\bar\tools\rechnen.vb"
            iBS_SetStatusText("FTP Upload: " & _Pfad)
            Me.Refresh()
            ' When this call returns, control leaves the Try normally and the handler below is
            ' skipped.
            My.Computer.Network.UploadFile(_Pfad, "ftp://files.example/www.files.example/DOTNET\BAR\BAR/TOOLS/rechnen.vb", _User, _PW)
            _Zaehler += 1

        Catch ex As Exception
            ' Unlike the Outlook handler, this one shows no dialog of its own. The summary below
            ' still appears, with a count that stops at the last file that returned.
            Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

        ' This line runs after a complete run and after a failure caught by any handler above.
        L_PB_ANZ("AUS", 0)

        ' The end time is taken after the last upload and after the progress display has been
        ' switched off.
        Dim _Ende As DateTime = DateTime.Now

        ' The whole log is rebuilt with a leading line break, and the end line is added at the
        ' bottom. The start line therefore moves down one line in the final text.
        TEXT_ANZ.Value = vbNewLine & TEXT_ANZ.Value & vbNewLine & "FTP DOTNET Upload Ende: " & _Ende
        ' A complete run leaves 17 lines in the log: an empty line, the start line, another empty
        ' line, three file lines, ten folder lines and the end line. The second empty line comes
        ' from the line break after the start line meeting the one before the archive path. After
        ' a failure in the program files block, the folder lines stop at the folder where the
        ' failure happened.
        Me.Refresh()

        ' ASKText is cleared again so the items of the last dialog do not appear in this one.
        ASKText = ""
        ' In a complete run the count is 420: 1 for the mail archive, 2 for the workbooks and 417
        ' program files. If only the archive step fails, it shows 419. A failure inside the
        ' program files block shows the number of calls that returned before it.
        GL.UFModule.PutItemID(ASKText, "T0", "Es wurden '" & _Zaehler & "' Dateien hochgeladen.")
        ' T1 stays empty and separates the count line from the two time lines.
        GL.UFModule.PutItemID(ASKText, "T1", "")
        ' Start and end time use the default DateTime text conversion, in the same format as the
        ' log lines.
        GL.UFModule.PutItemID(ASKText, "T2", "Anfangszeit: " & _Start)
        ' The spaces after Endezeit make its label as long as Anfangszeit, so the two colons line
        ' up when the dialog uses a fixed-width font.
        GL.UFModule.PutItemID(ASKText, "T3", "Endezeit   : " & _Ende)
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        ' The summary has a single OK button, so this dialog always ends the routine.
        GL.UFModule.PutItemID(ASKText, "BI", "I")

        ' Reset before ASK as for the other dialogs. The value ASK leaves here is not read.
        DollarStatus = 0
        ' This is the last statement. TEXT_ANZ keeps the final log after the dialog closes, until
        ' the next run assigns a new start line.
        Call ASK()

    End Sub

#End Region

End Class
