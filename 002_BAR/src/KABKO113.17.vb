' Part of the KABKO113 form: it loads the user's saved RTF font choice, rewrites the RTF_LANG text
' to match it, and handles several toolbar, menu and function-key events. L_HOLE_RTF reads one row
' from the KAVOR table for the current user and sets at most one of the RTF_ARIAL_ or RTF_COURIER_
' flags. L_RTF_NORM reads those flags and rewrites the font names and \fs size codes in
' RTF_LANG.Content, so the flags must be set before it runs. Dialogs in tsb_MARK_Click and L_QZ
' are filled through ASKText and PutItemID, shown with ASK(), and their result is read from
' DollarStatus.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports combit.Reporting
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '   {  CHANGELOG
    '25.05.04 L_RTF_NORM: Schriftset (Arial/Courier) neu aufbauen
    '   }  CHANGELOG
    ' Variable für AppVariable 

#Region "Windows Form-Designer generierter Code"
#End Region

#Region "RTF"
    '27.03.06
    Private Sub L_HOLE_RTF()
        ' Loads the KAVOR settings row for program "KABPO113" and the current user into dtKAVOR,
        ' then turns its stored tsm_RTF code into one RTF flag. Flags are only ever set to True
        ' here, never cleared, so a flag set by an earlier call stays on.
        Dim dbcommand As New OdbcCommand
        Dim DRVOR As String
        dbcommand.Parameters.Clear()
        Try
            dbcommand.Connection = cnnPGMKAIBS
            ' The two ? markers are positional ODBC parameters, so the two Parameters.Add calls
            ' below must stay in this order.
            dbcommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            dbcommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABPO113"
            dbcommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            '25.04.03
            dbcommand.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = dbcommand

            ' Clearing first makes dtKAVOR hold only the rows of this query, not rows left from an
            ' earlier fill.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select above, so
            ' daKAVOR can later write changes in dtKAVOR back to KAVOR. The True argument makes
            ' the generated parameters use column names.
            Dim BUILDER As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = BUILDER.GetInsertCommand(True)
            daKAVOR.UpdateCommand = BUILDER.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = BUILDER.GetDeleteCommand(True)

            DRVOR = ""
            ' With no stored row no flag is set, and L_RTF_NORM will then leave RTF_LANG
            ' unchanged.
            If dtKAVOR.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Only the first row is used, even if the query returns more than one.
            DRVOR = dtKAVOR.Rows(0)("DRVOR")

            ' The code from the "tsm_RTF" entry must match exactly, for example "A10" sets
            ' RTF_ARIAL_10 and "C12" sets RTF_COURIER_12. Any other code sets no flag.
            If iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A09" Then
                RTF_ARIAL_09 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A10" Then
                RTF_ARIAL_10 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A11" Then
                RTF_ARIAL_11 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A12" Then
                RTF_ARIAL_12 = True
                '25.04.03
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C09" Then
                RTF_COURIER_09 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C10" Then
                RTF_COURIER_10 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C11" Then
                RTF_COURIER_11 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C12" Then
                RTF_COURIER_12 = True
                '25.04.03
            End If

        Catch ex As Exception
            ' Any error, including a failed query or a DBNull in DRVOR, is passed to Fehlermeldung
            ' with the current stack trace, and the method ends with the flags unchanged.
            Dim FM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally still runs after the early Exit Sub calls above, so the command is disposed
            ' on every path.
            If dbcommand IsNot Nothing Then dbcommand.Dispose()
        End Try

    End Sub

    '27.03.06: RTF_ARIAL_ auf Klasse und Bildschirmgröße anpassen
    Public Sub L_RTF_NORM()
        ' Rewrites RTF_LANG.Content for the first True flag in this chain, which is checked in
        ' order Arial 9, 10, 11, 12, then Courier 9, 10, 11, 12. In RTF, \fsN gives the font size
        ' in half-points, so fs18, fs20, fs22 and fs24 stand for 9, 10, 11 and 12 pt. If no flag
        ' is set, the content is left as it is.
        Try
            ' Each block first swaps the font name, then the size code. Every Replace reassigns
            ' Content, so each later IndexOf test sees the text as already changed.
            If RTF_ARIAL_09 = True Then
                'Arial_09
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_LANG.Content.IndexOf("Courier New") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Courier New", "Arial")
                End If
                ' Only the first size code that is found in this ElseIf order is replaced, but
                ' every occurrence of it is replaced. For example, text with both fs24 and fs20
                ' becomes fs18 and fs20 here.
                If RTF_LANG.Content.IndexOf("fs24") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs24", "fs18")
                ElseIf RTF_LANG.Content.IndexOf("fs22") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs22", "fs18")
                ElseIf RTF_LANG.Content.IndexOf("fs20") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs20", "fs18")
                End If
            ElseIf RTF_ARIAL_10 = True Then
                'Arial_10
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_LANG.Content.IndexOf("Courier New") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Courier New", "Arial")
                End If
                ' The target size itself (fs20) is not among the tested codes, so text already at
                ' 10 pt goes through this block without a size change.
                If RTF_LANG.Content.IndexOf("fs24") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs24", "fs20")
                ElseIf RTF_LANG.Content.IndexOf("fs22") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs22", "fs20")
                ElseIf RTF_LANG.Content.IndexOf("fs18") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs18", "fs20")
                End If
            ElseIf RTF_ARIAL_11 = True Then
                'Arial_11
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_LANG.Content.IndexOf("Courier New") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Courier New", "Arial")
                End If
                If RTF_LANG.Content.IndexOf("fs24") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs24", "fs22")
                ElseIf RTF_LANG.Content.IndexOf("fs20") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs20", "fs22")
                ElseIf RTF_LANG.Content.IndexOf("fs18") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs18", "fs22")
                End If
            ElseIf RTF_ARIAL_12 = True Then
                'Arial_12
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_LANG.Content.IndexOf("Courier New") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Courier New", "Arial")
                End If
                If RTF_LANG.Content.IndexOf("fs22") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs22", "fs24")
                ElseIf RTF_LANG.Content.IndexOf("fs20") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs20", "fs24")
                ElseIf RTF_LANG.Content.IndexOf("fs18") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs18", "fs24")
                End If
                'Courier
            ElseIf RTF_COURIER_09 = True Then
                'Courier _09
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    ' The Courier blocks mirror the Arial blocks, but the name being replaced is
                    ' "Arial" instead of "Courier New".
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_LANG.Content.IndexOf("Arial") >= 0 Then
                    ' Replace acts on plain substrings, so every occurrence of "Arial" in the RTF
                    ' text is changed, not only the entries in the font table.
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Arial", "Courier New")
                End If
                If RTF_LANG.Content.IndexOf("fs24") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs24", "fs18")
                ElseIf RTF_LANG.Content.IndexOf("fs22") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs22", "fs18")
                ElseIf RTF_LANG.Content.IndexOf("fs20") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs20", "fs18")
                End If
            ElseIf RTF_COURIER_10 = True Then
                'Courier _10
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_LANG.Content.IndexOf("Arial") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Arial", "Courier New")
                End If
                If RTF_LANG.Content.IndexOf("fs24") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs24", "fs20")
                ElseIf RTF_LANG.Content.IndexOf("fs22") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs22", "fs20")
                ElseIf RTF_LANG.Content.IndexOf("fs18") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs18", "fs20")
                End If
            ElseIf RTF_COURIER_11 = True Then
                'Courier _11
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_LANG.Content.IndexOf("Arial") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Arial", "Courier New")
                End If
                If RTF_LANG.Content.IndexOf("fs24") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs24", "fs22")
                ElseIf RTF_LANG.Content.IndexOf("fs20") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs20", "fs22")
                ElseIf RTF_LANG.Content.IndexOf("fs18") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs18", "fs22")
                End If
            ElseIf RTF_COURIER_12 = True Then
                'Courier _12
                If RTF_LANG.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_LANG.Content.IndexOf("Arial") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("Arial", "Courier New")
                End If
                If RTF_LANG.Content.IndexOf("fs22") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs22", "fs24")
                ElseIf RTF_LANG.Content.IndexOf("fs20") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs20", "fs24")
                ElseIf RTF_LANG.Content.IndexOf("fs18") >= 0 Then
                    RTF_LANG.Content = RTF_LANG.Content.Replace("fs18", "fs24")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


