' Reads a GAEB 2000 text file line by line and turns its blocks into rows of the shared table
' GAEB_EIN: project name, preliminary remarks, headings and positions. L_GAEB2000 owns the reader
' and dispatches on lowercase #begin[...] markers to the block readers. Each reader consumes lines
' from the same reader until its block ends, then returns, and the dispatcher continues with the
' next unread line. The readers share form fields: SATZ_EIN holds the current line, aus_kt_,
' aus_lt_ and aus_rtf hold the short text, the plain long text and the RTF long text, v_st5 to
' v_st1 hold the ordinal-number levels, and OZAktuell holds the last ordinal number. Hinweis
' blocks use OZAktuell to attach their text to the latest row and are logged to a text file that
' is opened in Notepad after the import.
Imports GL
Imports GL.User
Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_GAEB2000(ByVal OFD As String)

        Cursor.Current = Cursors.WaitCursor

        'Debug-Hilfe_ Protokoll der aus GAEB eingelesenen Positionen mit Hinweis 
        dtHT = New DataTable("HT")
        ' Gets one row per handled Hinweis block; nrHT counts them and decides at the end whether
        ' the log file is written.
        dtHT.Columns.Add("TEXT", GetType(String))
        nrHT = 0

        Dim Index_VB As Integer = 0
        ' Counts heading, position and surcharge-position blocks handed to the readers; the total
        ' ends up in HITS.
        Dim Index_KT As Integer = 0
        ' Passed by reference to L_GAEB2000_VB, which increments it and writes it as a three-digit
        ' number, so the first preliminary remark gets 001.
        Dim Index_LT As Integer = 0
        ' Stays True until the first heading or position block; Beschreibung blocks are read as
        ' preliminary remarks only before that point.
        Dim Me_VB As Boolean = True

        Me.iBS_SetStatusText("Einlesen GAEB 2000 aktiv...")
        Me.Refresh()

        GAEB_TYP = "2000"

        Dim S As String = ""

        ' Code page 1250 decodes the file, and the Using block closes the reader even when a block
        ' reader throws.
        Using FS As System.IO.TextReader = New System.IO.StreamReader(OFD, System.Text.Encoding.GetEncoding(1250))

            SATZ_EIN = FS.ReadLine
            ' For an empty file ReadLine returns Nothing and ToLower throws; the empty catch
            ' leaves S empty and the loop below does not run.
            Try
                S = SATZ_EIN.ToLower
            Catch ex As Exception

            End Try
            ' S is the lowercase copy of SATZ_EIN, so the markers below match regardless of case.
            While Not SATZ_EIN Is Nothing
                If S.IndexOf("#begin[prjinfo]") >= 0 Then
                    Me.iBS_SetStatusText("Einlesen Projektdaten aktiv...")
                    Me.Refresh()
                    L_GAEB2000_01(FS)
                ElseIf S.IndexOf("#begin[beschreibung]") >= 0 Then
                    ' Once Me_VB is False, a Beschreibung marker is ignored and this loop scans
                    ' the block's lines one by one like any others.
                    If Me_VB Then
                        Me.iBS_SetStatusText("Einlesen Vorbemerkungen aktiv...")
                        Me.Refresh()
                        L_GAEB2000_VB(FS, Index_LT)
                    End If
                ElseIf S.IndexOf("[dp]84[end]") >= 0 Then
                    ' The flag is not reset in this method, so it stays set for the rest of the
                    ' import.
                    GAEB_84 = True
                ElseIf S.IndexOf("#begin[lvglied]") >= 0 Then
                    Me.iBS_SetStatusText("Einlesen OZ Maske aktiv...")
                    Me.Refresh()
                    L_GAEB2000_00(FS)
                ElseIf S.IndexOf("#begin[lvbereich]") >= 0 Then
                    'Stufen/Titel
                    Me.iBS_SetStatusText("Einlesen Stufenbeschreibune aktiv...")
                    Me.Refresh()
                    ' L_GAEB2000_11 may run into the following #begin[position] and read that
                    ' block itself, in which case this single increment covers both blocks.
                    L_GAEB2000_11(FS)
                    Index_KT = Index_KT + 1
                    Me_VB = False 'Projekt-Vorbemerkungstext einlesen
                ElseIf S.IndexOf("#begin[position]") >= 0 Then
                    'Positionsdaten
                    Me.iBS_SetStatusText("Einlesen Positionsdaten aktiv...")
                    Me.Refresh()
                    L_GAEB2000_21(FS)
                    Index_KT = Index_KT + 1
                    Me_VB = False 'Projekt-Vorbemerkungstext einlesen
                ElseIf S.IndexOf("#begin[zuschlposition]") >= 0 Then
                    'Positionsdaten
                    Me.iBS_SetStatusText("Einlesen Zuschlagspositionsdaten aktiv...")
                    Me.Refresh()
                    L_GAEB2000_21(FS)
                    Index_KT = Index_KT + 1
                    Me_VB = False 'Projekt-Vorbemerkungstext einlesen
                ElseIf S.IndexOf("#begin[hinweis]") >= 0 And OZAktuell <> "" Then

                    ' A Hinweis block is handled only after an ordinal number has been read;
                    ' before that, its lines pass through this loop like any others.
                    Me.iBS_SetStatusText("Einlesen Texte in Hinweispositionen aktiv...| " & OZAktuell)
                    Me.Refresh()

                    'für Debug-Hinweis_ wo keine HT eingetragen wurden!!!
                    nrHT = nrHT + 1

                    ' The log row names the ordinal number the Hinweis text is attached to.
                    Try
                        drHT = dtHT.NewRow
                        drHT("TEXT") = "Hinweistext in Position: " & OZAktuell
                        dtHT.Rows.Add(drHT)
                    Catch ex As Exception

                    End Try


                    ' At end of file ReadLine returns Nothing and ToLower throws; this Try then
                    ' ends the Hinweis block without a message.
                    Try
                        Dim OZ_JA_NEIN As Integer = 0
                        Dim RTF_JA_NEIN As Integer = 0
                        Dim lt2 As Boolean = False
                        Dim i As Integer
                        While True
                            SATZ_EIN = FS.ReadLine
                            S = SATZ_EIN.ToLower
                            If S.IndexOf("#end[hinweis]") >= 0 Then
                                Exit While
                            ElseIf S.IndexOf("[langtext]") >= 0 Then
                                aus_lt_ = iBSStr(SATZ_EIN).Trim          'Zeilenumbuch verschluckt das CRLF
                                ' Follow-on lines are trimmed and joined with CRLF until one
                                ' contains [end]; if the tag line already has it, nothing more is
                                ' read.
                                While Not (S.ToLower.IndexOf("[end]") >= 0)
                                    SATZ_EIN = FS.ReadLine
                                    S = iBSStr(SATZ_EIN).Trim
                                    aus_lt_ = aus_lt_ & vbCrLf & S
                                End While
                                Try
                                    i = aus_lt_.ToLower.IndexOf("[langtext]")
                                    Dim L As Integer = aus_lt_.Length - i
                                    ' Cuts off the 10 characters of [langtext] and the 5 of a
                                    ' trailing [end]: for "[Langtext]Abc[end]", i is 0 and L is
                                    ' 18, so Substring(10, 3) gives Abc. The cut is only right
                                    ' when [end] is the last five characters.
                                    Dim aus_lt_NEU As String = aus_lt_.Substring(i + 10, L - 15)
                                    ' Appends the text after a blank line to the LT column of the
                                    ' row last added to GAEB_EIN.
                                    GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1).Item("LT") = GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1).Item("LT") & vbCrLf & vbCrLf & aus_lt_NEU
                                Catch ex As Exception
                                    ' When the cut is out of range, the raw text including its
                                    ' tags is appended instead.
                                    GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1).Item("LT") = GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1).Item("LT") & vbCrLf & vbCrLf & aus_lt_
                                End Try
                            End If
                        End While
                    Catch ex As Exception

                    End Try

                End If

                ' At end of file ReadLine returns Nothing, ToLower throws, the catch keeps the old
                ' S, and the While condition ends the loop.
                SATZ_EIN = FS.ReadLine

                Try
                    S = iBSStr(SATZ_EIN.ToLower).Trim
                Catch ex As Exception

                End Try
            End While
        End Using
        Me.iBS_SetStatusText("'" & Index_KT & "' Ordnungszahlen eingelesen")
        Me.Refresh()

        HITS = Index_KT

        If nrHT > 0 Then
            ' Writes the log to a per-user file in the temp directory; CreateText overwrites a log
            ' left by an earlier import.
            Dim newFile As String = BAR_Global.TMPDIR & "\DAxx_" & AppVar.BENUTZER & ".txt"
            Dim tw As IO.StreamWriter = IO.File.CreateText(newFile)

            tw.Write("Protokoll der eingelesenen Positionen mit Hinweistexten: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            For Each row As DataRow In dtHT.Rows
                tw.Write(row("TEXT") & vbCrLf)
            Next row
            tw.Close()

            ' Notepad is started without waiting, so the import finishes while the log is still
            ' open.
            Process.Start("notepad.exe", newFile)
        End If

        Cursor.Current = Cursors.Arrow

    End Sub
    ''' <summary>
    ''' Reads one Beschreibung block up to #end[Beschreibung] or end of file as a preliminary
    ''' remark. It collects the Kurztext into aus_kt_ and the Langtext into aus_lt_, turns RTF into
    ''' plain text and adds a row of type 00 numbered from _index.
    ''' </summary>
    Private Sub L_GAEB2000_VB(ByRef reader As System.IO.StreamReader, ByRef _index As Integer)

        ' With the checkbox off nothing is read or counted, and the caller's loop then walks
        ' through the block's lines itself.
        If Not CB_VB.Checked Then Exit Sub

        Dim ende As Boolean = True
        Dim E As Integer = 0
        Dim L As Integer = 0

        ' Raised before reading, so the row added at the end of the first call carries 001.
        _index = _index + 1

        While ende
            Try
                ' At end of file ReadLine returns Nothing and Trim throws, which ends the block
                ' like its closing marker.
                SATZ_EIN = reader.ReadLine.Trim
            Catch ex As Exception
                Exit While
            End Try
            ' Unlike the dispatcher, the markers here are matched case-sensitively against the
            ' trimmed original line.
            If SATZ_EIN.IndexOf("#end[Beschreibung]") >= 0 Then
                Exit While
            End If

            If SATZ_EIN.IndexOf("[Kurztext]") >= 0 Then
                aus_kt_ = ""

                If SATZ_EIN.IndexOf("[end]") >= 0 Then
                    E = SATZ_EIN.IndexOf("[Kurztext]")
                    L = SATZ_EIN.IndexOf("[end]")
                    ' For "[Kurztext]Abc[end]", E is 0 and L is 13, so Substring(10, 3) gives Abc;
                    ' L - 10 is the text length because the trimmed line starts with the tag.
                    aus_kt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                Else
                    E = SATZ_EIN.IndexOf("[Kurztext]")
                    L = SATZ_EIN.Length
                    If L > E + 10 Then
                        aus_kt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                    End If
                    ' Text after the tag on the opening line is kept; further lines are joined
                    ' with CRLF until one contains [end], and that line's text before the marker
                    ' is added last.
                    SATZ_EIN = reader.ReadLine.Trim
                    While ende
                        If SATZ_EIN.IndexOf("[end]") >= 0 Then
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(0, SATZ_EIN.IndexOf("[end]"))
                            Exit While
                        End If
                        If aus_kt_ = "" Then
                            aus_kt_ = SATZ_EIN
                        Else
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN
                        End If
                        SATZ_EIN = reader.ReadLine.Trim
                    End While
                End If

                'Kurztext-nicht mehr als 255 Zeichen lang sein Kz. 1002
                L = aus_kt_.Length
                ' A short text of 300 characters is cut to its first 254.
                If L > 255 Then
                    aus_kt_ = aus_kt_.Substring(0, 254)
                End If
                aus_kt_ = aus_kt_.Trim()
            End If

            ' Long text is extracted like the short text, except that end of file inside the text
            ' ends the loop through the catch and no length limit applies.
            If SATZ_EIN.IndexOf("[Langtext]") >= 0 Then
                aus_lt_ = ""

                If SATZ_EIN.IndexOf("[end]") >= 0 Then
                    E = SATZ_EIN.IndexOf("[Langtext]")
                    L = SATZ_EIN.IndexOf("[end]")
                    aus_lt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                Else
                    E = SATZ_EIN.IndexOf("[Langtext]")
                    L = SATZ_EIN.Length
                    If L > E + 10 Then
                        aus_lt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                    End If
                    SATZ_EIN = reader.ReadLine.Trim
                    While ende
                        If SATZ_EIN.IndexOf("[end]") >= 0 Then
                            aus_lt_ = aus_lt_ & vbCrLf & SATZ_EIN.Substring(0, SATZ_EIN.IndexOf("[end]"))
                            Exit While
                        End If
                        If aus_lt_ = "" Then
                            aus_lt_ = SATZ_EIN
                        Else
                            aus_lt_ = aus_lt_ & vbCrLf & SATZ_EIN
                        End If
                        Try
                            SATZ_EIN = reader.ReadLine.Trim
                        Catch ex As Exception
                            Exit While
                        End Try
                    End While
                End If
                aus_lt_ = aus_lt_.Trim()
            End If
        End While

        ' aus_kt_ and aus_lt_ are form fields that are not cleared on entry, so a block without
        ' Kurztext or Langtext keeps the text read before it. E is the tag position from the last
        ' tag line; with tags at the start of trimmed lines it is 0, and the whole RTF string goes
        ' to RTF_BOX, whose Text gives the plain text.
        If aus_kt_.IndexOf("{\rtf") >= 0 Then
            L = aus_kt_.Length
            RTF_BOX.Rtf = aus_kt_.Substring(E, L)
            aus_kt_ = RTF_BOX.Text.Trim()
        End If

        ' aus_rtf keeps the raw RTF long text while aus_lt_ is replaced by its plain text; it
        ' stays Nothing for a plain long text.
        aus_rtf = Nothing
        If aus_lt_.IndexOf("{\rtf") >= 0 Then
            aus_rtf = aus_lt_
            L = aus_lt_.Length
            RTF_BOX.Rtf = aus_lt_.Substring(E, L)
            aus_lt_ = RTF_BOX.Text.Trim()
        End If
        ' With CB_RTF checked, the RTF column receives the plain text rendered by RichTextBox
        ' instead of the RTF source.
        If CB_RTF.Checked Then
            RichTextBox.Rtf = aus_rtf
            aus_rtf = RichTextBox.Text
        End If

        'vbLf und ungewöhnliche Zeichen entfernen Kz. 1002

        'Replace funtioniert im Rechenzentrum nicht? Kz. 1002

        SBX.Clear()
        ' Only the short text is cleaned: CR LF pairs and Chr(20) are removed, and the hex
        ' entities for apostrophe, greater-than and less-than are turned back into characters.
        SBX.Append(aus_kt_)
        SBX.Replace(vbCrLf, "")
        SBX.Replace(Chr(20), "")
        SBX.Replace("&#x27;", "'")
        SBX.Replace("&#x3e;", ">")
        SBX.Replace("&#x3c;", "<")

        aus_kt_ = SBX.ToString()

        ' In a type 00 row the stage values stay empty and the eighth value holds the counter as
        ' three digits (1 gives 001), followed by short text, plain long text and RTF.
        GAEB_EIN.Rows.Add("00", "", "", "", "", "", "", _index.ToString("000"), "", "", "", aus_kt_, aus_lt_, aus_rtf, "", "")

    End Sub

    ''' <summary>
    ''' Adds the value of the first [bez] or [name] line, at most 50 characters, as a row of type
    ''' 01, in the slot that holds the long text in the other row types. It returns at once, so
    ''' later lines of the block are left to the caller's loop.
    ''' </summary>
    Private Sub L_GAEB2000_01(ByRef reader As System.IO.StreamReader)

        Dim ende As Boolean = True
        Dim E As Integer = 0
        Dim L As Integer = 0
        Dim U As String = ""
        Dim S As String = ""

        While ende
            ' The block end is not checked, so reading goes on past it until a [bez] or [name]
            ' line is found.
            SATZ_EIN = reader.ReadLine.Trim

            S = SATZ_EIN.ToLower

            If S.IndexOf("[bez]") >= 0 Then

                E = S.IndexOf("[bez]")
                L = S.IndexOf("[end]")

                ' Positions found in the lowercase copy are applied to SATZ_EIN, so the name keeps
                ' its case: for "[Bez]Neubau[end]", E is 0 and L is 11, so Substring(5, 6) gives
                ' Neubau.
                U = SATZ_EIN.Substring(E + 5, L - 5)
                L = U.Length
                If L > 50 Then L = 50

                GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", U.Substring(0, L), "", "", "")

                Exit Sub

            ElseIf S.IndexOf("[name]") >= 0 Then

                E = S.IndexOf("[name]")
                L = S.IndexOf("[end]")

                U = SATZ_EIN.Substring(E + 6, L - 6)
                L = U.Length
                If L > 50 Then L = 50

                GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", U.Substring(0, L), "", "", "")
                Exit Sub
            End If

        End While

    End Sub
    ''' <summary>
    ''' Reads a heading block until the next #begin[position] or end of file and adds it as a row of
    ''' type 11 with the stage numbers, short text, plain long text and RTF. Each nested lvbereich
    ''' marker first adds a row for the heading read so far. If the block stopped at a position
    ''' marker, the reader is passed on to L_GAEB2000_21.
    ''' </summary>
    Private Sub L_GAEB2000_11(ByRef reader As System.IO.StreamReader)

        Dim ende As Boolean = True
        Dim E As Integer = 0
        Dim L As Integer = 0
        Dim S As String = ""
        ' Stages and long text are cleared so a heading does not take over the number or the
        ' long text of the block before it.
        v_st5 = ""
        v_st4 = ""
        v_st3 = ""
        v_st2 = ""
        v_st1 = ""
        v_pos = ""
        v_ind = ""
        aus_lt_ = ""

        While ende
            Try
                ' At end of file Trim throws on Nothing, which ends the block.
                SATZ_EIN = reader.ReadLine.Trim
            Catch ex As Exception
                Exit While
            End Try
            S = SATZ_EIN.ToLower
            ' The position marker ends the heading; the line stays in SATZ_EIN and is handled
            ' after the loop.
            If S.IndexOf("#begin[position]") >= 0 Then
                Exit While
            End If

            ' A nested heading first emits the heading collected so far. Its RTF becomes plain
            ' text as at the end of the method, with a plain-text fallback when RTF_BOX rejects
            ' the string.
            If S.IndexOf("#begin[lvbereich]") >= 0 Then
                aus_rtf = Nothing
                If Not aus_lt_.IndexOf("{\rtf") < 0 Then

                    aus_rtf = aus_lt_
                    Try
                        RTF_BOX.Rtf = aus_lt_
                        aus_lt_ = RTF_BOX.Text.Trim
                    Catch ex As Exception
                        RTF_BOX.Text = aus_lt_
                        aus_lt_ = RTF_BOX.Text.Trim
                    End Try
                    aus_rtf = RTF_BOX.Rtf

                End If
                If CB_RTF.Checked Then
                    Try
                        RichTextBox.Rtf = aus_rtf
                    Catch ex As Exception
                        RichTextBox.Text = aus_rtf
                    End Try
                    Try
                        aus_rtf = RichTextBox.Text
                    Catch ex As Exception
                        BAR_Global.ASKText = ""
                        ' If reading the plain text fails, the ASK dialog is filled through
                        ' PutItemID with a message, the RTF text and an OK button, and a
                        ' Fehlermeldung is created for the exception.
                        PutItemID(BAR_Global.ASKText, "T0", "Probleme beim Normieren der RTF Langtexte!?")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", aus_rtf)
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "!")
                        BAR_Subs.ASK()
                        Dim er As New Fehlermeldung(New StackTrace, ex, False, "")
                    End Try
                End If
                GAEB_EIN.Rows.Add("11", v_st5, v_st4, v_st3, v_st2, v_st1, "", "", "", "", "", aus_kt_, aus_lt_, aus_rtf, "", "")
            End If

            ' Splits the ordinal number by the level widths oz_s5 to oz_s1, starting at the
            ' highest level with a non-zero width; deeper levels are read only while E is still
            ' before [end], so a shorter number leaves them empty.
            If S.IndexOf("[oz]") >= 0 Then
                E = S.IndexOf("[oz]")
                L = S.IndexOf("[end]")

                If oz_s5 > 0 Then
                    v_st4 = ""
                    v_st3 = ""
                    v_st2 = ""
                    v_st1 = ""
                    v_st5 = SATZ_EIN.Substring(E + 4, oz_s5)
                    E = E + 4 + oz_s5
                    If E < L Then v_st4 = SATZ_EIN.Substring(E, oz_s4)
                    E = E + oz_s4
                    If E < L Then v_st3 = SATZ_EIN.Substring(E, oz_s3)
                    E = E + oz_s3
                    If E < L Then v_st2 = SATZ_EIN.Substring(E, oz_s2)
                    E = E + oz_s2
                    If E < L Then v_st1 = SATZ_EIN.Substring(E, oz_s1)
                    OZAktuell = v_st5 & "." & v_st4 & "." & v_st3 & "." & v_st2 & "." & v_st1
                ElseIf oz_s4 > 0 Then
                    v_st3 = ""
                    v_st2 = ""
                    v_st1 = ""
                    v_st4 = SATZ_EIN.Substring(E + 4, oz_s4)
                    E = E + 4 + oz_s4
                    If E < L Then v_st3 = SATZ_EIN.Substring(E, oz_s3)
                    E = E + oz_s3
                    If E < L Then v_st2 = SATZ_EIN.Substring(E, oz_s2)
                    E = E + oz_s2
                    If E < L Then v_st1 = SATZ_EIN.Substring(E, oz_s1)
                    OZAktuell = v_st4 & "." & v_st3 & "." & v_st2 & "." & v_st1
                ElseIf oz_s3 > 0 Then
                    v_st2 = ""
                    v_st1 = ""
                    v_st3 = SATZ_EIN.Substring(E + 4, oz_s3)
                    E = E + 4 + oz_s3
                    If E < L Then v_st2 = SATZ_EIN.Substring(E, oz_s2)
                    E = E + oz_s2
                    If E < L Then v_st1 = SATZ_EIN.Substring(E, oz_s1)
                    OZAktuell = v_st3 & "." & v_st2 & "." & v_st1
                ElseIf oz_s2 > 0 Then
                    v_st1 = ""
                    v_st2 = SATZ_EIN.Substring(E + 4, oz_s2)
                    E = E + 4 + oz_s2
                    If E < L Then v_st1 = SATZ_EIN.Substring(E, oz_s1)
                    OZAktuell = v_st2 & "." & v_st1
                ElseIf oz_s1 > 0 Then

                    v_st1 = SATZ_EIN.Substring(E + 4, oz_s1)
                    ' When oz_s1_org is wider than oz_s1, the single level is reread with the
                    ' wider width, trimmed and cut to three characters.
                    If oz_s1_org > oz_s1 Then
                        v_st1 = iBSStr(SATZ_EIN.Substring(E + 4, oz_s1_org)).Trim()
                        If v_st1.Length > 3 Then v_st1 = v_st1.Substring(0, 3)
                    End If
                    OZAktuell = v_st1

                End If

                ' All parts are trimmed before they go into the row; OZAktuell was built from the
                ' untrimmed parts.
                v_st5 = iBSStr(v_st5).Trim()
                v_st4 = iBSStr(v_st4).Trim()
                v_st3 = iBSStr(v_st3).Trim()
                v_st2 = iBSStr(v_st2).Trim()
                v_st1 = iBSStr(v_st1).Trim()
                v_pos = iBSStr(v_pos).Trim()
                v_ind = iBSStr(v_ind).Trim()

                KAS113.KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, "", "")

            End If

            ' [kurztext], [bez] and [beztx] all fill aus_kt_ the same way, so the last of them in
            ' the block wins. aus_kt_ is not cleared on entry, so a heading without any of them
            ' reuses the previous short text.
            If S.IndexOf("[kurztext]") >= 0 Then
                aus_kt_ = ""

                If S.IndexOf("[end]") >= 0 Then
                    E = S.IndexOf("[kurztext]")
                    L = S.IndexOf("[end]")
                    aus_kt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                Else
                    E = S.IndexOf("[kurztext]")
                    L = S.Length
                    If L > E + 10 Then aus_kt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                    SATZ_EIN = reader.ReadLine.Trim
                    S = SATZ_EIN.ToLower
                    While ende
                        If S.IndexOf("[end]") >= 0 Then
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(0, S.IndexOf("[end]"))
                            Exit While
                        End If
                        If aus_kt_ = "" Then
                            aus_kt_ = SATZ_EIN
                        Else
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN
                        End If
                        SATZ_EIN = reader.ReadLine.Trim
                        S = SATZ_EIN.ToLower
                    End While
                End If

                'Kurztext-nicht mehr als 255 Zeichen lang sein Kz. 1002
                L = aus_kt_.Length
                If L > 255 Then
                    aus_kt_ = aus_kt_.Substring(0, 254)
                End If
                aus_kt_ = aus_kt_.Trim()
            End If

            ' Same extraction with the 5-character tag [bez], so the cut starts at E + 5 and takes
            ' L - 5 characters.
            If S.IndexOf("[bez]") >= 0 Then
                aus_kt_ = ""

                If S.IndexOf("[end]") >= 0 Then
                    E = S.IndexOf("[bez]")
                    L = S.IndexOf("[end]")
                    aus_kt_ = SATZ_EIN.Substring(E + 5, L - 5).Trim()
                Else
                    E = S.IndexOf("[bez]")
                    L = S.Length
                    If L > E + 5 Then aus_kt_ = SATZ_EIN.Substring(E + 5, L - 5).Trim()
                    SATZ_EIN = reader.ReadLine.Trim
                    S = SATZ_EIN.ToLower
                    While ende
                        If S.IndexOf("[end]") >= 0 Then
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(0, S.IndexOf("[end]"))
                            Exit While
                        End If
                        If aus_kt_ = "" Then
                            aus_kt_ = SATZ_EIN
                        Else
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN
                        End If
                        SATZ_EIN = reader.ReadLine.Trim
                        S = SATZ_EIN.ToLower
                    End While
                End If

                'Kurztext-nicht mehr als 255 Zeichen lang sein Kz. 1002
                L = aus_kt_.Length
                If L > 255 Then
                    aus_kt_ = aus_kt_.Substring(0, 254)
                End If
                aus_kt_ = aus_kt_.Trim()
            End If

            ' Same extraction with the 7-character tag [beztx], so the cut starts at E + 7 and
            ' takes L - 7 characters.
            If S.IndexOf("[beztx]") >= 0 Then
                aus_kt_ = ""

                If S.IndexOf("[end]") >= 0 Then
                    E = S.IndexOf("[beztx]")
                    L = S.IndexOf("[end]")
                    aus_kt_ = SATZ_EIN.Substring(E + 7, L - 7).Trim()
                Else
                    E = S.IndexOf("[beztx]")
                    L = S.Length
                    If L > E + 7 Then aus_kt_ = SATZ_EIN.Substring(E + 7, L - 7).Trim()
                    SATZ_EIN = reader.ReadLine.Trim
                    S = SATZ_EIN.ToLower
                    While ende
                        If S.IndexOf("[end]") >= 0 Then
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(0, S.IndexOf("[end]"))
                            Exit While
                        End If
                        If aus_kt_ = "" Then
                            aus_kt_ = SATZ_EIN
                        Else
                            aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN
                        End If
                        SATZ_EIN = reader.ReadLine.Trim
                        S = SATZ_EIN.ToLower
                    End While
                End If

                'Kurztext-nicht mehr als 255 Zeichen lang sein Kz. 1002
                L = aus_kt_.Length
                If L > 255 Then
                    aus_kt_ = aus_kt_.Substring(0, 254)
                End If
                aus_kt_ = aus_kt_.Trim()
            End If

            ' End of file inside the long text ends the loop through the catch; the result is
            ' trimmed but not limited in length.
            If S.IndexOf("[langtext]") >= 0 Then
                aus_lt_ = ""

                If S.IndexOf("[end]") >= 0 Then
                    E = S.IndexOf("[langtext]")
                    L = S.IndexOf("[end]")
                    aus_lt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                Else
                    E = S.IndexOf("[langtext]")
                    L = S.Length
                    If L > E + 10 Then aus_lt_ = SATZ_EIN.Substring(E + 10, L - 10).Trim()
                    SATZ_EIN = reader.ReadLine.Trim
                    S = SATZ_EIN.ToLower
                    While ende
                        If S.IndexOf("[end]") >= 0 Then
                            aus_lt_ = aus_lt_ & vbCrLf & SATZ_EIN.Substring(0, S.IndexOf("[end]"))
                            Exit While
                        End If
                        If aus_lt_ = "" Then
                            aus_lt_ = SATZ_EIN
                        Else
                            aus_lt_ = aus_lt_ & vbCrLf & SATZ_EIN
                        End If
                        Try
                            SATZ_EIN = reader.ReadLine.Trim
                            S = SATZ_EIN.ToLower
                        Catch ex As Exception
                            Exit While
                        End Try

                    End While
                End If
                aus_lt_ = aus_lt_.Trim()
            End If

        End While

        ' An RTF short text is reduced to plain text. If "{\rtf" starts after position 0, only the
        ' text before it is kept; at position 0 the string goes through RTF_BOX; if that throws,
        ' the short text is cut to 50 characters.
        If aus_kt_.IndexOf("{\rtf") >= 0 Then
            L = aus_kt_.Length
            Try
                If aus_kt_.IndexOf("{\rtf") > 0 Then
                    L = aus_kt_.IndexOf("{\rtf")
                    aus_kt_ = aus_kt_.Substring(0, L)
                Else
                    RTF_BOX.Rtf = aus_kt_.Substring(E, L)
                    aus_kt_ = RTF_BOX.Text.Trim()
                End If
            Catch ex As Exception
                If aus_kt_.Length > 50 Then aus_kt_ = aus_kt_.Substring(0, 50)
            End Try
        End If


        aus_rtf = Nothing

        ' aus_rtf keeps the RTF while aus_lt_ becomes its plain text; if Substring(E, L) is out of
        ' range or rejected, the whole string is loaded instead.
        If Not aus_lt_.IndexOf("{\rtf") < 0 Then

            aus_rtf = aus_lt_
            L = aus_lt_.Length
            Try
                RTF_BOX.Rtf = aus_lt_.Substring(E, L)
                aus_lt_ = RTF_BOX.Text.Trim
            Catch ex As Exception
                RTF_BOX.Rtf = aus_lt_
                aus_lt_ = RTF_BOX.Text.Trim
            End Try
            ' aus_rtf is replaced by the RTF that RTF_BOX emits after loading, not the text read
            ' from the file.
            aus_rtf = RTF_BOX.Rtf

        End If
        If CB_RTF.Checked Then
            RichTextBox.Rtf = aus_rtf
            aus_rtf = RichTextBox.Text
        End If

        ' A type 11 row holds the five stage numbers, short text, plain long text and RTF.
        GAEB_EIN.Rows.Add("11", v_st5, v_st4, v_st3, v_st2, v_st1, "", "", "", "", "", aus_kt_, aus_lt_, aus_rtf, "", "")

        S = SATZ_EIN.ToLower
        ' The position marker line has already been consumed here, so the caller's next ReadLine
        ' would skip it; the position block is therefore read directly.
        If S.IndexOf("#begin[position]") >= 0 Then
            L_GAEB2000_21(reader)
        End If

    End Sub

End Class
