' Handles the form's menu and toolbar actions and holds two routines that turn marked-up long text
' into plain text, changing the ByRef string in place. The four link menu items each open the same
' web address, and the info item forwards to the tsm_INFO click. L_ANAL_ALT deletes a fixed list
' of tag and style fragments by literal replacement and then loops to cut the remaining tag spans.
' L_ANAL keeps only the characters outside angle brackets, then decodes entities and tidies the
' spacing. tsb_12_Click fills ASKText, calls ASK and reads DollarStatus before it moves S1 values
' into S2 on the marked rows of the DTANZ grid.
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Forwards to the tsm_INFO item, so both entries run the same handler.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the address with the system's default handler for it; the three handlers below do the
    ''' same.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        System.Diagnostics.Process.Start("http://www.it-service.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        System.Diagnostics.Process.Start("http://www.it-service.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        System.Diagnostics.Process.Start("http://www.it-service.example/")
    End Sub
    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click
        System.Diagnostics.Process.Start("http://www.it-service.example/")
    End Sub
    ''' <summary>
    ''' Each StringBuilder.Replace works on the result of all the earlier ones, so a pattern matches
    ''' only text that the earlier steps left intact. The order of the steps therefore decides what
    ''' remains.
    ''' </summary>
    Private Sub L_ANAL_ALT(ByRef aus_lt_ As String)
        Dim builder As New System.Text.StringBuilder()
        ' text1 is two double quotes followed by '>', and text2 is a single double quote. Both are
        ' used to remove attribute leftovers once the property names are gone.
        Dim text1 As String = Chr(34) + Chr(34) + Chr(62)
        Dim text2 As String = Chr(34)
        Dim posPos As String = ""

        ' blo never changes, so the three Do loops below end only through Exit Do.
        Dim blo As Boolean = True

        builder.Clear()
        builder.Append(aus_lt_)
        builder.Replace(vbCrLf, " ")
        builder.Replace("Text><", "")
        builder.Replace("ComplCaption><", "")
        builder.Replace("</ComplCaption>", "")
        builder.Replace("ComplBody><", "")
        builder.Replace("</ComplBody>", "")
        builder.Replace("ComplTail><", "")
        builder.Replace("</ComplTail>", "")

        builder.Replace("<Text>", "")
        builder.Replace("</Text>", "")

        builder.Replace("<span style=", "")
        builder.Replace("</span><br /><span style=", " ")
        builder.Replace("<DetailTxt>", "")
        builder.Replace("<span>", "")
        builder.Replace("</span>", "")
        builder.Replace("<br />", "")
        builder.Replace("<DetailTxt>", "")
        builder.Replace("<br/>", " ")

        builder.Replace("</TextComplement>", "")
        builder.Replace("text-align:left;", "")
        builder.Replace("text-align:center;", "")
        builder.Replace("text-align:justify;", "")
        builder.Replace("text-decoration:underline;", "")

        builder.Replace("text-indent:-7pt;margin-left:7pt;", "")
        builder.Replace("text-indent:-12pt;margin-left:12pt;", "")
        builder.Replace("text-indent:-14pt;margin-left:14pt;", "")
        builder.Replace("text-indent:-14pt;margin-left:26pt;", "")
        builder.Replace("text-indent:-14pt;margin-left:28pt;", "")
        builder.Replace("text-indent:-18pt;margin-left:18pt;", "")
        builder.Replace("text-indent:-28pt;margin-left:28pt;", "")

        builder.Replace("margin-top:141pt;", "")
        builder.Replace("margin-right:1pt;", "")
        builder.Replace("font-size:10pt", "")

        builder.Replace("font-weight:bold;", "")
        builder.Replace("font-size:11pt;", "")
        builder.Replace("font-size:20pt;", "")
        builder.Replace("font-size:24pt;", "")

        builder.Replace("<ol style=", "")
        builder.Replace("list-style:lower-alpha;", "")
        builder.Replace("<ul style=", "")
        builder.Replace("list-style:disc;", "")
        builder.Replace("<p />", "")
        builder.Replace("<li>", "")
        builder.Replace("</li>", "")
        builder.Replace("</ol>", "")

        ' Removes a quote followed by a semicolon, which is what is left of a style attribute once
        ' its properties have been deleted.
        builder.Replace(text2 + ";", "")
        builder.Replace(Chr(34) + " />", "")
        builder.Replace(text1, "")
        builder.Replace("<AddText>", "")
        builder.Replace("</AddText>", "")

        builder.Replace("<DetailAddspan>", "")
        builder.Replace("</DetailAddspan>", "")
        builder.Replace("<DetailAddText>", "")
        builder.Replace("</DetailAddText>", "")

        builder.Replace("</ComplTail>", "")
        builder.Replace("<p>", "")
        builder.Replace("<p> " + Chr(34), "")
        builder.Replace("</p>", "")
        builder.Replace("<p style=", "")
        builder.Replace("text-align:left;", " ")
        builder.Replace("font-family:", "")
        builder.Replace("Arial;", "")
        builder.Replace("font-size:10pt;color:rgb(0,0,0);", "")

        builder.Replace(text2 + "; color:rgb(0,0,0)" + text2, "")
        builder.Replace("; color:rgb(0,0,0)" + text2 + ">", "")
        builder.Replace("color:rgb(0,0,0);", "")
        builder.Replace(text2 + "; color:rgb(0,0,0)" + text2 + "; color:rgb(0,0,0)" + text2 + ">", "")

        builder.Replace(text2 + "; color:rgb(0,0,0)", "")
        builder.Replace(text2 + ">" + text2 + text2 + ">", "")
        builder.Replace(text2 + text2 + ">", "")
        ' Removes only this one TextComplement opening tag with these exact attribute values.
        ' Other forms of the tag are handled by the loop below.
        builder.Replace("<TextComplement Kind=" + text2 + "Bidder" + text2 + " MarkLbl=" + text2 + "1" + text2 + " Empty=" + text2 + "Yes" + text2 + ">", "")
        builder.Replace("</OutlineAddText>", "")
        builder.Replace("<OutlineAddText>", "")
        builder.Replace("</GAEB>", "")
        builder.Replace(text2 + " " + text2 + ">", "")
        builder.Replace("<ComplTail>", "")
        builder.Replace("<ComplCaption>", "")
        builder.Replace("<ComplBody>", "")

        ' From here on, builder and aus_lt_ hold the same text, which is why each loop exit can
        ' rebuild aus_lt_ from builder.
        aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
        ' Finds the first "<TextComplement", takes the text from there up to the first '>' in the
        ' whole string, and deletes every copy of it. This repeats until no tag is left. Example:
        ' "a<TextComplement X=1>b" has the tag at 1 and '>' at 20, giving Substring(1, 20), and
        ' the result is "ab". If the first '>' comes before the tag, the length is negative,
        ' Substring throws, and the Catch keeps the builder text.
        Do While blo = True
            Try
                If aus_lt_.IndexOf("<TextComplement") < 0 Then
                    aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
                    Exit Do
                End If
                posPos = aus_lt_.Substring(aus_lt_.IndexOf("<TextComplement"), aus_lt_.IndexOf(">") - aus_lt_.IndexOf("<TextComplement") + 1)
                builder.Clear()
                builder.Append(aus_lt_)
                builder.Replace(posPos, "")
                aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
            Catch ex As Exception
                aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
                Exit Do
            End Try
        Loop
        ' Uses the same scheme for "font-size": it cuts from the property to the first '>' in the
        ' string and repeats until none is left or Substring throws.
        Do While blo = True
            Try
                If aus_lt_.IndexOf("font-size") < 0 Then
                    aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
                    Exit Do
                End If
                posPos = aus_lt_.Substring(aus_lt_.IndexOf("font-size"), aus_lt_.IndexOf(">") - aus_lt_.IndexOf("font-size") + 1)
                builder.Clear()
                builder.Append(aus_lt_)
                builder.Replace(posPos, "")
                aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
            Catch ex As Exception
                aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
                Exit Do
            End Try
        Loop
        Do While blo = True
            Try
                If aus_lt_.IndexOf("<Image") < 0 Then
                    aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
                    Exit Do
                End If
                posPos = aus_lt_.Substring(aus_lt_.IndexOf("<Image"), aus_lt_.IndexOf("</Image") - aus_lt_.IndexOf("<Image") + 1)
                builder.Clear()
                builder.Append(aus_lt_)
                builder.Replace(posPos, "")
                aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
            Catch ex As Exception
                aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
                Exit Do
            End Try
        Loop
        ' The loops refresh builder on every pass, so these replacements continue on the cleaned
        ' text.
        builder.Replace("/Image>", "")
        builder.Replace(text2 + ">", "")
        ' This is the only step here that inserts line breaks: each pair of quotes before "/>"
        ' becomes a line break.
        builder.Replace(text2 + text2 + "/>", vbCrLf)
        builder.Replace("<OutlineAddspan>", "")
        builder.Replace("&gt;", "")
        builder.Replace("background:#FFFFFF;", "")
        builder.Replace("margin-top:", "")
        builder.Replace("0pt;margin-bottom:", "")
        builder.Replace("0pt;tab-stops:6.30mm;" + text1 + ">", "")
        builder.Replace("0pt;" + text2 + "/> ", "")
        builder.Replace("<Text textWidth=", "")
        builder.Replace("9cm " + text2 + ";0pt;tab-stops:6.30mm; " + text2, "")
        builder.Replace("font-size:9pt;", "")
        builder.Replace("- " + text2 + "font-size:10;mso-tab-count:1;", "")
        builder.Replace(";0pt;tab-stops:6.30mm; " + text2 + "font-size:10;mso-tab-count:1;", "")
        builder.Replace(";0pt;tab-stops:6.30mm; ", "")
        ' ChrW(160) is the non-breaking space. Six of them with a space, wrapped in quotes, are
        ' removed as one unit.
        builder.Replace(text2 + ChrW(160) + ChrW(160) + ChrW(160) + ChrW(160) + ChrW(160) + ChrW(160) + " " + text2, "")
        builder.Replace(text2 + "/> ", "")
        builder.Replace(text2 + text2, "")
        builder.Replace(" " + text2, "")
        builder.Replace("9cm;0pt;", "")
        builder.Replace("0pt;", "")
        builder.Replace("<TextComplement MarkLbl=" + text2 + "01" + text2, "")
        builder.Replace("Kind=", "")
        builder.Replace(text2 + "Owner" + text2, "")
        builder.Replace("ArtChrIdent=" + text2, "")
        builder.Replace("<ComplTail/>", "")
        builder.Replace("tab-stops:4.90mm;", "")

        builder.Replace("font-size:10;", "")
        builder.Replace("mso-tab-count:1;", "")

        builder.Replace("<TextComplement MarkLbl=" + text2 + "02" + text2, "")
        builder.Replace("tab-stops:4.90mm 29.90mm 44.90mm 59.90mm 74.90mm 89.90mm;", "")
        builder.Replace("tab-stops:4.90mm 12.60mm 25.00mm 37.40mm 49.80mm 62.40mm 74.90mm 87.40mm 99.90mm 112.40mm 124.90mm 137.40mm 149.80mm 162.30mm;", "")
        builder.Replace(";tab-stops:5.00mm;", "")
        ' Rejoins an umlaut or ß that was left wrapped in a quote and a space, for example a
        ' quote, "ä ", quote becomes "ä".
        builder.Replace(text2 + "ä " + text2, "ä")
        builder.Replace(text2 + "ö " + text2, "ö")
        builder.Replace(text2 + "ü " + text2, "ü")
        builder.Replace(text2 + "ß " + text2, "ß")

        builder.Replace(text2 + "Ä " + text2, "Ä")
        builder.Replace(text2 + "Ö " + text2, "Ö")
        builder.Replace(text2 + "Ü " + text2, "Ü")

        builder.Replace("Color:rgb(0,0,0);", "")

        aus_lt_ = GLModule.iBSStr(builder.ToString).Trim
        ' Strips leading quote, '>' and semicolon characters that the removed attributes left at
        ' the start.
        aus_lt_ = aus_lt_.TrimStart(text2 + ">")
        aus_lt_ = aus_lt_.TrimStart(Chr(34))
        aus_lt_ = aus_lt_.TrimStart(Chr(59))
        aus_lt_ = GLModule.iBSStr(aus_lt_).Trim
        ' Caps the result at 32000 characters; shorter text passes through unchanged.
        If aus_lt_.Length > 32000 Then
            aus_lt_ = aus_lt_.Substring(0, 32000)
        End If
    End Sub
    ''' <summary>
    ''' Converts markup to plain text in place. It cuts everything from the first "&lt;image", marks
    ''' paragraph and span ends with "||", keeps only the characters between a '&gt;' and the next
    ''' '&lt;', and then decodes entities and tightens the spacing around umlauts and ß.
    ''' </summary>
    Private Sub L_ANAL(ByRef aus_lt_ As String)
        Dim l As Long
        Dim aus_bei As String = ""
        Dim einzel As Boolean
        Dim einzel_zch As String = ""
        ' IndexOf is case-sensitive here, so only a lowercase "<image" triggers the cut.
        If aus_lt_.IndexOf("<image") >= 0 Then
            aus_lt_ = aus_lt_.Substring(0, aus_lt_.IndexOf("<image"))
        End If

        aus_lt_ = aus_lt_.Replace("</p>", "||")
        aus_lt_ = aus_lt_.Replace("</span>", "||")

        ' Empty input returns unchanged; the check runs after the cut and the replacements.
        If aus_lt_ = "" Then Exit Sub

        ' einzel starts as False, so any text before the first '>' is dropped. Example:
        ' "ab<p>cd</p>" becomes "ab<p>cd||" and then "cd||". Mid$ counts from 1.
        For l = 1 To Len(aus_lt_)
            einzel_zch = Mid$(aus_lt_, CInt(l), 1)
            Select Case einzel_zch
                Case "<"
                    einzel = False
                Case ">"
                    einzel = True
                Case Else
                    If einzel = True Then
                        aus_bei = aus_bei & einzel_zch
                    End If
            End Select
        Next
        aus_lt_ = aus_bei
        Dim builder As New System.Text.StringBuilder()
        Dim text2 As String = Chr(34)

        builder.Clear()
        builder.Append(GLModule.iBSStr(aus_lt_).Trim)
        builder.Replace(vbCrLf, " ")
        ' Rejoins umlauts and ß that stand between two spaces with their neighbours.
        builder.Replace(" ä ", "ä")
        builder.Replace(" ö ", "ö")
        builder.Replace(" ü ", "ü")
        builder.Replace(" ß ", "ß")
        builder.Replace(" Ä ", "Ä")
        builder.Replace(" Ö ", "Ö")
        builder.Replace(" Ü ", "Ü")
        ' The tags were stripped earlier, so '<' and '>' decoded here stay in the result as plain
        ' text.
        builder.Replace("&#x27;", "'")
        builder.Replace("&#x22;", Chr(34))
        builder.Replace("&#x3e;", ">")
        builder.Replace("&#x3c;", "<")

        ' Puts the marker on its own line, with a blank line before it.
        builder.Replace("***Hinweistext*** ", vbCrLf + vbCrLf + "***Hinweistext***" + vbCrLf)

        ' Each run of spaces of these lengths becomes a single space, in the listed order.
        Dim aus_lt1_ As String = "        "
        Dim aus_lt2_ As String = "         "
        Dim aus_lt3_ As String = "                "
        Dim aus_lt4_ As String = "                          "
        builder.Replace(aus_lt1_, " ")
        builder.Replace(aus_lt2_, " ")
        builder.Replace(aus_lt3_, " ")
        builder.Replace(aus_lt4_, " ")

        ' Removes one leading space after each line break.
        builder.Replace(vbCrLf + " ", vbCrLf)
        ' Non-breaking spaces are deleted outright, not turned into normal spaces.
        builder.Replace(ChrW(160), "")
        builder.Replace("&#223;", "ß")
        builder.Replace("&#228;", "ä")
        builder.Replace("&#252;", "ü")
        builder.Replace("&#246;", "ö")
        builder.Replace("&#x22;", Chr(34))
        builder.Replace("&#x26;", "&")
        builder.Replace("&#x27;", "'")
        builder.Replace("&#x3e;", ">")
        builder.Replace("&#x22;", "'")
        builder.Replace("&#176;", "°")
        builder.Replace("&lt;", "<")
        builder.Replace("&gt;", ">")

        ' The "||" markers become line breaks only after all the space handling, so those passes
        ' do not touch the breaks.
        aus_lt_ = GLModule.iBSStr(builder.ToString.Replace("||", vbCrLf)).Trim
        aus_lt_ = aus_lt_.TrimStart(text2 + ">")
        aus_lt_ = aus_lt_.TrimStart(Chr(34))
        aus_lt_ = aus_lt_.TrimStart(Chr(59))
        aus_lt_ = aus_lt_.TrimStart(Chr(45))
        aus_lt_ = GLModule.iBSStr(aus_lt_).Trim
        aus_lt_ = aus_lt_.Replace(vbTab, "")

        If aus_lt_.Length > 32000 Then

        End If
        ' Each loop below repeats its Replace while the pattern is still present, with at most 101
        ' passes counted by pl. Another pass is needed when removing a space exposes a new match:
        ' "a  ß" becomes "a ß" on the first pass and "aß" on the second. Exceptions are swallowed
        ' and the text is left as it was at that point.
        Dim bui As New System.Text.StringBuilder()
        Dim pl As Integer = 0

        Try
            Do While aus_lt_.IndexOf(" ß") >= 0
                bui.Clear()
                bui.Append(aus_lt_)
                bui.Replace(" ß", "ß")
                aus_lt_ = bui.ToString

                pl = pl + 1
                If pl > 100 Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
        Try
            pl = 0
            ' Joins " ss" with the previous word, and this also applies where a word itself begins
            ' with "ss".
            Do While aus_lt_.IndexOf(" ss") >= 0
                bui.Clear()
                bui.Append(aus_lt_)
                bui.Replace(" ss", "ss")
                aus_lt_ = bui.ToString

                pl = pl + 1
                If pl > 100 Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
        Try
            pl = 0
            ' Removes every space after ä, so "ä  b" needs two passes to become "äb". The ö and ü
            ' loops below work the same way.
            Do While aus_lt_.IndexOf("ä ") >= 0
                bui.Clear()
                bui.Append(aus_lt_)
                bui.Replace("ä ", "ä")
                aus_lt_ = bui.ToString

                pl = pl + 1
                If pl > 100 Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
        Try
            pl = 0
            Do While aus_lt_.IndexOf("ö ") >= 0
                bui.Clear()
                bui.Append(aus_lt_)
                bui.Replace("ö ", "ö")
                aus_lt_ = bui.ToString

                pl = pl + 1
                If pl > 100 Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
        Try
            pl = 0
            Do While aus_lt_.IndexOf("ü ") >= 0
                bui.Clear()
                bui.Append(aus_lt_)
                bui.Replace("ü ", "ü")
                aus_lt_ = bui.ToString

                pl = pl + 1
                If pl > 100 Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each dialog is built by clearing ASKText, setting text lines T0–T5, button captions B0–B5
    ''' and the icon key BI through PutItemID, and then calling ASK. The code reads DollarStatus
    ''' afterwards to decide what to do.
    ''' </summary>
    Private Sub tsb_12_Click(sender As Object, e As EventArgs) Handles tsb_12.Click
        ' With an empty grid, the method only shows the prompt. A status of 2 triggers the F5
        ' item, and the method exits in either case.
        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ASK()
            If DollarStatus = 2 Then
                F5.PerformClick()
            End If
            Exit Sub
        End If


        Dim z As Integer = 0
        ' Counts the rows whose MA cell is True. A row whose cell read or comparison throws, for
        ' example on DBNull, is not counted.
        For Each aRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
            Try
                If aRow.Cells("MA").Value = True Then
                    z = z + 1
                End If
            Catch ex As Exception

            End Try
        Next
        If z = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Jetzt alle markieren")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            ' Reset to 0 before ASK. A status of 1 ends the method; any other value marks all rows
            ' through B_MARK and recounts them with CountMarkedRows.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Exit Sub
            Else
                B_MARK.PerformClick()
                z = CountMarkedRows()
            End If
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen bei den '" & z & "' markierten Positionen die Werte der Stufe 1 in die Stufe 2 verschoben werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbrechen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ASK()
        ' Any status above 1 cancels; 0 or 1 goes ahead with the move.
        If DollarStatus > 1 Then
            Exit Sub
        Else
            z = 0
            For Each aRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows

                ' AndAlso checks for DBNull before each comparison. Only marked rows with a
                ' non-empty S1 are moved, so the z reported at the end can be lower than the
                ' marked count.
                If Not IsDBNull(aRow.Cells("MA").Value) AndAlso aRow.Cells("MA").Value = True AndAlso Not IsDBNull(aRow.Cells("S1").Value) AndAlso aRow.Cells("S1").Value <> "" Then
                    aRow.Cells("S2").Value = aRow.Cells("S1").Value
                    aRow.Cells("S1").Value = ""
                    z = z + 1
                    ' Refreshes the grid and activates each changed row so the view scrolls to it
                    ' while the loop runs.
                    DTANZ.Refresh()
                    aRow.Activated = True
                    DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)

                End If
            Next
            ' Row 0 exists because the empty-grid case returned earlier, so this always returns
            ' the selection to the top.
            DTANZ.Rows(0).Activated = True

            ' Reports how many rows were actually changed, using the z counted in the loop above.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden insgesamt '" & z & "' Zeilen geändert.")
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

        End If

    End Sub
End Class
