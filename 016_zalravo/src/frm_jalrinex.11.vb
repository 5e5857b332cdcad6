' Normalises values read from an XML document into the form's shared state. phase_789_text runs
' when an element opens: it stores the element name in element_last, switches the phase and text
' flags, and flushes finished texts. wert_789_text then uses element_last to route that element's
' attribute and text values into the pre-text, short-text, long-text, note and owner/bidder
' StringBuilders. oz_pos_bilden and oz_pos_neu turn level numbers, position and index into the
' fixed-width key OZ_PK, and pos_art_suchen maps position-type codes onto the short code list.
' rtf_umsetzen and its helpers split "name:value;" style strings and look the pairs up in the ini
' file's [rtf] section.
Imports System.IO
Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalises a position-type code in place through the ByRef argument. An empty or
    ''' single-space code becomes the default pos_pa_kurz. A known short code is kept, and a long
    ''' code is replaced by its short counterpart. Any other code sets pos_art_fehlt, is counted and
    ''' is recorded in pos_arten_fehlen.
    ''' </summary>
    Public Function pos_art_suchen(ByRef _pos_art As String) As Boolean
        ' In VB a Nothing string compares equal to "", so a missing code also takes the default.
        If _pos_art = "" Or _pos_art = " " Then
            _pos_art = pos_pa_kurz
        Else
            ' Only non-blank codes are counted here, whether or not they turn out to be known.
            pos_art_anz += 1
            ' A known short code stays as it is; a long code is mapped to the short code at the
            ' same index, so pa_kurz and pa_jalrinex must stay parallel.
            If Array.IndexOf(pa_kurz, _pos_art) > -1 Then
            Else
                If Array.IndexOf(pa_jalrinex, _pos_art) > -1 Then
                    _pos_art = pa_kurz(Array.IndexOf(pa_jalrinex, _pos_art))
                Else
                    ' An unknown code sets the shared flag and adds to the count on every
                    ' occurrence, not only the first one.
                    pos_art_fehlt = True
                    positionen_mit_posart_fehlt += 1
                    Try
                        ' frm_posart is shown only the first time a given unknown code appears.
                        ' Later occurrences of the same code skip the dialog.
                        If Array.IndexOf(pos_arten_fehlen, _pos_art) = -1 Then
                            frm_posart.ShowDialog()

                        End If
                        ' ReDim to an upper bound equal to the current Length grows the array by
                        ' exactly one slot, for example from 2 to 3 elements. The code is appended
                        ' on every occurrence, so the array can hold duplicates.
                        ReDim Preserve pos_arten_fehlen(pos_arten_fehlen.Length)
                        pos_arten_fehlen(pos_arten_fehlen.Length - 1) = _pos_art
                    Catch x As Exception
                        ' If showing the dialog or extending the list throws, a code that is not
                        ' yet listed is signalled with ten beeps instead. Any second failure is
                        ' discarded by the inner Catch.
                        Try
                            If Array.IndexOf(pos_arten_fehlen, _pos_art) = -1 Then
                                Dim i As Integer = 1
                                Do While i <= 10
                                    Beep()
                                    i = i + 1
                                Loop
                            End If
                        Catch y As Exception

                        End Try


                    End Try

                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Normalises up to five level numbers, the position and the index to fixed widths and writes
    ''' them back through ByRef. It shows the dotted ordinal number in tb_oz and then overwrites
    ''' OZ_PK with the colon-separated key. When _grid is True, each non-blank part is also passed
    ''' to grid_laden, with element_last naming the part.
    ''' </summary>
    Public Function oz_pos_bilden(ByVal _grid As Boolean, ByRef _stufe5 As String, ByRef _stufe4 As String, ByRef _stufe3 As String, ByRef _stufe2 As String, ByRef _stufe1 As String, ByRef _position As String, ByRef _index As String) As Boolean
        Dim elem_last As String
        Dim _Laenge As Integer
        ' A level is filled only if its number is below stufen. For example, stufen = 3 fills
        ' stufe2 and stufe1, and stufe5, stufe4 and stufe3 are forced to three blanks.
        If stufen > 5 Then
            If _stufe5 = "" Then
                _stufe5 = "   "
            Else
                ' grid_laden receives the raw level value before the leading zeros are stripped,
                ' while element_last tells it which level this is.
                If _grid = True Then
                    element_last = "Stufe5"
                    grid_laden(_stufe5)
                End If
                Try
                    ' "{0,1:d1}" on the integer drops leading zeros, so "007" becomes "7". If CInt
                    ' cannot convert the value, the Catch leaves the text unchanged.
                    _stufe5 = String.Format("{0,1:d1}", CInt(_stufe5))
                Catch ex As Exception

                End Try

                ' Right-aligns the value in three characters, so "7" becomes "  7". Values longer
                ' than three characters are kept as they are.
                If _stufe5.Length < 3 Then
                    _stufe5 = Space(3 - _stufe5.Length) & _stufe5
                End If


            End If
        Else
            ' Because the parameters are ByRef, an unused level overwrites whatever value the
            ' caller passed with blanks.
            _stufe5 = "   "
        End If

        If stufen > 4 Then
            If _stufe4 = "" Then
                _stufe4 = "   "
            Else
                If _grid = True Then
                    element_last = "Stufe4"
                    grid_laden(_stufe4)
                End If
                Try
                    _stufe4 = String.Format("{0,1:d1}", CInt(_stufe4))
                Catch ex As Exception

                End Try

                If _stufe4.Length < 3 Then
                    _stufe4 = Space(3 - _stufe4.Length) & _stufe4
                End If

            End If
        Else
            _stufe4 = "   "
        End If

        If stufen > 3 Then
            If _stufe3 = "" Then
                _stufe3 = "   "
            Else
                If _grid = True Then
                    element_last = "Stufe3"
                    grid_laden(_stufe3)
                End If

                Try
                    _stufe3 = String.Format("{0,1:d1}", CInt(_stufe3))
                Catch ex As Exception

                End Try

                If _stufe3.Length < 3 Then
                    _stufe3 = Space(3 - _stufe3.Length) & _stufe3
                End If

            End If
        Else
            _stufe3 = "   "
        End If

        If stufen > 2 Then
            If _stufe2 = "" Then
                _stufe2 = "   "
            Else
                If _grid = True Then
                    element_last = "Stufe2"
                    grid_laden(_stufe2)
                End If
                Try
                    _stufe2 = String.Format("{0,1:d1}", CInt(_stufe2))
                Catch ex As Exception

                End Try
                If _stufe2.Length < 3 Then
                    _stufe2 = Space(3 - _stufe2.Length) & _stufe2
                End If

            End If
        Else
            _stufe2 = "   "

        End If

        If stufen > 1 Then
            If _stufe1 = "" Then
                _stufe1 = "   "
            Else
                If _grid = True Then
                    element_last = "Stufe1"
                    grid_laden(_stufe1)
                End If
                Try
                    _stufe1 = String.Format("{0,1:d1}", CInt(_stufe1))
                Catch ex As Exception

                End Try

                If _stufe1.Length < 3 Then
                    _stufe1 = Space(3 - _stufe1.Length) & _stufe1
                End If

            End If
        Else
            _stufe1 = "   "

        End If

        ' Comparing with vbNullString matches both Nothing and "".
        If _position = vbNullString Then
            _position = "        "
        Else
            _position = RTrim(_position)
            _Laenge = _position.Length
            Select Case _Laenge
                ' A value made only of spaces is empty after RTrim and becomes eight blanks, like
                ' a missing position.
                Case Is = 0
                    _position = "        "
                Case Else
                    Try
                        _position = String.Format("{0,1:d1}", CInt(_position))
                    Catch ex As Exception

                    End Try

                    ' Right-aligns the position in eight characters, so "0010" becomes "10" and
                    ' then six blanks followed by "10".
                    If _position.Length < 8 Then
                        _position = Space(8 - _position.Length) & _position
                    End If

                    ' Unlike the levels, the grid receives the already formatted position.
                    ' element_last is saved and restored so that the current level context
                    ' survives the temporary "Item" name.
                    If _grid = True Then
                        elem_last = element_last
                        element_last = "Item"
                        grid_laden(_position)
                        element_last = elem_last
                    End If
            End Select
        End If
        If _index = vbNullString Then
            _index = "   "
        Else
            _index = RTrim(_index)
            _Laenge = _index.Length
            Select Case _Laenge
                Case Is = 0
                    _index = "   "
                ' An index of one or two characters is left-aligned and padded on the right, so
                ' "a" becomes "a" plus two blanks. An index of three or more characters is kept
                ' after RTrim and is not sent to the grid.
                Case Is < 3
                    If _grid = True Then
                        elem_last = element_last
                        element_last = "INDEX"
                        grid_laden(_index)
                        element_last = elem_last
                    End If
                    _index = _index & Space(3 - _index.Length)
            End Select
        End If

        ' By this point _index holds at least three characters, so the display string always
        ' starts fresh from position and index. Non-blank levels are then prepended from stufe1 up
        ' to stufe5.
        If _index <> "" Then
            OZ_PK = _position & "." & _index
        End If

        If _stufe1 <> "   " Then
            OZ_PK = _stufe1 & "." & OZ_PK
        End If

        If _stufe2 <> "   " Then
            OZ_PK = _stufe2 & "." & OZ_PK
        End If

        If _stufe3 <> "   " Then
            OZ_PK = _stufe3 & "." & OZ_PK
        End If

        If _stufe4 <> "   " Then
            OZ_PK = _stufe4 & "." & OZ_PK
        End If

        If _stufe5 <> "   " Then
            OZ_PK = _stufe5 & "." & OZ_PK
        End If

        tb_oz.BackColor = Color.Yellow
        ' With stufen = 3, stufe2 "1", stufe1 "02", position "0010" and an empty index, OZ_PK is "
        ' 1.  2.      10.   " and the box shows "1.2.10.".
        tb_oz.Text = Replace(OZ_PK, " ", "")
        do_events(100)

        ' The final key always has seven fields, including blank ones, separated by colons. The
        ' example above gives "   :   :   :  1:  2:      10:   ".
        OZ_PK = _stufe5 & ":" & _stufe4 & ":" & _stufe3 & ":" & _stufe2 & ":" & _stufe1 & ":" & _position & ":" & _index
        If _grid = True Then
            ' Remembers the grid row that belongs to this ordinal number.
            zeile_oz = Zeile
        End If
        Return True

    End Function
    ''' <summary>
    ''' Applies the same width and leading-zero rules as oz_pos_bilden without touching the grid or
    ''' tb_oz. The parameters are ByVal, so the only result is the colon-separated key in OZ_PK.
    ''' </summary>
    Public Function oz_pos_neu(ByVal _stufe5 As String, ByVal _stufe4 As String, ByVal _stufe3 As String, ByVal _stufe2 As String, ByVal _stufe1 As String, ByVal _position As String, ByVal _index As String) As Boolean
        Dim _Laenge As Integer
        If stufen > 5 Then
            If _stufe5 = "" Then
                _stufe5 = "   "
            Else
                Try
                    _stufe5 = String.Format("{0,1:d1}", CInt(_stufe5))
                Catch ex As Exception

                End Try
                If _stufe5.Length < 3 Then
                    _stufe5 = Space(3 - _stufe5.Length) & _stufe5
                End If

            End If
        Else
            _stufe5 = "   "
        End If

        If stufen > 4 Then
            If _stufe4 = "" Then
                _stufe4 = "   "
            Else
                Try
                    _stufe4 = String.Format("{0,1:d1}", CInt(_stufe4))
                Catch ex As Exception

                End Try

                If _stufe4.Length < 3 Then
                    _stufe4 = Space(3 - _stufe4.Length) & _stufe4
                End If
            End If
        Else
            _stufe4 = "   "
        End If

        If stufen > 3 Then
            If _stufe3 = "" Then
                _stufe3 = "   "
            Else
                Try
                    _stufe3 = String.Format("{0,1:d1}", CInt(_stufe3))
                Catch ex As Exception

                End Try

                If _stufe3.Length < 3 Then
                    _stufe3 = Space(3 - _stufe3.Length) & _stufe3
                End If

            End If
        Else
            _stufe3 = "   "
        End If

        If stufen > 2 Then
            If _stufe2 = "" Then
                _stufe2 = "   "
            Else
                Try
                    _stufe2 = String.Format("{0,1:d1}", CInt(_stufe2))
                Catch ex As Exception

                End Try

                If _stufe2.Length < 3 Then
                    _stufe2 = Space(3 - _stufe2.Length) & _stufe2
                End If

            End If
        Else
            _stufe2 = "   "
        End If

        If stufen > 1 Then
            If _stufe1 = "" Then
                _stufe1 = "   "
            Else
                Try
                    _stufe1 = String.Format("{0,1:d1}", CInt(_stufe1))
                Catch ex As Exception

                End Try

                If _stufe1.Length < 3 Then
                    _stufe1 = Space(3 - _stufe1.Length) & _stufe1
                End If

            End If
        Else
            _stufe1 = "   "
        End If

        If _position = vbNullString Then
            _position = "        "
        Else
            _position = RTrim(_position)
            _Laenge = _position.Length
            Select Case _Laenge
                Case Is = 0
                    _position = "        "
                Case Else
                    Try
                        _position = String.Format("{0,1:d1}", CInt(_position))
                    Catch ex As Exception

                    End Try

                    If _position.Length < 8 Then
                        _position = Space(8 - _position.Length) & _position
                    End If
            End Select
        End If
        If _index = vbNullString Then
            _index = "   "
        Else
            _index = RTrim(_index)
            _Laenge = _index.Length
            Select Case _Laenge
                Case Is = 0
                    _index = "   "
                Case Is < 3
                    _index = _index & Space(3 - _index.Length)
            End Select
        End If

        OZ_PK = _stufe5 & ":" & _stufe4 & ":" & _stufe3 & ":" & _stufe2 & ":" & _stufe1 & ":" & _position & ":" & _index
        Return True
    End Function
    ''' <summary>
    ''' Handles an opening element. It records the element name in element_last for wert_789_text
    ''' and changes phase through ByRef, saving the previous phase in phase_alt where it switches.
    ''' It also sets the text-kind flags (vortext, kurztext, langtext, hinweis). It returns False
    ''' only when kabpos_write or stufen_schreiben fails; for BoQBody it returns whatever stufe_text
    ''' returns.
    ''' </summary>
    Public Function phase_789_text(ByRef phase As Integer, ByVal element As String, ByVal wert As String) As Boolean
        ' The trace goes to the VB file number 2, which must already be open when deb or
        ' deb_phaseVORTEXT is set.
        If deb Or deb_phaseVORTEXT Then
            Write(2, ("Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & "Text :" & element & ">" & vbNewLine))
        End If
        Select Case element
            Case "NotApplBoQ"
                ' Clearing element_last makes wert_789_text ignore the values that follow.
                element_last = ""
                Return True
            ' Irrelevante Elemente

            Case "Description", "Descript"
                element_last = element.ToString
                Return True

            Case "CompleteText"
                element_last = element.ToString
                Return True

            Case "DetailTxt"
                element_last = element.ToString
                ' Detail text counts as pre-text in phase 9. Otherwise it becomes note text if a
                ' note was found, or long text if not. In every case the short-text flag is
                ' switched off.
                If phase = 9 Then
                    vortext = True
                    langtext = False
                Else
                    If hinweis_gefunden = True Then
                        hinweis = True
                        langtext = False
                        vortext = False
                    Else
                        langtext = True
                        vortext = False
                    End If
                End If

                kurztext = False
                Return True

            Case "Text"
                element_last = element.ToString
                Return True

            Case "AddText"
                element_last = element.ToString
                phase_alt = phase
                ' Switches to phase 10 and keeps the previous phase in phase_alt.
                phase = 10
                Return True

            Case "span", "div", "p"
                ' element_last is set for p as well, but wert_789_text routes text only for span
                ' and div, so values under p fall into its Case Else.
                element_last = element.ToString
                Return True

            '*********************************************************************************
            'Item und Stufen
            '*********************************************************************************
            Case "OutlineText"
                element_last = element.ToString
                kurztext = True
                langtext = False
                Return True

            Case "Table"
                ' element_last is left unchanged here, so later values still go to the previous
                ' text element.
                Return True
                'Zurücknehmen, weil Tabelle nur alle Zeilen anreißt

            Case "BoQCtgy"
                ' A new category first flushes any pending note texts and resets the note state.
                ' It then records a positive depth in tiefe.
                If hinweis_gefunden = True Then
                    texte_grid()
                End If
                hinweis_gefunden = False
                If depth > 0 Then
                    tiefe = depth
                End If
                ' A position that is still pending is written before the category opens. Texts are
                ' flushed first unless ohne_pos is set, and a failed kabpos_write stops processing
                ' with False.
                If kabpos_schreiben = True Then
                    kabpos_schreiben = False
                    If ohne_pos = False Then
                        texte_grid()
                    End If
                    If Not kabpos_write(stufe5, stufe4, stufe3, stufe2, stufe1, position, index) Then
                        Return False
                    End If

                End If

                'stufenweise aufziehen
                phase_alt = phase
                phase = 5
                element_last = element.ToString
                Return True

            Case "BoQBody"
                Return stufe_text()


            '********************************************************************************
            'Kurztext / Wenn Kurztext nochmal kommt, dann ist es LangText!
            '****************************************************************************************

            Case "TextComplement"
                ' Remembers which text kind was active when the complement began, so that
                ' ComplTail can switch it back on. This case then falls through to the final
                ' Return True.
                If kurztext = True Then
                    r_kt = True
                End If
                If langtext = True Then
                    r_lt = True
                End If
                element_last = element.ToString
            Case "ComplTail"
                ' Only switches the flags on again; element_last and the remembered r_kt and r_lt
                ' stay as they are.
                If r_kt = True Then
                    kurztext = True
                End If
                If r_lt = True Then
                    langtext = True
                End If

            Case "StLNo"

                element_last = element.ToString
                Return True

            Case "Item", "MarkupItem"

                ' A new item discards collected note text and flushes the texts of the previous
                ' element unless ohne_pos is set. It then enters phase 6 with the old phase in
                ' phase_alt, which wert_789_text uses to send short text to the position buffer.
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                If ohne_pos = False Then
                    texte_grid()
                End If
                stufen_topdown = False
                phase_alt = phase
                phase = 6
                ' The level headings must be written successfully before stufe_aktuell is reset. A
                ' failure returns False without updating element_last.
                If stufen_schreiben() Then
                    stufe_aktuell = 0
                Else
                    Return False
                End If
                element_last = element.ToString
                Return True

            Case "image"
                element_last = element.ToString
                Return True


            Case Else
                ' Unknown elements clear element_last, so their values are ignored.
                element_last = ""
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Handles an attribute or text value. It decides by element_last, set by the last opening
    ''' element in phase_789_text, rather than by element, which here is the attribute name or
    ''' "#Text". The value can be changed in place by leer_am_ende before it is appended.
    ''' </summary>
    Public Function wert_789_text(ByVal phase As Integer, ByVal element As String, ByRef wert As String) As Boolean
        'Aufbau hier Phase / in folgender Phase
        Dim was As String
        was = element_last
        Select Case was

            '********************************************************************************
            'Kurztext / Wenn Kurztext nochmal kommt, dann ist es LangText!
            '****************************************************************************************

            Case "TextComplement"
                Select Case element
                    ' KIND only ever sets the owner or bidder flags and never clears them.
                    Case "KIND"
                        If wert.ToString = "Owner" Then
                            ownertext = True
                        End If
                        If wert.ToString = "Bidder" Then
                            bietertext = True
                        End If
                    Case "MarkLbL"
                        ' CInt throws on a non-numeric label, and nothing here catches it, so the
                        ' exception reaches the caller.
                        owbt_NR = Math.Abs(CInt(wert))
                End Select

            Case "Remark"
                Return True

            Case "StLNo"
                Select Case element
                    Case "#Text"
                        STLB_NR = wert
                End Select

            Case "span", "div"
                If deb Or deb_phaseVORTEXT Then
                    Write(2, ("Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & "Text :" & wert.ToString & ">" & vbNewLine))
                End If
                ' The flags are independent, so one text piece can be appended to several buffers
                ' at once, for example to both owner/bidder text and long text.
                If ownertext = True Or bietertext = True Then
                    ownerbietertext_vorhanden = True
                    owbt_anz += 1
                    leer_am_ende(wert, owbt_anz)
                    sb_ownerbietertext_texte.Append(wert.ToString)
                End If

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Vortexte
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If vortext = True Then
                    vortext_vorhanden = True
                    vt_anz += 1
                    ' When text_formatieren is False, pieces are joined by the spacing rules of
                    ' leer_am_ende. When it is True, each piece goes on its own line and no space
                    ' handling is done.
                    If Not text_formatieren Then
                        leer_am_ende(wert, vt_anz)
                        sb_vortext_texte.Append(wert.ToString)
                    Else
                        sb_vortext_texte.AppendLine(wert.ToString)
                    End If
                End If
                If kurztext = True Then
                    kurztext_vorhanden = True
                    kt_anz += 1
                    If Not text_formatieren Then
                        leer_am_ende(wert, kt_anz)
                    End If
                    ' Short text counts as position text only when the last phase switch came from
                    ' an Item (phase_alt = 6). Otherwise it is collected as level heading text in
                    ' stufe_kurztext_texte.
                    If phase_alt = 6 And ohne_pos = False Then
                        'stufen und ggf. Positionstexte
                        If Not text_formatieren Then
                            sb_kurztext_texte.Append(wert.ToString)
                        Else
                            sb_kurztext_texte.AppendLine(wert.ToString)
                        End If
                    Else
                        If Not text_formatieren Then
                            stufe_kurztext_texte.Append(wert.ToString)
                        Else
                            stufe_kurztext_texte.AppendLine(wert.ToString)
                        End If
                    End If
                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Langtexte
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If langtext = True And ohne_pos = False Then
                    langtext_vorhanden = True
                    lt_anz += 1
                    If Not text_formatieren Then
                        leer_am_ende(wert, vt_anz)
                        sb_langtext_texte.Append(wert.ToString)
                    Else
                        sb_langtext_texte.AppendLine(wert.ToString)
                    End If

                End If

                ' Note text takes only non-empty pieces and is never passed through leer_am_ende.
                If hinweis_gefunden Then
                    hinweis_vorhanden = True
                    If wert.Length > 0 Then
                        sb_hinweis_texte.Append(wert.ToString)
                    End If
                End If
                Return True

            Case "image"
                ' Image values are handed to chk_image together with the attribute name.
                chk_image(wert, element)

            Case Else
                Return True
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Processes a style value made of "name:value;" pairs. The loop runs until
    ''' rtf_eigenschaft_wert has counted _len down to zero or below, and an empty value returns at
    ''' once.
    ''' </summary>
    Public Function rtf_umsetzen(ByRef _wert As String) As Boolean

        Dim _len As Integer = _wert.Length
        If _len = 0 Then Return True
        If rtf_trace Then
            Write(3, (" rtf: in ZL:" & Zeile & vbTab & "Phase:" & phase & _wert & vbNewLine))
        End If


        While _len > 0
            rtf_eigenschaft_wert(_len, _wert)
        End While
    End Function
    ''' <summary>
    ''' Parses the first "name:value" segment of _wert and, when deb_rtf_umsetzen is set, records
    ''' each new pair and its ini parameter. It then reduces _len by the segment length plus one.
    ''' </summary>
    Public Function rtf_eigenschaft_wert(ByRef _len As Integer, ByRef _wert As String) As Boolean
        Dim _lno As Integer
        Dim _eigenschaft As String
        Dim _werte As String
        Dim _satz As String = ""
        Dim _start_pos As Integer
        Dim _end_pos As Integer
        Dim _neu_laenge As Integer
        _start_pos = _wert.IndexOf(":")
        ' Mid is 1-based, so taking _start_pos characters from position 1 gives exactly the text
        ' before the colon.
        _eigenschaft = Mid(_wert, 1, _start_pos)
        _end_pos = _wert.IndexOf(";")
        ' A last property without its semicolon runs to the end of the value.
        If _end_pos < 0 Then _end_pos = _wert.Length
        ' The value is taken from the character after the colon up to the semicolon. For
        ' "color:red;", _start_pos is 5 and _end_pos is 9, so Mid(_wert, 7, 3) gives "red". Spaces
        ' after the colon are kept.
        _werte = Mid(_wert, _start_pos + 2, _end_pos - _start_pos - 1)
        If deb_rtf_umsetzen Then

            Write(3, (_eigenschaft.ToString & " = " & _werte.ToString & vbNewLine))
            Try
                ' BinarySearch needs a sorted list, and Add appends unsorted at the end, so the
                ' list is sorted again before every search.
                rtf_befehle.Sort()
            Catch x As Exception

            End Try
            ' A negative result means this exact "name = value" pair has not been seen yet, so
            ' each distinct pair is recorded and looked up only once.
            _lno = rtf_befehle.BinarySearch(_eigenschaft.ToString & " = " & _werte.ToString)
            If _lno < 0 Then
                rtf_befehle.Add(_eigenschaft.ToString & " = " & _werte.ToString)
                If rtf_parameter(_eigenschaft, _werte, _satz) Then
                    rtf_para.Add(_satz.ToString)
                End If
            End If
        End If

        ' For "color:red;" with _len 10, _len becomes 10 - 9 - 1 = 0. Without a semicolon,
        ' _end_pos equals the length and _len becomes -1, so the loop in rtf_umsetzen ends either
        ' way.
        _neu_laenge = _len - _end_pos
        _len = _neu_laenge - 1


    End Function
    ''' <summary>
    ''' Looks up the ini key "name_value", for example "color_red", in section [rtf] of
    ''' jalrinex-import.ini. On success it returns True with the entry in _para. A zero count
    ''' returns False, and the pair gets no parameter.
    ''' </summary>
    Public Function rtf_parameter(ByVal _eigenschaft As String, ByRef _werte As String, ByRef _para As String) As Boolean
        If rtf_ok = False Then

            rtf_ok = False
            ' The ini file is expected next to the executable. If it is missing, the user is told,
            ' Application.Exit is requested and the function returns False.
            zalravo_ini_Pfad = Application.StartupPath & "\" & "jalrinex-import.ini"
            If Not File.Exists(zalravo_ini_Pfad) Then
                MessageBox.Show("jalrinex-import.ini fehlt:" & zalravo_ini_Pfad.ToString & " Abbruch")
                Application.Exit()
                Exit Function
            End If

        End If
        Dim _Meldung As String
        _Meldung = " in der jalrinex-import.ini fehlt im Abschnitt [rtf] der Eintrag "
        ' The buffer is created with 1024 characters, but IniLesen is told a size of 200.
        Dim _feldname As String = New String(" "c, 1024)
        Dim _anz As Integer = IniLesen("rtf", _eigenschaft & "_" & _werte, "", _feldname, 200, zalravo_ini_Pfad)

        If _anz = 0 Then
            Return False
        Else
            _para = _feldname
            Return True
        End If
    End Function
    ''' <summary>
    ''' Replaces every "†" in the position with a space, one per recursive call, and returns True
    ''' once none is left. For example, "12†3" becomes "12 3".
    ''' </summary>
    Public Function position_ok(ByRef _position As String) As Boolean
        Dim _str As String
        _str = "†"
        Dim Pos As Integer
        Pos = _position.IndexOf(_str)
        If Pos < 0 Then
            Return True
        End If
        ' The Mid$ statement overwrites one character in place. Its start is 1-based, hence Pos +
        ' 1.
        Mid$(_position, Pos + 1, 1) = " "
        Return position_ok(_position)
    End Function
    ''' <summary>
    ''' Decides the spacing between joined text pieces by changing wert through ByRef. The check
    ''' reads only sb_kurztext_texte, and _anz is not used.
    ''' </summary>
    Public Function leer_am_ende(ByRef wert As String, ByVal _anz As Integer) As Boolean
        Dim umlaute As String = "öäüß"
        ' If the buffer is non-empty but does not end in a space, wert is left unchanged.
        If sb_kurztext_texte.Length > 0 Then
            If sb_kurztext_texte(sb_kurztext_texte.Length - 1) = " " Then
                'macht nur einer vorhanden!
                Dim umlaut As String = Mid(wert, 1, 1)
                ' A piece that starts with ö, ä, ü or ß removes the buffer's trailing space, so
                ' "Gr " followed by "ün" joins to "Grün". An empty wert also takes this branch,
                ' because Contains("") is True. Otherwise a space is added to wert unless it
                ' already ends in one.
                If umlaute.Contains(umlaut) Then
                    'Umlaut!
                    sb_kurztext_texte.Length -= 1
                ElseIf Not Microsoft.VisualBasic.Right(wert.ToString, 1) = " " Then
                    wert = wert & " "
                End If
            End If
        ElseIf Not Microsoft.VisualBasic.Right(wert.ToString, 1) = " " Then
            wert = wert & " "

        End If
    End Function
End Class
