' Reads GAEB XML tender files into the form's GAEB_EIN table. One routine pulls preliminary remark
' text out of the raw file by string searches for span tags, shows it in RTB_VB and stores it as a
' single '00' row. The main reader walks the file line by line with one shared StreamReader and
' hands that reader to section routines when it meets project info, the BoQ breakdown, or category
' and item elements. Each routine reads lines up to its own end tag, so the main loop resumes
' after that section. Shared form fields such as SATZ_EIN, DollarStatus and the oz_ stage lengths
' carry state between these routines.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variable"
#End Region

    ''' <summary>
    ''' Extracts preliminary remark text from the whole file into RTB_VB. If any text was found, it
    ''' stores it as one '00' row in GAEB_EIN, with the plain text in column 12 and the RTF in
    ''' column 13. It prefers the block from '&lt;addtext&gt;' up to '&lt;boq id' and otherwise
    ''' falls back to the block from '&lt;remark' up to 'rnopart='. Errors while cutting strings are
    ''' swallowed, so whatever text was collected before a failure is kept.
    ''' </summary>
    Private Sub L_XML_VB_ALT(ByVal OFD As String)

        ' The grid is unbound and GAEB_EIN emptied before reading, so a file without remark text
        ' leaves the table empty.
        DTANZ.DataSource = Nothing
        GAEB_EIN.Clear()
        ' The whole file is held in one string so that the index searches below can span line
        ' breaks.
        Dim XML As New IO.StreamReader(OFD)
        Dim XML_STRING As String = XML.ReadToEnd
        XML.Close()
        RTB_VB.Text = ""


        Me.iBS_SetStatusText("Einlesen der Vorbemerkungen aktiv...")
        Me.Refresh()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Both tags are searched in a lower-cased copy, so matching ignores case.
        Dim START_INDEX As Integer = XML_STRING.ToLower.IndexOf("<addtext>")
        Dim LAENGE As Integer = XML_STRING.ToLower.IndexOf("<boq id")
        Dim LAENGE_REST As Integer = 0
        Dim VB_ADDED As Boolean = False
        RTB_VB.Clear()
        ' This branch is taken only when '<addtext>' occurs after position 0 and '<boq id' follows
        ' it; otherwise the remark fallback below runs.
        If START_INDEX > 0 And LAENGE > 0 And LAENGE > START_INDEX Then
            Try
                XML_STRING = XML_STRING.Substring(START_INDEX, LAENGE - START_INDEX)
                ' Each pass cuts the string to the next span, appends its inner text and drops
                ' everything before the closing '</span>'. The loop stops once 50 or fewer
                ' characters remain or no further span is found.
                Do While XML_STRING.Length > 50

                    START_INDEX = XML_STRING.ToLower.IndexOf("<span style")
                    ' A match at index 0 also ends the loop. After each cut the remainder starts
                    ' with '</span>', so any further span is found at a positive index.
                    If START_INDEX = 0 Or START_INDEX < 0 Then Exit Do
                    If START_INDEX > 0 Then
                        LAENGE_REST = XML_STRING.Length - LAENGE
                        XML_STRING = XML_STRING.Substring(START_INDEX, XML_STRING.Length - START_INDEX)
                        ' The first '">' after the span start closes the style attribute, so the
                        ' text begins two characters later. Example: '<span
                        ' style="font:x">Wand</span>' gives '">' at 19 and '</span>' at 25, so
                        ' Substring(21, 4) yields 'Wand'.
                        START_INDEX = XML_STRING.ToLower.IndexOf(""">")
                        LAENGE = XML_STRING.ToLower.IndexOf("</span>")
                        ' Pieces are joined with vbCr; the first piece goes in without a
                        ' separator.
                        If RTB_VB.Text = "" Then
                            RTB_VB.Text = iBSStr(XML_STRING.Substring(START_INDEX + 2, LAENGE - START_INDEX - 2)).Trim
                        Else
                            RTB_VB.Text = RTB_VB.Text & vbCr & iBSStr(XML_STRING.Substring(START_INDEX + 2, LAENGE - START_INDEX - 2)).Trim
                        End If

                        LAENGE_REST = XML_STRING.Length - LAENGE
                        ' The remainder now begins at '</span>', so the next search moves past the
                        ' span just processed.
                        XML_STRING = XML_STRING.Substring(LAENGE, XML_STRING.Length - LAENGE)
                        '20200709++ 
                        Try
                            ' A blank line is added when '<br/>' occurs above position 0 both
                            ' within characters 10 to 29 and within characters 20 to 49 after the
                            ' closing tag. A remainder shorter than 50 characters makes Substring
                            ' throw; that is ignored and adds nothing.
                            If XML_STRING.Substring(10, 20).IndexOf("<br/>") > 0 And XML_STRING.Substring(20, 30).IndexOf("<br/>") > 0 Then
                                RTB_VB.Text = RTB_VB.Text & vbCrLf
                            End If
                        Catch ex As Exception
                        End Try
                        '20200709--
                    End If
                Loop
            Catch ex As Exception

            End Try
        Else
            ' This fallback is used when the '<addtext>' block is missing or not followed by '<boq
            ' id'. If '<remark' is absent, START_INDEX is -1 and the Substring below throws. The
            ' catch then leaves RTB_VB empty, and the method returns at the empty check.
            START_INDEX = XML_STRING.ToLower.IndexOf("<remark")
            LAENGE = XML_STRING.ToLower.IndexOf("rnopart=")

            If LAENGE > START_INDEX Then
                Try
                    Dim XML_STRING_REM As String = XML_STRING.Substring(START_INDEX, LAENGE - START_INDEX)

                    ' LAENGE_REST is compared with itself, so the condition is always true. The
                    ' loop ends only through the Exit Do checks or an exception caught below.
                    Do While LAENGE_REST = LAENGE_REST
                        START_INDEX = XML_STRING_REM.ToLower.IndexOf("<span style")
                        If XML_STRING_REM.Length < 50 Then Exit Do
                        If START_INDEX = 0 Or START_INDEX < 0 Then Exit Do
                        If START_INDEX > 0 Then
                            LAENGE_REST = XML_STRING_REM.Length - LAENGE
                            XML_STRING_REM = XML_STRING_REM.Substring(START_INDEX, XML_STRING_REM.Length - START_INDEX)
                            START_INDEX = XML_STRING_REM.ToLower.IndexOf(""">")
                            LAENGE = XML_STRING_REM.ToLower.IndexOf("</span>")

                            If RTB_VB.Text = "" Then
                                RTB_VB.Text = iBSStr(XML_STRING_REM.Substring(START_INDEX + 2, LAENGE - START_INDEX - 2)).Trim
                            Else
                                ' The cut ends at the first closing tag, so with nested spans the
                                ' text still starts with inner '<span style..."> ' prefixes. Up to
                                ' three such prefixes are removed, each by keeping what follows
                                ' the next '">'. Example: '<span style="b">Text' becomes 'Text'.
                                If iBSStr(XML_STRING_REM.Substring(START_INDEX + 2, LAENGE - START_INDEX - 2)).Trim.ToLower.IndexOf("<span style") >= 0 Then

                                    Dim XML_M As String = iBSStr(XML_STRING_REM.Substring(START_INDEX + 2, LAENGE - START_INDEX - 2)).Trim

                                    Try

                                        START_INDEX = XML_M.IndexOf("""" & ">")
                                        LAENGE_REST = XML_M.Length
                                        XML_M = XML_M.Substring(START_INDEX + 2, LAENGE_REST - START_INDEX - 2)

                                        If XML_M.ToLower.IndexOf("<span style") >= 0 Then
                                            START_INDEX = XML_M.IndexOf("""" & ">")
                                            LAENGE_REST = XML_M.Length
                                            XML_M = XML_M.Substring(START_INDEX + 2, LAENGE_REST - START_INDEX - 2)
                                        End If
                                        If XML_M.ToLower.IndexOf("<span style") >= 0 Then
                                            START_INDEX = XML_M.IndexOf("""" & ">")
                                            LAENGE_REST = XML_M.Length
                                            XML_M = XML_M.Substring(START_INDEX + 2, LAENGE_REST - START_INDEX - 2)
                                        End If

                                    Catch ex As Exception
                                    End Try
                                    RTB_VB.Text = RTB_VB.Text & vbCr & iBSStr(XML_M).Trim
                                Else
                                    RTB_VB.Text = RTB_VB.Text & vbCr & iBSStr(XML_STRING_REM.Substring(START_INDEX + 2, LAENGE - START_INDEX - 2)).Trim

                                End If

                            End If
                            LAENGE_REST = XML_STRING_REM.Length - LAENGE
                            XML_STRING_REM = XML_STRING_REM.Substring(LAENGE, XML_STRING_REM.Length - LAENGE)
                            '20200709++ 
                            Try
                                If XML_STRING_REM.Substring(10, 20).IndexOf("<br/>") > 0 And XML_STRING_REM.Substring(20, 30).IndexOf("<br/>") > 0 Then
                                    RTB_VB.Text = RTB_VB.Text & vbCrLf
                                End If

                            Catch ex As Exception
                            End Try
                            '20200709--
                        End If
                    Loop
                Catch ex As Exception
                End Try
            End If
            ' Returns without adding a row when no text was collected.
            If iBSStr(RTB_VB.Text).Trim = "" Then Exit Sub

            Try
                ' Columns.Add throws when 'MA' already exists; the empty catch lets the call run
                ' again on a table that already has the column.
                GAEB_EIN.Columns.Add("MA", GetType(Boolean))
            Catch ex As Exception
            End Try
            ' GAEB_EIN was cleared at the start, so this '00' row is the only row. Its 16 values
            ' fill the columns in order, with '1' in column 7, the plain text in 12 and the RTF in
            ' 13.
            GAEB_EIN.Rows.Add("00", "", "", "", "", "", "", "1", "", "", "", "", RTB_VB.Text, RTB_VB.Rtf, "", "")
            For I As Integer = 0 To GAEB_EIN.Rows.Count - 1
                GAEB_EIN.Rows(I).Item("MA") = True
            Next
            ' Marks the row as written so the block below, which serves the '<addtext>' branch,
            ' does not add it a second time.
            VB_ADDED = True
        End If

        ' Text can reach this point without a row only from the '<addtext>' branch, which writes
        ' no row itself.
        If iBSStr(RTB_VB.Text).Trim <> "" And Not VB_ADDED Then
            Try
                GAEB_EIN.Columns.Add("MA", GetType(Boolean))
            Catch ex As Exception
            End Try
            GAEB_EIN.Rows.Add("00", "", "", "", "", "", "", "1", "", "", "", "", RTB_VB.Text, RTB_VB.Rtf, "", "")
            For I As Integer = 0 To GAEB_EIN.Rows.Count - 1
                GAEB_EIN.Rows(I).Item("MA") = True
            Next
        End If

        XML_STRING = ""
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Main GAEB XML import. It resets the hint table dtHT, its counter nrHT and the level state
    ''' shared with the section routines, then reads the file line by line and dispatches on the
    ''' lower-cased line. Afterwards it sets MA = True on every row in GAEB_EIN. If hints were
    ''' recorded, it writes them to a log file and opens it in Notepad.
    ''' </summary>
    Private Sub L_GAEB_XML(ByVal OFD As String)

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        dtHT = New DataTable("HT")
        dtHT.Columns.Add("TEXT", GetType(String))
        nrHT = 0
        Dim StartOZ As Integer = 0
        Dim Start_String As Integer = 0
        Dim LEN_STRING As Integer = 0
        Dim AnfangsZeile As Boolean = True
        StartXML = True
        FehlstufeXML = False
        AnzahlStufen = 0
        AS5 = ""
        AS4 = ""
        AS3 = ""
        AS2 = ""
        AS1 = ""
        GAEB_84 = False
        Me.iBS_SetStatusText("Einlesen GAEB XML aktiv...")
        Me.Refresh()

        '20200630++
        GAEB_TYP = "XML"
        Dim SatzUP As String = ""
        '20200630--

        Using reader As IO.TextReader = New IO.StreamReader(OFD)

            'Readline: This function return a line of the severel lines, 
            '          at first time reads the 1st line of content. 2nd time,
            '          reads the 2nd line....
            'First time, this fucntion returns the 1st line
            SATZ_EIN = reader.ReadLine

            ' At end of file ReadLine returns Nothing and ToLower throws; the exception is ignored
            ' and the loop condition ends the read. An empty file never enters the loop.
            Try
                SatzUP = SATZ_EIN.ToLower
            Catch ex As Exception
            End Try

            Do While Not SATZ_EIN Is Nothing
                ' This check is independent of the dispatch below, so the same line can also start
                ' a section.
                If Not SatzUP.IndexOf("<dp>84</dp>") < 0 Then GAEB_84 = True
                If Not SatzUP.IndexOf("<prjinfo>") < 0 Then
                    DollarStatus = 0
                    ' The section routines read further lines from the same reader, so after they
                    ' return the loop continues behind the consumed section. DollarStatus = -1
                    ' means the file ended inside project info. Leaving here disposes the reader
                    ' through Using but skips the marking, logging and cursor steps below.
                    L_GAEB_XML_01(reader)
                    If DollarStatus = -1 Then Exit Sub
                ElseIf Not SatzUP.IndexOf("<boqbkdn>") < 0 Then
                    L_GAEB_XML_00(reader)
                ElseIf Not SatzUP.IndexOf("<boqctgy") < 0 Then
                    L_GAEB_XML_11(reader, SatzUP)
                    L_GAEB_XML_21(reader)
                ElseIf Not SatzUP.IndexOf("<item id=") < 0 Then
                    L_GAEB_XML_11(reader, SatzUP)
                    L_GAEB_XML_21(reader)
                End If


                SATZ_EIN = reader.ReadLine

                Try
                    SatzUP = SATZ_EIN.ToLower
                Catch ex As Exception
                End Try

            Loop
        End Using

        Me.iBS_SetStatusText("'" & GAEB_EIN.Rows.Count - 1 & "' Ordnungszahlen eingelesen")
        Me.Refresh()


        ' Start_String is not changed in this method, so HITS is set to 0 here.
        HITS = Start_String
        Try
            GAEB_EIN.Columns.Add("MA", GetType(Boolean))
        Catch ex As Exception
        End Try
        ' Sets MA on every row, including those added by the section routines.
        For I As Integer = 0 To GAEB_EIN.Rows.Count - 1
            GAEB_EIN.Rows(I).Item("MA") = True
        Next


        ' nrHT was reset to 0 above, so the log is written only when the read raised it. The file
        ' TMPDIR\DAxx_<user>.txt is overwritten on each import. It gets a header with the current
        ' time and user name, then one line per dtHT row, and is opened in Notepad.
        If nrHT > 0 Then
            Dim PROTOKOLL As String = TMPDIR & "\DAxx_" & AppVar.BENUTZER & ".txt"
            Dim sw_PROTOKOLL As IO.StreamWriter = IO.File.CreateText(PROTOKOLL)
            sw_PROTOKOLL.Write("Protokoll der eingelesenen Positionen mit Hinweistexten: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

            For Each row As DataRow In dtHT.Rows
                sw_PROTOKOLL.Write(row("TEXT") & vbCrLf)
            Next
            sw_PROTOKOLL.Close()
            Process.Start("notepad.exe", PROTOKOLL)
        End If

        Windows.Forms.Cursor.Current = Cursors.Arrow: B_MARK.Enabled = True: F3.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads the BoQ breakdown up to '&lt;/boqinfo&gt;' and derives the digit count of each OZ
    ''' level, the position and the index. Level lengths are collected in reading order into S05,
    ''' S04 and onward. For one to five levels, they are then shifted down so the last-read level
    ''' ends up in stage 1. The counts are clamped, saved to row 0 of dtKABPRO, copied to the G_OZ
    ''' globals and stored in a '00' opening row that carries the OZ mask.
    ''' </summary>
    Private Sub L_GAEB_XML_00(ByRef reader As IO.StreamReader)

        '5020.01 OZ1  (1 Satz Stufe 5 = GP)
        'OZ      OZ2  (X Sätze Stufe 4 - X = HS)
        '10                                           Metallarbeiten
        '10.01   OZ3  (1 Satz Stufe 3)
        '10.01.   OZ4
        '10.01.0001                                   Zwischenwaende

        Me.iBS_SetStatusText("XML: OZ-Maske...")
        Me.Refresh()

        Dim Anfangsmarke As Boolean = True
        Dim Start_String As Integer = 0
        Dim LEN_STRING As Integer = 0
        Dim Anzahl_OZ_S05 As Integer = 0
        Dim Anzahl_OZ_S04 As Integer = 0
        Dim Anzahl_OZ_S03 As Integer = 0
        Dim Anzahl_OZ_S02 As Integer = 0
        Dim Anzahl_OZ_S01 As Integer = 0
        Dim Anzahl_OZ_Po As Integer = 0
        Dim Anzahl_OZ_Ix As Integer = 0
        Dim Ebene5 As Integer = 0
        Dim Posebene As Integer = 0
        Dim Indexebene As Integer = 0

        While Anfangsmarke

            ' Each '<type>' line is expected before its '<length>' line. The type line raises the
            ' level counter or sets the position or index flag, and the following length is stored
            ' under that state.
            SATZ_EIN = reader.ReadLine.Trim
            If SATZ_EIN.ToLower.IndexOf("</boqinfo>") >= 0 Then Exit While

            If SATZ_EIN.ToLower.IndexOf("<type>lot</type>") >= 0 Or SATZ_EIN.ToLower.IndexOf("<type>boqlevel</type>") >= 0 Then
                Ebene5 += 1

            ElseIf SATZ_EIN.ToLower.IndexOf("<type>item</type>") >= 0 Then
                Posebene = 1

            ElseIf SATZ_EIN.ToLower.IndexOf("<type>index</type>") >= 0 Then
                Indexebene = 1

            End If

            'Anzahl OZ-Stellen zurückgeben
            If SATZ_EIN.ToLower.IndexOf("<length>") >= 0 Then
                Try
                    ' 8 is the length of '<length>'. Example: '<Length>4</Length>' gives start 0
                    ' and end tag 9, so Substring(8, 1) = '4'.
                    Start_String = SATZ_EIN.ToLower.IndexOf("<length>")
                    LEN_STRING = SATZ_EIN.ToLower.IndexOf("</length>")

                    ' The index length is the last value needed, so reading stops here, before
                    ' '</boqinfo>' is reached.
                    If Indexebene = 1 Then
                        Anzahl_OZ_Ix = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                        Exit While
                    End If

                    If Posebene = 1 Then
                        Anzahl_OZ_Po = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                    End If


                    ' Level lengths go by reading order: the first level into S05, the second into
                    ' S04, and so on. A sixth level is not stored.
                    If Posebene = 0 And Indexebene = 0 Then
                        If Ebene5 = 1 Then
                            Anzahl_OZ_S05 = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                        ElseIf Ebene5 = 2 Then
                            Anzahl_OZ_S04 = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                        ElseIf Ebene5 = 3 Then
                            Anzahl_OZ_S03 = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                        ElseIf Ebene5 = 4 Then
                            Anzahl_OZ_S02 = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                        ElseIf Ebene5 = 5 Then
                            Anzahl_OZ_S01 = iBSInt(SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8))
                        End If
                    End If
                Catch ex As Exception
                    ' On a parse error only the first level's count is reset, and the loop
                    ' continues with the next line.
                    Anzahl_OZ_S05 = 0
                End Try
            End If
        End While

        oz_s5 = 0 : oz_s4 = 0 : oz_s3 = 0 : oz_s2 = 0 : oz_s1 = 0 : oz_po = Anzahl_OZ_Po : oz_ix = Anzahl_OZ_Ix


        ' Example: three levels with lengths 2, 2 and 3 give S05=2, S04=2 and S03=3. That yields
        ' oz_s3=2, oz_s2=2 and oz_s1=3, with oz_s5 and oz_s4 left at 0. With no level or more than
        ' five, every stage stays 0.
        If Ebene5 = 5 Then
            oz_s5 = Anzahl_OZ_S05
            oz_s4 = Anzahl_OZ_S04
            oz_s3 = Anzahl_OZ_S03
            oz_s2 = Anzahl_OZ_S02
            oz_s1 = Anzahl_OZ_S01
        ElseIf Ebene5 = 4 Then
            oz_s4 = Anzahl_OZ_S05
            oz_s3 = Anzahl_OZ_S04
            oz_s2 = Anzahl_OZ_S03
            oz_s1 = Anzahl_OZ_S02
        ElseIf Ebene5 = 3 Then
            oz_s3 = Anzahl_OZ_S05
            oz_s2 = Anzahl_OZ_S04
            oz_s1 = Anzahl_OZ_S03
        ElseIf Ebene5 = 2 Then
            oz_s2 = Anzahl_OZ_S05
            oz_s1 = Anzahl_OZ_S04
        ElseIf Ebene5 = 1 Then
            oz_s1 = Anzahl_OZ_S05
        End If

        ' Positions are limited to 8 digits and each stage to 3, and the user is told before each
        ' cut.
        If oz_po > 8 Then
            MessageBox.Show("Die Stellenanzahl der Position '" & oz_po & "' ist zu lang und wird (beim Import) auf 8 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_po = 8
        End If
        If oz_s1 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 1 '" & oz_s1 & "' ist zu lang und wird (beim Import) auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s1 = 3
        End If
        If oz_s2 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 2 '" & oz_s2 & "' ist zu lang und wird (beim Import) auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s2 = 3
        End If
        If oz_s3 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 3 '" & oz_s3 & "' ist zu lang und wird (beim Import) auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s3 = 3
        End If
        If oz_s4 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 4 '" & oz_s4 & "' ist zu lang und wird (beim Import) auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s4 = 3
        End If
        If oz_s5 > 3 Then
            MessageBox.Show("Die Stellenanzahl der Stufe 5 '" & oz_s5 & "' ist zu lang und wird (beim Import) auf 3 Stellen verkürzt.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oz_s5 = 3
        End If

        ' The counts are written to the project row before L_OZMASKE runs, and the adapter then
        ' saves the row. On any error the failure goes to Fehlermeldung and the method returns, so
        ' the G_OZ globals stay unchanged and no opening row is added.
        Try
            dtKABPRO.Rows(0).Item("OZ_S5_STELLEN") = oz_s5
            dtKABPRO.Rows(0).Item("OZ_S4_STELLEN") = oz_s4
            dtKABPRO.Rows(0).Item("OZ_S3_STELLEN") = oz_s3
            dtKABPRO.Rows(0).Item("OZ_S2_STELLEN") = oz_s2
            dtKABPRO.Rows(0).Item("OZ_S1_STELLEN") = oz_s1
            dtKABPRO.Rows(0).Item("OZ_PO_STELLEN") = oz_po
            dtKABPRO.Rows(0).Item("OZ_IX_STELLEN") = oz_ix
            L_OZMASKE()
            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        G_OZST5 = oz_s5 : G_OZST4 = oz_s4 : G_OZST3 = oz_s3 : G_OZST2 = oz_s2 : G_OZST1 = oz_s1 : G_OZPOS = oz_po : G_OZIND = oz_ix


        Try
            ' The opening row holds the stage, position and index counts in columns 1 to 7 and the
            ' OZ_MASKE value read back from dtKABPRO in column 11.
            GAEB_EIN.Rows.Add("00", oz_s5, oz_s4, oz_s3, oz_s2, oz_s1, oz_po, oz_ix _
                                        , "", "", "", iBSStr(dtKABPRO.Rows(0).Item("OZ_MASKE")).Trim _
                                        , "Eröffnungssatz", "", "", "")
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub


    ''' <summary>
    ''' Reads project info lines until one contains '/prjinfo&gt;'. Each project label and project
    ''' name is passed to L_GAEB_XML_SZ and then added as a '01' row with the text in column 12.
    ''' Reaching the end of the file sets DollarStatus to -1, which makes L_GAEB_XML stop the
    ''' import.
    ''' </summary>
    Private Sub L_GAEB_XML_01(ByRef reader As IO.StreamReader)
        Me.iBS_SetStatusText("XML: Projektinfo...")
        Me.Refresh()

        Dim Anfangsmarke As Boolean = True
        Dim Start_String As Integer = 0
        Dim LEN_STRING As Integer = 0
        Dim LP_Text As String = ""
        While Anfangsmarke

            Try
                ' At end of file ReadLine returns Nothing and Trim throws; this catch is the only
                ' place DollarStatus becomes -1.
                SATZ_EIN = reader.ReadLine.Trim
            Catch ex As Exception
                DollarStatus = -1
                Exit Sub
            End Try

            If SATZ_EIN.ToLower.IndexOf("<lblprj>") >= 0 Then
                Start_String = SATZ_EIN.ToLower.IndexOf("<lblprj>")
                LEN_STRING = SATZ_EIN.ToLower.IndexOf("</lblprj>")
                ' 8 is the length of '<lblprj>', so the text starts right after the opening tag.
                LP_Text = SATZ_EIN.Substring(Start_String + 8, LEN_STRING - Start_String - 8)
                LEN_STRING = LP_Text.Length
                If LEN_STRING > 50 Then LEN_STRING = 50
                L_GAEB_XML_SZ(LP_Text)
                GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", LP_Text, "", "", "")
            End If

            If SATZ_EIN.ToLower.IndexOf("<nameprj>") >= 0 Then

                Start_String = SATZ_EIN.ToLower.IndexOf("<nameprj>")
                LEN_STRING = SATZ_EIN.ToLower.IndexOf("</nameprj>")
                ' Here 9 is the length of '<nameprj>'. The length LEN_STRING - 9 equals the text
                ' length only when the tag starts the trimmed line, so Start_String is 0. Example:
                ' '<NamePrj>Bau</NamePrj>' gives the end tag at 12, so Substring(9, 3) = 'Bau'.
                LP_Text = SATZ_EIN.Substring(Start_String + 9, LEN_STRING - 9)
                LEN_STRING = LP_Text.Length
                If LEN_STRING > 50 Then LEN_STRING = 50
                L_GAEB_XML_SZ(LP_Text)
                GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", LP_Text, "", "", "")
            End If

            ' The end test runs after the tag checks, so a line holding both a project tag and
            ' '/prjinfo>' is still read.
            If Not SATZ_EIN.ToLower.IndexOf("/prjinfo>") < 0 Then Exit While
        End While

    End Sub

End Class
