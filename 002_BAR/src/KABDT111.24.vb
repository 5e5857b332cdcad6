' Reads an XML item list from a StreamReader one trimmed line at a time, picking position numbers,
' index, quantity, unit, unit price, outline text and long text out of tagged lines, and adds one
' row to GAEB_EIN each time a line closes an item. The current line lives in the shared SATZ_EIN.
' The shared NeuenSatzLesen flag lets the reader hold back a line it has already read ahead, so
' the main loop handles that line next. L_GAEB_XML_SZ cleans each collected text through the
' shared SBX builder. The remaining handlers keep the XML menu options consistent and shift the
' level columns of marked DTANZ grid rows to insert a new top level.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Works line by line without an XML parser. Apart from the long-text and remark blocks, each
    ''' tag it reads must open and close on one physical line, because each extraction uses IndexOf
    ''' on the current line only. A failed Substring is swallowed and leaves the previous value in
    ''' place. Item values build up in locals and in the aus_kt_, aus_lt_ and aus_pa_ fields until a
    ''' "/Item" line writes them out. The loop ends on "&lt;/Itemlist&gt;", or when ReadLine returns
    ''' Nothing at end of stream, since Trim on Nothing throws and the catch leaves the sub.
    ''' </summary>
    Private Sub L_GAEB_XML_21(ByRef reader As System.IO.StreamReader)
        Dim wGo As Boolean = True
        Dim DatenText As Boolean
        Dim datensatz_schon_gschrieben As Boolean
        Dim anf As Integer
        Dim ende As Integer
        Dim aus_ps As String = ""
        Dim aus_zst As String = ""
        Dim aus_mg As String = ""
        Dim aus_ep As String = ""
        Dim aus_EH As String = ""
        ' These text fields are cleared once on entry; after that, they are cleared only after a
        ' row is added.
        aus_kt_ = ""
        aus_lt_ = ""
        aus_rtf = ""
        Dim JK_SATZART As String = ""
        Dim ZST As Integer
        Do While wGo = True

            Try
                ' "N" means the line already in SATZ_EIN was read ahead after an item and has not
                ' been examined yet. It is then processed without a new read, and the flag goes
                ' back to "J" for the next pass.
                If NeuenSatzLesen = "J" Then
                    SATZ_EIN = reader.ReadLine().Trim
                End If
                NeuenSatzLesen = "J"
            Catch
                Exit Sub
            End Try
            If Not SATZ_EIN.IndexOf("</Itemlist>") < 0 Then
                Exit Sub
            End If

            '<RNoPart> kann mit Nummer oder " " gefüllt sein, RNoIndex kann mit Nummer oder " " gefüllt sein !!!
            If Not SATZ_EIN.IndexOf("RNoIndex=") < 0 Then
                ' With an index present, the part number is cut out by length: 23 is the 9 skipped
                ' characters of RNoPart=" plus 14 for the closing quote and ` RNoIndex="x"` with a
                ' one-character index. Example: for `<Item RNoPart="12" RNoIndex="A">`, ende - anf
                ' is 25, so the length is 2 and the result is "12".
                anf = SATZ_EIN.IndexOf("RNoPart=")
                ende = SATZ_EIN.IndexOf(">")
                Try
                    aus_ps = SATZ_EIN.Substring(anf + 9, ende - anf - 23)
                Catch
                End Try
                If Not SATZ_EIN.IndexOf("RNoIndex=") < 0 Then
                    anf = SATZ_EIN.IndexOf("RNoIndex=")
                    ende = SATZ_EIN.IndexOf(">")
                    Try
                        ' Skips RNoIndex=" and drops the closing quote: for `RNoIndex="A">`, ende
                        ' - anf is 12, so a length of 1 yields "A".
                        aus_zst = SATZ_EIN.Substring(anf + 10, ende - anf - 11)
                    Catch
                    End Try
                End If
            ElseIf Not SATZ_EIN.IndexOf("RNoPart=") < 0 Then
                ' Without an index, only the closing quote follows the number, so `RNoPart="12">`
                ' gives a length of 12 - 10 = 2, that is "12".
                anf = SATZ_EIN.IndexOf("RNoPart=")
                ende = SATZ_EIN.IndexOf(">")
                Try
                    aus_ps = SATZ_EIN.Substring(anf + 9, ende - anf - 10)
                Catch
                End Try
            End If
            ' Runs on every line, not only on RNoPart lines, so it reprocesses the value carried
            ' over from earlier lines. It keeps the characters up to the first space and trims
            ' trailing double quotes; applying it again to its own result changes nothing.
            Dim X As String = ""
            Try
                If aus_ps.Length > 0 Then
                    For XX = 0 To aus_ps.Length - 1
                        If aus_ps.Substring(XX, 1) = " " Then
                            Exit For
                        Else
                            If aus_ps.Substring(XX, 1) >= "0" Or aus_ps.Substring(XX, 1) <= "9" Then
                                If X = "" Then
                                    X = aus_ps.Substring(XX, 1)
                                Else
                                    X = X & aus_ps.Substring(XX, 1)
                                End If
                            End If
                        End If
                    Next
                    aus_ps = X.TrimEnd(""""c)
                    X = ""
                End If
            Catch
            End Try
            ' Later checks override earlier ones, so a PA14 match wins over PA13, which wins over
            ' the total markers. The PA13 and PA14 patterns are compared with the lowercased line,
            ' so they match only as lowercase text. The non-empty test is needed because IndexOf
            ' with an empty string returns 0 and would match every line.
            If Not SATZ_EIN.ToLower.IndexOf("withouttotal") < 0 Then
                aus_pa_ = PA11
            End If
            If Not SATZ_EIN.ToLower.IndexOf("withtotal") < 0 Then
                aus_pa_ = PA12
            End If
            If SATZ_EIN.ToLower.IndexOf(iBSStr(PA13_XML).Trim) >= 0 And iBSStr(PA13_XML).Trim <> "" Then
                aus_pa_ = PA13_BAR
            End If
            If SATZ_EIN.ToLower.IndexOf(iBSStr(PA14_XML).Trim) >= 0 And iBSStr(PA14_XML).Trim <> "" Then
                aus_pa_ = PA14_BAR
            End If
            If GAEB_84 = True Then
                '<UP>YYY</UP>
                If Not SATZ_EIN.IndexOf("<UP>") < 0 Then
                    anf = SATZ_EIN.IndexOf("<UP>")
                    ende = SATZ_EIN.IndexOf("</UP>")
                    Try
                        aus_ep = SATZ_EIN.Substring(anf + 4, ende - anf - 4).Replace(".", ",")
                    Catch
                    End Try
                End If
            End If
            '<Qty>YYY.YYY</Qty>  '<Qty>YYY</Qty>
            If Not SATZ_EIN.IndexOf("<Qty>") < 0 Then
                ' The text between the tags is copied and each decimal point becomes a comma, so
                ' `<Qty>12.500</Qty>` gives "12,500". If the closing tag is on another line, ende
                ' is -1, the negative length throws, and the old value stays.
                anf = SATZ_EIN.IndexOf("<Qty>")
                ende = SATZ_EIN.IndexOf("</Qty>")
                Try
                    aus_mg = SATZ_EIN.Substring(anf + 5, ende - anf - 5).Replace(".", ",")
                Catch
                End Try
            End If
            '<QU>Meter</QU>
            If Not SATZ_EIN.IndexOf("<QU>") < 0 Then
                ' The unit text is taken as it stands, with no conversion.
                anf = SATZ_EIN.IndexOf("<QU>")
                ende = SATZ_EIN.IndexOf("</QU>")
                Try
                    aus_EH = SATZ_EIN.Substring(anf + 4, ende - anf - 4)
                Catch
                End Try
            End If
            '<UP>YYY</UP>
            If Not SATZ_EIN.IndexOf("<UP>") < 0 Then
                anf = SATZ_EIN.IndexOf("<UP>")
                ende = SATZ_EIN.IndexOf("</UP>")
                Try
                    aus_ep = SATZ_EIN.Substring(anf + 4, ende - anf - 4).Replace(".", ",")

                Catch
                End Try
            End If
            ' DatenText stays set until the item's row is written, so span lines join the outline
            ' text only after an <OutlineText> line has been seen in the current item.
            If Not SATZ_EIN.IndexOf("<OutlineText>") < 0 Then
                DatenText = True
            End If
            '<span> YYY <span>
            If Not SATZ_EIN.IndexOf("</span>") < 0 Then
                If DatenText = True Then
                    If Not SATZ_EIN.IndexOf("<span>") < 0 Then
                        Try
                            ' Plain `<span>` case: for `<span>Text</span>` at the start of the
                            ' line, anf is 0 and ende is 10, so copying from 6 with length 4 gives
                            ' "Text". Any "</span>" caught in the copied part is then cut off.
                            anf = SATZ_EIN.IndexOf("<span>")
                            ende = SATZ_EIN.IndexOf("</span>")
                            ' The first span starts the outline text and later ones are appended
                            ' after a CRLF. The row-writing step removes those CRLFs, so the
                            ' pieces end up joined with no separator.
                            If aus_kt_ = "" Then
                                aus_kt_ = iBSStr(SATZ_EIN.Substring(anf + 6, ende - 6)).Trim
                                If Not aus_kt_.IndexOf("</span>") < 0 Then
                                    ende = aus_kt_.IndexOf("</span>")
                                    aus_kt_ = aus_kt_.Substring(0, ende)
                                End If
                            Else
                                aus_kt_ = aus_kt_ & vbCrLf & iBSStr(SATZ_EIN.Substring(anf + 6, ende - 6)).Trim
                                If Not aus_kt_.IndexOf("</span>") < 0 Then
                                    ende = aus_kt_.IndexOf("</span>")
                                    aus_kt_ = aus_kt_.Substring(0, ende)
                                End If
                            End If
                            L_GAEB_XML_SZ(aus_kt_)
                        Catch
                        End Try
                    ElseIf Not SATZ_EIN.IndexOf("<span") < 0 Then
                        Try
                            ' Span with attributes: the content starts after the first `">` on the
                            ' line, so `<span style="x">Text</span>` yields "Text". A quote
                            ' followed by > earlier on the line would move the start.
                            anf = SATZ_EIN.IndexOf("" & """" & ">")
                            ende = SATZ_EIN.IndexOf("</span>")
                            If aus_kt_ = "" Then
                                aus_kt_ = SATZ_EIN.Substring(anf + 2, ende - anf - 2)
                            Else
                                aus_kt_ = aus_kt_ & vbCrLf & iBSStr(SATZ_EIN.Substring(anf + 2, ende - anf - 2)).Trim
                                If Not aus_kt_.IndexOf("</span>") < 0 Then
                                    ende = aus_kt_.IndexOf("</span>")
                                    aus_kt_ = aus_kt_.Substring(0, ende)
                                End If
                            End If
                            L_GAEB_XML_SZ(aus_kt_)
                        Catch
                        End Try
                    End If
                End If
            End If
            ' Gathers the long text from the opening line up to, but not including, the line with
            ' the closing tag. If both tags share one line, the inner loop does not run. SATZ_EIN
            ' is left holding the closing line, so the checks below still see it. A read failure
            ' ends the gathering with whatever was collected.
            If SATZ_EIN.IndexOf("<DetailTxt>") >= 0 Or SATZ_EIN.IndexOf("<CompleteText>") >= 0 Then
                aus_lt_ = SATZ_EIN
                Do While SATZ_EIN.IndexOf("</DetailTxt>") < 0 And SATZ_EIN.IndexOf("</CompleteText>") < 0
                    Try
                        SATZ_EIN = reader.ReadLine.Trim
                        If SATZ_EIN.IndexOf("</DetailTxt>") >= 0 Or SATZ_EIN.IndexOf("</CompleteText>") >= 0 Then
                            Exit Do
                        End If
                        aus_lt_ = aus_lt_ & vbCrLf & SATZ_EIN
                    Catch
                        Exit Do
                    End Try
                Loop
                L_ANAL(aus_lt_)
            End If

            ' Any line containing "/Item", such as "</Item>", ends the current item. "</Itemlist>"
            ' never gets here, because it ends the sub earlier.
            If Not SATZ_EIN.IndexOf("/Item") < 0 Then  'ab hier
                ' Items with no total or PA marker default to "1".
                If aus_pa_ = "" Then
                    aus_pa_ = "1"
                End If
                L_GAEB_XML_SZ(aus_kt_)
                L_GAEB_XML_SZ(aus_lt_)
                Dim X1 As String = ""
                Try
                    If aus_lt_.Length > 5 Then
                        ' Strips "span>" fragments from long texts of more than 5 characters, so
                        ' "<span>abc</span>" becomes "<abc</".
                        X1 = aus_lt_.Replace("span>", "")
                        aus_lt_ = X1
                        X1 = ""
                    End If
                Catch
                End Try
                ' Record type is 23 with GAEB_84 set and 21 otherwise; it is the first value of
                ' every row added below.
                If GAEB_84 = True Then
                    JK_SATZART = "23"
                Else
                    JK_SATZART = "21"
                End If
                ' SBX was just used by L_GAEB_XML_SZ, so it is cleared again here. Removing CRLF
                ' joins multi-line span text into one line. The lowercase hexadecimal references
                ' for apostrophe, quote, > and < are turned back into their characters.
                SBX.Clear()
                SBX.Append(aus_kt_)
                '===>die Zeilenverschiebungen entfernen
                SBX.Replace(vbCrLf, "")
                SBX.Replace(Chr(20), "")
                SBX.Replace("&#x27;", "'")
                SBX.Replace("&#x22;", """")
                SBX.Replace("&#x3e;", ">")
                SBX.Replace("&#x3c;", "<")

                aus_kt_ = SBX.ToString
                Try
                    ' For a numeric position above zero, the next line is read ahead to look for
                    ' remarks. NeuenSatzLesen "N" hands that line to the main loop when no remark
                    ' follows. A non-numeric value or a read failure is swallowed, and the row is
                    ' still written.
                    If iBSInt(aus_ps) > 0 Then
                        SATZ_EIN = reader.ReadLine.Trim
                        NeuenSatzLesen = "N"
                        'Hinweistexte einlesen
ML0:                    Do
                            If Not SATZ_EIN.IndexOf("<Remark") < 0 Then
                                Dim LT_FL As Boolean = False
                                ' The remark's opening line is put in front of the long text, and
                                ' the marker is appended once; the IndexOf check stops a second
                                ' remark from adding it again.
                                If aus_lt_.IndexOf("***Hinweistext***") < 0 Then
                                    aus_lt_ = SATZ_EIN & aus_lt_ & "***Hinweistext***" & vbCrLf
                                End If
                                ' Reads until "</Remark>", appending lines without line breaks.
                                ' Lines from an <OutlineText> line up to the one before its
                                ' closing tag are left out. The closing line itself is appended,
                                ' because LT_FL is cleared before the test.
                                Do While wGo = True
                                    Try
                                        SATZ_EIN = reader.ReadLine.Trim
                                        ' After a remark, the next line is read at once. Another
                                        ' "<Remark" jumps back to ML0 so that remark is appended
                                        ' too. Otherwise the line stays in SATZ_EIN for the main
                                        ' loop, since NeuenSatzLesen is still "N".
                                        If Not SATZ_EIN.IndexOf("</Remark>") < 0 Then
                                            SATZ_EIN = reader.ReadLine.Trim
                                            If Not SATZ_EIN.IndexOf("<Remark") < 0 Then
                                                GoTo ML0
                                            End If
                                            Exit Do
                                        End If
                                        If Not SATZ_EIN.IndexOf("<OutlineText>") < 0 Then
                                            LT_FL = True
                                        End If
                                        If Not SATZ_EIN.IndexOf("</OutlineText>") < 0 Then
                                            LT_FL = False
                                        End If
                                        If LT_FL = False Then
                                            aus_lt_ = aus_lt_ & SATZ_EIN
                                        End If
                                    Catch
                                        Exit Do
                                    End Try
                                Loop
                                L_ANAL(aus_lt_)
                            End If
                            ' The ML0 loop runs once per entry; further remarks come back through
                            ' GoTo, not through the Do.
                            Exit Do
                        Loop
                    End If
                Catch
                End Try

                ' The first positive value among G_OZST4, G_OZST3 and G_OZST2 decides how many of
                ' AS4, AS3 and AS2 go into the row, with "" in the columns above them. With
                ' FehlstufeXML set, the AS1 column is left empty. Each branch that adds a row then
                ' clears the item fields and DatenText, so the next item starts blank.
                If G_OZST5 > 0 Then

                ElseIf G_OZST4 > 0 Then
                    If FehlstufeXML = True Then
                        GAEB_EIN.Rows.Add(JK_SATZART, "", AS4, AS3, AS2, "", aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    Else
                        GAEB_EIN.Rows.Add(JK_SATZART, "", AS4, AS3, AS2, AS1, aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    End If
                    DatenText = False
                    aus_ps = ""
                    aus_zst = ""
                    aus_mg = ""
                    aus_EH = ""
                    aus_kt_ = ""
                    aus_lt_ = ""
                    aus_pa_ = ""
                    aus_ep = ""
                ElseIf G_OZST3 > 0 Then
                    If FehlstufeXML = True Then
                        GAEB_EIN.Rows.Add(JK_SATZART, "", "", AS3, AS2, "", aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    Else
                        GAEB_EIN.Rows.Add(JK_SATZART, "", "", AS3, AS2, AS1, aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    End If
                    DatenText = False

                    aus_ps = ""
                    aus_zst = ""
                    aus_mg = ""
                    aus_EH = ""
                    aus_kt_ = ""
                    aus_lt_ = ""
                    aus_pa_ = ""
                    aus_ep = ""
                ElseIf G_OZST2 > 0 Then
                    If FehlstufeXML = True Then
                        GAEB_EIN.Rows.Add(JK_SATZART, "", "", "", AS2, "", aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    Else
                        GAEB_EIN.Rows.Add(JK_SATZART, "", "", "", AS2, AS1, aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    End If
                    DatenText = False
                    aus_ps = ""
                    aus_zst = ""
                    aus_mg = ""
                    aus_EH = ""
                    aus_kt_ = ""
                    aus_lt_ = ""
                    aus_pa_ = ""
                    aus_ep = ""
                Else
                    ' When no level count is positive, only AS1 is written, and FehlstufeXML is
                    ' not consulted.
                    GAEB_EIN.Rows.Add(JK_SATZART, "", "", "", "", AS1, aus_ps, aus_zst, aus_mg, aus_EH, aus_pa_, aus_kt_, aus_lt_, aus_rtf, aus_ep, "")
                    DatenText = False
                    aus_ps = ""
                    aus_zst = ""
                    aus_mg = ""
                    aus_EH = ""
                    aus_kt_ = ""
                    aus_lt_ = ""
                    aus_pa_ = ""
                    aus_ep = ""
                End If
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Cleans a text in place through the ByRef parameter using the shared SBX builder, which it
    ''' clears first. Callers therefore must not hold unfinished content in SBX across this call.
    ''' The result is passed through iBSStr and trimmed.
    ''' </summary>
    Private Sub L_GAEB_XML_SZ(ByRef bez As String)
        SBX.Clear()
        SBX.Append(bez)
        ' Replaces multi-character sequences with German umlauts, ß and m³. Order matters: "Ă" and
        ' "ź" are first turned into "_", and the later pairs that start with "_" then map those
        ' two-step results to ä, ü, ö and Ü.
        SBX.Replace("Ã¤", "ä")
        SBX.Replace("Ã¶", "ö")
        SBX.Replace("Ã¼", "ü")
        SBX.Replace("ÃŸ", "ß")
        SBX.Replace("Ă", "_")
        SBX.Replace("ź", "_")
        SBX.Replace("_¤", "ä")
        SBX.Replace("Ã¶", "ö")
        SBX.Replace("Ã¤", "ä")
        SBX.Replace("_Ľ", "ü")
        SBX.Replace("_¶", "ö")
        SBX.Replace("mÂ³", "m³")
        SBX.Replace("ÃŸ", "ß")
        SBX.Replace("Ãœ", "Ü")
        SBX.Replace("_ś", "Ü")
        ' "&gt;" is removed entirely, not turned into ">".
        SBX.Replace("&gt;", "")
        bez = SBX.ToString
        bez = iBSStr(bez).Trim
    End Sub

    ''' <summary>
    ''' Reopens the options drop-down so the menu stays visible after the click.
    ''' </summary>
    Private Sub tsm_XML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_XML.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Sets tsm_XML_ALT to the opposite of tsm_XML_NEU, so exactly one of the two ends up checked,
    ''' then reopens the options menu.
    ''' </summary>
    Private Sub tsm_XML_NEU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_XML_NEU.Click
        If tsm_XML_NEU.Checked = True Then
            tsm_XML_ALT.Checked = False
        Else
            tsm_XML_ALT.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Mirrors the handler above, with the roles of the two items swapped.
    ''' </summary>
    Private Sub tsm_XML_ALT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_XML_ALT.Click
        If tsm_XML_ALT.Checked = True Then
            tsm_XML_NEU.Checked = False
        Else
            tsm_XML_NEU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Reopens both the options menu and the tsm_XML_NEU submenu so the sub-option stays in view.
    ''' </summary>
    Private Sub tsm_XML_NEU_oSTLBNR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_XML_NEU_oSTLBNR.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_XML_NEU.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Reopens the options menu and the tsm_XML submenu.
    ''' </summary>
    Private Sub tsm_XML_LT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_XML_LT.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_XML.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Inserts the text of tstb_STUFE as a new top level into every marked row of DTANZ, after
    ''' checking the input, the marked rows and a confirmation. Messages are built in ASKText with
    ''' PutItemID, using keys T0–T5 for text lines and B0–B5 for button labels, and are shown by
    ''' ASK. DollarStatus is reset to 0 before each call.
    ''' </summary>
    Private Sub tsm_STUFRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_STUFRE.Click
        If tstb_STUFE.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Stufennummer eingegeben!")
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
            ' After the message, the functions menu is reopened and focus goes back to the level
            ' box.
            tsm_FUNKTIONEN.ShowDropDown()
            tstb_STUFE.Focus()
            Exit Sub
        End If
        'Zählen ob Markierungen vorhanden
        Dim MAZahl As Integer = 0
        ' A row counts as marked when its MA cell is True.
        For Each UGR As UltraGridRow In DTANZ.Rows
            If UGR.Cells("MA").Value = True Then
                MAZahl += 1
            End If
        Next
        If MAZahl = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
            Exit Sub
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen alle Stufen der markierten Zeilen nach rechts verschoben und")
        PutItemID(ASKText, "T1", "'" & tstb_STUFE.Text & "' als neue höchste Stufe übernommen werden?")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Any DollarStatus above 1 after the confirmation stops the handler without changing any
        ' rows.
        If DollarStatus > 1 Then
            Exit Sub
        End If
        ' The target column comes only from the first marked row: the highest of S5 to S2 that is
        ' not empty, otherwise 1. All marked rows use it, whatever their own depth.
        Dim Stufe As Integer = 0
        For Each UGR As UltraGridRow In DTANZ.Rows
            If UGR.Cells("MA").Value = True Then
                If UGR.Cells("S5").Value <> "" Then
                    Stufe = 5
                ElseIf UGR.Cells("S4").Value <> "" Then
                    Stufe = 4
                ElseIf UGR.Cells("S3").Value <> "" Then
                    Stufe = 3
                ElseIf UGR.Cells("S2").Value <> "" Then
                    Stufe = 2
                Else
                    Stufe = 1
                End If
                Exit For
            End If
        Next
        ' MAZahl is reused to count the rows actually changed, which the final message reports.
        MAZahl = 0
        For Each UGR As UltraGridRow In DTANZ.Rows
            If UGR.Cells("MA").Value = True Then
                ' Each level moves down one column and the old S1 value is lost; the new text then
                ' goes into the target column. Example: with S1 "01", S2 "02", S3 "03" and S4, S5
                ' empty, the target is 3, and the row becomes S1 "02", S2 "03", S3 the new text,
                ' with S4 and S5 empty.
                UGR.Cells("S1").Value = UGR.Cells("S2").Value
                UGR.Cells("S2").Value = UGR.Cells("S3").Value
                UGR.Cells("S3").Value = UGR.Cells("S4").Value
                UGR.Cells("S4").Value = UGR.Cells("S5").Value
                If Stufe = 5 Then
                    UGR.Cells("S5").Value = tstb_STUFE.Text
                ElseIf Stufe = 4 Then
                    UGR.Cells("S4").Value = tstb_STUFE.Text
                ElseIf Stufe = 3 Then
                    UGR.Cells("S3").Value = tstb_STUFE.Text
                ElseIf Stufe = 2 Then
                    UGR.Cells("S2").Value = tstb_STUFE.Text
                ElseIf Stufe = 1 Then
                    UGR.Cells("S1").Value = tstb_STUFE.Text
                End If
                MAZahl += 1
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden insgesamt '" & MAZahl & "' Zeilen geändert.")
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
    End Sub
    '**********************************************************
End Class
