' Reads one category or item of an XML bill of quantities line by line from a shared StreamReader
' and turns it into records of type "11" in GAEB_EIN. Along the way it collects up to four
' position-number parts from RNoPart attributes, short texts from LblTx spans, and long texts from
' Remark, DetailTxt or CompleteText blocks. The method shares its state with the rest of the form
' through fields. SATZ_EIN holds the current line, and NeuenSatzLesen set to "N" makes the next
' read reuse that line. AnzahlStufen, StartXML, FehlstufeXML and AS1 to AS4 carry the level count
' and the outer level numbers from one call to the next. After reading, the numbers are cut back,
' the texts pass through L_GAEB_XML_SZ and L_ANAL, and the first positive value among G_OZST5 to
' G_OZST2 chooses how many level columns each row fills.
Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _satz is the line that opened the element and is only searched for a number here. Every
    ''' later line comes from reader, or from SATZ_EIN when NeuenSatzLesen is "N".
    ''' </summary>
    Private Sub L_GAEB_XML_11(ByRef reader As System.IO.StreamReader, _satz As String)
        ' A and E are reused as start and end indexes for every Substring cut in the method.
        Dim A, E As Integer
        Dim X11_RNoPART_TMP As String = ""
        Dim STUFE1 As String = "" ' Hier wird der Inhalt der Stufe 1 mittels XML gelesen
        Dim X11_KURZTEXT1 As String = ""
        Dim X11_LANGTEXT1 As String = ""
        Dim STUFE2 As String = "" ' Hier wird der Inhalt der Stufe 2 mittels XML gelesen
        Dim X11_KURZTEXT2 As String = ""
        Dim X11_LANGTEXT2 As String = ""
        Dim STUFE3 As String = "" ' Hier wird der Inhalt der Stufe 3 mittels XML gelesen
        Dim X11_KURZTEXT3 As String = ""
        Dim X11_LANGTEXT3 As String = ""
        Dim STUFE4 As String = "" ' Hier wird der Inhalt der Stufe 4 mittels XML gelesen
        Dim X11_KURZTEXT4 As String = ""
        Dim X11_LANGTEXT4 As String = ""
        Dim STUFE5 As String = "" ' Hier wird der Inhalt der Stufe 5 mittels XML gelesen
        Dim X11_KURZTEXT5 As String = ""
        Dim X11_LANGTEXT5 As String = ""
        ' UMERKER is true while inside a LblTx element, so span text is gathered only there. It is
        ' cleared at the next category or item line and at </LblTx>.
        Dim UMERKER As Boolean
        Dim VERAR_KT As Boolean
        Dim AI As Integer

        ' Both searches on _satz look for the lowercase spelling and are case-sensitive, so a
        ' capitalised RNoPart in _satz is not taken here.
        If _satz.IndexOf("rnopart") >= 0 Then
            A = _satz.IndexOf("rnopart=")
            E = _satz.IndexOf(">")
            Try
                ' The cut skips the nine characters of rnopart=" and drops the quote before '>'.
                ' For <Item rnopart="01">, A is 6 and E is 18, so Substring(15, 2) gives "01". A
                ' failed cut is absorbed and leaves the value empty.
                X11_RNoPART_TMP = _satz.Substring(A + 9, E - A - 10)
            Catch ex As Exception
            End Try

            ' All four slots were just initialised empty, so this number always lands in STUFE1.
            If STUFE1 = "" Then
                STUFE1 = X11_RNoPART_TMP
            ElseIf STUFE2 = "" Then
                STUFE2 = X11_RNoPART_TMP
            ElseIf STUFE3 = "" Then
                STUFE3 = X11_RNoPART_TMP
            ElseIf STUFE4 = "" Then
                STUFE4 = X11_RNoPART_TMP
            End If

            ' This counts the level even when the cut failed and the value is empty, unlike the
            ' check further down that counts only non-empty values.
            AnzahlStufen += 1
            MyBase.iBS_SetStatusText("Einlesen Stufe'" & X11_RNoPART_TMP & "' aktiv...")
            ' Refresh repaints the form so the status text is visible while the import keeps the
            ' thread busy.
            Me.Refresh()
        End If
        UMERKER = False
        VERAR_KT = False
        Dim WEITER As Boolean = True
        AI = 0
        ' WEITER is never changed, so this loop and the inner ones end only through Exit Do or
        ' GoTo.
        Do While WEITER
            Try
                ' When NeuenSatzLesen is "N", the line already held in SATZ_EIN is processed again
                ' instead of a new one being read. That line may have been read ahead by this call
                ' or by an earlier step. The flag is then set back to "J" for the following pass.
                If (NeuenSatzLesen = "J") Then
                    SATZ_EIN = reader.ReadLine.Trim
                End If
                NeuenSatzLesen = "J"
            Catch ex As Exception
                ' ReadLine returns Nothing at the end of the stream, and calling Trim on it
                ' throws. Here and at every read below, that exception is what ends reading.
                Exit Do
            End Try

            ' The </Item> line is consumed and ends the element, so the rows are built from
            ' whatever was collected up to here.
            If SATZ_EIN.IndexOf("</Item>") >= 0 Then
                Exit Do
            End If
            ' After <Itemlist> one line is read ahead and NeuenSatzLesen stays "N". This block
            ' always ends the loop at the Exit Do below, so the line it stops on is reused by the
            ' next read instead of being lost.
            If SATZ_EIN.IndexOf("<Itemlist>") >= 0 Then
                Try
                    NeuenSatzLesen = "N"
                    SATZ_EIN = reader.ReadLine.Trim
                Catch ex As Exception
                    Exit Do
                End Try
                aus_lt_ = ""

