' Imports the positions of GAEB 2000 text files into the GAEB_EIN table, and can also pass XML
' files to an external import program. L_GAEB2000_00 reads the LV info block first. It turns the
' declared stage, position and index lengths into the shared widths oz_s5 to oz_s1, oz_po and
' oz_ix. Unless GAEB_84 is set, it also writes them to dtKABPRO and the G_OZ fields. L_GAEB2000_21
' uses those widths to cut each [oz] value into parts while it gathers one position's quantity,
' unit, price, need marker and texts, adding one row per call. Both methods share SATZ_EIN, the
' aus_ fields and the v_ parts with the rest of the class, so the widths must be set before any
' position is read.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports GL
Imports System.Diagnostics
Imports System.Text

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Reads one position from the reader's current place until its #end[position] or
    ''' #end[zuschlposition] line, or until a read fails. Each line is matched in lower case, but
    ''' values are cut from the original line. The collected fields are added as one row to
    ''' GAEB_EIN.
    ''' </summary>
    Private Sub L_GAEB2000_21(ByRef reader As System.IO.StreamReader)

        ' EOF_POS is never set to False here, so every loop in this method ends through Exit
        ' While.
        Dim EOF_POS As Boolean = True                 'Schleifensteuergröße Einlesen bis EOF (#end[Datei])
        Dim f_mengensplit As Boolean = False          'Flag auf '[mengensplit]' im ReadLine
        Dim f_unterbeschr As Boolean = False
        Dim IntPos As Integer = 0
        Dim IntEnde As Integer = 0

        Dim tmpStr As String = ""
        ' All OZ parts start empty, so levels the file's OZ layout does not use go into the row as
        ' "".
        v_st5 = ""
        v_st4 = ""
        v_st3 = ""
        v_st2 = ""
        v_st1 = ""
        v_pos = ""
        v_ind = ""

        ' "NNN" stays the marker unless a [bedarf] or [entf]j line sets another.
        aus_pa_ = "NNN"
        Dim aus_menge As String = ""

        While EOF_POS = True

            Try
                ' At the end of the stream ReadLine returns Nothing and Trim throws; the catch
                ' treats this as the end of the position.
                SATZ_EIN = reader.ReadLine().Trim
                tmpStr = SATZ_EIN.ToLower
            Catch objException As Exception
                Exit While
            End Try

            If tmpStr.IndexOf("#end[position]") >= 0 Then Exit While
            If tmpStr.IndexOf("#end[zuschlposition]") >= 0 Then Exit While

            ' While inside a mengensplit or unterbeschr block, [menge] lines are ignored, so
            ' sub-quantities never overwrite the position's own quantity.
            If tmpStr.IndexOf("#begin[mengensplit]") >= 0 Then f_mengensplit = True
            If tmpStr.IndexOf("#end[mengensplit]") >= 0 Then f_mengensplit = False

            If tmpStr.IndexOf("#begin[unterbeschr]") >= 0 Then f_unterbeschr = True
            If tmpStr.IndexOf("#end[unterbeschr]") >= 0 Then f_unterbeschr = False

            ' The OZ text is cut by fixed widths, starting 4 characters after "[oz]". The highest
            ' stage with a nonzero width picks the branch. Example: widths s2=2, s1=2, po=4, ix=1
            ' and "[oz]01020010a[end]" give v_st2 "01", v_st1 "02", v_pos "0010", v_ind "a", and
            ' OZAktuell "01.02.0010 a".
            If tmpStr.IndexOf("[oz]") >= 0 Then

                IntPos = tmpStr.IndexOf("[oz]")
                IntEnde = tmpStr.IndexOf("[end]")

                If oz_s5 > 0 Then

                    v_st5 = SATZ_EIN.Substring(IntPos + 4, oz_s5)
                    v_st4 = SATZ_EIN.Substring(IntPos + 4 + oz_s5, oz_s4)
                    v_st3 = SATZ_EIN.Substring(IntPos + 4 + oz_s5 + oz_s4, oz_s3)
                    v_st2 = SATZ_EIN.Substring(IntPos + 4 + oz_s5 + oz_s4 + oz_s3, oz_s2)
                    v_st1 = SATZ_EIN.Substring(IntPos + 4 + oz_s5 + oz_s4 + oz_s3 + oz_s2, oz_s1)
                    v_pos = SATZ_EIN.Substring(IntPos + 4 + oz_s5 + oz_s4 + oz_s3 + oz_s2 + oz_s1, oz_po)
                    v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_s5 + oz_s4 + oz_s3 + oz_s2 + oz_s1 + oz_po, oz_ix)

                    ' With no index present, the index cut lands on the "[" of "[end]", which is
                    ' dropped here.
                    If v_ind = "[" Then
                        v_ind = ""
                    End If

                    OZAktuell = v_st5 & "." & v_st4 & "." & v_st3 & "." & v_st2 & "." & v_st1 & "." & v_pos & " " & v_ind

                ElseIf oz_s4 > 0 Then

                    v_st4 = SATZ_EIN.Substring(IntPos + 4, oz_s4)
                    v_st3 = SATZ_EIN.Substring(IntPos + 4 + oz_s4, oz_s3)
                    v_st2 = SATZ_EIN.Substring(IntPos + 4 + oz_s4 + oz_s3, oz_s2)
                    v_st1 = SATZ_EIN.Substring(IntPos + 4 + oz_s4 + oz_s3 + oz_s2, oz_s1)
                    v_pos = SATZ_EIN.Substring(IntPos + 4 + oz_s4 + oz_s3 + oz_s2 + oz_s1, oz_po)
                    v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_s4 + oz_s3 + oz_s2 + oz_s1 + oz_po, oz_ix)

                    If v_ind = "[" Then
                        v_ind = ""
                    End If
                    OZAktuell = v_st4 & "." & v_st3 & "." & v_st2 & "." & v_st1 & "." & v_pos & " " & v_ind
                ElseIf oz_s3 > 0 Then

                    v_st3 = SATZ_EIN.Substring(IntPos + 4, oz_s3)
                    v_st2 = SATZ_EIN.Substring(IntPos + 4 + oz_s3, oz_s2)
                    v_st1 = SATZ_EIN.Substring(IntPos + 4 + oz_s3 + oz_s2, oz_s1)
                    v_pos = SATZ_EIN.Substring(IntPos + 4 + oz_s3 + oz_s2 + oz_s1, oz_po)
                    v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_s3 + oz_s2 + oz_s1 + oz_po, oz_ix)

                    If v_ind = "[" Then
                        v_ind = ""
                    End If
                    OZAktuell = v_st3 & "." & v_st2 & "." & v_st1 & "." & v_pos & " " & v_ind

                ElseIf oz_s2 > 0 Then

                    v_st2 = SATZ_EIN.Substring(IntPos + 4, oz_s2)
                    v_st1 = SATZ_EIN.Substring(IntPos + 4 + oz_s2, oz_s1)
                    v_pos = SATZ_EIN.Substring(IntPos + 4 + oz_s2 + oz_s1, oz_po)
                    v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_s2 + oz_s1 + oz_po, oz_ix)

                    If v_ind = "[" Then
                        v_ind = ""
                    End If
                    OZAktuell = v_st2 & "." & v_st1 & "." & v_pos & " " & v_ind

                ElseIf oz_s1 > 0 Then

                    v_st1 = SATZ_EIN.Substring(IntPos + 4, oz_s1)
                    v_pos = SATZ_EIN.Substring(IntPos + 4 + oz_s1, oz_po)
                    v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_s1 + oz_po, oz_ix)

                    If v_ind = "[" Then
                        v_ind = ""
                    End If

                    ' oz_s1_org is larger only when L_GAEB2000_00 shortened a wider stage 1 to 3.
                    ' The full original width is read, trimmed and cut to 3 characters, and
                    ' position and index are taken after the original width. Example: width 4 and
                    ' "0405" give v_st1 "040". This applies only when stage 1 is the top level.
                    If oz_s1_org > oz_s1 Then ' s.o.

                        v_st1 = iBSStr(SATZ_EIN.Substring(IntPos + 4, oz_s1_org)).Trim

                        If v_st1.Length > 3 Then v_st1 = v_st1.Substring(0, 3)
                        v_pos = SATZ_EIN.Substring(IntPos + 4 + oz_s1_org, oz_po)
                        v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_s1_org + oz_po, oz_ix)

                        If v_ind = "[" Then
                            v_ind = ""
                        End If
                    End If

                    OZAktuell = v_st1 & "." & v_pos & " " & v_ind

                Else

                    v_pos = SATZ_EIN.Substring(IntPos + 4, oz_po)
                    v_ind = SATZ_EIN.Substring(IntPos + 4 + oz_po, oz_ix)

                    If v_ind = "[" Then
                        v_ind = ""
                    End If

                    OZAktuell = v_pos & " " & v_ind
                End If
                ' KAS113_RSHIFT receives ozneu and all seven parts after every [oz] line.
                KAS113.KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)
            End If

            If tmpStr.IndexOf("[menge]") >= 0 Then
                If Not f_mengensplit And Not f_unterbeschr Then

                    IntPos = tmpStr.IndexOf("[menge]")
                    IntEnde = tmpStr.IndexOf("[end]")

                    ' The length IntEnde - 7 matches the text between tag and [end] when the tag
                    ' starts the trimmed line. Example: "[menge]12.5[end]" gives IntPos 0, IntEnde
                    ' 11, text "12.5", then "12,5" before iBSDec.
                    aus_menge = SATZ_EIN.Substring(IntPos + 7, IntEnde - 7)
                    aus_menge = aus_menge.Replace(".", ",")
                    aus_lvm = iBSDec(aus_menge)
                End If
            End If


            If tmpStr.IndexOf("[ep]") >= 0 Then

                IntPos = tmpStr.IndexOf("[ep]")
                IntEnde = tmpStr.IndexOf("[end]")

                aus_ep_ = SATZ_EIN.Substring(IntPos + 4, IntEnde - 4)
                aus_ep_ = aus_ep_.Replace(".", ",")
                ' The price is kept as text with two decimals and at least one integer digit.
                aus_ep_ = iBSDec(aus_ep_).ToString("########0.00")

            End If

            If tmpStr.IndexOf("[me]") >= 0 Then

                IntPos = tmpStr.IndexOf("[me]")
                IntEnde = tmpStr.IndexOf("[end]")

                aus_dim = SATZ_EIN.Substring(IntPos + 4, IntEnde - 4)
                aus_dim = aus_dim.Trim
                ' The two spellings "m˛" and "mł" are mapped to m² and m³. Any unit longer than 4
                ' characters is cut to 4 and trimmed.
                If aus_dim = "m˛" Then aus_dim = "m²"
                If aus_dim = "mł" Then aus_dim = "m³"

                IntEnde = aus_dim.Length
                If IntEnde > 4 Then
                    IntEnde = 4
                    aus_dim = aus_dim.Substring(0, IntEnde)
                    aus_dim = aus_dim.Trim
                End If
            End If

            If tmpStr.IndexOf("[bedarf]") >= 0 Then

                IntPos = tmpStr.IndexOf("[bedarf]")
                IntEnde = tmpStr.IndexOf("[end]")

                aus_pa_ = SATZ_EIN.Substring(IntPos + 8, IntEnde - 8)

                ' A need marker of "E" or "M" is replaced by PA01 or PA02. Any other value is
                ' stored as read.
                If aus_pa_ = "E" Then aus_pa_ = PA01.ToString
                If aus_pa_ = "M" Then aus_pa_ = PA02.ToString

            End If

            ' A line "[entf]j[end]" sets PA07, overriding a [bedarf] value read before it in the
            ' same position.
            If tmpStr.IndexOf("[entf]j[end]") >= 0 Then
                aus_pa_ = PA07.ToString
            End If

            ' A short text ends on the same line or on the first following line containing [end].
            ' Text before the tag on that closing line is appended after a line break.
            If tmpStr.IndexOf("[kurztext]") >= 0 Then

                aus_kt_ = ""

                If tmpStr.IndexOf("[end]") >= 0 Then

                    IntPos = tmpStr.IndexOf("[kurztext]")
                    IntEnde = tmpStr.IndexOf("[end]")

                    aus_kt_ = SATZ_EIN.Substring(IntPos + 10, IntEnde - 10)
                    aus_kt_ = aus_kt_.Trim

                Else

                    IntPos = tmpStr.IndexOf("[kurztext]")
                    IntEnde = tmpStr.Length
                    If IntEnde > IntPos + 10 Then
                        aus_kt_ = SATZ_EIN.Substring(IntPos + 10, IntEnde - 10)
                        aus_kt_ = aus_kt_.Trim
                    End If

                    ' The following lines are read with no catch, so reaching the end of the
                    ' stream inside an open short text throws out of this method.
                    SATZ_EIN = reader.ReadLine().Trim
                    tmpStr = SATZ_EIN.ToLower
                    While EOF_POS = True
                        If tmpStr.IndexOf("[end]") >= 0 Then
                            ' Example: "[kurztext]Wand", "aus Beton", "[end]" give "Wand" +
                            ' newline + "aus Beton" + newline + "" before trimming.
                            aus_kt_ = aus_kt_ & vbNewLine & SATZ_EIN.Substring(0, tmpStr.IndexOf("[end]"))
                            Exit While
                        Else

                            If aus_kt_ = "" Then
                                aus_kt_ = SATZ_EIN
                            Else
                                aus_kt_ = aus_kt_ & vbNewLine & SATZ_EIN
                            End If

                        End If

                        SATZ_EIN = reader.ReadLine().Trim
                        tmpStr = SATZ_EIN.ToLower
                    End While

                End If

                ' suche nach RTF Befehl im Kurztext (anstatt in Lautext)


                Try
                    ' RTF short text is replaced by its plain text via RTF_BOX. Substring(IntPos,
                    ' Length) only succeeds when IntPos is 0; otherwise the exception is swallowed
                    ' and the raw text stays.
                    If aus_kt_.ToLower.IndexOf("{\rtf") >= 0 Then
                        IntEnde = aus_kt_.Length
                        Me.RTF_BOX.Rtf = aus_kt_.Substring(IntPos, IntEnde)
                        aus_kt_ = Me.RTF_BOX.Text.Trim
                    End If

                Catch ex As Exception
                    'nur falls substring Fehler verursacht!
                    'tritt nur auf wenn in kurztext Befehl steht [kurztext]{\rtf ... ohne Ende Befehl!
                End Try

                IntEnde = aus_kt_.Length
                ' Over 255 characters the text is cut to 254. Example: 300 characters become 254.
                If IntEnde > 255 Then
                    aus_kt_ = aus_kt_.Substring(0, 254)
                End If

                aus_kt_ = aus_kt_.Trim
            End If

            ' Long text is gathered like the short text, but its continuation reads are caught, so
            ' the end of the stream simply closes the text.
            If tmpStr.IndexOf("[langtext]") >= 0 Then
                aus_lt_ = ""
                If tmpStr.IndexOf("[end]") >= 0 Then

                    IntPos = tmpStr.IndexOf("[langtext]")
                    IntEnde = tmpStr.IndexOf("[end]")

                    aus_lt_ = SATZ_EIN.Substring(IntPos + 10, IntEnde - 10)
                    aus_lt_ = aus_lt_.Trim

                Else

                    IntPos = tmpStr.IndexOf("[langtext]")
                    IntEnde = tmpStr.Length

                    If IntEnde > IntPos + 10 Then
                        aus_lt_ = SATZ_EIN.Substring(IntPos + 10, IntEnde - 10)
                        aus_lt_ = aus_lt_.Trim
                    End If

                    SATZ_EIN = reader.ReadLine().Trim
                    tmpStr = SATZ_EIN.ToLower
                    While EOF_POS = True
                        If tmpStr.IndexOf("[end]") >= 0 Then
                            aus_lt_ = aus_lt_ & vbNewLine & SATZ_EIN.Substring(0, tmpStr.IndexOf("[end]"))
                            Exit While
                        Else

                            If aus_lt_ = "" Then
                                aus_lt_ = SATZ_EIN
                            Else
                                aus_lt_ = aus_lt_ & vbNewLine & SATZ_EIN
                            End If
                        End If
                        Try
                            SATZ_EIN = reader.ReadLine().Trim
                            tmpStr = SATZ_EIN.ToLower
                        Catch objException As Exception
                            Exit While
                        End Try

                    End While
                End If
                aus_lt_ = aus_lt_.Trim
            End If

        End While
        ' suche nach RTF Befehl im Kurztext (statt in Lautext)

        Try
            ' This second RTF check runs after the loop and is case-sensitive, unlike the one
            ' inside it.
            If aus_kt_.IndexOf("{\rtf") >= 0 Then

                IntEnde = aus_kt_.Length
                Me.RTF_BOX.Rtf = aus_kt_.Substring(IntPos, IntEnde)
                aus_kt_ = Me.RTF_BOX.Text.Trim
            End If
        Catch ex As Exception
            'nur falls substring Fehler verursacht!
        End Try

        ' aus_rtf stays Nothing unless the long text holds RTF. In that case the long text becomes
        ' plain text and aus_rtf keeps the RTF markup as RTF_BOX returns it. This block has no
        ' catch.
        aus_rtf = Nothing

        If aus_lt_.IndexOf("{\rtf") >= 0 Then
            IntEnde = aus_lt_.Length
            Me.RTF_BOX.Rtf = aus_lt_.Substring(IntPos, IntEnde)

            aus_lt_ = Me.RTF_BOX.Text.Trim
            aus_rtf = Me.RTF_BOX.Rtf
        End If
        If aus_pa_ = "" Then aus_pa_ = "1"
        ' With CB_RTF checked, aus_rtf is converted to plain text through RichTextBox before it is
        ' stored.
        If CB_RTF.Checked Then
            Me.RichTextBox.Rtf = aus_rtf
            aus_rtf = Me.RichTextBox.Text
        End If

        ' An empty short text is filled from the long text, up to 255 characters here rather than
        ' 254.
        If iBSStr(aus_kt_).Trim = "" Then
            If aus_lt_.Length > 255 Then
                aus_kt_ = aus_lt_.Substring(0, 255)
            Else
                aus_kt_ = aus_lt_
            End If
        End If

        ' SBX is a shared StringBuilder, so it is cleared first. It removes line breaks and
        ' Chr(20), and decodes the apostrophe, quote, > and < hex entities.
        SBX.Clear()
        SBX.Append(aus_kt_)

        SBX.Replace(vbNewLine, "")
        SBX.Replace(Chr(20), "")
        SBX.Replace("&#x27;", "'")
        SBX.Replace("&#x22;", Chr(34))
        SBX.Replace("&#x3e;", ">")
        SBX.Replace("&#x3c;", "<")
        aus_kt_ = SBX.ToString()


        ' The row's first column is "23" in GAEB_84 mode and "21" otherwise; the other columns are
        ' in the same order in both.
        If GAEB_84 = True Then
            GAEB_EIN.Rows.Add("23", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind, aus_lvm, aus_dim, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep_, "")
        Else

            GAEB_EIN.Rows.Add("21", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind, aus_lvm, aus_dim, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep_, "")

        End If

        ' Only the texts are cleared for the next position. Quantity, unit and price are left as
        ' they are.
        aus_lt_ = ""
        aus_kt_ = ""
        aus_rtf = ""

    End Sub

    ''' <summary>
    ''' Reads the LV info block up to #end[lvinfo] and collects one declared length per stage,
    ''' position and index. It then turns these into the shared OZ widths.
    ''' </summary>
    Private Sub L_GAEB2000_00(ByRef reader As System.IO.StreamReader)

        Dim EOF_POS As Boolean = True                 'Schleifensteuergröße Einlesen bis EOF (#end[Datei])
        Dim IntPos As Integer = 0
        Dim IntEnde As Integer = 0
        Dim OZ_STF5_L As Integer = 0                  'Stufe5 Länge
        Dim OZ_STF4_L As Integer = 0
        Dim OZ_STF3_L As Integer = 0
        Dim OZ_STF2_L As Integer = 0
        Dim OZ_STF1_L As Integer = 0
        Dim OZ_POS_L As Integer = 0
        Dim OZ_IND_L As Integer = 0
        Dim Stufe As Integer = 0                      'Stufe im Einlesevorgang
        Dim f_pos As Integer = 0                      'Flag '[typ]position'
        Dim f_ind As Integer = 0                      'Flag '[typ]index'

        Dim tmpStr As String = ""

        While EOF_POS = True


            SATZ_EIN = reader.ReadLine().Trim

            tmpStr = SATZ_EIN.ToLower

            If tmpStr.IndexOf("#end[lvinfo]") >= 0 Then
                Exit While
            End If

            ' Each lvstufe or los type raises Stufe. A [laenge] line before the position and index
            ' types belongs to the stage counted so far, so STF1 is the outermost stage.
            If tmpStr.IndexOf("[typ]lvstufe") >= 0 Then
                Stufe = Stufe + 1
            End If

            If tmpStr.IndexOf("[typ]los") >= 0 Then
                Stufe = Stufe + 1
            End If

            If tmpStr.IndexOf("[typ]position") >= 0 Then
                f_pos = 1
            End If

            If tmpStr.IndexOf("[typ]index") >= 0 Then
                f_ind = 1
            End If

            ' Unlike L_GAEB2000_21, the length here is measured from the tag to [end], so the tag
            ' may stand anywhere in the line.
            If tmpStr.IndexOf("[laenge]") >= 0 Then

                Try

                    IntPos = tmpStr.IndexOf("[laenge]")
                    IntEnde = tmpStr.IndexOf("[end]")

                    ' The index length ends the block read at once, so any lines after it are not
                    ' read.
                    If f_ind = 1 Then
                        OZ_IND_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                        Exit While
                    End If

                    If f_pos = 1 Then
                        OZ_POS_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                    End If

                    ' Once the position type is seen, later lengths no longer touch the stage
                    ' widths.
                    If f_pos = 0 And f_ind = 0 Then
                        If Stufe = 1 Then
                            OZ_STF1_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                        ElseIf Stufe = 2 Then
                            OZ_STF2_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                        ElseIf Stufe = 3 Then
                            OZ_STF3_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                        ElseIf Stufe = 4 Then
                            OZ_STF4_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                        ElseIf Stufe = 5 Then
                            OZ_STF5_L = iBSInt(SATZ_EIN.Substring(IntPos + 8, IntEnde - IntPos - 8))
                        End If
                    End If
                Catch ex As Exception
                    ' A failed parse only zeroes the stage 1 length, whatever stage the line
                    ' belonged to.
                    OZ_STF1_L = 0 ' Fehler abfangen
                End Try
            End If

        End While

        oz_s5 = 0
        oz_s4 = 0
        oz_s3 = 0
        oz_s2 = 0
        oz_s1 = 0
        oz_po = OZ_POS_L
        oz_ix = OZ_IND_L


        ' The stages are reversed so that oz_s1 is always the innermost stage next to the
        ' position. Example: Stufe 3 with lengths 2, 2, 3 gives oz_s3 2, oz_s2 2, oz_s1 3. With
        ' Stufe 0 or above 5, every stage width stays 0.
        If Stufe = 5 Then
            oz_s5 = OZ_STF1_L
            oz_s4 = OZ_STF2_L
            oz_s3 = OZ_STF3_L
            oz_s2 = OZ_STF4_L
            oz_s1 = OZ_STF5_L
        ElseIf Stufe = 4 Then
            oz_s4 = OZ_STF1_L
            oz_s3 = OZ_STF2_L
            oz_s2 = OZ_STF3_L
            oz_s1 = OZ_STF4_L
        ElseIf Stufe = 3 Then
            oz_s3 = OZ_STF1_L
            oz_s2 = OZ_STF2_L
            oz_s1 = OZ_STF3_L
        ElseIf Stufe = 2 Then
            oz_s2 = OZ_STF1_L
            oz_s1 = OZ_STF2_L
        ElseIf Stufe = 1 Then
            oz_s1 = OZ_STF1_L
        End If

        ' Widths are capped at 8 for the position and 3 for each stage, with a message for each
        ' cap.
        If oz_po > 8 Then
            MessageBox.Show("Die Stellenanzahl der Position '" & oz_po & "' ist zu lang und wird auf 8 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

            oz_po = 8

        End If

        If oz_s1 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 1 '" & oz_s1 & "' ist zu lang und wird auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Only stage 1 keeps its original width, in oz_s1_org, for the wider read in
            ' L_GAEB2000_21.
            oz_s1_org = oz_s1
            oz_s1 = 3

            ' ...lasse jedoch 4-stellige Bereiche noch zu für Erweiterungs-LVs wie z.B. 0405. für Ergänzungspostionen...
        End If

        If oz_s2 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 2 '" & oz_s2 & "' ist zu lang und wird auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s2 = 3
        End If

        If oz_s3 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 3 '" & oz_s3 & "' ist zu lang und wird auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s3 = 3
        End If

        If oz_s4 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 4 '" & oz_s4 & "' ist zu lang und wird auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s4 = 3
        End If

        If oz_s5 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 5 '" & oz_s5 & "' ist zu lang und wird auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s5 = 3
        End If

        ' In GAEB_84 mode the widths are used only for reading; neither dtKABPRO nor the G_OZ
        ' fields change.
        If GAEB_84 = True Then

            Exit Sub
        End If

        Try

            Try

                ' The widths go into the first project row, L_OZMASKE runs, and then
                ' daKABPRO.Update writes the table back.
                dtKABPRO.Rows(0).Item("OZ_S5_STELLEN") = oz_s5
                dtKABPRO.Rows(0).Item("OZ_S4_STELLEN") = oz_s4
                dtKABPRO.Rows(0).Item("OZ_S3_STELLEN") = oz_s3
                dtKABPRO.Rows(0).Item("OZ_S2_STELLEN") = oz_s2
                dtKABPRO.Rows(0).Item("OZ_S1_STELLEN") = oz_s1
                dtKABPRO.Rows(0).Item("OZ_PO_STELLEN") = oz_po
                dtKABPRO.Rows(0).Item("OZ_IX_STELLEN") = oz_ix
                Call L_OZMASKE()
                daKABPRO.Update(dtKABPRO)


            Catch ex As Exception

                ' On failure the error is logged and the method returns, so the G_OZ fields keep
                ' their previous values.
                Dim ErrorMessage As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try


        Finally

        End Try

        G_OZST5 = oz_s5
        G_OZST4 = oz_s4
        G_OZST3 = oz_s3
        G_OZST2 = oz_s2
        G_OZST1 = oz_s1
        G_OZPOS = oz_po
        G_OZIND = oz_ix

    End Sub

    ''' <summary>
    ''' Hands the XML file to JALRINEX-Import.exe in the program directory.
    ''' </summary>
    Private Sub L_GAEB_XML_HA(ByVal OFD As String)
        Cursor.Current = Cursors.WaitCursor
        Dim command As String = ""

        Dim ProzessName As String = ProgrammVerzeichnis & "\JALRINEX-Import.exe"

        ' Six J/N characters are built: long text from CB_LT, then a fixed "N", a fixed "J",
        ' CB_VB, CB_EPF and a fixed "N". Example: only CB_LT and CB_EPF checked gives "JNJNJN".
        If CB_LT.Checked = True Then
            command = "J"
        Else
            command = "N"
        End If

        command = command & "N" 'Kurztext immer
        command = command & "J" 'Bedarf 
        If CB_VB.Checked = True Then
            command = command & "J"
        Else
            command = command & "N"
        End If
        If CB_EPF.Checked = True Then
            command = command & "J"
        Else
            command = command & "N"
        End If
        command = command & "N" 'Besonderer Text

        Dim c As String = Chr(34)

        Dim p As System.Diagnostics.Process = New System.Diagnostics.Process()

        Try
            p.StartInfo.FileName = ProzessName

            Dim s As String = AppVar.KAIBS_DSN & "|" & AppVar.KAIBS_USER & "|" & AppVar.KAIBS_PWD
            ' Arguments: the quoted file path, PR_FIRMA, the quoted current project, the user, a
            ' colon followed by DSN, user and password joined by "|", and the flags.
            p.StartInfo.Arguments = c & OFD & c & " " & PR_FIRMA & " " & c & PROJEKT_AKT & c & " " & AppVar.BENUTZER & " :" & s & " " & command
            p.Start()
        Catch ex As Exception
            ' Any exception from the start shows the not-found dialog with the password masked,
            ' then is logged. The method returns with the wait cursor still set and the form still
            ' open.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei")
            PutItemID(ASKText, "T1", ProzessName)
            PutItemID(ASKText, "T2", "wurde nicht gefunden.")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Parameteraufruf: :" & AppVar.KAIBS_DSN & "|" & AppVar.KAIBS_USER & "|" & "***")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            ASK()

            Dim ErrorMessage As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Dispose releases only the local Process object; the started program keeps running,
            ' and nothing waits for it.
            p.Dispose()
        End Try


        Cursor.Current = Cursors.Arrow
        ' The form closes right after the start, without waiting for the import.
        Me.Close()
    End Sub

    ''' <summary>
    ''' L_SETZE_VG runs on every click. While einlesen_aktiv is set, a click only clears it and
    ''' leaves the form open.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click

        L_SETZE_VG()

        If einlesen_aktiv = True Then
            einlesen_aktiv = False
            Exit Sub
        End If

        ' Tastatursimulation durchführen
        DollarStatus = -1
        ' DollarStatus is set to -1 before the close. The colour is shown for 100 ms through
        ' Refresh and Sleep, then reset after Close returns.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub

End Class
