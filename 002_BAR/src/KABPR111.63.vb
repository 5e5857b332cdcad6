' Handles mouse presses on favourite toolbar buttons 3 and 4 of KABPR111. A right click opens the
' ASK dialog, built from key/value items in ASKText, which offers to remove the favourite or move
' it one slot right or left. Each chosen action loads the current user's KAUSERZ row over
' cnnPGMKAIBS into dtKAUSERZ. It then edits the PROG_Nxx and PROG_Bxx items inside that row's
' DATEN string with GetItemID and PutItemID, and writes the row back through daKAUSERZ using
' commands generated by an OdbcCommandBuilder. Removal hides the button directly, while a move
' calls L_HOLE_PF afterwards. ASKText, DollarStatus, daKAUSERZ and dtKAUSERZ are form-level state
' shared by these steps: ASKText is filled and DollarStatus reset before ASK is called, and
' DollarStatus is read right after it.
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Right click on favourite 3 uses the same pattern as tsb_P04_MouseDown below, with slot 3 as
    ''' the source and slots 4 and 2 as its right and left neighbours.
    ''' </summary>
    Private Sub tsb_P03_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsb_P03.MouseDown

        Select Case e.Button

            Case Windows.Forms.MouseButtons.Left
                '*****************************************************************************
                'Hole das Programm 
                '*****************************************************************************

            Case Windows.Forms.MouseButtons.Right
                ' All ten favourite buttons are unchecked before the dialog opens, this one
                ' included, so no button stays shown as checked while the user chooses.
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

                '*****************************************************************************
                'Soll das Programm aus der Favoritenliste gelöscht werden oder verschoben werden
                '*****************************************************************************

                ASKText = ""
                ' ASKText is rebuilt from empty on each click. T0 to T5 are text lines and B0 to
                ' B5 are button captions, with unused ones set to empty. By the branches below, B1
                ' leads to removal, B2 to a move right and B3 to a move left.
                PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=3) entfernt werden?")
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

                ' DollarStatus is reset before ASK so that a value left by an earlier dialog
                ' cannot select a branch. Any result other than 2, 3 or 4 ends the handler without
                ' touching the database.
                DollarStatus = 0

                ASK()
                ' Status 2, the OK button, removes favourite 3 by blanking both of its items in
                ' DATEN.
                If DollarStatus = 2 Then

                    Dim dbcmd1 As New Odbc.OdbcCommand
                    Try
                        With dbcmd1
                            ' The select uses the positional '?' placeholder of ODBC, so the
                            ' parameter name BENUTZER is only a label and the user name is passed
                            ' as a value rather than placed into the SQL text.
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .CommandType = CommandType.Text
                        End With
                        daKAUSERZ.SelectCommand = dbcmd1
                        ' On a load failure the error is reported through Fehlermeldung, the
                        ' command is disposed, and the handler leaves before the command builder
                        ' or DATEN is touched.
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        dbcmd1.Dispose()
                        Exit Sub
                    Finally

                    End Try

                    ' The command builder derives insert, update and delete statements from the
                    ' SELECT * held in SelectCommand, and True makes the generated parameters use
                    ' column names. Update and delete statements can only be generated if that
                    ' select returns key information for KAUSERZ.
                    Dim dbcbSTATUS As New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = dbcbSTATUS.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = dbcbSTATUS.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = dbcbSTATUS.GetDeleteCommand(True)

                    ' Only the first row of dtKAUSERZ is read and written, so at least one KAUSERZ
                    ' row must exist for the user; with none, Rows(0) throws outside any Try.
                    Dim DATEN As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim MyRow As DataRow = dtKAUSERZ.Rows(0)

                    ' Clearing both PROG_N03 and PROG_B03 empties slot 3, while the other slots in
                    ' DATEN keep their items.
                    PutItemID(DATEN, "PROG_N03", "")
                    PutItemID(DATEN, "PROG_B03", "")

                    ' Assigning the edited string marks the row as modified, which is what makes
                    ' daKAUSERZ.Update send an UPDATE for it. BENUTZER is written back with the
                    ' same value the row was selected by.
                    MyRow.Item("DATEN") = DATEN
                    MyRow.Item("BENUTZER") = AppVar.BENUTZER

                    Try
                        ' A failed update is reported, and the toolbar stays as it was.
                        daKAUSERZ.Update(dtKAUSERZ)

                    Catch ex As System.Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        Exit Sub
                    Finally
                        ' dbcmd1 is disposed here on both success and failure; on the load-failure
                        ' path it was already disposed before Exit Sub.
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try

                    ' This point is reached only after a successful update: the button and tss_P03
                    ' are hidden, and the menu entry text goes back to its default caption.
                    tsb_P03.Visible = False
                    tss_P03.Visible = False

                    tsm_SSL_03.Text = "Programm 03"

                ElseIf DollarStatus = 3 Then

                    '*******************************************************************************
                    'An dieser Stelle soll das Programm um eins weiter nach rechts verschoben werden
                    '*******************************************************************************

                    Dim dbcmd1 As New Odbc.OdbcCommand
                    Try
                        With dbcmd1
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .CommandType = CommandType.Text
                        End With
                        daKAUSERZ.SelectCommand = dbcmd1
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        dbcmd1.Dispose()
                        Exit Sub
                    Finally

                    End Try

                    Dim dbcbSTATUS As New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = dbcbSTATUS.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = dbcbSTATUS.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = dbcbSTATUS.GetDeleteCommand(True)

                    Dim DATEN As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim MyRow As DataRow = dtKAUSERZ.Rows(0)

                    ' The slot-3 values are captured before any PutItemID call so that they
                    ' survive when slot 3 is overwritten by the swap below.
                    Dim PROG_N03 As String = iBSStr(GetItemID(DATEN, "PROG_N03"))
                    Dim PROG_B03 As String = iBSStr(GetItemID(DATEN, "PROG_B03"))

                    ' Only the PROG_B04 item decides whether slot 4 counts as empty. Example: with
                    ' slot 3 holding A/a and slot 4 holding B/b, the Else branch swaps them, so
                    ' slot 3 becomes B/b and slot 4 becomes A/a. If PROG_B04 is empty, slot 4
                    ' receives A/a and slot 3 is blanked.
                    If iBSStr(GetItemID(DATEN, "PROG_B04")) = "" Then
                        PutItemID(DATEN, "PROG_N04", PROG_N03)
                        PutItemID(DATEN, "PROG_B04", PROG_B03)
                        PutItemID(DATEN, "PROG_N03", "")
                        PutItemID(DATEN, "PROG_B03", "")
                    Else

                        PutItemID(DATEN, "PROG_N03", iBSStr(GetItemID(DATEN, "PROG_N04")))
                        PutItemID(DATEN, "PROG_B03", iBSStr(GetItemID(DATEN, "PROG_B04")))

                        PutItemID(DATEN, "PROG_N04", PROG_N03)
                        PutItemID(DATEN, "PROG_B04", PROG_B03)

                    End If


                    MyRow.Item("DATEN") = DATEN
                    MyRow.Item("BENUTZER") = AppVar.BENUTZER

                    ' Unlike in the removal branch, a failed update here is reported without
                    ' leaving the method, so L_HOLE_PF below still runs.
                    Try
                        daKAUSERZ.Update(dtKAUSERZ)

                    Catch ex As System.Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")

                    Finally
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try

                    ' The move branches do not change button visibility themselves; instead
                    ' L_HOLE_PF is called after the update attempt.
                    L_HOLE_PF()

                ElseIf DollarStatus = 4 Then

                    '*******************************************************************************
                    'An dieser Stelle soll das Programm um eins weiter nach links verschoben werden
                    '*******************************************************************************

                    Dim dbcmd1 As New Odbc.OdbcCommand
                    Try
                        With dbcmd1
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .CommandType = CommandType.Text
                        End With
                        daKAUSERZ.SelectCommand = dbcmd1
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        dbcmd1.Dispose()
                        Exit Sub
                    Finally

                    End Try

                    Dim dbcbSTATUS As New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = dbcbSTATUS.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = dbcbSTATUS.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = dbcbSTATUS.GetDeleteCommand(True)

                    Dim DATEN As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim MyRow As DataRow = dtKAUSERZ.Rows(0)

                    Dim PROG_N03 As String = iBSStr(GetItemID(DATEN, "PROG_N03"))
                    Dim PROG_B03 As String = iBSStr(GetItemID(DATEN, "PROG_B03"))

                    ' The left move mirrors the right move with slot 2 as the neighbour. Slot 2
                    ' counts as empty when PROG_B02 is empty, in which case slot 3 is moved there
                    ' and blanked; otherwise the two slots exchange both items.
                    If iBSStr(GetItemID(DATEN, "PROG_B02")) = "" Then
                        PutItemID(DATEN, "PROG_N02", PROG_N03)
                        PutItemID(DATEN, "PROG_B02", PROG_B03)
                        PutItemID(DATEN, "PROG_N03", "")
                        PutItemID(DATEN, "PROG_B03", "")
                    Else
                        PutItemID(DATEN, "PROG_N03", iBSStr(GetItemID(DATEN, "PROG_N02")))
                        PutItemID(DATEN, "PROG_B03", iBSStr(GetItemID(DATEN, "PROG_B02")))

                        PutItemID(DATEN, "PROG_N02", PROG_N03)
                        PutItemID(DATEN, "PROG_B02", PROG_B03)
                    End If

                    MyRow.Item("DATEN") = DATEN
                    MyRow.Item("BENUTZER") = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)

                    Catch ex As System.Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")

                    Finally
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try

                    ' As in the right move, this call runs even if the update above failed.
                    L_HOLE_PF()

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Right click on favourite 4 follows the slot-3 handler step for step, with slots 5 and 3 as
    ''' the neighbours.
    ''' </summary>
    Private Sub tsb_P04_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsb_P04.MouseDown

        Select Case e.Button

            Case Windows.Forms.MouseButtons.Left
                '*****************************************************************************
                'Hole das Programm 
                '*****************************************************************************

            Case Windows.Forms.MouseButtons.Right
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

                '*****************************************************************************
                'Soll das Programm aus der Favoritenliste gelöscht werden oder verschoben werden
                '*****************************************************************************

                ASKText = ""
                ' Only T0, with its slot number, differs from the slot-3 dialog; the button
                ' captions and their meaning are the same.
                PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=4) entfernt werden?")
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

                ' The handler reads the user's choice from DollarStatus after ASK returns, not
                ' from a return value.
                ASK()
                If DollarStatus = 2 Then

                    Dim dbcmd1 As New Odbc.OdbcCommand
                    Try
                        With dbcmd1
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .CommandType = CommandType.Text
                        End With
                        daKAUSERZ.SelectCommand = dbcmd1
                        ' Fill loads into the shared dtKAUSERZ table, and the row edited below is
                        ' whatever ends up at index 0 after this fill.
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        dbcmd1.Dispose()
                        Exit Sub
                    Finally

                    End Try

                    Dim dbcbSTATUS As New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = dbcbSTATUS.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = dbcbSTATUS.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = dbcbSTATUS.GetDeleteCommand(True)

                    Dim DATEN As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim MyRow As DataRow = dtKAUSERZ.Rows(0)

                    ' This blanks slot 4 in DATEN; the items in slots 3 and 5 are not shifted to
                    ' close the gap.
                    PutItemID(DATEN, "PROG_N04", "")
                    PutItemID(DATEN, "PROG_B04", "")

                    MyRow.Item("DATEN") = DATEN
                    MyRow.Item("BENUTZER") = AppVar.BENUTZER

                    Try
                        ' On failure, the Exit Sub in the Catch skips the hiding below, while the
                        ' Finally still disposes dbcmd1.
                        daKAUSERZ.Update(dtKAUSERZ)

                    Catch ex As System.Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        Exit Sub
                    Finally
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try

                    ' Reached only after a successful update: the button and its tss_P04 neighbour
                    ' are hidden.
                    tsb_P04.Visible = False
                    tss_P04.Visible = False

                ElseIf DollarStatus = 3 Then

                    '*******************************************************************************
                    'An dieser Stelle soll das Programm um eins weiter nach rechts verschoben werden
                    '*******************************************************************************

                    Dim dbcmd1 As New Odbc.OdbcCommand
                    Try
                        With dbcmd1
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .CommandType = CommandType.Text
                        End With
                        daKAUSERZ.SelectCommand = dbcmd1
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        dbcmd1.Dispose()
                        Exit Sub
                    Finally

                    End Try

                    Dim dbcbSTATUS As New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = dbcbSTATUS.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = dbcbSTATUS.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = dbcbSTATUS.GetDeleteCommand(True)

                    Dim DATEN As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim MyRow As DataRow = dtKAUSERZ.Rows(0)

                    ' The slot-4 values are saved first, since the swap overwrites PROG_N04 and
                    ' PROG_B04 before those values are written into slot 5.
                    Dim PROG_N04 As String = iBSStr(GetItemID(DATEN, "PROG_N04"))
                    Dim PROG_B04 As String = iBSStr(GetItemID(DATEN, "PROG_B04"))

                    ' Example: with slot 4 holding A/a and PROG_B05 empty, slot 5 gets A/a and
                    ' slot 4 becomes empty. With slot 5 holding C/c, the two slots swap to C/c in
                    ' slot 4 and A/a in slot 5.
                    If iBSStr(GetItemID(DATEN, "PROG_B05")) = "" Then
                        PutItemID(DATEN, "PROG_N05", PROG_N04)
                        PutItemID(DATEN, "PROG_B05", PROG_B04)
                        PutItemID(DATEN, "PROG_N04", "")
                        PutItemID(DATEN, "PROG_B04", "")
                    Else

                        PutItemID(DATEN, "PROG_N04", iBSStr(GetItemID(DATEN, "PROG_N05")))
                        PutItemID(DATEN, "PROG_B04", iBSStr(GetItemID(DATEN, "PROG_B05")))

                        PutItemID(DATEN, "PROG_N05", PROG_N04)
                        PutItemID(DATEN, "PROG_B05", PROG_B04)

                    End If


                    MyRow.Item("DATEN") = DATEN
                    MyRow.Item("BENUTZER") = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)

                    Catch ex As System.Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")

                    Finally
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try

                    ' This runs after the update attempt, whether or not that attempt succeeded.
                    L_HOLE_PF()

                ElseIf DollarStatus = 4 Then

                    '*******************************************************************************
                    'An dieser Stelle soll das Programm um eins weiter nach links verschoben werden
                    '*******************************************************************************

                    Dim dbcmd1 As New Odbc.OdbcCommand
                    Try
                        With dbcmd1
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .CommandType = CommandType.Text
                        End With
                        daKAUSERZ.SelectCommand = dbcmd1
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")
                        dbcmd1.Dispose()
                        Exit Sub
                    Finally

                    End Try

                    Dim dbcbSTATUS As New Odbc.OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = dbcbSTATUS.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = dbcbSTATUS.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = dbcbSTATUS.GetDeleteCommand(True)

                    Dim DATEN As String = dtKAUSERZ.Rows(0).Item("DATEN")
                    Dim MyRow As DataRow = dtKAUSERZ.Rows(0)

                    Dim PROG_N04 As String = iBSStr(GetItemID(DATEN, "PROG_N04"))
                    Dim PROG_B04 As String = iBSStr(GetItemID(DATEN, "PROG_B04"))

                    ' This is the left move for slot 4, with slot 3 as the neighbour. An empty
                    ' PROG_B03 means slot 4 is moved there and blanked; otherwise both pairs swap.
                    If iBSStr(GetItemID(DATEN, "PROG_B03")) = "" Then
                        PutItemID(DATEN, "PROG_N03", PROG_N04)
                        PutItemID(DATEN, "PROG_B03", PROG_B04)
                        PutItemID(DATEN, "PROG_N04", "")
                        PutItemID(DATEN, "PROG_B04", "")
                    Else
                        PutItemID(DATEN, "PROG_N04", iBSStr(GetItemID(DATEN, "PROG_N03")))
                        PutItemID(DATEN, "PROG_B04", iBSStr(GetItemID(DATEN, "PROG_B03")))

                        PutItemID(DATEN, "PROG_N03", PROG_N04)
                        PutItemID(DATEN, "PROG_B03", PROG_B04)
                    End If

                    MyRow.Item("DATEN") = DATEN
                    MyRow.Item("BENUTZER") = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)

                    Catch ex As System.Exception
                        Dim ST As New StackTrace()
                        Dim X As New Fehlermeldung(ST, ex, False, "")

                    Finally
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try

                    ' This is the last step of the left move, called after the update attempt
                    ' regardless of its outcome.
                    L_HOLE_PF()

                End If

        End Select

    End Sub
End Class