#End Region
    ''' <summary>
    ''' While StartMerker is True, check changes, such as those made while menu states are being set
    ''' up, are ignored and do not run L_SCHRIST.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If
        ' After L_SCHRIST runs, the options menu is opened again so the user can keep changing
        ' options without reopening it.
        Call L_SCHRIST()
        ' zur Erleichterung den Optionsbaum wieder aufklappen
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The caption and colour of tsb_ZIEL are set from its current Checked state: Checked gives
    ''' pink with the "anzeigen" caption, unchecked gives green with the "ausblenden" caption.
    ''' L_ANZ_ZOZ then refreshes the display.
    ''' </summary>
    Private Sub tsb_ZIEL_Click(sender As Object, e As EventArgs) Handles tsb_ZIEL.Click
        If tsb_ZIEL.Checked Then
            tsb_ZIEL.Text = "Vorhandene Zielpositionen anzeigen"
            tsb_ZIEL.BackColor = Color.LightPink
        Else
            tsb_ZIEL.Text = "Vorhandene Zielpositionen ausblenden"
            tsb_ZIEL.BackColor = Color.LightGreen
        End If
        L_ANZ_ZOZ()
    End Sub

    Private Sub tsb_MARK_Click(sender As Object, e As EventArgs) Handles tsb_MARK.Click
        ' ASKText is rebuilt from empty, so no text or button label from an earlier dialog is
        ' carried over. Unused text and button slots are set to empty strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Alle Quellpositionen markieren oder demarkieren?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Markieren") 'Ja
        PutItemID(ASKText, "B1", "Demarkieren") 'Nein
        PutItemID(ASKText, "B2", "Abbruch") 'Abbruch
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so that the value tested afterwards comes from this
        ' dialog only.
        DollarStatus = 0
        ASK()
        ' A status of 1 sets MARK to True in every QUANZ row, and 0 or 2 set it to False. A status
        ' of 3 or more leaves the rows as they are.
        If DollarStatus <= 2 Then
            For Each row As UltraGridRow In QUANZ.Rows
                ' A row whose MARK cell cannot be set is skipped silently, and the loop goes on
                ' with the next row.
                Try
                    If DollarStatus = 1 Then
                        row.Cells("MARK").Value = True
                    Else
                        row.Cells("MARK").Value = False
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' While the pointer is over the key label, it is drawn bold at 8 pt in FTAfx with colour
    ''' FTAbs. A new Font object is created on each enter.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        ' Focus also moves to the control under the pointer, not only its look.
        F2.Focus()
    End Sub

    ''' <summary>
    ''' Restores colour FTAbi and the shared font FTAf0. The same enter and leave pair is repeated
    ''' for F3 to F8, F11 and F12.
    ''' </summary>
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub
    Private Sub F4_MouseEnter(sender As Object, e As EventArgs) Handles F4.MouseEnter
        F4.ForeColor = FTAbs
        F4.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F4.Focus()
    End Sub

    Private Sub F4_MouseLeave(sender As Object, e As EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        F4.Font = FTAf0
    End Sub
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub
    '20.07.04
    Private Sub L_QZ()
        ' Without an active row in PRANZ there is no project number to use, so nothing is asked.
        If PRANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ASKText = ""
        ' The project number is read from the NUMMER cell of the active row and trimmed, and the
        ' same trimmed value is used in every branch below.
        PutItemID(ASKText, "T0", "Das gewählte Projekt '" & iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim() & "' ist das Quell- oder das Zielprojekt?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Quellprojekt") 'Ja
        PutItemID(ASKText, "B1", "Zielprojekt") 'Nein
        PutItemID(ASKText, "B2", "Quelle und Ziel")
        PutItemID(ASKText, "B3", "Abbruch") 'Abbruch
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Status 1 makes the project the source, 2 the target, and 3 both. Any other status,
        ' including cancel, changes nothing.
        If DollarStatus = 1 Then
            QProjekt = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim()
            L_ANZ_QPR()
            ' The source grid is refreshed with this fixed filter string passed as is to
            ' L_ANZ_QOZ. The same string is used in the "both" branch.
            Dim ZL As String = "   :   :   :   :   :        :999"
            L_ANZ_QOZ(ZL)
            QUANZ.Focus()
        ElseIf DollarStatus = 2 Then
            ZProjekt = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim()
            L_ANZ_ZPR()
            L_ANZ_ZOZ()
        ElseIf DollarStatus = 3 Then
            QProjekt = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim()
            L_ANZ_QPR()
            Dim ZL As String = "   :   :   :   :   :        :999"
            L_ANZ_QOZ(ZL)

            ZProjekt = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim()
            L_ANZ_ZPR()
            L_ANZ_ZOZ()
            QUANZ.Focus()
        Else

        End If
    End Sub
    ''' <summary>
    ''' Clears the search value SUEIN and reloads the projects with an empty filter, so the project
    ''' list is no longer narrowed by the search field.
    ''' </summary>
    Private Sub B_ALLE_Click(sender As Object, e As EventArgs) Handles B_ALLE.Click
        SUEIN.Value = ""
        L_HOLE_PR("")
    End Sub


    Private Sub tstb_NNE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstb_NNE.Enter
        ' The status bar hint stays while the field has focus and is cleared again on Leave.
        iBS_SetStatusText("Diese hier eingegebene Nachtragsnummer [1,2,...,99] wird in die Zielpositionen übertragen!")
    End Sub

    Private Sub tstb_NNE_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstb_NNE.Leave
        iBS_SetStatusText("")
        ' The entry is normalised on leave: a value above zero is written back as a plain integer,
        ' for example "07" becomes "7". Text whose iBSInt value is 0 or negative leaves the box
        ' empty.
        Dim NNE As Integer = iBSInt(tstb_NNE.Text)
        If NNE > 0 Then
            tstb_NNE.Text = NNE
        Else
            tstb_NNE.Text = ""
        End If

    End Sub


End Class
