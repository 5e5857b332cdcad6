' Copies an existing user, chosen in DD_USER, to a new user name typed in USER_NEU, after a
' confirmation dialog. The ADUSER and ADFAUSER tables are read and written over cnnPGMDBIBS, and
' KAUSER, KAUSERE, KAUSERZ and KAVOR over cnnPGMKAIBS. First the target's old rows in the four KA
' tables are deleted. Then the source rows are read into the form's DataTables, cloned under the
' new name and written back through the matching adapters. DollarStatus carries the dialog answer
' from the confirmation to the admin flag decision, so no other ASK call may sit between them. A
' count of the copied rows is shown at the end, before L_HOLE_US and an F7 click.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL
Imports CYLARIA.ENTW

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "private Functions"

    ''' <summary>
    ''' Runs the whole copy in one pass. Any failing database step is reported through Fehlermeldung
    ''' and leaves the sub, and the steps already written before it are not undone here.
    ''' </summary>
    Private Sub L_USER_NEU()

        ' Copying a user onto itself is refused up front, so the deletes further down can never
        ' remove the source user's own KA rows.
        If USER_NEU.Value = DD_USER.Value Then

            ' ASKText is emptied and then every text slot T0–T5 and button slot B0–B5 is written,
            ' blanks included, so no text from an earlier dialog can show up here.
            ASKText = ""
            PutItemID(ASKText, "T0", "Quell- und Zielbenutzernamen dürfen nicht identisch sein!")
            PutItemID(ASKText, "T1", USER_NEU.Value & " = " & DD_USER.Value)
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
            ' DollarStatus is set to 0 before ASK so that a value left over from an earlier dialog
            ' is not taken for this answer.
            DollarStatus = 0 : ASK()
            ' Focus goes back to the new-name field so the user can type a different target name;
            ' nothing has been written at this point.
            USER_NEU.Focus()

        Else

            Dim msg2 As String

            msg2 = ""
            ' The second button gets a label only for administrators. For other users its label
            ' stays empty, and the KZ_ADMIN override further down forces "F" in any case.
            If AppVar.ADMINISTRATOR Then
                msg2 = "OK, mit Adminrechten"
            Else
                msg2 = ""
            End If

            PutItemID(ASKText, "T0", "Soll jetzt der neue Benutzer: '" & USER_NEU.Value & "'")
            PutItemID(ASKText, "T1", "aus dem vorhandenen Benutzer: '" & DD_USER.Value & "'")
            PutItemID(ASKText, "T2", "erzeugt werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            ' This notice matches the copy step below, which sets PASSWORT to an empty string on
            ' the new ADUSER row.
            PutItemID(ASKText, "T5", "Hinweis: Ein eventuell vorhandenes Paßwort des 'alten' Benutzers wird in den 'neuen' Benutzer nicht übernommen!")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", msg2)
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            ' The answer is read from DollarStatus right after ASK returns. The value 3 cancels,
            ' and any other value goes on with the copy.
            DollarStatus = 0 : ASK()

            ' On the value 3 no table has been touched yet; only the F7 click is raised.
            If DollarStatus = 3 Then
                F7.PerformClick()
            Else

                #Region "Suche Benutzername"
                ' PruefeNeu records whether the target name already has an ADUSER row. If it does,
                ' the ADUSER and ADFAUSER copies are skipped, but the four KA tables are still
                ' replaced.
                Dim PruefeNeu As Boolean = False

                Using myProc As New OdbcCommand
                    Try
                        myProc.Connection = cnnPGMDBIBS
                        myProc.Parameters.Clear()
                        ' ODBC binds "?" markers by position, not by name, so the order in which
                        ' parameters are added is what counts. Each command here has exactly one
                        ' marker.
                        myProc.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
                        myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = USER_NEU.Value
                        myProc.CommandType = CommandType.Text

                        daADUSER.SelectCommand = myProc
                        dtADUSER = New DataTable
                        daADUSER.Fill(dtADUSER)
                        ' Any row at all counts. For example, if the target name is already in
                        ' ADUSER, the later ADUSER insert is not attempted, so no duplicate user
                        ' row is written.
                        If dtADUSER.Rows.Count > 0 Then
                            PruefeNeu = True
                        End If
                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                #End Region

                ' One command object is reused for the four deletes. Each block sets its
                ' connection, clears the parameters and sets a new statement before running, so
                ' nothing carries over from the previous delete.
                Dim myProcDel As New OdbcCommand

                #Region "Delete alte KAUSER"
                ' Deleting the target's KA rows first means the copy below replaces them instead
                ' of adding to them. ADUSER and ADFAUSER are not deleted; PruefeNeu guards them
                ' instead.
                Using myProcDel
                    Try
                        myProcDel.Connection = cnnPGMKAIBS
                        myProcDel.Parameters.Clear()
                        myProcDel.CommandText = "DELETE FROM KAUSER WHERE BENUTZER = ?"
                        myProcDel.Parameters.Add("BENUTZER", OdbcType.Char).Value = USER_NEU.Value
                        myProcDel.CommandType = CommandType.Text

                        myProcDel.ExecuteNonQuery()

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        ' If this delete fails, the copy stops before any row is inserted.
                        Exit Sub
                    End Try
                End Using
                #End Region

                #Region "Delete alte KAUSERE"
                Using myProcDel
                    Try
                        myProcDel.Connection = cnnPGMKAIBS
                        myProcDel.Parameters.Clear()
                        myProcDel.CommandText = "DELETE FROM KAUSERE WHERE BENUTZER = ?"
                        myProcDel.Parameters.Add("BENUTZER", OdbcType.Char).Value = USER_NEU.Value
                        myProcDel.CommandType = CommandType.Text

                        ' As with KAUSER, this clears the target's rows so that only the source's
                        ' KAUSERE rows remain for the new name after the copy.
                        myProcDel.ExecuteNonQuery()

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                #End Region

                #Region "Delete alte KAUSERZ"
                Using myProcDel
                    Try
                        myProcDel.Connection = cnnPGMKAIBS
                        myProcDel.Parameters.Clear()
                        myProcDel.CommandText = "DELETE FROM KAUSERZ WHERE BENUTZER = ?"
                        myProcDel.Parameters.Add("BENUTZER", OdbcType.Char).Value = USER_NEU.Value
                        myProcDel.CommandType = CommandType.Text

                        myProcDel.ExecuteNonQuery()

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                #End Region

                #Region "Delete alte KAVOR"
                Using myProcDel
                    Try
                        myProcDel.Connection = cnnPGMKAIBS
                        myProcDel.Parameters.Clear()
                        myProcDel.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ?"
                        myProcDel.Parameters.Add("BENUTZER", OdbcType.Char).Value = USER_NEU.Value
                        myProcDel.CommandType = CommandType.Text

                        myProcDel.ExecuteNonQuery()

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                #End Region

                ' sp totals the rows shown in the final message. For example, suppose the new name
                ' is absent and the source has 3 ADFAUSER, 2 KAUSER, 0 KAUSERE, 4 KAUSERZ and 1
                ' KAVOR rows. Then sp = 1+3+2+0+4+1 = 11.
                Dim sp As Integer = 0

                #Region "Select altem Benutzernamen"
                Using myProc As New OdbcCommand
                    Try
                        myProc.Parameters.Clear()
                        myProc.Connection = cnnPGMDBIBS
                        myProc.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
                        ' From here on the queries read the source user (DD_USER), whose rows act
                        ' as templates for the new name.
                        myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                        myProc.CommandType = CommandType.Text

                        daADUSER.SelectCommand = myProc
                        dtADUSER.Clear()
                        ' Fill goes into a fresh table, so the columns and rows of the previous
                        ' query cannot mix with this result.
                        dtADUSER = New DataTable
                        daADUSER.Fill(dtADUSER)

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                ' The ADUSER row adds 1 to sp even when PruefeNeu later skips its copy. In the
                ' example above, with the target already present, the total would be 1+2+0+4+1 =
                ' 8.
                sp += 1
                #End Region

                Dim DRA As DataRow
                Dim NUA As DataRow
                Dim Column As DataColumn

                ' This needs at least one ADUSER row for DD_USER, and the statement sits outside
                ' any Try. NUA is a detached row with the table's columns until Rows.Add attaches
                ' it.
                DRA = dtADUSER.Rows(0)
                NUA = dtADUSER.NewRow()

                ' The ADUSER and ADFAUSER rows are copied only for a name that is not yet in
                ' ADUSER.
                If Not PruefeNeu Then
                    ' Every column is copied first, and then only the fields that must differ are
                    ' overwritten below, so any other column keeps the source user's value.
                    For Each Column In dtADUSER.Columns
                        NUA(Column.ColumnName) = DRA(Column.ColumnName)
                    Next

                    #Region "Update"
                    Try
                        NUA("BENUTZER") = USER_NEU.Value
                        NUA("NAME") = USER_NEU_NAME.Value
                        ' The password is deliberately not carried over, as the confirmation
                        ' dialog states.
                        NUA("PASSWORT") = ""
                        ' DollarStatus still holds the confirmation answer, because ASK has not
                        ' been called since. The value 2 matches the second button, which is
                        ' labelled only for administrators.
                        If DollarStatus = 2 Then
                            NUA("KZ_ADMIN") = "T"
                        Else
                            NUA("KZ_ADMIN") = "F"
                        End If

                        ' A non-administrator can never create an admin user, whichever answer was
                        ' given.
                        If Not AppVar.ADMINISTRATOR Then NUA("KZ_ADMIN") = "F"

                        dtADUSER.Rows.Add(NUA)
                        Try
                            ' Update sends only rows whose RowState is Added. The filled source
                            ' row is Unchanged, so only the new row is written.
                            daADUSER.Update(dtADUSER)
                        Catch ex As Exception
                            Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        End Try
                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    Finally

                    End Try
                    #End Region

                    #Region "ADFAUSER"

                    #Region "Select altem Benutzernamen"
                    Using myProc As New OdbcCommand
                        Try
                            myProc.Parameters.Clear()
                            myProc.Connection = cnnPGMDBIBS
                            myProc.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER = ?"
                            myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                            myProc.CommandType = CommandType.Text

                            daADFAUSER.SelectCommand = myProc
                            dtADFAUSER.Clear()
                            dtADFAUSER = New DataTable
                            daADFAUSER.Fill(dtADFAUSER)

                        Catch ex As Exception
                            Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        End Try
                    End Using
                    ' The ADFAUSER count is added only inside the not-PruefeNeu branch, so it does
                    ' not count when the target already exists.
                    sp += dtADFAUSER.Rows.Count
                    #End Region

                    If Not dtADFAUSER.Rows.Count <= 0 Then
                        Dim i As Integer
                        ' The upper bound of a For loop is evaluated once. Rows added inside the
                        ' loop therefore are not copied again; with 3 source rows, i runs 0–2 and
                        ' the table ends with 6 rows.
                        For i = 0 To dtADFAUSER.Rows.Count - 1
                            DRA = dtADFAUSER.Rows(i)
                            NUA = dtADFAUSER.NewRow()

                            For Each Column In dtADFAUSER.Columns
                                NUA(Column.ColumnName) = DRA(Column.ColumnName)
                            Next

                            #Region "Update"
                            Try
                                NUA("BENUTZER") = USER_NEU.Value
                                dtADFAUSER.Rows.Add(NUA)
                                Try
                                    ' Update runs on every pass. By default rows are accepted
                                    ' after a successful Update, so each call writes only the row
                                    ' added in that pass.
                                    daADFAUSER.Update(dtADFAUSER)
                                Catch ex As Exception
                                    Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                                    Exit Sub
                                End Try
                            Catch ex As Exception
                                Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                                Exit Sub
                            Finally

                            End Try
                            #End Region

                        Next
                    End If
                    #End Region
                End If

                #Region "KAUSER"

                #Region "Select altem Benutzernamen"
                ' The KA tables are copied whatever PruefeNeu is, because their target rows were
                ' deleted above.
                Using myProc As New OdbcCommand
                    Try
                        myProc.Parameters.Clear()
                        myProc.Connection = cnnPGMKAIBS
                        myProc.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                        myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                        myProc.CommandType = CommandType.Text

                        daKAUSER.SelectCommand = myProc
                        dtKAUSER.Clear()
                        dtKAUSER = New DataTable
                        daKAUSER.Fill(dtKAUSER)

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                ' sp grows by the number of source KAUSER rows; a source with none adds 0, and the
                ' loop below does not run.
                sp += dtKAUSER.Rows.Count
                #End Region

                ' The guard only skips the loop when there are no rows; a For loop from 0 to -1
                ' would not run anyway.
                If Not dtKAUSER.Rows.Count <= 0 Then
                    Dim i As Integer
                    For i = 0 To dtKAUSER.Rows.Count - 1
                        DRA = dtKAUSER.Rows(i)
                        NUA = dtKAUSER.NewRow()

                        For Each Column In dtKAUSER.Columns
                            NUA(Column.ColumnName) = DRA(Column.ColumnName)
                        Next

                        #Region "Update"
                        Try
                            ' Only BENUTZER changes. All other KAUSER columns are copied unchanged
                            ' from the source row.
                            NUA("BENUTZER") = USER_NEU.Value
                            dtKAUSER.Rows.Add(NUA)
                            Try
                                ' If a KAUSER insert fails, the sub leaves and the rows inserted
                                ' in earlier passes stay written.
                                daKAUSER.Update(dtKAUSER)
                            Catch ex As Exception
                                Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                                Exit Sub
                            End Try
                        Catch ex As Exception
                            Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        Finally

                        End Try
                        #End Region

                    Next
                End If
                #End Region

                #Region "KAUSERE"

                #Region "Select altem Benutzernamen"
                ' KAUSERE follows the same read, clone, rename and Update steps as KAUSER, on the
                ' same connection.
                Using myProc As New OdbcCommand
                    Try
                        myProc.Parameters.Clear()
                        myProc.Connection = cnnPGMKAIBS
                        myProc.CommandText = "SELECT * FROM KAUSERE WHERE BENUTZER = ?"
                        myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                        myProc.CommandType = CommandType.Text

                        daKAUSERE.SelectCommand = myProc
                        dtKAUSERE.Clear()
                        dtKAUSERE = New DataTable
                        daKAUSERE.Fill(dtKAUSERE)

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                sp += dtKAUSERE.Rows.Count
                #End Region

                If Not dtKAUSERE.Rows.Count <= 0 Then
                    Dim i As Integer
                    For i = 0 To dtKAUSERE.Rows.Count - 1
                        DRA = dtKAUSERE.Rows(i)
                        NUA = dtKAUSERE.NewRow()

                        For Each Column In dtKAUSERE.Columns
                            NUA(Column.ColumnName) = DRA(Column.ColumnName)
                        Next

                        #Region "Update"
                        Try
                            ' Only BENUTZER is changed on each cloned KAUSERE row.
                            NUA("BENUTZER") = USER_NEU.Value
                            dtKAUSERE.Rows.Add(NUA)
                            Try
                                daKAUSERE.Update(dtKAUSERE)
                            Catch ex As Exception
                                Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                                Exit Sub
                            End Try
                        Catch ex As Exception
                            Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        Finally

                        End Try
                        #End Region

                    Next
                End If
                #End Region

                #Region "KAUSERZ"

                #Region "Select altem Benutzernamen"
                ' KAUSERZ follows the same steps.
                Using myProc As New OdbcCommand
                    Try
                        myProc.Parameters.Clear()
                        myProc.Connection = cnnPGMKAIBS
                        myProc.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                        myProc.CommandType = CommandType.Text

                        daKAUSERZ.SelectCommand = myProc
                        dtKAUSERZ.Clear()
                        dtKAUSERZ = New DataTable
                        daKAUSERZ.Fill(dtKAUSERZ)

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                sp += dtKAUSERZ.Rows.Count
                #End Region

                If Not dtKAUSERZ.Rows.Count <= 0 Then
                    Dim i As Integer
                    For i = 0 To dtKAUSERZ.Rows.Count - 1
                        DRA = dtKAUSERZ.Rows(i)
                        NUA = dtKAUSERZ.NewRow()

                        For Each Column In dtKAUSERZ.Columns
                            NUA(Column.ColumnName) = DRA(Column.ColumnName)
                        Next

                        #Region "Update"
                        Try
                            ' Only BENUTZER is changed on each cloned KAUSERZ row.
                            NUA("BENUTZER") = USER_NEU.Value
                            dtKAUSERZ.Rows.Add(NUA)
                            Try
                                daKAUSERZ.Update(dtKAUSERZ)
                            Catch ex As Exception
                                Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                                Exit Sub
                            End Try
                        Catch ex As Exception
                            Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        Finally

                        End Try
                        #End Region

                    Next
                End If
                #End Region

                #Region "KAVOR"

                #Region "Select altem Benutzernamen"
                ' KAVOR is the last table. Its steps match the other KA tables.
                Using myProc As New OdbcCommand
                    Try
                        myProc.Parameters.Clear()
                        myProc.Connection = cnnPGMKAIBS
                        myProc.CommandText = "SELECT * FROM KAVOR WHERE BENUTZER = ?"
                        myProc.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                        myProc.CommandType = CommandType.Text

                        daKAVOR.SelectCommand = myProc
                        dtKAVOR.Clear()
                        dtKAVOR = New DataTable
                        daKAVOR.Fill(dtKAVOR)

                    Catch ex As Exception
                        Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                sp += dtKAVOR.Rows.Count
                #End Region

                If Not dtKAVOR.Rows.Count <= 0 Then
                    Dim i As Integer
                    For i = 0 To dtKAVOR.Rows.Count - 1
                        DRA = dtKAVOR.Rows(i)
                        NUA = dtKAVOR.NewRow()

                        For Each Column In dtKAVOR.Columns
                            NUA(Column.ColumnName) = DRA(Column.ColumnName)
                        Next

                        #Region "Update"
                        Try
                            ' Only BENUTZER is changed on each cloned KAVOR row.
                            NUA("BENUTZER") = USER_NEU.Value
                            dtKAVOR.Rows.Add(NUA)
                            Try
                                daKAVOR.Update(dtKAVOR)
                            Catch ex As Exception
                                Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                                Exit Sub
                            End Try
                        Catch ex As Exception
                            Dim EM As New Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        Finally

                        End Try
                        #End Region

                    Next
                End If
                #End Region

                ' The success dialog is reached only when no step above left through Exit Sub, so
                ' the count it shows covers a finished copy.
                ASKText = ""
                ' sp is concatenated into the text. The value is the total built up above, for
                ' example 11 in the worked case.
                PutItemID(ASKText, "T0", "Der Benutzer '" & USER_NEU.Value & "' wurde mit '" & sp & "' Sätzen neu angelegt.")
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
                DollarStatus = 0 : ASK()

                ' L_HOLE_US runs after all inserts, so anything it reads already sees the new
                ' user's rows.
                L_HOLE_US()

                ' The same F7 click is raised on cancel and after success, so both paths end the
                ' same way.
                F7.PerformClick()

            End If

        End If

    End Sub

#End Region

End Class
