' Uploads pictures from a fixed list of local folders to an FTP server, folder by folder in a set
' order, once the user has confirmed. A dialog built through PutItemID and ASK gates the run, and
' DollarStatus brings the answer back. During the run the progress bar, the file-name list in
' TEXT_ANZ and the status text are updated as each file is sent with
' My.Computer.Network.UploadFile. Kopieren_Aktiv is the flag shared between these loops and the F8
' key. A folder that cannot be listed is reported and skipped, a file that fails to upload ends
' the run, and a completed run closes with a dialog showing the file count and the start and end
' times.
Imports GL

Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Uploads the top-level files of 17 fixed local picture folders to matching folders on the FTP
    ''' server, with one progress step per folder. Everything runs on the UI thread, so the window
    ''' only repaints and reacts during the DoEvents and Refresh calls. Kopieren_Aktiv is set once
    ''' the upload is confirmed; F8 clears it, which cancels before the next file.
    ''' </summary>
    Private Sub L_FTP_Bilder()

        ' The dialog text is rebuilt from empty so that no item from an earlier ASK call carries
        ' over. Every T and B slot is written, and the unused ones are left blank.
        ASKText = ""
        ' T0 is the only text line with content in this dialog. The buttons set below answer the
        ' question it states, and that answer decides whether any folder is touched at all.
        PutItemID(ASKText, "T0", "Kopieren der Bilder von OneDrive auf Server 'www.fotoserver.example'.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        ' B0 is the go-ahead caption and B1 the stop caption. They are the only two buttons given
        ' text in this dialog.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        ' Reset before ASK because the check below reads DollarStatus after the dialog returns.
        ' Only a value above 1 stops the upload, so 0 and 1 both continue.
        DollarStatus = 0
        ' ASK works from the items placed in ASKText above, so all PutItemID calls for this dialog
        ' have to come before it.
        ASK()
        ' This exit comes before the wait cursor, the progress bar, the header text and
        ' Kopieren_Aktiv are touched, so there is nothing to undo here.
        If DollarStatus > 1 Then Exit Sub
        ' Must be True before the first folder, because the cancel and normal-end paths both leave
        ' it False. Without this line a later run would stop at its very first file.
        Kopieren_Aktiv = True

        ' Read again for the header line and for the start time in the closing dialog.
        Dim StarTime As Date
        ' Taken after the confirmation dialog, so the time the user spends deciding is not part of
        ' the reported span.
        StarTime = Date.Now

        ' Serves as the file index of each folder loop, and every loop sets it back to 0 at the
        ' start of its folder.
        Dim i As Integer = 0
        ' Grows once per readable folder by that folder's file count, and only the closing dialog
        ' reads it.
        Dim iUpload As Integer = 0

        ' The same account name and password are handed to every UploadFile call in the 17 folder
        ' blocks.
        Dim Benutzer As String = "<FTP_USER>"
        Dim Passwort As String = "<FTP_PASSWORD>"
        ' Assigned only on the normal end, so it holds a value only where the closing text and
        ' dialog use it.
        Dim EndTime As Date

        Dim iANZ As Integer

        ' The cancel and per-file error paths set the cursor back to Default before they return.
        Cursor.Current = Cursors.WaitCursor

        ' 17 steps, one for each folder block below. Each block calls PerformStep once before
        ' listing its folder, so adding or removing a block means changing this count to keep the
        ' bar ending full.
        L_PB_ANZ("EIN", 17)
        ' CStr turns the start time into text in the current culture's format. Assigning Value
        ' instead of appending drops whatever the box held from an earlier run. The trailing
        ' vbNewLine, plus the one each append puts in front of a name, leaves a blank line between
        ' the header and the first file name.
        TEXT_ANZ.Value = "FTP Upload Bilder " & CStr(StarTime) & vbNewLine
        ' Paints the header before the first folder is listed, because GetFiles and the first
        ' upload run without pumping window messages.
        Refresh()

        ' iANZ counts the names shown in TEXT_ANZ since the last clear. All folders share it, and
        ' it is never reset between them.
        iANZ = 0

        ' Shows F8 as the cancel key while the upload runs.
        F8.Text = "F8: Abbruch"
        ' Each folder block has its own outer Try. An exception while listing one folder is
        ' therefore caught at the end of that block, and the next block still runs.
        Try

            i = i + 1
            ' The step is taken before GetFiles, so the bar also advances for a folder whose
            ' listing throws. After the 17 blocks the bar has taken all its steps, whatever
            ' happened to each folder.
            UPB.PerformStep()

            ' GetFiles lists only the top level of the folder, so subfolders and their files are
            ' not uploaded. A missing or unreadable folder throws here. The outer Catch reports it
            ' and then moves on to the next folder, and that folder adds nothing to iUpload.
            Dim sFiles0() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Astronomie", "*.*")
            ' Files are counted when the folder is listed, not per successful upload, so the final
            ' total also includes blank names that are skipped below. The total is shown only when
            ' the method runs to its end.
            iUpload = iUpload + sFiles0.Length

            ' An empty folder runs no iteration, so it gets neither a cancel check nor an upload.
            For i = 0 To sFiles0.Length - 1
                ' Processes pending window messages so the form repaints and Kopieren_Aktiv can
                ' change between files. The check below runs once per file, before its upload, so
                ' a transfer already in progress is not interrupted by a cancel.
                Application.DoEvents()

                ' Cancel path: tells the user, switches the progress bar off, restores the cursor
                ' and leaves the method. The summary dialog with the total and the end time is not
                ' shown.
                If Kopieren_Aktiv = False Then
                    ' The cancel notice is built in the same ASKText the confirmation used, so it
                    ' starts from empty like every dialog here.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    ' Only B0 has a caption here, and the code after ASK does not read the answer,
                    ' so whatever the user picks leads to the same exit.
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    ' Stays False so the cancel state persists after this method returns.
                    Kopieren_Aktiv = False
                    ' Switches off the bar set up by L_PB_ANZ with EIN and 17. The per-file error
                    ' path and the normal end make the same call.
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                ' This inner Try covers one file. Its Catch sees display and upload errors for
                ' that file only, while a listing error goes to the outer Catch.
                Try

                    ' Blank entries are skipped, but they were already counted in iUpload above.
                    If iBSStr(sFiles0(i)).Trim = "" Then
                    Else

                        ' Counted only for names that are not blank, so iANZ follows the lines
                        ' written to TEXT_ANZ rather than the size of the folder.
                        iANZ = iANZ + 1
                        ' Keeps TEXT_ANZ from growing without limit. The 41st name after a clear
                        ' replaces the whole text, including the start header, and resets the
                        ' counter. From then on the box holds at most 41 names: the replacing one
                        ' plus 40 appended. For example, file 41 replaces, files 42 to 81 are
                        ' appended, and file 82 replaces again.
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles0(i)).Trim
                            iANZ = 0
                        Else
                            ' Each name gets its own line. Every append reassigns the whole text,
                            ' so the work per file grows with the box content, and the 40-name
                            ' limit keeps that bounded.
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles0(i)).Trim
                        End If

                        ' Shows a zero-based position against the last index. In a folder of 25
                        ' files the first file shows "0000 von 0024" and the last shows "0024 von
                        ' 0024". The count restarts in every folder.
                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles0.Length - 1).ToString("0000") & ": " & iBSStr(sFiles0(i)).Trim)
                        ' Forces a repaint now. The synchronous UploadFile below blocks the UI
                        ' thread, so the list and status would not update until it returns.
                        Refresh()

                        ' The segment after the last backslash is the bare file name. The remote
                        ' URL is the fixed server folder plus this name, used unchanged.
                        Dim words As String() = sFiles0(i).Split(New [Char]() {"\"c})
                        ' Blocks until the transfer finishes or throws. The local path is passed
                        ' trimmed, while the remote name is taken from the untrimmed path.
                        My.Computer.Network.UploadFile(iBSStr(sFiles0(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Astronomie/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    ' A failed upload is reported and ends the whole method. The remaining files
                    ' in this folder, all later folders and the summary dialog are skipped.
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    ' Done here because this Exit Sub skips everything after the loops, including
                    ' the call on the normal end.
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    ' Kopieren_Aktiv stays True on this path, whereas the cancel and normal-end
                    ' paths set it to False.
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            ' Reached when listing the folder fails or anything else outside the per-file Try
            ' throws. The error is reported and processing continues with the next folder.
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

        ' Step 2 of 17. This and every later block repeat the first block's pattern; only the
        ' local and remote folder names differ, and the two are kept in step by hand.
        Try
            i = i + 1
            UPB.PerformStep()

            ' Listed the same way as the first folder: full paths of the top-level files only, in
            ' the order GetFiles returns them, which the code does not sort.
            Dim sFiles1() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\BIP", "*.*")
            iUpload = iUpload + sFiles1.Length
            ' The For resets i to 0, so the status count starts again at 0000 for this folder.
            For i = 0 To sFiles1.Length - 1
                Application.DoEvents()

                ' A cancel given while the previous folder's last file was being sent takes effect
                ' here, on this folder's first file, before any of its files is sent.
                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    ' For example, with 3 listed entries of which one name is blank, iUpload has
                    ' already grown by 3, yet only 2 list lines and 2 uploads follow.
                    If iBSStr(sFiles1(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        ' iANZ carries over from the first folder. If that folder ended with iANZ
                        ' at 35, the sixth name here is the 41st and replaces the list.
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles1(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles1(i)).Trim
                        End If
                        ' With a single file in the folder, the status reads 0000 von 0000, since
                        ' both the index and the last index are 0.
                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles1.Length - 1).ToString("0000") & ": " & iBSStr(sFiles1(i)).Trim)
                        Refresh()

                        ' For a listed path ending in \pic.jpg, words holds each path segment in
                        ' order, and its last entry, pic.jpg, is what gets appended to the remote
                        ' folder.
                        Dim words As String() = sFiles1(i).Split(New [Char]() {"\"c})
                        ' The remote folder in the URL has the same name as this block's local
                        ' folder. No folder is created on the server here; the URL only names the
                        ' target.
                        My.Computer.Network.UploadFile(iBSStr(sFiles1(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/BIP/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    ' Every error report in this method passes the current stack trace, the
                    ' exception, False and an empty string, in that order.
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            ' No line in TEXT_ANZ marks a folder that was skipped this way, so this report is the
            ' only sign of it.
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            ' The bar advances one step per block no matter how many files the folder holds, so a
            ' large folder and an empty one move it by the same amount.
            UPB.PerformStep()
            Dim sFiles2() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Brasilien", "*.*")
            ' Added before the first upload of this folder, so a per-file error later in the
            ' folder still leaves the full count in iUpload, although that path never shows the
            ' total.
            iUpload = iUpload + sFiles2.Length
            For i = 0 To sFiles2.Length - 1
                ' DoEvents also lets other form events run in the middle of this method, such as
                ' clicks and key presses handled elsewhere in the form.
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    ' The blank test, the list line, the status text and the local upload path all
                    ' use the trimmed result of iBSStr on the same entry.
                    If iBSStr(sFiles2(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles2(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles2(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles2.Length - 1).ToString("0000") & ": " & iBSStr(sFiles2(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles2(i).Split(New [Char]() {"\"c})
                        ' The target path on the server for this folder. As in every block, only
                        ' the bare file name is added after the folder.
                        My.Computer.Network.UploadFile(iBSStr(sFiles2(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Brasilien/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

        Try
            i = i + 1
            UPB.PerformStep()
            ' The pattern *.* matches every file name, with or without an extension, so no file
            ' type is filtered out.
            Dim sFiles3() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Familie", "*.*")
            iUpload = iUpload + sFiles3.Length
            ' For an empty folder the upper bound Length - 1 is -1, so the loop body never runs.
            ' Only the bar step and the zero added to iUpload remain.
            For i = 0 To sFiles3.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles3(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles3(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles3(i)).Trim
                        End If

                        ' Length - 1 is the last index, not the count, so a folder of 100 files
                        ' ends at 0099 von 0099.
                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles3.Length - 1).ToString("0000") & ": " & iBSStr(sFiles3(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles3(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles3(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Familie/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()
            Dim sFiles4() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Favoriten", "*.*")
            iUpload = iUpload + sFiles4.Length
            ' Files are sent one after another in array order, and no two uploads ever run at the
            ' same time.
            For i = 0 To sFiles4.Length - 1
                Application.DoEvents()

                ' The flag is read from the form field each time, so a value changed by a handler
                ' that ran during the DoEvents just above is seen at once.
                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles4(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        ' The limit counts names, not characters, so 40 long paths take far more
                        ' room in the box than 40 short ones.
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles4(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles4(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles4.Length - 1).ToString("0000") & ": " & iBSStr(sFiles4(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles4(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles4(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Favoriten/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

        Try
            i = i + 1
            UPB.PerformStep()

            ' GetFiles returns paths that begin with the folder given here, so the backslash split
            ' below always finds the folder segments in front of the file name.
            Dim sFiles5() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\HUMOR", "*.*")
            iUpload = iUpload + sFiles5.Length
            For i = 0 To sFiles5.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                ' Errors raised by iBSStr, the TEXT_ANZ update or the status call land in the same
                ' Catch as upload errors and end the run the same way.
                Try

                    If iBSStr(sFiles5(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles5(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles5(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles5.Length - 1).ToString("0000") & ": " & iBSStr(sFiles5(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles5(i).Split(New [Char]() {"\"c})
                        ' The remote folder name is written in the same capitals as the local one.
                        ' Because the server path is sent as typed, a change to either name has to
                        ' be copied to the other by hand.
                        My.Computer.Network.UploadFile(iBSStr(sFiles5(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/HUMOR/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try


        Try
            i = i + 1
            UPB.PerformStep()

            ' A folder that exists but holds no files makes GetFiles return an empty array instead
            ' of throwing, so only the bar step happens.
            Dim sFiles6() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\iPhone", "*.*")
            iUpload = iUpload + sFiles6.Length
            For i = 0 To sFiles6.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    ' On this path iUpload's running total is shown nowhere, while TEXT_ANZ keeps
                    ' the names listed up to the cancel.
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles6(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles6(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles6(i)).Trim
                        End If

                        ' The status line and TEXT_ANZ both receive the trimmed local path.
                        ' Neither of them shows the remote URL.
                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles6.Length - 1).ToString("0000") & ": " & iBSStr(sFiles6(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles6(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles6(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/iPhone/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

        Try
            i = i + 1
            UPB.PerformStep()

            Dim sFiles7() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Berger_1992", "*.*")
            iUpload = iUpload + sFiles7.Length
            For i = 0 To sFiles7.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles7(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        ' A worked case within one folder: if iANZ is 40 when this folder starts,
                        ' its first name replaces the list and the next 40 are appended below it.
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles7(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles7(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles7.Length - 1).ToString("0000") & ": " & iBSStr(sFiles7(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles7(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles7(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Berger_1992/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    ' No retry is made. The first failing file of any folder ends the run at that
                    ' point.
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

        Try
            i = i + 1
            UPB.PerformStep()

            Dim sFiles8() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Klassentreffen", "*.*")
            iUpload = iUpload + sFiles8.Length
            For i = 0 To sFiles8.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles8(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles8(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles8(i)).Trim
                        End If

                        ' For the tenth file of a folder of 12, the status reads 0009 von 0011.
                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles8.Length - 1).ToString("0000") & ": " & iBSStr(sFiles8(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles8(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles8(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Klassentreffen/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()

            Dim sFiles9() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Kommunion_Tom+Tim", "*.*")
            iUpload = iUpload + sFiles9.Length
            For i = 0 To sFiles9.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles9(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles9(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles9(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles9.Length - 1).ToString("0000") & ": " & iBSStr(sFiles9(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles9(i).Split(New [Char]() {"\"c})
                        ' The plus sign in this folder name goes into the FTP URL as typed, just
                        ' as it appears in the local path.
                        My.Computer.Network.UploadFile(iBSStr(sFiles9(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Kommunion_Tom+Tim/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()
            Dim sFiles10() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Tom_Tim", "*.*")
            iUpload = iUpload + sFiles10.Length
            For i = 0 To sFiles10.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles10(i)).Trim = "" Then
                    Else

                        ' iANZ is raised before the limit test, so the test counts the current
                        ' name as well.
                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles10(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles10(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles10.Length - 1).ToString("0000") & ": " & iBSStr(sFiles10(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles10(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles10(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Tom_Tim/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()

            Dim sFiles11() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Madrid_2007", "*.*")
            iUpload = iUpload + sFiles11.Length
            For i = 0 To sFiles11.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    ' An entry counts as blank only when the trimmed result of iBSStr is empty.
                    ' Every other entry is displayed and uploaded.
                    If iBSStr(sFiles11(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles11(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles11(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles11.Length - 1).ToString("0000") & ": " & iBSStr(sFiles11(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles11(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles11(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Madrid_2007/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()

            Dim sFiles12() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Marathon", "*.*")
            iUpload = iUpload + sFiles12.Length
            For i = 0 To sFiles12.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles12(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles12(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles12(i)).Trim
                        End If

                        ' Four digits are only the minimum width. An index of 10000 or more prints
                        ' with five digits, and the status line just gets longer.
                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles12.Length - 1).ToString("0000") & ": " & iBSStr(sFiles12(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles12(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles12(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Marathon/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()

            Dim sFiles13() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Lindner", "*.*")
            iUpload = iUpload + sFiles13.Length
            For i = 0 To sFiles13.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles13(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles13(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles13(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles13.Length - 1).ToString("0000") & ": " & iBSStr(sFiles13(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles13(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles13(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Lindner/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()
            ' Each listing is taken once per folder. Files added to the folder while it is being
            ' uploaded are not picked up, and a file removed in the meantime makes UploadFile
            ' throw, which ends the run.
            Dim sFiles14() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Sonstiges", "*.*")
            iUpload = iUpload + sFiles14.Length
            For i = 0 To sFiles14.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles14(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles14(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles14(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles14.Length - 1).ToString("0000") & ": " & iBSStr(sFiles14(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles14(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles14(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Sonstiges/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        Try
            i = i + 1
            UPB.PerformStep()
            Dim sFiles15() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\Zypern_2005", "*.*")
            iUpload = iUpload + sFiles15.Length
            For i = 0 To sFiles15.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles15(i)).Trim = "" Then
                    Else

                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles15(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles15(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles15.Length - 1).ToString("0000") & ": " & iBSStr(sFiles15(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles15(i).Split(New [Char]() {"\"c})
                        My.Computer.Network.UploadFile(iBSStr(sFiles15(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Zypern_2005/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            ' This last folder-level Catch leads straight to the normal end, so a listing failure
            ' in the final folder still ends with the summary.
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try
        ' The 17th and last step, which fills the bar set up by L_PB_ANZ("EIN", 17).
        Try
            i = i + 1
            UPB.PerformStep()
            ' The space in this folder name is passed to GetFiles as part of the path.
            Dim sFiles16() As String = System.IO.Directory.GetFiles("C:\users\benutzer\onedrive\Bilder\eigene aufnahmen", "*.*")
            iUpload = iUpload + sFiles16.Length
            For i = 0 To sFiles16.Length - 1
                Application.DoEvents()

                If Kopieren_Aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wurde vom Benutzer abgebrochen!")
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
                    Kopieren_Aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try

                    If iBSStr(sFiles16(i)).Trim = "" Then
                    Else

                        ' Because iANZ is never reset per folder, the list at the end may begin
                        ' with a name from an earlier folder. The closing text keeps whatever part
                        ' of the list is there at that moment.
                        iANZ = iANZ + 1
                        If iANZ > 40 Then
                            TEXT_ANZ.Value = iBSStr(sFiles16(i)).Trim
                            iANZ = 0
                        Else
                            TEXT_ANZ.Value = TEXT_ANZ.Value & vbNewLine & iBSStr(sFiles16(i)).Trim
                        End If

                        iBS_SetStatusText(i.ToString("0000") & " von " & (sFiles16.Length - 1).ToString("0000") & ": " & iBSStr(sFiles16(i)).Trim)
                        Refresh()

                        Dim words As String() = sFiles16(i).Split(New [Char]() {"\"c})
                        ' The remote folder name is written separately from the local path and is
                        ' capitalized differently. The local lookup ignores case on Windows, but
                        ' the server path is sent exactly as written here.
                        My.Computer.Network.UploadFile(iBSStr(sFiles16(i)).Trim, "ftp://fotoserver.example/www.fotoserver.example/Bilder/Eigene Aufnahmen/" & words(words.Length - 1), Benutzer, Passwort)

                    End If

                Catch ex As Exception
                    ' A failure on one of the last folder's files still ends the method here, so
                    ' the summary below is not shown even though every earlier folder was sent.
                    Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            Next
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

        ' Reached only when no per-file error and no cancel occurred. Folders whose listing failed
        ' do not prevent this.
        Kopieren_Aktiv = False
        ' Switches the bar off after all 17 steps, the same call the cancel and per-file error
        ' paths make.
        L_PB_ANZ("AUS", 0)

        ' Taken after the progress bar is switched off. The span from StarTime covers every folder
        ' listing and upload.
        EndTime = Date.Now

        ' Keeps the current file-name list, framed by blank lines, and appends the end time. The
        ' time is converted to text with the current culture's date format.
        TEXT_ANZ.Value = vbNewLine & _
            TEXT_ANZ.Value & vbNewLine & _
            vbNewLine & _
            "FTP Bilder Upload Ende: " & EndTime

        ' Paints the final list and the end-time line before the closing dialog opens.
        Refresh()

        ' The summary dialog starts from empty like the others, with T0 for the total and T2 and
        ' T3 for the two times.
        ASKText = ""
        ' iUpload is the number of files listed in all readable folders, not a count of confirmed
        ' transfers. For example, three folders with 10, 0 and 5 files report 15.
        PutItemID(ASKText, "T0", "Es wurden '" & iUpload & "' Dateien hochgeladen.")
        PutItemID(ASKText, "T1", "")
        ' The & operator turns StarTime and EndTime into text in the current culture's format, the
        ' same way as in the header and the last TEXT_ANZ line.
        PutItemID(ASKText, "T2", "Anfangszeit: " & StarTime)
        ' The extra spaces after Endezeit put its colon in the same column as the one after
        ' Anfangszeit when shown in a fixed-width font.
        PutItemID(ASKText, "T3", "Endezeit   : " & EndTime)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        ' As in the cancel notice, B0 is the only caption, and nothing after ASK looks at the
        ' answer, since the method ends right after it.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()

    End Sub


End Class
