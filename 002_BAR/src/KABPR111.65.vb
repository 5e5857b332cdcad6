' Handles right-clicks on the seventh and eighth program-favourite buttons of the bar. Each
' handler first clears every button's checked state, then fills BAR_Global.ASKText with keyed
' prompt and button texts, calls ASK, and branches on the BAR_Global.DollarStatus value ASK
' leaves. Status 2 blanks the slot's PROG_N and PROG_B items. Status 3 exchanges the slot with the
' next higher one, or moves it there when that slot is empty, and status 4 does the same with the
' next lower one. Every branch reloads the user's KAUSERZ record into dtKAUSERZ through daKAUSERZ
' on cnnPGMKAIBS, edits the keyed DATEN string with GetItemID and PutItemID, and writes it back
' with Update.
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

	'Daten für die IDB-Kopplung

	Private Sub tsb_P07_MouseDown(sender As Object, e As MouseEventArgs) Handles tsb_P07.MouseDown     'Maus - Verarbeitung
		' Only the right button starts any work. A left press, or any other button, falls through
		' the Select without effect.
		Select Case e.Button
			Case System.Windows.Forms.MouseButtons.Left
				    'Beim Drücken der linken Maustaste passiert nichts. 
			Case Windows.Forms.MouseButtons.Right
                ' All ten favourite buttons are unchecked, including the clicked one, so no button
                ' stays highlighted while the dialog is open or after it.
                tsb_P01.Checked = False
                tsb_P02.Checked = False
                tsb_P03.Checked = False
                tsb_P04.Checked = False
                tsb_P05.Checked = False
                tsb_P06.Checked = False
                tsb_P07.Checked = False
                tsb_P08.Checked = False
                tsb_P09.Checked = False
                tsb_P10.Checked = False

                ' The dialog text is rebuilt from an empty string so that no key from an earlier
                ' dialog survives in the shared BAR_Global.ASKText.
                BAR_Global.ASKText = ""
                ' T0 carries the question and T1 to T5 are blank lines. B0 to B3 label the four
                ' choices, and B4 and B5 stay empty.
                PutItemID(BAR_Global.ASKText, "T0", "Soll dieser Programmfavorit (=7) entfernt werden?")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
                PutItemID(BAR_Global.ASKText, "B1", "OK")
                PutItemID(BAR_Global.ASKText, "B2", "Nach rechts verschieben")
                PutItemID(BAR_Global.ASKText, "B3", "Nach links verschieben")
                PutItemID(BAR_Global.ASKText, "B4", "") 'Nicht belegen
                PutItemID(BAR_Global.ASKText, "B5", "") 'Nicht belegen
                PutItemID(BAR_Global.ASKText, "BI", "?")
                ' DollarStatus is reset before ASK so that a value left by an earlier dialog
                ' cannot trigger a branch. A result of 0, 1 or anything above 4 changes nothing.
                BAR_Global.DollarStatus = 0
                ASK()

                ' Removal branch: the slot-7 program items are blanked in the stored record.
                If BAR_Global.DollarStatus = 2 Then

                    Dim cmdDB As New System.Data.Odbc.OdbcCommand
                    Dim CB As Odbc.OdbcCommandBuilder

                    Try
                        ' The SQL uses the ODBC positional placeholder "?", so the value is bound
                        ' by the order of the parameters. The name "BENUTZER" plays no part in the
                        ' binding.
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        ' A failed load is reported through Fehlermeldung and leaves the whole
                        ' handler before anything is changed.
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        Exit Sub
                    Finally
                    End Try

                    ' The command builder derives the INSERT, UPDATE and DELETE statements from
                    ' the SelectCommand just set, so it must come after that assignment. Passing
                    ' True makes the generated parameters take their names from the columns.
                    CB = New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = CB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = CB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = CB.GetDeleteCommand(True)

                    ' Row 0 is taken as the user's record, so the code assumes KAUSERZ already
                    ' holds a row for AppVar.BENUTZER. DATEN is a keyed item string that the code
                    ' reads and writes only through GetItemID and PutItemID.
                    Dim WerteString As String = dtKAUSERZ.Rows(0)("DATEN")
                    Dim dr As DataRow = dtKAUSERZ.Rows(0)
                    ' Both the program item (N) and its companion item (B) of slot 7 are set
                    ' empty. This leaves the slot free, as the empty-B test in the move branches
                    ' reads it.
                    PutItemID(WerteString, "PROG_N07", "")
                    PutItemID(WerteString, "PROG_B07", "")
                    ' The edited string, as PutItemID leaves it, is written back into the row.
                    ' This marks the row as modified for Update.
                    dr("DATEN") = WerteString
                    ' BENUTZER is set to the same value the row was selected by.
                    dr("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' Update sends only rows whose state changed, and assigning DATEN marks
                        ' row 0 as modified. A failure is reported through Fehlermeldung, and the
                        ' favourite stays shown.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As System.Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        ' Exit Select skips the hiding below, but the Finally block still disposes
                        ' cmdDB first.
                        Exit Select
                    Finally
                        cmdDB.Dispose()
                    End Try


                    ' Runs only if the update succeeded. The removed favourite is hidden
                    ' directly instead of reloading the bar.
                    tsb_P07.Visible = False
                    ' The companion item tss_P07 is hidden together with the button.
                    tss_P07.Visible = False

                ElseIf BAR_Global.DollarStatus = 3 Then

                    ' Move-right branch: it uses the same load and command setup as the removal
                    ' branch.
                    Dim cmdDB As New System.Data.Odbc.OdbcCommand
                    Dim CB As Odbc.OdbcCommandBuilder

                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        Exit Sub
                    Finally
                    End Try

                    CB = New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = CB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = CB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = CB.GetDeleteCommand(True)

                    Dim WerteString As String = dtKAUSERZ.Rows(0)("DATEN")
                    Dim dr As DataRow = dtKAUSERZ.Rows(0)
                    ' The slot-7 values are saved before slot 7 is overwritten in the Else path.
                    Dim Temp1 As String = iBSStr(GetItemID(WerteString, "PROG_N07"))
                    Dim Temp2 As String = iBSStr(GetItemID(WerteString, "PROG_B07"))
                    ' Only the B item decides whether slot 8 is free. Example: N07="A" and N08="B"
                    ' give N07="B" and N08="A". With B08 empty, the result is N08="A" and N07
                    ' empty.
                    If iBSStr(GetItemID(WerteString, "PROG_B08")) = "" Then
                        'Es gibt kein PROG_N08 , also nur 7 vorhanden
                        PutItemID(WerteString, "PROG_N08", Temp1)
                        PutItemID(WerteString, "PROG_B08", Temp2)
                        PutItemID(WerteString, "PROG_N07", "")
                        PutItemID(WerteString, "PROG_B07", "")
                    Else
                        PutItemID(WerteString, "PROG_N07", iBSStr(GetItemID(WerteString, "PROG_N08")))
                        PutItemID(WerteString, "PROG_B07", iBSStr(GetItemID(WerteString, "PROG_B08")))
                        PutItemID(WerteString, "PROG_N08", Temp1)
                        PutItemID(WerteString, "PROG_B08", Temp2)
                    End If

                    dr("DATEN") = WerteString
                    dr("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' Here a failed Update is only reported. Execution continues, so L_HOLE_PF
                        ' below still runs.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As System.Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                    Finally
                        cmdDB.Dispose()
                    End Try

                    ' Unlike removal, the buttons are not patched directly. L_HOLE_PF is called
                    ' after the slot exchange.
                    L_HOLE_PF()

                ElseIf BAR_Global.DollarStatus = 4 Then
                    Dim cmdDB As New System.Data.Odbc.OdbcCommand
                    Dim CB As Odbc.OdbcCommandBuilder

                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        Exit Sub
                    Finally
                    End Try

                    CB = New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = CB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = CB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = CB.GetDeleteCommand(True)

                    Dim WerteString As String = dtKAUSERZ.Rows(0)("DATEN")
                    Dim dr As DataRow = dtKAUSERZ.Rows(0)
                    Dim Temp1 As String = iBSStr(GetItemID(WerteString, "PROG_N07"))
                    Dim Temp2 As String = iBSStr(GetItemID(WerteString, "PROG_B07"))
                    ' Move-left branch: this is the mirror of the move-right branch, with slot 6
                    ' as the neighbour. If B06 is empty, slot 7 moves into 6 and slot 7 is
                    ' cleared. Otherwise slots 6 and 7 exchange their N and B items.
                    If iBSStr(GetItemID(WerteString, "PROG_B06")) = "" Then
                        PutItemID(WerteString, "PROG_N06", Temp1)
                        PutItemID(WerteString, "PROG_B06", Temp2)
                        PutItemID(WerteString, "PROG_N07", "")
                        PutItemID(WerteString, "PROG_B07", "")
                    Else
                        PutItemID(WerteString, "PROG_N07", iBSStr(GetItemID(WerteString, "PROG_N06")))
                        PutItemID(WerteString, "PROG_B07", iBSStr(GetItemID(WerteString, "PROG_B06")))
                        PutItemID(WerteString, "PROG_N06", Temp1)
                        PutItemID(WerteString, "PROG_B06", Temp2)
                    End If

                    dr("DATEN") = WerteString
                    dr("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' As in the move-right branch, a failed Update does not stop the call to
                        ' L_HOLE_PF.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As System.Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                    Finally
                        cmdDB.Dispose()
                    End Try

                    L_HOLE_PF()

                End If

        End Select
    End Sub

    ''' <summary>
    ''' Same flow as the slot-7 handler, applied to slot 8. Its neighbours are slot 9 for the move
    ''' to the right and slot 7 for the move to the left.
    ''' </summary>
    Private Sub tsb_P08_MouseDown(sender As Object, e As MouseEventArgs) Handles tsb_P08.MouseDown     'Maus - Verarbeitung
        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Left
                'Beim Drücken der linken Maustaste passiert nichts. 
            Case Windows.Forms.MouseButtons.Right
                ' Every favourite button is unchecked before the dialog opens, the clicked one
                ' included.
                tsb_P01.Checked = False
                tsb_P02.Checked = False
                tsb_P03.Checked = False
                tsb_P04.Checked = False
                tsb_P05.Checked = False
                tsb_P06.Checked = False
                tsb_P07.Checked = False
                tsb_P08.Checked = False
                tsb_P09.Checked = False
                tsb_P10.Checked = False

                BAR_Global.ASKText = ""
                ' The prompt names slot 8. All other dialog keys match the slot-7 handler, so ASK
                ' returns the same status values for the same choices.
                PutItemID(BAR_Global.ASKText, "T0", "Soll dieser Programmfavorit (=8) entfernt werden?")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
                PutItemID(BAR_Global.ASKText, "B1", "OK")
                PutItemID(BAR_Global.ASKText, "B2", "Nach rechts verschieben")
                PutItemID(BAR_Global.ASKText, "B3", "Nach links verschieben")
                PutItemID(BAR_Global.ASKText, "B4", "") 'Nicht belegen
                PutItemID(BAR_Global.ASKText, "B5", "") 'Nicht belegen
                PutItemID(BAR_Global.ASKText, "BI", "?")
                ' The reset keeps a stale status from an earlier dialog from acting on slot 8.
                BAR_Global.DollarStatus = 0
                ASK()

                If BAR_Global.DollarStatus = 2 Then

                    Dim cmdDB As New System.Data.Odbc.OdbcCommand
                    Dim CB As Odbc.OdbcCommandBuilder

                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        ' A failed load reports through Fehlermeldung and exits the handler with
                        ' DATEN untouched.
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        Exit Sub
                    Finally
                    End Try

                    ' The update, insert and delete commands are generated only after
                    ' SelectCommand points at the per-user query.
                    CB = New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = CB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = CB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = CB.GetDeleteCommand(True)

                    Dim WerteString As String = dtKAUSERZ.Rows(0)("DATEN")
                    Dim dr As DataRow = dtKAUSERZ.Rows(0)
                    ' Removal blanks both slot-8 items, so an empty B08 marks the slot as free for
                    ' later moves.
                    PutItemID(WerteString, "PROG_N08", "")
                    PutItemID(WerteString, "PROG_B08", "")
                    dr("DATEN") = WerteString
                    dr("BENUTZER") = AppVar.BENUTZER
                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As System.Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        ' On a failed Update the slot-8 button stays visible. The Finally block
                        ' still disposes cmdDB.
                        Exit Select
                    Finally
                        cmdDB.Dispose()
                    End Try


                    ' The button and tss_P08 are hidden only after a successful Update.
                    tsb_P08.Visible = False
                    tss_P08.Visible = False

                ElseIf BAR_Global.DollarStatus = 3 Then

                    Dim cmdDB As New System.Data.Odbc.OdbcCommand
                    Dim CB As Odbc.OdbcCommandBuilder

                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        Exit Sub
                    Finally
                    End Try

                    CB = New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = CB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = CB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = CB.GetDeleteCommand(True)

                    Dim WerteString As String = dtKAUSERZ.Rows(0)("DATEN")
                    Dim dr As DataRow = dtKAUSERZ.Rows(0)
                    ' The slot-8 values are held in Temp1 and Temp2 because the Else path
                    ' overwrites slot 8 before writing them into slot 9.
                    Dim Temp1 As String = iBSStr(GetItemID(WerteString, "PROG_N08"))
                    Dim Temp2 As String = iBSStr(GetItemID(WerteString, "PROG_B08"))
                    ' An empty B09 means slot 9 is free: slot 8 moves there and is cleared.
                    ' Otherwise, for example, N08="X" and N09="Y" become N08="Y" and N09="X".
                    If iBSStr(GetItemID(WerteString, "PROG_B09")) = "" Then
                        'Es gibt kein PROG_N09 , also nur 8 vorhanden
                        PutItemID(WerteString, "PROG_N09", Temp1)
                        PutItemID(WerteString, "PROG_B09", Temp2)
                        PutItemID(WerteString, "PROG_N08", "")
                        PutItemID(WerteString, "PROG_B08", "")
                    Else
                        PutItemID(WerteString, "PROG_N08", iBSStr(GetItemID(WerteString, "PROG_N09")))
                        PutItemID(WerteString, "PROG_B08", iBSStr(GetItemID(WerteString, "PROG_B09")))
                        PutItemID(WerteString, "PROG_N09", Temp1)
                        PutItemID(WerteString, "PROG_B09", Temp2)
                    End If

                    dr("DATEN") = WerteString
                    dr("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' The catch does not leave the branch, so L_HOLE_PF runs whether or not
                        ' the write succeeded.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As System.Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                    Finally
                        cmdDB.Dispose()
                    End Try

                    L_HOLE_PF()

                ElseIf BAR_Global.DollarStatus = 4 Then
                    Dim cmdDB As New System.Data.Odbc.OdbcCommand
                    Dim CB As Odbc.OdbcCommandBuilder

                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                        Exit Sub
                    Finally
                    End Try

                    CB = New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = CB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = CB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = CB.GetDeleteCommand(True)

                    Dim WerteString As String = dtKAUSERZ.Rows(0)("DATEN")
                    Dim dr As DataRow = dtKAUSERZ.Rows(0)
                    ' The slot-8 values are kept before the possible overwrite by the values of
                    ' slot 7.
                    Dim Temp1 As String = iBSStr(GetItemID(WerteString, "PROG_N08"))
                    Dim Temp2 As String = iBSStr(GetItemID(WerteString, "PROG_B08"))
                    ' Moving left targets slot 7. If B07 is empty, slot 8 moves into 7 and is
                    ' cleared. Otherwise the two slots exchange their N and B items.
                    If iBSStr(GetItemID(WerteString, "PROG_B07")) = "" Then
                        PutItemID(WerteString, "PROG_N07", Temp1)
                        PutItemID(WerteString, "PROG_B07", Temp2)
                        PutItemID(WerteString, "PROG_N08", "")
                        PutItemID(WerteString, "PROG_B08", "")
                    Else
                        PutItemID(WerteString, "PROG_N08", iBSStr(GetItemID(WerteString, "PROG_N07")))
                        PutItemID(WerteString, "PROG_B08", iBSStr(GetItemID(WerteString, "PROG_B07")))
                        PutItemID(WerteString, "PROG_N07", Temp1)
                        PutItemID(WerteString, "PROG_B07", Temp2)
                    End If

                    dr("DATEN") = WerteString
                    dr("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' Update writes only the modified row 0. A failure is reported, and cmdDB
                        ' is disposed in Finally either way.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As System.Exception
                        Dim st As New StackTrace()
                        Dim Fehler As New Fehlermeldung(st, ex)
                    Finally
                        cmdDB.Dispose()
                    End Try

                    ' L_HOLE_PF is called after either outcome of the write, as in the other move
                    ' branches.
                    L_HOLE_PF()

                End If

        End Select
    End Sub


End Class
