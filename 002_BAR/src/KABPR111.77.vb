' Lets the user pin a program to one of ten quick-start slots, and sends a submission date as a
' calendar entry. Pinning reads the first three characters of tsm_SSL_NR as a program number and
' asks for a slot through one or two ASK dialogs. It then maps the number to a program name and
' writes both into the user's KAUSERZ row, whose DATEN text holds keyed values set with PutItemID.
' The variant box passes a typed number to L_FOLGE and returns focus to H_NUMMER. The calendar
' path checks SUBMISSION and UHRZEIT, then SendeTermin writes an .ics file to the temp folder and
' hands it to OUTMAIL, offering to save it in a chosen folder if anything throws. The ASK dialogs
' share ASKText for their input and DollarStatus for the button pressed.
Imports CYLARIA.ENTW.iBS
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports System.Text
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.DBNull


Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    '***************************************************************
    ' SCHNELLSTARTLEISTEHANDLING
    '***************************************************************
    Private Sub tsm_SSL_NR_TextChanged(sender As Object, e As EventArgs) Handles tsm_SSL_NR.TextChanged
        Dim DiePos As Integer
        Dim SQL, dieProg As String
        Dim commandbuilder As OdbcCommandBuilder
        Dim befehl As OdbcCommand
        Dim DSZeile As DataRow
        Dim msg As String

        If tsm_SSL_NR.Text = "" Then Exit Sub
        ' Substring(0, 3) throws when the text has fewer than three characters, and the catch
        ' turns that into a silent exit. A prefix that iBSInt reads as 0 also exits, so only
        ' entries starting with a nonzero three-character number reach the dialog.
        Try
            If iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 0 Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        ' DiePos is the chosen slot, 1 to 10, and stays 0 if no listed button status comes back.
        DiePos = 0
        ASKText = ""
        PutItemID(ASKText, "T0", "Platzierung in der Schnellstartleiste von:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", tsm_SSL_NR.Text)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Platz 1")
        PutItemID(ASKText, "B1", "Platz 2")
        PutItemID(ASKText, "B2", "Platz 3")
        PutItemID(ASKText, "B3", "Platz 4")
        PutItemID(ASKText, "B4", "Platz 5")
        PutItemID(ASKText, "B5", "Platz 6..10")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before each ASK, and the code reads it afterwards as the pressed
        ' button, 1 for B0 up to 6 for B5.
        DollarStatus = 0
        ASK()
        ' Buttons 1 to 5 map straight to slots 1 to 5, and button 6 opens a second dialog for
        ' slots 6 to 10. Any other status leaves DiePos at 0, and the code below still runs but
        ' sets no slot.
        If DollarStatus = 1 Then
            DiePos = 1
        ElseIf DollarStatus = 2 Then
            DiePos = 2
        ElseIf DollarStatus = 3 Then
            DiePos = 3
        ElseIf DollarStatus = 4 Then
            DiePos = 4
        ElseIf DollarStatus = 5 Then
            DiePos = 5
        ElseIf DollarStatus = 6 Then
            ' The second dialog reuses the same six buttons with shifted meaning, so button 3 here
            ' gives DiePos 8. Its sixth button cancels the whole action before any database
            ' access.
            ASKText = ""
            PutItemID(ASKText, "T0", "Platzierung in der Schnellstartleiste von:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", tsm_SSL_NR.Text)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Platz 6")
            PutItemID(ASKText, "B1", "Platz 7")
            PutItemID(ASKText, "B2", "Platz 8")
            PutItemID(ASKText, "B3", "Platz 9")
            PutItemID(ASKText, "B4", "Platz 10")
            PutItemID(ASKText, "B5", "Abbruch")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                DiePos = 6
            ElseIf DollarStatus = 2 Then
                DiePos = 7
            ElseIf DollarStatus = 3 Then
                DiePos = 8
            ElseIf DollarStatus = 4 Then
                DiePos = 9
            ElseIf DollarStatus = 5 Then
                DiePos = 10
            ElseIf DollarStatus = 6 Then
                Exit Sub
            End If
        End If
        ' Loads the current user's KAUSERZ data through daKAUSERZ. The command builder later
        ' derives the insert, update and delete statements from this select command, so it must be
        ' set first. A load error is reported through Fehlermeldung and nothing is changed.
        befehl = New OdbcCommand
        Try
            With befehl
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAUSERZ.SelectCommand = befehl
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Maps the three-digit prefix to the program name stored in the slot, while dieProg keeps
        ' the whole trimmed entry text. For example, "215 xyz" has prefix 215 and gives SQL
        ' "KABTK215" and dieProg "215 xyz". A prefix not in this list leaves both empty, so the
        ' chosen slot is written with empty values.
        SQL = ""
        dieProg = ""
        Try
            If iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 113 Then
                SQL = "KABPO113"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 115 Then
                SQL = "KABGO115"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 210 Then
                SQL = "KABSK210"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 213 Then
                SQL = "KABKK213"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 215 Then
                SQL = "KABTK215"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 220 Then
                SQL = "KABEN220"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 250 Then
                SQL = "KAL250"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 255 Then
                SQL = "KABUR255"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 265 Then
                SQL = "KAL265"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 266 Then
                SQL = "KAL266"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 268 Then
                SQL = "KAL268"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 300 Then
                SQL = "KABGM300"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 305 Then
                SQL = "KABTM305"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 310 Then
                SQL = "KABME310"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 350 Then
                SQL = "KAL350"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 370 Then
                SQL = "KAL370"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 373 Then
                SQL = "KAL373"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 374 Then
                SQL = "KAL374"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 500 Then
                SQL = "KABKO500"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 510 Then
                SQL = "KABNK510"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 700 Then
                SQL = "KABAR700"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 710 Then
                SQL = "KABRA710"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 720 Then
                SQL = "KABDT111"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 722 Then
                SQL = "KABEU111"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 730 Then
                SQL = "KABA8730"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            ElseIf iBSInt(tsm_SSL_NR.Text.Substring(0, 3)) = 795 Then
                SQL = "KABUB795"
                dieProg = iBSStr(tsm_SSL_NR.Text).Trim
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' OdbcCommandBuilder builds the insert, update and delete commands from daKAUSERZ's select
        ' command. The True argument makes parameter names follow the column names.
        commandbuilder = New OdbcCommandBuilder(daKAUSERZ)
        daKAUSERZ.InsertCommand = commandbuilder.GetInsertCommand(True)
        daKAUSERZ.UpdateCommand = commandbuilder.GetUpdateCommand(True)
        daKAUSERZ.DeleteCommand = commandbuilder.GetDeleteCommand(True)
        ' Only the first loaded row is used, so the user must already have a KAUSERZ row for the
        ' slot to be stored.
        msg = dtKAUSERZ.Rows(0).Item("DATEN")
        DSZeile = dtKAUSERZ.Rows(0)
        ' Each slot n keeps two keys inside DATEN: PROG_Nnn gets the mapped program name and
        ' PROG_Bnn the entry text. For example, DiePos 7 writes PROG_N07 and PROG_B07.
        If DiePos = 1 Then
            PutItemID(msg, "PROG_N01", SQL)
            PutItemID(msg, "PROG_B01", dieProg)
        ElseIf DiePos = 2 Then
            PutItemID(msg, "PROG_N02", SQL)
            PutItemID(msg, "PROG_B02", dieProg)
        ElseIf DiePos = 3 Then
            PutItemID(msg, "PROG_N03", SQL)
            PutItemID(msg, "PROG_B03", dieProg)
        ElseIf DiePos = 4 Then
            PutItemID(msg, "PROG_N04", SQL)
            PutItemID(msg, "PROG_B04", dieProg)
        ElseIf DiePos = 5 Then
            PutItemID(msg, "PROG_N05", SQL)
            PutItemID(msg, "PROG_B05", dieProg)
        ElseIf DiePos = 6 Then
            PutItemID(msg, "PROG_N06", SQL)
            PutItemID(msg, "PROG_B06", dieProg)
        ElseIf DiePos = 7 Then
            PutItemID(msg, "PROG_N07", SQL)
            PutItemID(msg, "PROG_B07", dieProg)
        ElseIf DiePos = 8 Then
            PutItemID(msg, "PROG_N08", SQL)
            PutItemID(msg, "PROG_B08", dieProg)
        ElseIf DiePos = 9 Then
            PutItemID(msg, "PROG_N09", SQL)
            PutItemID(msg, "PROG_B09", dieProg)
        ElseIf DiePos = 10 Then
            PutItemID(msg, "PROG_N10", SQL)
            PutItemID(msg, "PROG_B10", dieProg)
        End If
        ' Writing the edited text and BENUTZER back marks the row as modified, so Update sends it
        ' through the generated update command.
        DSZeile("DATEN") = msg
        DSZeile("BENUTZER") = AppVar.BENUTZER
        Try
            daKAUSERZ.Update(dtKAUSERZ)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            ' befehl is disposed here whether or not the update succeeded.
            If befehl IsNot Nothing Then befehl.Dispose()
        End Try
        ' L_HOLE_PF runs after the save attempt, also when Update failed.
        L_HOLE_PF()
    End Sub
    Private Sub tsm_SSL_11_Click(sender As Object, e As EventArgs) Handles tsm_SSL_11.Click
        ' Puts LetzteVariante into the variant box and focuses it, so Enter or Tab can start it
        ' again.
        tst_VAR.Text = LetzteVariante
        tst_VAR.Focus()
    End Sub
    Private Sub tst_VAR_Enter(sender As Object, e As EventArgs) Handles tst_VAR.Enter
        ' Refresh repaints the form so the new status text shows at once.
        iBS_SetStatusText("Programmvariante eingeben, dann mit Enter auslösen")
        Me.Refresh()
    End Sub
    Private Sub tst_VAR_KeyDown(sender As Object, e As KeyEventArgs) Handles tst_VAR.KeyDown
        ' KeyDown fires before the pressed key changes the text, so this checks what was typed so
        ' far. Once the box holds 111, the next key of any kind clears it and returns to H_NUMMER
        ' without calling L_FOLGE.
        If iBSInt(tst_VAR.Text) = 111 Then
            tst_VAR.Text = ""
            H_NUMMER.Focus()
        Else
            ' Up and Down leave the box. The arrow, paging, Home and End keys are listed with no
            ' action, and any key not listed also leaves the text alone, so typing can go on.
            Select Case e.KeyValue
                Case Keys.Up
                    tst_VAR.Text = ""
                    H_NUMMER.Focus()
                Case Keys.Down
                    tst_VAR.Text = ""
                    H_NUMMER.Focus()
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.PageUp
                Case Keys.Home
                ' Enter and Tab act the same way. An entry iBSInt reads as 0 only clears the box;
                ' otherwise the number goes to L_FOLGE, after which the box is cleared and focus
                ' returns to H_NUMMER.
                Case Keys.Enter
                    If iBSInt(tst_VAR.Text) = 0 Then
                        tst_VAR.Text = ""
                        H_NUMMER.Focus()
                        Exit Select
                    End If
                    L_FOLGE(iBSInt(tst_VAR.Text))
                    tst_VAR.Text = ""
                    H_NUMMER.Focus()
                Case Keys.Tab
                    If iBSInt(tst_VAR.Text) = 0 Then
                        tst_VAR.Text = ""
                        H_NUMMER.Focus()
                        Exit Select
                    End If
                    L_FOLGE(iBSInt(tst_VAR.Text))
                    tst_VAR.Text = ""
                    H_NUMMER.Focus()
                Case Keys.End
            End Select
        End If
    End Sub
    Private Sub tsm_SSL_F9_Click(sender As Object, e As EventArgs) Handles tsm_SSL_F9.Click
        ' Opens the options menu and then the quick-start menu, in that order.
        tsm_OPTIONEN.ShowDropDown()
        tsm_SSL.ShowDropDown()
    End Sub
    Private Sub tsm_Programmauswahl_Click(sender As Object, e As EventArgs) Handles tsm_Programmauswahl.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub B_ICS_Click(sender As Object, e As EventArgs) Handles B_ICS.Click

        'ICS-Datei erzeugen und versenden
        If iBSDate(SUBMISSION.Value) = #12:00:00 AM# Then
            ' Reached when SUBMISSION gives the default Date, the literal 12:00:00 AM with no date
            ' part. No appointment can be built, so the user is told and focus goes back to
            ' SUBMISSION.
            ASKText = ""
            PutItemID(ASKText, "T0", "Ein Termin kann nicht erstellt werden, da keine (Submission) vorhanden ist!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            SUBMISSION.Focus()
            Exit Sub
        End If
        ' A missing time only warns. OK (status 1) or a status of 0 carries on, while Abbruch or
        ' any higher status returns focus to UHRZEIT.
        If iBSDate(UHRZEIT.Value) = #12:00:00 AM# Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Warnung: Es ist keine Uhrzeit eingetragen!")
            PutItemID(ASKText, "T1", "")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            If DollarStatus > 1 Then
                UHRZEIT.Focus()
                Exit Sub
            End If
        End If
        ' SendeTermin reads SUBMISSION and UHRZEIT directly, so the checks above must run first.
        SendeTermin()
    End Sub
    Private Sub SendeTermin()
        ' Declared outside the Try so the catch can still save the content; it holds only what was
        ' appended before an exception.
        Dim DateiInhalt As String = ""

        Try
            ' Today is turned into text in the current culture's short date format, with any
            ' slashes replaced by hyphens. The name is
            ' the same for one user on one day, and WriteAllText with False overwrites an earlier
            ' file.
            Dim DateiName As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\Termin_" & AppVar.BENUTZER & "_" & Today.ToShortDateString().Replace("/", "-") & ".ics"
            'ICS-Datei erzeugen 
            '--------------------------------------------------------------
            'Nachstehende Tags sind für einen Import zwingend erforderlich
            '--------------------------------------------------------------
            DateiInhalt = DateiInhalt & "BEGIN:VCALENDAR" & vbNewLine
            DateiInhalt = DateiInhalt & "VERSION:2.0" & vbNewLine
            DateiInhalt = DateiInhalt & "PRODID:http://www.vendor.example" & vbNewLine
            DateiInhalt = DateiInhalt & "METHOD:PUBLISH" & vbNewLine
            DateiInhalt = DateiInhalt & "BEGIN:VEVENT" & vbNewLine
            ' LOCATION takes BAUHERR. SUMMARY below takes the project number and KUBEZ1 from the
            ' first row of dtKABPRO, which must therefore hold a row, while DESCRIPTION takes the
            ' KUBEZ1 control's value.
            DateiInhalt = DateiInhalt & "LOCATION:" & BAUHERR.Value & vbNewLine
            'Betreff
            DateiInhalt = DateiInhalt & "SUMMARY:Submission: " & iBSStr(PROJEKT_NR).Trim() & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim() & vbNewLine
            'begin Nachricht
            DateiInhalt = DateiInhalt & "DESCRIPTION:" & iBSStr(KUBEZ1.Value) & vbNewLine
            'Beginn des Termins
            DateiInhalt = DateiInhalt & "DTSTART:" & Me.SUBMISSION.DateTime.ToString("yyyyMMdd") & "T" & iBSDate(UHRZEIT.Value).ToString("HHmm00") & vbNewLine
            'Ende des Termins
            DateiInhalt = DateiInhalt & "DTEND:" & Me.SUBMISSION.DateTime.ToString("yyyyMMdd") & "T" & iBSDate(UHRZEIT.Value).ToString("HHmm00") & vbNewLine
            'Bereich - zwingend zur Beendigung
            DateiInhalt = DateiInhalt & "END:VEVENT" & vbNewLine
            'Dabei auch zwingend erforderlich
            DateiInhalt = DateiInhalt & "END:VCALENDAR" & vbNewLine & vbNewLine
            ' DTSTART and DTEND above combine the SUBMISSION date with the UHRZEIT time, with
            ' seconds fixed to 00, so 14:30 gives T143000. No UTC marker or time zone is written,
            ' so RFC 5545 reads it as floating local time. Because DTEND repeats DTSTART, the
            ' event has zero length.
            My.Computer.FileSystem.WriteAllText(DateiName, DateiInhalt, False, Encoding.UTF8)
            Dim s As String
            s = ""
            ' The mail subject repeats the SUMMARY text; the file path is passed in three argument
            ' positions, and s starts empty.
            OUTMAIL("", DateiName, DateiName, DateiName, "Submission für Projekt: " & iBSStr(PROJEKT_NR).Trim() & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim(), s)
            '---------------------------------------------------------
        Catch ex As Exception
            ' Any exception in the Try lands here, including a failed file write or a missing
            ' dtKABPRO row, not only a problem with the mail client.
            ASKText = ""
            PutItemID(ASKText, "T0", "OUTLOOK ist nicht vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Datenweitergabe")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' OK (status 1) ends here. Datenweitergabe or any other status opens the folder
            ' dialog, and a confirmed folder gets the file under the same name pattern as the temp
            ' copy, overwriting one already there.
            If DollarStatus = 1 Then Exit Sub
            If FBD.ShowDialog() = DialogResult.OK Then
                Dim DateiName As String = FBD.SelectedPath & "\Termin_" & AppVar.BENUTZER & "_" & Today.ToShortDateString().Replace("/", "-") & ".ics"
                My.Computer.FileSystem.WriteAllText(DateiName, DateiInhalt, False, Encoding.UTF8)
            End If
        End Try
    End Sub
End Class