SUCH_LANGTEXT:          'Auswertung des Langtextes mit Textblöcken
                ' If the line after <Itemlist> is not a Remark, no long text is stored, and the
                ' method still leaves the loop.
                If SATZ_EIN.IndexOf("<Remark") >= 0 Then
                    Dim LOGl As Boolean
                    ' LOGl is true from <OutlineText> on, and those lines are left out of aus_lt_.
                    ' The </OutlineText> line itself is appended, because the flag is cleared
                    ' before the append check.
                    LOGl = False
                    ' The Remark start line is added after what aus_lt_ already holds; aus_lt_
                    ' is a field and is cleared before the first block.
                    aus_lt_ = aus_lt_ + SATZ_EIN + vbCrLf
                    Do While WEITER
                        Try
                            SATZ_EIN = reader.ReadLine.Trim
                            If SATZ_EIN.IndexOf("</Remark>") >= 0 Then
                                ' After </Remark> one more line is read to look for a following
                                ' block. Consecutive Remark blocks are joined with "||" into one
                                ' long text, and the jump restarts the collection with that next
                                ' start line.
                                SATZ_EIN = reader.ReadLine.Trim
                                If SATZ_EIN.IndexOf("<Remark") >= 0 Then
                                    aus_lt_ = aus_lt_ & "||"
                                    GoTo SUCH_LANGTEXT
                                End If
                                ' Without a following Remark, the look-ahead line stays in
                                ' SATZ_EIN, and since NeuenSatzLesen is still "N" it is handled by
                                ' the next read.
                                GoTo LANGTEXT_ENDE
                            End If
                            ' BLÖCKE MIT LANGTEXT ÜBERSPRINGEN
                            If SATZ_EIN.IndexOf("<OutlineText>") >= 0 Then
                                LOGl = True
                            End If
                            If SATZ_EIN.IndexOf("</OutlineText>") >= 0 Then
                                LOGl = False
                            End If
                            If LOGl = False Then
                                ' Lines inside a Remark are concatenated without any separator;
                                ' only the Remark start lines are followed by a line break.
                                aus_lt_ = aus_lt_ & SATZ_EIN
                            End If
                        Catch ex As Exception
                            GoTo LANGTEXT_ENDE
                        End Try
                    Loop

