' Shows the user's stored program favourites as up to ten toolbar buttons, each with a separator,
' a tooltip and a tsm_SSL_nn menu text, then hands over to L_HOLE_LP. After every slot is hidden,
' one KAUSERZ row is read through daKAUSERZ into dtKAUSERZ over cnnPGMKAIBS, and GetItemID
' searches its DATEN text for a description and a program number per slot. Each slot turns these
' into a short label and a trimmed description, while the check states of tsm_SSL and tsm_SSL_TX
' decide whether and how it appears. The reset must come first, and L_HOLE_LP runs last or when no
' row exists.
Imports System.Data.Odbc
Imports System.Data
Imports VB = Microsoft.VisualBasic
Imports GL
Imports GL.GLModule
Imports GL.UFModule

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' This fills the ten favourite buttons tsb_P01 to tsb_P10 and their separators tss_P01 to
    ''' tss_P10 from the signed-in user's KAUSERZ row, then calls L_HOLE_LP. Slot n reads the keys
    ''' PROG_Bnn (description) and PROG_Nnn (program number) from the DATEN field.
    ''' </summary>
    Private Sub L_HOLE_PF()

        ' Every slot is hidden first because the loop below only ever sets Visible to True.
        ' Without this, a slot whose favourite was removed or became too short would keep its
        ' button from an earlier call.
        tsb_P01.Visible = False
        tsb_P02.Visible = False
        tsb_P03.Visible = False
        tsb_P04.Visible = False
        tsb_P05.Visible = False
        tsb_P06.Visible = False
        tsb_P07.Visible = False
        tsb_P08.Visible = False
        tsb_P09.Visible = False
        tsb_P10.Visible = False

        ' The separators are reset together with the buttons because every branch below sets a
        ' button and its separator visible as a pair, so after this reset a separator can only
        ' show next to a filled button.
        tss_P01.Visible = False
        tss_P02.Visible = False
        tss_P03.Visible = False
        tss_P04.Visible = False
        tss_P05.Visible = False
        tss_P06.Visible = False
        tss_P07.Visible = False
        tss_P08.Visible = False
        tss_P09.Visible = False
        tss_P10.Visible = False

        'Bereich in der KAUSERZ ermitteln
        Dim cmdDB As New OdbcCommand
        ' If the query throws, the error is passed to Fehlermeldung and the method returns with
        ' all slots hidden, without calling L_HOLE_LP.
        Try
            ' The connection is only assigned here, not opened; DataAdapter.Fill opens a closed
            ' connection itself and returns it to the closed state when done, and leaves an
            ' already open connection open.
            cmdDB.Connection = cnnPGMKAIBS

            ' ODBC binds "?" markers by position, not by name. The parameter added next must
            ' therefore stay the only one, or be added in marker order.
            cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            ' AppVar.BENUTZER is read on every call, so the fetched row always belongs to whatever
            ' user value is set at that moment. The name given to the parameter is only a label
            ' for it.
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            ' The command is created fresh on each call and set as the adapter's select command,
            ' so the Fill below runs exactly this query.
            daKAUSERZ.SelectCommand = cmdDB
            ' Fill appends to the table. Clearing it first makes Rows(0) the current user's row
            ' rather than a row left from an earlier call.
            dtKAUSERZ.Clear()
            ' SELECT * brings every column of the matching rows, but only the DATEN field of the
            ' first row is read below. The row count returned by Fill is not used; Rows.Count is
            ' checked after the Try block instead.
            daKAUSERZ.Fill(dtKAUSERZ)

        Catch exp As Exception
            Dim ErrorTxt As String = ""
            ' Building the Fehlermeldung object from the current stack trace, the exception and
            ' the empty ErrorTxt is the only error handling here; the object is not kept or used
            ' afterwards.
            Dim ErrMSG As New Fehlermeldung(New StackTrace, exp, False, ErrorTxt)
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub path in Catch, so the command is disposed in every
            ' case.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
                cmdDB = Nothing
            End If
        End Try

        ' Only the first returned row is used. When the user has no row yet, all slots stay hidden
        ' and only L_HOLE_LP runs.
        If dtKAUSERZ.Rows.Count = 0 Then
            ' L_HOLE_LP is called before leaving, so the recently used list is loaded even for a
            ' user without stored favourites.
            L_HOLE_LP()
            Exit Sub
        End If
        ' strFP holds the whole trimmed DATEN text. Every slot searches it again with GetItemID,
        ' up to five times per filled slot: once for the length check, twice for the number and
        ' description, and twice for the KABDT111 and KABEU111 checks.
        Dim strFP As String = iBSStr(dtKAUSERZ.Rows(0).Item("DATEN")).Trim

        Dim lbColor As System.Drawing.Color
        lbColor = Color.Black
        lbColor = Color.Blue

        ' strNr and strBez are shared by all ten slots. A slot that passes its check assigns both
        ' before reading them, so values from an earlier slot never reach another button. intPos
        ' is only a scratch length for the shortening.
        Dim strNr As String = "", strBez As String = "", intPos As Integer = 0
        ' Each pass enters exactly one Case, so the slots are handled in order from 1 to 10, with
        ' i equal to the slot number minus one.
        For i = 0 To 9
            Select Case i
                ' The And in the condition below evaluates both operands, so GetItemID looks up
                ' PROG_B01 even when tsm_SSL is unchecked. The number is read only once the check
                ' has passed.
                Case 0
                    ' A slot is filled only when tsm_SSL is checked and the trimmed description
                    ' has more than five characters; otherwise it stays hidden. With tsm_SSL
                    ' unchecked, all ten slots stay hidden but L_HOLE_LP still runs.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B01")).Trim.Length > 5 Then
                        ' The length check counts the trimmed description before it is shortened.
                        ' A raw value such as "ABCD   XY" (nine characters) therefore passes here
                        ' and ends up as just "XY".
                        strNr = iBSStr(GetItemID(strFP, "PROG_N01")).Trim
                        ' PROG_B01 is looked up a second time here with the same strFP and key as
                        ' in the condition, so this gives the value that passed the length check.
                        strBez = iBSStr(GetItemID(strFP, "PROG_B01")).Trim
                        ' FTP999 keeps its description whole. Every other description loses its
                        ' first four characters; a 10-character value gives Substring(4, 6), the
                        ' last six characters. The length check above guarantees at least six
                        ' characters, so the length passed is at least 2 and the call stays in
                        ' range.
                        If strNr = "FTP999" Then
                        Else
                            ' The trimmed description ends in a non-space character and the
                            ' substring always reaches the last one, so the shortened description
                            ' is never empty. For "ABCD  Liste" (11 characters) intPos is 7,
                            ' Substring(4, 7) gives "  Liste" and the Trim leaves "Liste".
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        ' This has to run before the shortening below so that KABRK300 shows as
                        ' "380" ("KABRK380".Substring(5, 3)).
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        ' An empty program number leaves the slot hidden, even when the
                        ' description passed the length check.
                        If strNr <> "" Then
                            ' Only the last three characters of the number are shown. An
                            ' 8-character number keeps positions 5 to 7 and a 6-character one
                            ' keeps positions 3 to 5, so "FTP999" becomes "999". Numbers of any
                            ' other length are shown unchanged.
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            ' This is applied after shortening, so it matches any 6- or
                            ' 8-character number ending in 200.
                            If strNr = "200" Then
                                ' The "255" label is set before the text and font steps, so it
                                ' shows in both display modes. A raw KABDT111 or KABEU111 ends in
                                ' 111, never in 200, so this rule and the two overrides at the end
                                ' never meet.
                                strNr = "255"
                            End If

                            ' Only CR LF pairs are removed, so a lone CR or LF stays in the text.
                            ' Leading middle dots are trimmed after that.
                            tsb_P01.ToolTipText = "Strg+1:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"
                            ' With tsm_SSL_TX checked, the button shows number and description in
                            ' 8 pt; otherwise it shows only the short number in 9 pt. A number of
                            ' "999" shows the description alone.
                            If tsm_SSL_TX.Checked Then
                                ' The font is set on every fill because the display mode can
                                ' change between calls. Without it, a button filled earlier in the
                                ' other mode would keep that size.
                                tsb_P01.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                ' The short number is "999" not only for FTP999 but for any other
                                ' number whose short form is 999, such as an 8-character one
                                ' ending in 999. For FTP999 the description is the unshortened
                                ' one; for any other such number it has already lost its first
                                ' four characters.
                                If strNr = "999" Then
                                    ' The button text uses strBez as it stands, without the CR LF
                                    ' removal and dot trimming applied to the tooltip and menu
                                    ' entry, so a description with an inner CR LF keeps it on the
                                    ' button.
                                    tsb_P01.Text = strBez
                                    tsb_P01.Visible = True
                                    tss_P01.Visible = True
                                Else
                                    ' Number and description are joined with one space. A number
                                    ' that was not shortened, because its length is neither 6 nor
                                    ' 8, appears here in full, for example "ABC1234 Liste".
                                    tsb_P01.Text = strNr & " " & strBez
                                    tsb_P01.Visible = True
                                    tss_P01.Visible = True
                                End If
                            Else
                                tsb_P01.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                ' In number mode only the short number is shown, so FTP999 appears
                                ' as "999" here, unlike text mode, where it shows only its
                                ' description.
                                tsb_P01.Text = strNr
                                tsb_P01.Visible = True
                                tss_P01.Visible = True
                            End If

                            ' Every filled slot gets the same colours: lbColor, which is Blue at
                            ' this point, and the FavoritenFarbe background. Hidden slots are not
                            ' recoloured.
                            tsb_P01.ForeColor = lbColor
                            tsb_P01.BackColor = FavoritenFarbe

                            ' The menu entry gets the cleaned description in both display modes.
                            tsm_SSL_01.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            ' These checks read the raw PROG_N01 value because strNr is already
                            ' shortened by this point. KABDT111 and KABEU111 would otherwise both
                            ' show "111". They run last, so the button shows only "720" or "722"
                            ' even in text mode, while the tooltip and menu entry keep the
                            ' description.
                            If iBSStr(GetItemID(strFP, "PROG_N01")).Trim = "KABDT111" Then
                                ' The font chosen above stays, so "720" is drawn in 8 pt in text
                                ' mode and in 9 pt in number mode.
                                tsb_P01.Text = "720"
                            End If

                            ' A raw number can match at most one of the two values, so at most one
                            ' of these overrides applies to a slot.
                            If iBSStr(GetItemID(strFP, "PROG_N01")).Trim = "KABEU111" Then
                                tsb_P01.Text = "722"
                            End If
                        End If
                    End If
                ' Slots 2 to 10 repeat slot 1 with their own PROG_Bnn and PROG_Nnn keys, controls
                ' and Strg key. Any change to these rules must be made in all ten branches.
                Case 1
                    ' A slot that fails its checks keeps the ToolTipText, Text and tsm_SSL_nn menu
                    ' text it had from an earlier call. Only the button and separator visibility
                    ' is reset at the top.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B02")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N02")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B02")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            ' This repaints the form before each slot after the first and blocks
                            ' the UI thread for 10 ms each time. With all nine later slots filled,
                            ' that adds at least 90 ms.
                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            ' The tooltip joins the slot's Strg key, the cleaned description and
                            ' the fixed right-click hint. The digit after Strg+ is the slot
                            ' number.
                            tsb_P02.ToolTipText = "Strg+2:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"
                            If tsm_SSL_TX.Checked Then
                                tsb_P02.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P02.Text = strBez
                                    tsb_P02.Visible = True
                                    tss_P02.Visible = True
                                Else
                                    tsb_P02.Text = strNr & " " & strBez
                                    tsb_P02.Visible = True
                                    tss_P02.Visible = True
                                End If
                            Else
                                tsb_P02.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P02.Text = strNr
                                tsb_P02.Visible = True
                                tss_P02.Visible = True
                            End If

                            tsb_P02.ForeColor = lbColor
                            tsb_P02.BackColor = FavoritenFarbe

                            tsm_SSL_02.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N02")).Trim = "KABDT111" Then
                                tsb_P02.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N02")).Trim = "KABEU111" Then
                                tsb_P02.Text = "722"
                            End If
                        End If
                    End If
                Case 2
                    ' Worked through this slot: raw number KABRK300 with description
                    ' "1234Auswertung" (14 characters) passes the check. The description becomes
                    ' "Auswertung", the number becomes KABRK380 and then "380", and the button
                    ' reads "380 Auswertung" in text mode or "380" in number mode.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B03")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N03")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B03")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P03.ToolTipText = "Strg+3:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"
                            If tsm_SSL_TX.Checked Then
                                tsb_P03.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P03.Text = strBez
                                    tsb_P03.Visible = True
                                    tss_P03.Visible = True
                                Else
                                    tsb_P03.Text = strNr & " " & strBez
                                    tsb_P03.Visible = True
                                    tss_P03.Visible = True
                                End If
                            Else
                                tsb_P03.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P03.Text = strNr
                                tsb_P03.Visible = True
                                tss_P03.Visible = True
                            End If

                            tsb_P03.ForeColor = lbColor
                            tsb_P03.BackColor = FavoritenFarbe

                            tsm_SSL_03.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N03")).Trim = "KABDT111" Then
                                tsb_P03.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N03")).Trim = "KABEU111" Then
                                tsb_P03.Text = "722"
                            End If
                        End If
                    End If
                Case 3
                    ' Worked through this slot: number FTP999 with description "Ablage" (six
                    ' characters) passes the check. The description is kept whole, the number
                    ' becomes "999", and the button shows "Ablage" in text mode or "999" in number
                    ' mode.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B04")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N04")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B04")).Trim

                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P04.ToolTipText = "Strg+4:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P04.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P04.Text = strBez
                                    tsb_P04.Visible = True
                                    tss_P04.Visible = True
                                Else
                                    tsb_P04.Text = strNr & " " & strBez
                                    tsb_P04.Visible = True
                                    tss_P04.Visible = True
                                End If
                            Else
                                tsb_P04.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P04.Text = strNr
                                tsb_P04.Visible = True
                                tss_P04.Visible = True
                            End If

                            tsb_P04.ForeColor = lbColor
                            tsb_P04.BackColor = FavoritenFarbe

                            tsm_SSL_04.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N04")).Trim = "KABDT111" Then
                                tsb_P04.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N04")).Trim = "KABEU111" Then
                                tsb_P04.Text = "722"
                            End If
                        End If
                    End If
                Case 4
                    ' Worked through this slot: a description of exactly five characters, such as
                    ' "Liste", fails the length check. The slot stays hidden and its number is
                    ' never read, whatever PROG_N05 holds.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B05")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N05")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B05")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P05.ToolTipText = "Strg+5:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P05.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P05.Text = strBez
                                    tsb_P05.Visible = True
                                    tss_P05.Visible = True
                                Else
                                    tsb_P05.Text = strNr & " " & strBez
                                    tsb_P05.Visible = True
                                    tss_P05.Visible = True
                                End If
                            Else
                                tsb_P05.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P05.Text = strNr
                                tsb_P05.Visible = True
                                tss_P05.Visible = True
                            End If

                            tsb_P05.ForeColor = lbColor
                            tsb_P05.BackColor = FavoritenFarbe

                            tsm_SSL_05.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N05")).Trim = "KABDT111" Then
                                tsb_P05.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N05")).Trim = "KABEU111" Then
                                tsb_P05.Text = "722"
                            End If
                        End If
                    End If
                Case 5
                    ' Worked through this slot: a seven-character number such as "ABC1234" is
                    ' neither 6 nor 8 characters long. It is not shortened and appears in full on
                    ' the button, followed by the description in text mode.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B06")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N06")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B06")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P06.ToolTipText = "Strg+6:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P06.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P06.Text = strBez
                                    tsb_P06.Visible = True
                                    tss_P06.Visible = True
                                Else
                                    tsb_P06.Text = strNr & " " & strBez
                                    tsb_P06.Visible = True
                                    tss_P06.Visible = True
                                End If
                            Else
                                tsb_P06.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P06.Text = strNr
                                tsb_P06.Visible = True
                                tss_P06.Visible = True
                            End If

                            tsb_P06.ForeColor = lbColor
                            tsb_P06.BackColor = FavoritenFarbe

                            tsm_SSL_06.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N06")).Trim = "KABDT111" Then
                                tsb_P06.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N06")).Trim = "KABEU111" Then
                                tsb_P06.Text = "722"
                            End If
                        End If
                    End If
                Case 6
                    ' Worked through this slot: raw number KABDT111 is shortened to "111" and
                    ' first set as the button text ("111" plus the description in text mode). It
                    ' is then replaced by "720" at the end of the block, while the tooltip and
                    ' menu entry keep the description.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B07")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N07")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B07")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P07.ToolTipText = "Strg+7:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P07.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P07.Text = strBez
                                    tsb_P07.Visible = True
                                    tss_P07.Visible = True
                                Else
                                    tsb_P07.Text = strNr & " " & strBez
                                    tsb_P07.Visible = True
                                    tss_P07.Visible = True
                                End If
                            Else
                                tsb_P07.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P07.Text = strNr
                                tsb_P07.Visible = True
                                tss_P07.Visible = True
                            End If

                            tsb_P07.ForeColor = lbColor
                            tsb_P07.BackColor = FavoritenFarbe

                            tsm_SSL_07.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N07")).Trim = "KABDT111" Then
                                tsb_P07.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N07")).Trim = "KABEU111" Then
                                tsb_P07.Text = "722"
                            End If
                        End If
                    End If
                Case 7
                    ' Worked through this slot: PROG_N08 = KABEU111 gives "111" during the
                    ' shortening, and the check after the block then replaces the button text with
                    ' "722".
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B08")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N08")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B08")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P08.ToolTipText = "Strg+8:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P08.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P08.Text = strBez
                                    tsb_P08.Visible = True
                                    tss_P08.Visible = True
                                Else
                                    tsb_P08.Text = strNr & " " & strBez
                                    tsb_P08.Visible = True
                                    tss_P08.Visible = True
                                End If
                            Else
                                tsb_P08.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P08.Text = strNr
                                tsb_P08.Visible = True
                                tss_P08.Visible = True
                            End If

                            tsb_P08.ForeColor = lbColor
                            tsb_P08.BackColor = FavoritenFarbe

                            tsm_SSL_08.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))
                        End If

                        ' In this slot the KABDT111 and KABEU111 checks sit outside the non-empty
                        ' number block. An empty number cannot match either value, so the result
                        ' is the same as in the other slots.
                        If iBSStr(GetItemID(strFP, "PROG_N08")).Trim = "KABDT111" Then
                            tsb_P08.Text = "720"
                        End If

                        If iBSStr(GetItemID(strFP, "PROG_N08")).Trim = "KABEU111" Then
                            tsb_P08.Text = "722"
                        End If
                    End If
                Case 8
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B09")).Trim.Length > 5 Then
                        ' Worked through this slot: the six-character number "ABC200" keeps
                        ' positions 3 to 5, giving "200", which is then turned into "255". The
                        ' button reads "255" in number mode or "255" followed by the description
                        ' in text mode.
                        strNr = iBSStr(GetItemID(strFP, "PROG_N09")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B09")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            tsb_P09.ToolTipText = "Strg+9:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P09.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P09.Text = strBez
                                    tsb_P09.Visible = True
                                    tss_P09.Visible = True
                                Else
                                    tsb_P09.Text = strNr & " " & strBez
                                    tsb_P09.Visible = True
                                    tss_P09.Visible = True
                                End If
                            Else
                                tsb_P09.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P09.Text = strNr
                                tsb_P09.Visible = True
                                tss_P09.Visible = True
                            End If

                            tsb_P09.ForeColor = lbColor
                            tsb_P09.BackColor = FavoritenFarbe

                            tsm_SSL_09.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N09")).Trim = "KABDT111" Then
                                tsb_P09.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N09")).Trim = "KABEU111" Then
                                tsb_P09.Text = "722"
                            End If
                        End If
                    End If
                Case 9
                    ' Worked through this slot: a description made of "ABCD", "Teil1", CR LF and
                    ' "Teil2" (16 characters) is shortened to "Teil1", CR LF, "Teil2". The tooltip
                    ' and menu entry then read "Teil1Teil2", while the button in text mode keeps
                    ' the line break.
                    If tsm_SSL.Checked And iBSStr(GetItemID(strFP, "PROG_B10")).Trim.Length > 5 Then
                        strNr = iBSStr(GetItemID(strFP, "PROG_N10")).Trim
                        strBez = iBSStr(GetItemID(strFP, "PROG_B10")).Trim
                        If strNr = "FTP999" Then
                        Else
                            intPos = strBez.Length - 4
                            strBez = iBSStr(strBez.Substring(4, intPos)).Trim
                        End If
                        If strNr = "KABRK300" Then
                            strNr = "KABRK380"
                        End If

                        If strNr <> "" Then
                            If strNr.Length = 8 Then
                                strNr = strNr.Substring(5, 3)
                            ElseIf strNr.Length = 6 Then
                                strNr = strNr.Substring(3, 3)
                            End If

                            If strNr = "200" Then
                                strNr = "255"
                            End If

                            System.Threading.Thread.Sleep(10)
                            Refresh()

                            ' Slot 10 is labelled Strg+0, not Strg+10.
                            tsb_P10.ToolTipText = "Strg+0:" & System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·")) &
                            " (Mit der rechten Maustaste den Programmfavoriten entfernen)"

                            If tsm_SSL_TX.Checked Then
                                tsb_P10.Font = New System.Drawing.Font("Segoe UI", 8, System.Drawing.FontStyle.Bold)

                                If strNr = "999" Then
                                    tsb_P10.Text = strBez
                                    tsb_P10.Visible = True
                                    tss_P10.Visible = True
                                Else
                                    tsb_P10.Text = strNr & " " & strBez
                                    tsb_P10.Visible = True
                                    tss_P10.Visible = True
                                End If
                            Else
                                tsb_P10.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Bold)

                                tsb_P10.Text = strNr
                                tsb_P10.Visible = True
                                tss_P10.Visible = True
                            End If

                            tsb_P10.ForeColor = lbColor
                            tsb_P10.BackColor = FavoritenFarbe

                            tsm_SSL_10.Text = System.Text.RegularExpressions.Regex.Replace(strBez, "\r\n", "").TrimStart(Char.Parse("·"))

                            If iBSStr(GetItemID(strFP, "PROG_N10")).Trim = "KABDT111" Then
                                tsb_P10.Text = "720"
                            End If

                            If iBSStr(GetItemID(strFP, "PROG_N10")).Trim = "KABEU111" Then
                                tsb_P10.Text = "722"
                            End If
                        End If
                    End If
            End Select
        Next

        ' The recently used programs are loaded only after the favourites, and this call is
        ' skipped when the query above fails.
        L_HOLE_LP()

    End Sub

End Class
