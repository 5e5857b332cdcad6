' Plays named audio resources, composes an Outlook mail with attachments for the user to review,
' and opens a data workbook in Excel together with a macro workbook so a macro can process it.
' SOUND maps a name to an embedded resource and can block for a given time before stopping
' playback. OUTMAIL and OUTEXCEL report through the shared DollarStatus value: OUTMAIL sets it to
' 0 first and to a negative code for each failed step, while OUTEXCEL sets it to 0 only before
' raising a message through ASKText and ASK. Neither the mail nor Excel is sent or closed here;
' both are left open for the user.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Threading
Imports GL.GLModule
Imports GL.UFModule

Module KASOUT

    ''' <summary>
    ''' Returns at once when SoundOnOff is False or the name is empty or "Kein Ton". Every name
    ''' except "pfft" is compared in lower case, and several aliases share one resource, e.g. "plob"
    ''' and "blob" both play Plop, "clik" and "click" both play Click, "load" and "reload" both play
    ''' Reload.
    ''' </summary>
    Public Sub SOUND(ByVal _art As String, Optional ByVal _stop As Integer = 0)
        If SoundOnOff = False Then Exit Sub
        If _art = "" Or _art = "Kein Ton" Then
            Exit Sub
        End If
        ' Starts as a player without a source, so a name that matches no branch still reaches Play
        ' below with this player.
        Dim _ply As New System.Media.SoundPlayer

        If _art = "pfft" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Pfft)

        ElseIf _art.ToLower = "plop" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Plop)

        ElseIf _art.ToLower = "a_Tone" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.A_Tone)

        ElseIf _art.ToLower = "blop" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Blop)

        ElseIf _art.ToLower = "bubbling" Then
            ' Bubbling, big_door_closed and door replace the caller's _stop with a 2000 ms
            ' cut-off.
            _stop = "2000"
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Bubbling)

        ElseIf _art.ToLower = "load" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Reload)

        ElseIf _art.ToLower = "clik" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Click)

        ElseIf _art.ToLower = "blop" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Blop)
            _stop = "3000"

        ElseIf _art.ToLower = "bomb" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Bomb)

        ElseIf _art.ToLower = "tick" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Tick)

        ElseIf _art.ToLower = "togl" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Toggle)

        ElseIf _art.ToLower = "big_door_closed" Then
            _stop = "2000"
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Big_door_closed)

        ElseIf _art.ToLower = "door" Then
            _stop = "2000"
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Big_door_closed)

        ElseIf _art.ToLower = "button_press" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Press)

        ElseIf _art.ToLower = "button_press_2" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Press_2)

        ElseIf _art.ToLower = "button_press_3" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Press_3)

        ElseIf _art.ToLower = "button_press_4" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Press_4)

        ElseIf _art.ToLower = "button_press_5" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Press_5)

        ElseIf _art.ToLower = "button_push" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Push)

        ElseIf _art.ToLower = "camera_flash" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Camera_Flash)

        ElseIf _art.ToLower = "click" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Click)

        ElseIf _art.ToLower = "flyby" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Flyby)

        ElseIf _art.ToLower = "mirror_breaking" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Mirror_Breaking)

        ElseIf _art.ToLower = "modem" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Modem)

        ElseIf _art.ToLower = "page_turn" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Page_Turn)

        ElseIf _art.ToLower = "pling" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Pling)

        ElseIf _art.ToLower = "plob" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Plop)

        ElseIf _art.ToLower = "blob" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Plop)

        ElseIf _art.ToLower = "reload" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Reload)

        ElseIf _art.ToLower = "spit_splat" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Spit_Splat)

        ElseIf _art.ToLower = "stapling_paper" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Stapling_Paper)

        ElseIf _art.ToLower = "throw_knife" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Throw_Knife)

        ElseIf _art.ToLower = "tick" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Tick)

        ElseIf _art.ToLower = "tick_tock" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Tick_Tock)

        ElseIf _art.ToLower = "toggle" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Toggle)

        ElseIf _art.ToLower = "woosh" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Woosh)

        ElseIf _art.ToLower = "a_tone" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.A_Tone)

        ElseIf _art.ToLower = "button_click_off" Then
            _ply = New System.Media.SoundPlayer(My.Resources.Audio.Button_Click_Off)

        End If

        ' Play does not wait, so without a positive _stop the method returns while the sound keeps
        ' playing. With a positive _stop (as converted by iBSInt) the calling thread sleeps that
        ' many milliseconds and then stops playback, e.g. "door" blocks the caller for two seconds
        ' and then stops the clip.
        _ply.Play()
        If iBSInt(_stop) > 0 Then
            Thread.Sleep(iBSInt(_stop))
            _ply.Stop()
        End If


    End Sub

    ''' <summary>
    ''' Builds a new mail with _mailan as recipient, _projekt as subject, the text of _pfadnamemail
    ''' as body and the given attachments, then shows it with Display. DollarStatus ends as 0 on
    ''' success, -1 if the body file could not be read, -2 if the main attachment failed, -3 if the
    ''' single extra attachment failed; a later code overwrites an earlier one. Errors outside these
    ''' steps are caught by the outer Try and leave DollarStatus unchanged.
    ''' </summary>
    Public Sub OUTMAIL(ByVal _mailan As String, ByVal _bauakte As String, ByVal _pfadnamemail As String, ByVal _pfadnameanhang As String, ByVal _projekt As String, ByVal _bcc As String)


        Dim _outl As Outlook._Application
        Dim _mailinhalt As Outlook._MailItem
        Dim _Attach As Microsoft.Office.Interop.Outlook.Attachment
        Dim oAttachFiles As Microsoft.Office.Interop.Outlook.Attachments
        DollarStatus = 0
        ' This line is outside the Try, so an exception while creating the Outlook application
        ' reaches the caller.
        _outl = New Microsoft.Office.Interop.Outlook.Application

        Try

            _mailinhalt = _outl.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            _mailinhalt.Subject = _projekt
            Dim Anhang As String
            Dim AnhangName As String

            Try
                ' Reads the body file as code page 1252; a missing or unreadable file leaves the
                ' body empty and sets -1.
                _mailinhalt.Body = System.IO.File.ReadAllText(_pfadnamemail, System.Text.Encoding.GetEncoding(1252))
            Catch ex As Exception
                DollarStatus = -1
                _mailinhalt.Body = Nothing
            End Try
            _mailinhalt.To = _mailan

            If _bcc <> "" Then
                _mailinhalt.BCC = _bcc
            End If


            Anhang = ""
            ' Names containing .pdf, .rtf, .d8, .d1, .zip or .ics are attached as given; any other
            ' name gets ".PDF" appended, e.g. "A123" becomes "A123.PDF". IndexOf matches the
            ' extension anywhere in the name, and the .ics test below is case-sensitive.
            If _bauakte.ToLower.IndexOf(".pdf") >= 0 Then
                Anhang = _bauakte
            ElseIf _bauakte.ToLower.IndexOf(".rtf") >= 0 Then
                Anhang = _bauakte
            Else
                If _bauakte.ToLower.IndexOf(".d8") >= 0 Or _bauakte.ToLower.IndexOf(".d8") >= 0 Or _bauakte.ToLower.IndexOf(".d1") >= 0 Or _bauakte.ToLower.IndexOf(".zip") >= 0 Then
                    Anhang = _bauakte
                Else
                    Anhang = _bauakte & ".PDF"

                End If
            End If
            If _bauakte.IndexOf(".ics") >= 0 Then
                Anhang = _bauakte

            End If




            ' The display name stays the raw _bauakte, so for "A123" the file A123.PDF is attached
            ' under the name A123.
            AnhangName = _bauakte

            Dim strMailInhalt As String = Nothing
            Try
                ' The body length, held as a string, is used as the attachment position; with a
                ' 120-character body, strMailInhalt + 1 gives position 121, after the text. If
                ' Body is Nothing, Length throws and strMailInhalt stays Nothing.
                strMailInhalt = _mailinhalt.Body.Length
            Catch ex As Exception

            End Try

            ' Anhang hinzufügen
            oAttachFiles = _mailinhalt.Attachments
            Try
                ' Outlook's Attachments.Add takes source path, type (omitted), position and
                ' display name.
                _Attach = oAttachFiles.Add(Anhang, , strMailInhalt + 1, AnhangName)
            Catch ex As Exception
                DollarStatus = -2
            End Try

            If Not _pfadnameanhang = "" Then
                ' Extra attachments come as one ;-separated string. The loop tries indexes 0 to
                ' 1000; each index past the end of parts throws inside the inner Try and is
                ' ignored, as are empty or missing paths, so at most 1001 files are attached and
                ' failures here leave DollarStatus unchanged.
                If _pfadnameanhang.IndexOf(";") >= 0 Then
                    Dim parts As String() = _pfadnameanhang.Split(";"c)
                    Try
                        For _idx As Integer = 0 To 1000
                            Try
                                Anhang = parts(_idx)
                                AnhangName = parts(_idx)
                                _Attach = oAttachFiles.Add(Anhang, , strMailInhalt + 1, AnhangName)
                            Catch ex As Exception

                            End Try

                        Next
                    Catch ex As Exception

                    End Try


                Else
                    Try
                        Anhang = _pfadnameanhang
                        AnhangName = _pfadnameanhang
                        _Attach = oAttachFiles.Add(Anhang, , strMailInhalt + 1, AnhangName)
                    Catch ex As Exception
                        DollarStatus = -3
                    End Try
                End If

            End If

            ' The mail is only displayed, not sent; clearing the references below leaves the mail
            ' window open in Outlook.
            _mailinhalt.Display()

            _outl = Nothing
            _mailinhalt = Nothing
            _Attach = Nothing
            oAttachFiles = Nothing


        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Shows a message and returns if the macro workbook is missing, or if _pfadname is given but
    ''' missing. Otherwise it starts Excel by late binding, opens the data file, makes Excel
    ''' visible, opens the macro workbook and runs its macro VERARBEITUNG with the data path as
    ''' argument. With an empty _pfadname the existence check is skipped, opening the data file
    ''' fails inside the Try and is ignored, and the macro still runs with an empty path.
    ''' </summary>
    Public Sub OUTEXCEL(ByVal _makroname As String, ByVal _pfadname As String)

        Dim _excel As Object = Nothing

        If Not File.Exists(_makroname) Then
            ASKText = ""
            ' The message is assembled as tagged items in ASKText: T0 to T5 for text lines, B0 to
            ' B5 for button captions and BI, after which ASK is called with it.
            PutItemID(ASKText, "T0", "KASOUT_OUTEXCEL: Das Excelmakro:")
            PutItemID(ASKText, "T1", _makroname)
            PutItemID(ASKText, "T2", "ist nicht vorhanden!")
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

        Dim _workbook As Object = Nothing
        Dim _objResult As Object = Nothing

        If Not _pfadname = "" Then
            If Not File.Exists(_pfadname) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Ausgabedatei:")
                PutItemID(ASKText, "T1", _pfadname)
                PutItemID(ASKText, "T2", "ist nicht vorhanden!")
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
        End If

        Try

            _excel = CreateObject("Excel.Application")

            Dim ofoo1 = _excel.WorkBooks
            ' The third argument False opens the data file writable.
            _objResult = ofoo1.Open(_pfadname, , False)

        Catch ex As Exception

        End Try

        ' If CreateObject failed, _excel stays Nothing and the method ends. Opening the macro
        ' workbook below is outside any Try, so a failure there reaches the caller.
        If _excel Is Nothing Then Exit Sub
        _excel.Visible = True
        _workbook = _excel.Workbooks
        Dim ofoo3 = _workbook
        _objResult = ofoo3.Open(_makroname)

        Try
            ' Run calls the macro by name in the open workbooks; any error from it is caught and
            ' ignored.
            _excel.Run("VERARBEITUNG", _pfadname)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Has an empty body; calling it does nothing.
    ''' </summary>
    Public Sub START_INI()
    End Sub


    ''' <summary>
    ''' Holds an AppVariable instance and a late-bound XLS object but declares no methods.
    ''' </summary>
    Public Class XLS_Aufrufe
        ' Klasse zur Suche nach Ausgabedokumenten.
        Dim AppVar As AppVariable = New AppVariable

        Dim XLS As Object

    End Class


End Module