LANGTEXT_ENDE:
                    ' L_ANAL receives the collected text before it is stored in a slot.
                    L_ANAL(aus_lt_)

                    ' Long texts from Remark blocks and from DetailTxt or CompleteText blocks
                    ' share five slots and fill the first empty one in reading order. A sixth text
                    ' is not kept.
                    If X11_LANGTEXT1 = "" Then
                        X11_LANGTEXT1 = aus_lt_
                    ElseIf X11_LANGTEXT2 = "" Then
                        X11_LANGTEXT2 = aus_lt_
                    ElseIf X11_LANGTEXT3 = "" Then
                        X11_LANGTEXT3 = aus_lt_
                    ElseIf X11_LANGTEXT4 = "" Then
                        X11_LANGTEXT4 = aus_lt_
                    ElseIf X11_LANGTEXT5 = "" Then
                        X11_LANGTEXT5 = aus_lt_
                    End If
                End If
                Exit Do
            End If

            ' A category line or an item line inside this element starts a further level. Here the
            ' attribute must be spelled RNoPart= exactly; if it is absent, A is -1 and the value
            ' stays empty.
            If SATZ_EIN.IndexOf("<BoQCtgy ID") >= 0 Or SATZ_EIN.ToLower.IndexOf("<item id=") >= 0 Then
                A = SATZ_EIN.IndexOf("RNoPart=")
                E = SATZ_EIN.IndexOf(">")
                X11_RNoPART_TMP = ""
                Try
                    ' This is the same cut as for _satz: for ID="a" RNoPart="02">, the nine
                    ' characters of RNoPart=" are skipped and the quote before '>' is dropped,
                    ' giving "02".
                    If A >= 0 Then X11_RNoPART_TMP = SATZ_EIN.Substring(A + 9, E - A - 10)
                Catch ex As Exception
                End Try

                ' An empty value leaves its slot empty, so the next number takes that slot, and
                ' AnzahlStufen is not raised for it.
                If STUFE1 = "" Then
                    STUFE1 = X11_RNoPART_TMP
                ElseIf STUFE2 = "" Then
                    STUFE2 = X11_RNoPART_TMP
                ElseIf STUFE3 = "" Then
                    STUFE3 = X11_RNoPART_TMP
                ElseIf STUFE4 = "" Then
                    STUFE4 = X11_RNoPART_TMP
                End If
                If X11_RNoPART_TMP <> "" Then AnzahlStufen += 1
                UMERKER = False
            End If
            ' A label start clears aus_kt_ and enables span collection. The test without '>' also
            ' matches a LblTx tag that carries attributes.
            If SATZ_EIN.IndexOf("<LblTx>") >= 0 Then
                UMERKER = True
                aus_kt_ = ""
            End If
            If SATZ_EIN.IndexOf("<LblTx") >= 0 Then
                UMERKER = True
                aus_kt_ = ""
            End If

            ' Span text is taken only from lines that contain a closing </span>, and only while
            ' inside a label.
            If SATZ_EIN.IndexOf("</span>") >= 0 Then
                If UMERKER Then

                    If SATZ_EIN.IndexOf("<span>") >= 0 Then
                        Try

                            A = SATZ_EIN.IndexOf("<span>")
                            E = SATZ_EIN.IndexOf("</span>")

                            If aus_kt_ = "" Then
                                ' For <span>Erdarbeiten</span>, A is 0 and E is 17, so
                                ' Substring(6, 11) gives "Erdarbeiten". Only this first piece
                                ' passes through GL.GLModule.iBSStr and is trimmed, and a leftover
                                ' seven-character "</span>" is removed from its end.
                                aus_kt_ = GL.GLModule.iBSStr(SATZ_EIN.Substring(A + 6, E - A - 6)).Trim
                                If aus_kt_.IndexOf("</span>") >= 0 Then
                                    aus_kt_ = aus_kt_.Substring(0, aus_kt_.Length - 7)
                                End If
                            Else
                                ' Later pieces are appended after a line break, untrimmed and
                                ' without iBSStr. The line breaks are removed again at </LblTx>,
                                ' so the pieces end up joined directly.
                                aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(A + 6, E - A - 6)
                            End If
                        Catch ex As Exception
                        End Try

                    ElseIf SATZ_EIN.IndexOf("<span") >= 0 Then
                        Try
                            ' A+6 skips only "<span ", so for <span style="x">Text</span> the
                            ' piece is style="x">Text. The cleanup at </LblTx> strips that
                            ' attribute text.
                            A = SATZ_EIN.IndexOf("<span")
                            E = SATZ_EIN.IndexOf("</span>")

                            If aus_kt_ = "" Then
                                aus_kt_ = GL.GLModule.iBSStr(SATZ_EIN.Substring(A + 6, E - A - 6)).Trim
                                If aus_kt_.IndexOf("</span>") >= 0 Then
                                    aus_kt_ = aus_kt_.Substring(0, aus_kt_.Length - 7)
                                End If
                            Else
                                aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(A + 6, E - A - 6)
                            End If
                        Catch ex As Exception
                        End Try

                    ElseIf SATZ_EIN.IndexOf("<span") >= 0 Then

                        Try
                            A = SATZ_EIN.IndexOf(Chr(34) & ">")
                            E = SATZ_EIN.IndexOf("</span>")

                            If aus_kt_ = "" Then
                                aus_kt_ = SATZ_EIN.Substring(A + 2, E - A - 2)
                            Else
                                aus_kt_ = aus_kt_ & vbCrLf & SATZ_EIN.Substring(A + 5, E - 5)
                            End If
                        Catch ex As Exception
                        End Try

                    End If

                End If
            End If

            If SATZ_EIN.IndexOf("</LblTx>") >= 0 Then
                ' Line breaks and control character 20 are removed. The hex forms &#x27;, &#x22;,
                ' &#x3e; and &#x3c; become ', ", > and <; other entity spellings stay as they are.
                SBX.Clear()
                SBX.Append(aus_kt_)
                SBX.Replace(vbCrLf, "")
                SBX.Replace(Chr(20), "")
                SBX.Replace("&#x27;", "'")
                SBX.Replace("&#x22;", Chr(34))
                SBX.Replace("&#x3e;", ">")
                SBX.Replace("&#x3c;", "<")
                SBX.Replace("&#x3c;", "<")
                SBX.Replace("&#x3c;", "<")
                aus_kt_ = SBX.ToString
                Try
                    Dim ANFZ As String = Chr(34)
                    ' The cleanup runs only when a quote followed by '>' is left over from span
                    ' attributes. For style="font-family:Arial;font-size:10pt;">Text the
                    ' replacements leave "">Text, removing the quotes leaves >Text, and the
                    ' leading '>' is then dropped to give Text.
                    If aus_kt_.IndexOf(ANFZ & ">") >= 0 Then
                        SBX.Clear()
                        SBX.Append(aus_kt_)
                        SBX.Replace(":#FFFFFF", "")
                        SBX.Replace("background", "")

                        SBX.Replace(";>", "")
                        SBX.Replace("style=", "")
                        SBX.Replace("font-family", "")
                        SBX.Replace(":Arial;font-size:10pt;", "")
                        SBX.Replace("background:#FFFFFF;>", "")
                        SBX.Replace(Chr(34), "")
                        aus_kt_ = SBX.ToString

                        ' A result shorter than two characters makes this Substring throw. The
                        ' empty Catch absorbs it, so the check for a leading '>' is skipped and
                        ' aus_kt_ stays as it is.
                        If aus_kt_.Substring(0, 2) = ";>" Then
                            aus_kt_ = aus_kt_.Substring(2, aus_kt_.Length - 2)

                        End If
                        If aus_kt_.Substring(0, 1) = ">" Then
                            aus_kt_ = aus_kt_.Substring(1, aus_kt_.Length - 1)
                        End If
                    End If
                Catch ex As Exception
                End Try

                UMERKER = False
                ' Text longer than 255 characters is cut to its first 254, so 300 characters
                ' become 254, while exactly 255 are kept unchanged.
                If aus_kt_.Length > 255 Then
                    aus_kt_ = aus_kt_.Substring(0, 254)
                End If
                ' Short texts fill the first empty of five slots in reading order, and a sixth
                ' label is not kept.
                If X11_KURZTEXT1 = "" Then
                    X11_KURZTEXT1 = aus_kt_
                ElseIf X11_KURZTEXT2 = "" Then
                    X11_KURZTEXT2 = aus_kt_
                ElseIf X11_KURZTEXT3 = "" Then
                    X11_KURZTEXT3 = aus_kt_
                ElseIf X11_KURZTEXT4 = "" Then
                    X11_KURZTEXT4 = aus_kt_
                ElseIf X11_KURZTEXT5 = "" Then
                    X11_KURZTEXT5 = aus_kt_
                End If
            End If

            ' GA XML
            If SATZ_EIN.IndexOf("<DetailTxt>") >= 0 Or SATZ_EIN.IndexOf("<CompleteText>") >= 0 Then
                ' The opening line itself starts the long text, and following lines are joined
                ' with line breaks. The closing tag line is not included, and there is no
                ' look-ahead, so reading continues normally on the next pass.
                aus_lt_ = SATZ_EIN

                Do While WEITER
                    Try
                        SATZ_EIN = reader.ReadLine.Trim
                        If SATZ_EIN.IndexOf("</DetailTxt>") >= 0 Or SATZ_EIN.IndexOf("</CompleteText>") >= 0 Then
                            GoTo LANGTEXTX_ENDE
                        End If

                        aus_lt_ = aus_lt_ & vbCrLf & SATZ_EIN
                    Catch ex As Exception
                        GoTo LANGTEXTX_ENDE
                    End Try
                Loop

