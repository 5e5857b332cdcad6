' Handles right-clicks on the fifth and sixth program-favorite toolbar buttons. Each handler
' unchecks all ten favorite buttons, fills the shared ASKText with a prompt and button labels, and
' calls ASK, which leaves the choice in DollarStatus. Status 2 removes the slot, while 3 and 4
' exchange it with the next higher or next lower slot. Every branch loads the current user's
' KAUSERZ row into the shared daKAUSERZ/dtKAUSERZ pair, edits the PROG_Nxx and PROG_Bxx keys
' inside its DATEN string with GetItemID and PutItemID, and writes the row back with commands
' generated by OdbcCommandBuilder.
Imports System.Data.Odbc
Imports GL
Imports WINDOWS
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Right-click on favorite 5 opens the remove-or-move dialog; a left click falls into an empty
    ''' case and does nothing here.
    ''' </summary>
    Private Sub tsb_P05_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsb_P05.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' All ten favorite buttons are unchecked, not only this one, so no favorite stays
                ' highlighted while the dialog is open.
                tsb_P01.Checked = False : tsb_P02.Checked = False : tsb_P03.Checked = False : tsb_P04.Checked = False : tsb_P05.Checked = False : tsb_P06.Checked = False : tsb_P07.Checked = False : tsb_P08.Checked = False : tsb_P09.Checked = False : tsb_P10.Checked = False

                ' ASKText is emptied first so no keys from an earlier dialog carry over; unused
                ' text and button slots are still written explicitly as empty values. The prompt
                ' asks whether favorite 5 should be removed and offers cancel, OK, move right and
                ' move left.
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=5) entfernt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK")
                PutItemID(ASKText, "B2", "Nach rechts verschieben")
                PutItemID(ASKText, "B3", "Nach links verschieben")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                ' DollarStatus is reset before ASK so a value left from an earlier dialog cannot
                ' trigger a branch; any result other than 2, 3 or 4, such as cancelling, leaves
                ' everything unchanged.
                DollarStatus = 0
                ASK()

                ' Status 2 removes favorite 5 by blanking both of its keys in DATEN.
                If DollarStatus = 2 Then
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        ' The user name is passed as a parameter rather than concatenated into the
                        ' SQL. If the fill fails, the error is reported through Fehlermeldung and
                        ' Exit Select skips the rest of the branch.
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        ' Fill adds the selected rows to dtKAUSERZ, a field shared by every branch
                        ' and both handlers.
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                    End Try
                    ' The builder derives insert, update and delete statements from the select
                    ' command assigned just above, so that assignment must come first; passing
                    ' True makes it name the parameters after the columns.
                    Dim cb As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)
                    ' Only the first row is used, so the select must return at least one row for
                    ' the user; DATEN holds all favorite slots as key/value items.
                    Dim Str As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim r As DataRow = dtKAUSERZ.Rows(0)
                    PutItemID(Str, "PROG_N05", "")
                    PutItemID(Str, "PROG_B05", "")
                    ' BENUTZER is written back with the same value the row was selected with.
                    r.Item("DATEN") = Str : r.Item("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' Update sends the modified row to the database through the generated
                        ' update command.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                        ' cmdDB is disposed here, after both the fill and the save have run.
                        If Not cmdDB Is Nothing Then cmdDB.Dispose()
                    End Try
                    ' The button and separator are hidden only if the save above succeeded.
                    tsb_P05.Visible = False
                    tss_P05.Visible = False

                ElseIf DollarStatus = 3 Then
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                    End Try
                    Dim cb As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)
                    Dim Str As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim r As DataRow = dtKAUSERZ.Rows(0)
                    ' Slot 5's values are saved first because the exchange below overwrites slot 5
                    ' before writing slot 6.
                    Dim PROG_N05 As String = iBSStr(GetItemID(Str, "PROG_N05")) : Dim PROG_B05 As String = iBSStr(GetItemID(Str, "PROG_B05"))
                    ' Only the B key decides whether slot 6 is free. Example: N05=A, B05=a and B06
                    ' empty gives N06=A, B06=a and slot 5 blank; with N06=C, B06=c the slots
                    ' exchange, giving N05=C, B05=c, N06=A, B06=a.
                    If iBSStr(GetItemID(Str, "PROG_B06")) = "" Then
                        PutItemID(Str, "PROG_N06", PROG_N05) : PutItemID(Str, "PROG_B06", PROG_B05)
                        PutItemID(Str, "PROG_N05", "") : PutItemID(Str, "PROG_B05", "")
                    Else
                        PutItemID(Str, "PROG_N05", iBSStr(GetItemID(Str, "PROG_N06"))) : PutItemID(Str, "PROG_B05", iBSStr(GetItemID(Str, "PROG_B06")))
                        PutItemID(Str, "PROG_N06", PROG_N05) : PutItemID(Str, "PROG_B06", PROG_B05)

                    End If

                    r.Item("DATEN") = Str : r.Item("BENUTZER") = AppVar.BENUTZER
                    Try
                        ' Unlike the remove branch, this catch has no Exit Select, so L_HOLE_PF
                        ' below runs even when the save fails.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If Not cmdDB Is Nothing Then cmdDB.Dispose()
                    End Try
                    ' L_HOLE_PF runs after the update attempt in both move branches; the remove
                    ' branch instead hides the button and separator directly.
                    L_HOLE_PF()

                ElseIf DollarStatus = 4 Then
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                    End Try
                    Dim cb As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)
                    Dim Str As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim r As DataRow = dtKAUSERZ.Rows(0)
                    Dim PROG_N05 As String = iBSStr(GetItemID(Str, "PROG_N05")) : Dim PROG_B05 As String = iBSStr(GetItemID(Str, "PROG_B05"))
                    ' The emptiness test again looks only at PROG_B04; a non-empty PROG_N04 paired
                    ' with an empty PROG_B04 is overwritten by slot 5's name.
                    If iBSStr(GetItemID(Str, "PROG_B04")) = "" Then
                        PutItemID(Str, "PROG_N04", PROG_N05) : PutItemID(Str, "PROG_B04", PROG_B05)
                        PutItemID(Str, "PROG_N05", "") : PutItemID(Str, "PROG_B05", "")
                    Else
                        PutItemID(Str, "PROG_N05", iBSStr(GetItemID(Str, "PROG_N04"))) : PutItemID(Str, "PROG_B05", iBSStr(GetItemID(Str, "PROG_B04")))
                        PutItemID(Str, "PROG_N04", PROG_N05) : PutItemID(Str, "PROG_B04", PROG_B05)

                    End If

                    r.Item("DATEN") = Str : r.Item("BENUTZER") = AppVar.BENUTZER
                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If Not cmdDB Is Nothing Then cmdDB.Dispose()
                    End Try
                    L_HOLE_PF()


                End If
            Case Windows.Forms.MouseButtons.Left
        End Select
    End Sub
    ''' <summary>
    ''' Same dialog and branches as favorite 5, applied to slot 6, with slot 7 as the higher
    ''' neighbour for status 3 and slot 5 as the lower one for status 4.
    ''' </summary>
    Private Sub tsb_P06_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsb_P06.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                tsb_P01.Checked = False : tsb_P02.Checked = False : tsb_P03.Checked = False : tsb_P04.Checked = False : tsb_P05.Checked = False : tsb_P06.Checked = False : tsb_P07.Checked = False : tsb_P08.Checked = False : tsb_P09.Checked = False : tsb_P10.Checked = False

                ASKText = ""
                PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=6) entfernt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK")
                PutItemID(ASKText, "B2", "Nach rechts verschieben")
                PutItemID(ASKText, "B3", "Nach links verschieben")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                DollarStatus = 0
                ASK()

                If DollarStatus = 2 Then
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                    End Try
                    Dim cb As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)
                    Dim Str As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim r As DataRow = dtKAUSERZ.Rows(0)
                    ' Clearing slot 6 leaves the other slots in place; no later favorite is
                    ' shifted down to fill the gap.
                    PutItemID(Str, "PROG_N06", "")
                    PutItemID(Str, "PROG_B06", "")
                    r.Item("DATEN") = Str : r.Item("BENUTZER") = AppVar.BENUTZER
                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                        If Not cmdDB Is Nothing Then cmdDB.Dispose()
                    End Try
                    ' The button and separator are hidden only if the save above succeeded.
                    tsb_P06.Visible = False
                    tss_P06.Visible = False

                ElseIf DollarStatus = 3 Then
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                    End Try
                    Dim cb As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)
                    Dim Str As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim r As DataRow = dtKAUSERZ.Rows(0)
                    ' Slot 6's values are captured before the exchange with slot 7 overwrites
                    ' them.
                    Dim PROG_N06 As String = iBSStr(GetItemID(Str, "PROG_N06")) : Dim PROG_B06 As String = iBSStr(GetItemID(Str, "PROG_B06"))
                    If iBSStr(GetItemID(Str, "PROG_B07")) = "" Then
                        ' When slot 7's B key is empty, slot 6 is moved rather than swapped, and
                        ' its own keys are cleared afterward.
                        PutItemID(Str, "PROG_N07", PROG_N06) : PutItemID(Str, "PROG_B07", PROG_B06)
                        PutItemID(Str, "PROG_N06", "") : PutItemID(Str, "PROG_B06", "")
                    Else
                        PutItemID(Str, "PROG_N06", iBSStr(GetItemID(Str, "PROG_N07"))) : PutItemID(Str, "PROG_B06", iBSStr(GetItemID(Str, "PROG_B07")))
                        PutItemID(Str, "PROG_N07", PROG_N06) : PutItemID(Str, "PROG_B07", PROG_B06)

                    End If

                    r.Item("DATEN") = Str : r.Item("BENUTZER") = AppVar.BENUTZER
                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If Not cmdDB Is Nothing Then cmdDB.Dispose()
                    End Try
                    L_HOLE_PF()

                ElseIf DollarStatus = 4 Then
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdDB.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = cmdDB
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                        Exit Select
                    Finally
                    End Try
                    Dim cb As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)
                    Dim Str As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim r As DataRow = dtKAUSERZ.Rows(0)
                    Dim PROG_N06 As String = iBSStr(GetItemID(Str, "PROG_N06")) : Dim PROG_B06 As String = iBSStr(GetItemID(Str, "PROG_B06"))
                    ' Moving favorite 6 down targets slot 5, the same slot favorite 5's status 3
                    ' branch moves up from, so the two handlers move favorites between slots 5 and
                    ' 6 in opposite directions.
                    If iBSStr(GetItemID(Str, "PROG_B05")) = "" Then
                        PutItemID(Str, "PROG_N05", PROG_N06) : PutItemID(Str, "PROG_B05", PROG_B06)
                        PutItemID(Str, "PROG_N06", "") : PutItemID(Str, "PROG_B06", "")
                    Else
                        PutItemID(Str, "PROG_N06", iBSStr(GetItemID(Str, "PROG_N05"))) : PutItemID(Str, "PROG_B06", iBSStr(GetItemID(Str, "PROG_B05")))
                        PutItemID(Str, "PROG_N05", PROG_N06) : PutItemID(Str, "PROG_B05", PROG_B06)

                    End If

                    r.Item("DATEN") = Str : r.Item("BENUTZER") = AppVar.BENUTZER
                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim Temp As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If Not cmdDB Is Nothing Then cmdDB.Dispose()
                    End Try
                    ' As in the other move branches, this runs even if the update above failed.
                    L_HOLE_PF()


                End If
            Case Windows.Forms.MouseButtons.Left
        End Select
    End Sub
End Class