LANGTEXTX_ENDE:
                L_ANAL(aus_lt_)

                If X11_LANGTEXT1 = "" Then
                    X11_LANGTEXT1 = aus_lt_
                ElseIf X11_LANGTEXT2 = "" Then
                    X11_LANGTEXT2 = aus_lt_
                ElseIf X11_LANGTEXT3 = "" Then
                    X11_LANGTEXT3 = aus_lt_
                ElseIf X11_LANGTEXT4 = "" Then
                    X11_LANGTEXT4 = aus_lt_
                ElseIf X11_LANGTEXT5 = "" Then
                    X11_LANGTEXT5 = aus_lt_
                End If
            End If

        Loop
        ' All ten text slots, empty ones included, pass through L_GAEB_XML_SZ before the numbers
        ' are cut back and the rows are built.
        L_GAEB_XML_SZ(X11_KURZTEXT1)
        L_GAEB_XML_SZ(X11_KURZTEXT2)
        L_GAEB_XML_SZ(X11_KURZTEXT3)
        L_GAEB_XML_SZ(X11_KURZTEXT4)
        L_GAEB_XML_SZ(X11_KURZTEXT5)

        L_GAEB_XML_SZ(X11_LANGTEXT1)
        L_GAEB_XML_SZ(X11_LANGTEXT2)
        L_GAEB_XML_SZ(X11_LANGTEXT3)
        L_GAEB_XML_SZ(X11_LANGTEXT4)
        L_GAEB_XML_SZ(X11_LANGTEXT5)

        Dim STUFEX As String = ""

        ' All cut-back steps share one Try, so an exception in one of them skips every step after
        ' it.
        Try
            If STUFE5.Length > 0 Then
                Dim K As Integer = STUFE5.Length - 1
                For I As Integer = 0 To K Step 1
                    If STUFE5.Substring(I, 1) = " " Then
                        Exit For
                    End If
                    If STUFE5.Substring(I, 1) >= "0" Or STUFE5.Substring(I, 1) <= "9" Then
                        If STUFEX = "" Then
                            STUFEX = STUFE5.Substring(I, 1)
                        Else
                            STUFEX = STUFEX & STUFE5.Substring(I, 1)
                        End If
                    End If
                Next
                STUFE5 = STUFEX.TrimEnd(Chr(34))
                STUFEX = ""
            End If

            ' Each level value is reduced to its characters before the first space, and trailing
            ' quotes are then trimmed. A cut such as 01" Type="x becomes 01", and then 01.
            If STUFE4.Length > 0 Then
                Dim K As Integer = STUFE4.Length - 1
                For I As Integer = 0 To K Step 1
                    If STUFE4.Substring(I, 1) = " " Then
                        Exit For
                    End If
                    If STUFE4.Substring(I, 1) >= "0" Or STUFE4.Substring(I, 1) <= "9" Then
                        If STUFEX = "" Then
                            STUFEX = STUFE4.Substring(I, 1)
                        Else
                            STUFEX = STUFEX & STUFE4.Substring(I, 1)
                        End If
                    End If
                Next
                STUFE4 = STUFEX.TrimEnd(Chr(34))
                STUFEX = ""
            End If

            If STUFE3.Length > 0 Then
                Dim K As Integer = STUFE3.Length - 1
                For I As Integer = 0 To K Step 1
                    If STUFE3.Substring(I, 1) = " " Then
                        Exit For
                    End If
                    If STUFE3.Substring(I, 1) >= "0" Or STUFE3.Substring(I, 1) <= "9" Then
                        If STUFEX = "" Then
                            STUFEX = STUFE3.Substring(I, 1)
                        Else
                            STUFEX = STUFEX & STUFE3.Substring(I, 1)
                        End If
                    End If
                Next
                STUFE3 = STUFEX.TrimEnd(Chr(34))
                STUFEX = ""
            End If

            If STUFE2.Length > 0 Then
                Dim K As Integer = STUFE2.Length - 1
                For I As Integer = 0 To K Step 1
                    If STUFE2.Substring(I, 1) = " " Then
                        Exit For
                    End If
                    If STUFE2.Substring(I, 1) >= "0" Or STUFE2.Substring(I, 1) <= "9" Then
                        If STUFEX = "" Then
                            STUFEX = STUFE2.Substring(I, 1)
                        Else
                            STUFEX = STUFEX & STUFE2.Substring(I, 1)
                        End If
                    End If
                Next
                STUFE2 = STUFEX.TrimEnd(Chr(34))
                STUFEX = ""
            End If
            If STUFE1.Length > 0 Then
                Dim K As Integer = STUFE1.Length - 1
                For I As Integer = 0 To K Step 1
                    If STUFE1.Substring(I, 1) = " " Then
                        Exit For
                    End If
                    If STUFE1.Substring(I, 1) >= "0" Or STUFE1.Substring(I, 1) <= "9" Then
                        If STUFEX = "" Then
                            STUFEX = STUFE1.Substring(I, 1)
                        Else
                            STUFEX = STUFEX & STUFE1.Substring(I, 1)
                        End If
                    End If
                Next
                STUFE1 = STUFEX.TrimEnd(Chr(34))
                STUFEX = ""
            End If
            ' A leading "span>" in any letter case is removed from the first long text only, and
            ' only if that text is longer than five characters.
            If X11_LANGTEXT1.Length > 5 Then
                Try
                    If X11_LANGTEXT1.Substring(0, 5).ToLower() = "span>" Then
                        STUFEX = X11_LANGTEXT1.Substring(5, X11_LANGTEXT1.Length - 5)
                        X11_LANGTEXT1 = STUFEX
                        STUFEX = ""
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try

        ' Only short texts one to four go to L_ANAL here; the fifth does not.
        Try
            If X11_KURZTEXT1 <> "" Then
                L_ANAL(X11_KURZTEXT1)
            End If
            If X11_KURZTEXT2 <> "" Then L_ANAL(X11_KURZTEXT2)
            If X11_KURZTEXT3 <> "" Then L_ANAL(X11_KURZTEXT3)
            If X11_KURZTEXT4 <> "" Then L_ANAL(X11_KURZTEXT4)
        Catch ex As Exception
        End Try
        ' The first positive value among G_OZST5, G_OZST4, G_OZST3 and G_OZST2 picks the row
        ' scheme. When G_OZST5 is positive, no row is added and AnzahlStufen keeps its count.
        If G_OZST5 > 0 Then
        ElseIf G_OZST4 > 0 Then
            ' While StartXML is set, the first call lays down all outer levels and then clears the
            ' flag. FehlstufeXML is set true when that first call found fewer than four levels.
            If StartXML Then
                If AnzahlStufen = 4 Then
                    AS4 = STUFE1
                    AS3 = STUFE2
                    AS2 = STUFE3
                    AS1 = STUFE4
                    ' In each row, position 0 holds "11", positions 2 to 5 hold the levels from
                    ' outermost AS4 to innermost AS1, and positions 11 and 12 hold the short and
                    ' long text. Each row adds one level, so the rows trace the path down to the
                    ' item.
                    GAEB_EIN.Rows.Add("11", "", AS4, "", "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, "", "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT4, X11_LANGTEXT4, "", "", "")
                    FehlstufeXML = False
                Else
                    AS4 = STUFE1
                    AS3 = STUFE2
                    AS2 = STUFE3
                    GAEB_EIN.Rows.Add("11", "", AS4, "", "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, "", "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    FehlstufeXML = True
                End If
                StartXML = False
            Else

                ' In later calls only as many AS fields as new levels were found are overwritten,
                ' and the rest keep their values from earlier calls. For example, with one level
                ' "05" and FehlstufeXML false, AS1 becomes "05" and one row repeats the earlier
                ' AS4, AS3 and AS2.
                If AnzahlStufen = 1 Then
                    If FehlstufeXML Then
                        AS2 = STUFE1
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    Else
                        AS1 = STUFE1
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    End If
                ElseIf AnzahlStufen = 2 Then
                    If FehlstufeXML Then
                        AS3 = STUFE1
                        AS2 = STUFE2
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    Else
                        AS2 = STUFE1
                        AS1 = STUFE2
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    End If
                ElseIf AnzahlStufen = 3 Then
                    ' When the first number's length differs from G_OZST4, FehlstufeXML is
                    ' cleared, so the three numbers are placed in AS3 to AS1 rather than AS4 to
                    ' AS2.
                    If STUFE1.Length <> G_OZST4 Then
                        FehlstufeXML = False
                    End If
                    If FehlstufeXML Then
                        AS4 = STUFE1
                        AS3 = STUFE2
                        AS2 = STUFE3
                        GAEB_EIN.Rows.Add("11", "", AS4, "", "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, "", "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    Else
                        AS3 = STUFE1
                        AS2 = STUFE2
                        AS1 = STUFE3
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    End If
                ElseIf AnzahlStufen = 4 Then
                    AS4 = STUFE1
                    AS3 = STUFE2
                    AS2 = STUFE3
                    AS1 = STUFE4
                    GAEB_EIN.Rows.Add("11", "", AS4, "", "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, "", "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", AS4, AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT4, X11_LANGTEXT4, "", "", "")
                    FehlstufeXML = False
                End If
            End If
            ' AnzahlStufen is reset for the next element. A count other than one to four adds no
            ' rows in this branch.
            AnzahlStufen = 0
        ElseIf G_OZST3 > 0 Then
            ' This uses the same scheme with three level columns, AS3 to AS1 in positions 3 to 5,
            ' and position 2 left empty.
            If StartXML Then
                If AnzahlStufen > 2 Then
                    AS3 = STUFE1
                    AS2 = STUFE2
                    AS1 = STUFE3
                    GAEB_EIN.Rows.Add("11", "", "", AS3, "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    FehlstufeXML = False
                Else
                    AS3 = STUFE1
                    AS2 = STUFE2
                    GAEB_EIN.Rows.Add("11", "", "", AS3, "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    FehlstufeXML = True
                End If
                StartXML = False
            Else
                ' A count outside one to three adds no rows here, and AnzahlStufen is still reset.
                If AnzahlStufen = 1 Then
                    If FehlstufeXML Then
                        AS2 = STUFE1
                        GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    Else
                        AS1 = STUFE1
                        GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    End If
                ElseIf AnzahlStufen = 2 Then
                    If FehlstufeXML Then
                        AS3 = STUFE1
                        AS2 = STUFE2
                        GAEB_EIN.Rows.Add("11", "", "", AS3, "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    Else
                        AS2 = STUFE1
                        AS1 = STUFE2
                        GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    End If
                ElseIf AnzahlStufen = 3 Then
                    AS3 = STUFE1
                    AS2 = STUFE2
                    AS1 = STUFE3
                    GAEB_EIN.Rows.Add("11", "", "", AS3, "", "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", AS3, AS2, AS1, "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    FehlstufeXML = False
                End If
            End If
            AnzahlStufen = 0
        ElseIf G_OZST2 > 0 Then
            ' When a third number was found, three rows are written: STUFE3 and then STUFE2 in
            ' position 4, and in the last row STUFE1 in position 5. If Rows.Add throws, the
            ' remaining rows, the AS updates and the clearing of StartXML are skipped.
            If STUFE3.Length > 0 Then
                Try
                    GAEB_EIN.Rows.Add("11", "", "", "", STUFE3, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", "", STUFE2, "", "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                    GAEB_EIN.Rows.Add("11", "", "", "", STUFE2, STUFE1, "", "", "", "", "", X11_KURZTEXT3, X11_LANGTEXT3, "", "", "")
                    AS2 = STUFE2
                    AS1 = STUFE1
                    StartXML = False
                Catch ex As Exception

                End Try
                AnzahlStufen = 0

            Else
                ' This uses two level columns, AS2 in position 4 and AS1 in position 5, with the
                ' same StartXML and FehlstufeXML handling as above.
                If StartXML Then
                    If AnzahlStufen > 1 Then
                        AS2 = STUFE1
                        AS1 = STUFE2
                        GAEB_EIN.Rows.Add("11", "", "", "", AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", "", "", AS2, AS1, "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                        FehlstufeXML = False
                    Else
                        AS2 = STUFE1
                        GAEB_EIN.Rows.Add("11", "", "", "", AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        FehlstufeXML = True
                    End If
                    StartXML = False
                Else
                    If AnzahlStufen = 1 Then
                        If FehlstufeXML Then
                            AS2 = STUFE1
                            GAEB_EIN.Rows.Add("11", "", "", "", AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        Else
                            AS1 = STUFE1
                            GAEB_EIN.Rows.Add("11", "", "", "", AS2, AS1, "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        End If
                    ElseIf AnzahlStufen = 2 Then
                        AS2 = STUFE1
                        AS1 = STUFE2
                        GAEB_EIN.Rows.Add("11", "", "", "", AS2, "", "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
                        GAEB_EIN.Rows.Add("11", "", "", "", AS2, AS1, "", "", "", "", "", X11_KURZTEXT2, X11_LANGTEXT2, "", "", "")
                        FehlstufeXML = False
                    End If
                End If
                AnzahlStufen = 0
            End If
        Else
            ' With no G_OZST value positive, one row is written holding only STUFE1, in position
            ' 5.
            AS1 = STUFE1
            GAEB_EIN.Rows.Add("11", "", "", "", "", AS1, "", "", "", "", "", X11_KURZTEXT1, X11_LANGTEXT1, "", "", "")
            AnzahlStufen = 0

        End If
    End Sub
End Class
