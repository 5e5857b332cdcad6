' Handles the F8 button of the project form, which copies marked positions to a new project number
' or renames the whole project to that number. The handler checks the target number in H_ZIEL and
' counts the marked rows in the OZANZ grid. It then asks the user, through the shared
' ASKText/ASK/DollarStatus dialog, which of four actions to take. Copying is handed to L_KOPIEREN,
' and cancelling only changes the grid marks. Renaming runs its own path: an existence check in
' KABPRO, two lock checks in KAVOR, a confirmation, then one ODBC transaction that rewrites the
' project number in every related table, the header last. On success the user's stored project is
' updated and the form closes.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Has four outcomes. It can warn and exit, cancel with or without clearing the marks, copy
    ''' through L_KOPIEREN, or rename the project in the database and close the form. Each dialog
    ''' below is built fresh in ASKText and read back through DollarStatus, so the steps must stay
    ''' in this order.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' Refresh before the 100 ms sleep paints the pressed colour, so the button flashes visibly
        ' before its normal colour returns.
        F8.BackColor = F8Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100) : F8.BackColor = F8_FARBE_H
        ' ASKText is emptied before the first PutItemID so that items from a dialog shown earlier
        ' on this form do not show up in this warning.
        ASKText = ""
        ' The target number must differ from the source reference. Otherwise the user gets a
        ' warning and focus returns to the target field.
        If H_ZIEL.Value = PROJEKT_REF Then
            ' Every dialog in this handler uses the same item layout in ASKText: T0 to T5 are text
            ' lines, B0 to B5 are button captions and BI is a one-letter code. Unused lines and
            ' buttons are set to empty strings.
            PutItemID(ASKText, "T0", "Die Zielprojektnummer darf nicht gleich der Quellprojektnummer sein!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ' This warning has only the OK button, so the DollarStatus it leaves behind is not
            ' checked. The handler exits right after the target field gets focus.
            DollarStatus = 0 : Call ASK()
            H_ZIEL.Focus()
            Exit Sub
        End If
        'Anzahl Positionen bestimmen
        AnzahlPositionen = 0
        ' Only rows with MARK = True are counted. A count of zero switches the question to copying
        ' the project data without positions.
        For Each Row As UltraGridRow In OZANZ.Rows
            ' Each marked row adds one. For example, a grid of 6 rows with rows 2, 4 and 5 marked
            ' gives AnzahlPositionen = 3.
            If Row.Cells("MARK").Value = True Then
                AnzahlPositionen += 1
            End If
        Next
        Dim Text As String = ""
        ' The question text depends on the count. With 0 marked rows it offers to copy only the
        ' project data, and otherwise it names the count, such as 3.
        If AnzahlPositionen = 0 Then
            Text = "Sollen nur die Projektdaten [also ohne Positionen] jetzt in das neue Projekt '" & H_ZIEL.Value & "' kopiert werden?"
        Else
            ' With AnzahlPositionen = 3 and target P200 the text reads "Sollen die '3' markierten
            ' Positionen jetzt in das neue Projekt 'P200' kopiert werden?". The number is joined
            ' in by string concatenation.
            Text = "Sollen die '" & AnzahlPositionen & "' markierten Positionen jetzt in das neue Projekt '" & H_ZIEL.Value & "' kopiert werden?"
        End If
        ASKText = "" : PutItemID(ASKText, "T0", Text)
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        ' The four buttons map to DollarStatus in the order the branches below expect: OK gives 1
        ' (copy), B1 gives 2 (cancel and clear marks), B2 gives 3 (cancel and keep marks) and B3
        ' gives 4 (rename).
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "Projekt verschieben/umbenennen!")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before every ASK so a value left from an earlier dialog cannot be
        ' taken as this answer.
        DollarStatus = 0 : Call ASK()
        'PROJEKT existiert bereits?
        If DollarStatus = 4 Then
            ' Rename path. comCheck is a separate command used only for the target lookup.
            ' dtKAPRO's prior contents are lost, since the table is cleared before Fill.
            Dim comCheck As New OdbcCommand
            With comCheck
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' The target must not yet exist for this firm. The number is trimmed here and in
                ' every UPDATE, so the check and the rename use the same value.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                ' The target number is trimmed for the lookup. For example, an entry of " P200 "
                ' is searched as "P200" for firm PR_FIRMA.
                .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                .CommandType = CommandType.Text
            End With
            ' The lookup clears dtKABPRO and refills it, replacing whatever rows it held before.
            daKABPRO.SelectCommand = comCheck
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)
            ' Any existing header row with the target number stops the rename before the grid
            ' marks are changed and before any lock check runs.
            If dtKABPRO.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & iBSStr(H_ZIEL.Value).Trim & "' existiert bereits!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0 : Call ASK()
                H_ZIEL.Focus()
                Exit Sub
            End If
            ' Every row is marked because a rename moves all positions, not just the marked ones.
            ' The marks stay set if a later check or the confirmation stops the rename.
            For Each Row As UltraGridRow In OZANZ.Rows
                Row.Cells("MARK").Value = True
            Next
            ' DRMYOM holds the DRVOR item string of one KAVOR row, and gk is the last row index
            ' that dgk runs up to in the lock loops.
            Dim DRMYOM As String = ""
            Dim dgk As Integer = 0
            Dim gk As Integer = 0
            'checken ob jemand in PGMKAIBS.KAVOR unter PROGRAMM = "310START" das Projekt in DRVOR bearbeitet/offen und wenn dann Hinweis "ok" -> Exit
            'jedoch gekoppelte eigene Programme AAVOR als Wert in DRVOR nicht gelten lassen
            Dim comXXXXXXXSTART As New OdbcCommand
            ' One command object serves both KAVOR lookups. Its parameters are cleared before each
            ' use so that the single ? placeholder gets only one value.
            comXXXXXXXSTART.Parameters.Clear()
            ' Another user holding the source project open under 310START blocks the rename, but
            ' the current user's own entries never do. Any exception ends this check without a
            ' warning, and the rename goes on.
            Try
                With comXXXXXXXSTART
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "310START"
                    .CommandType = CommandType.Text
                End With
                daKAVOR.SelectCommand = comXXXXXXXSTART
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The loop runs only when this Fill reports added rows. It then walks every row
                ' then in dtKAVOR, and an empty result skips the check.
                If daKAVOR.Fill(dtKAVOR) > 0 Then
                    ' gk is the upper bound of the For loop. With 4 rows in dtKAVOR, gk = 3 and
                    ' dgk takes 0, 1, 2 and 3.
                    gk = dtKAVOR.Rows.Count - 1
                    For dgk = 0 To gk
                        ' DRVOR is read as an item string, and GetItemID pulls the PROJEKT_NR item
                        ' out of it for the comparison below.
                        DRMYOM = dtKAVOR.Rows(dgk)("DRVOR")
                        ' Only the PROJEKT_NR entry of the DRVOR item string is compared with the
                        ' source project. A matching row is ignored when its BENUTZER is the
                        ' current user.
                        If PROJEKT_NR = iBSStr(GetItemID(DRMYOM, "PROJEKT_NR")).Trim And AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(dgk)("BENUTZER")).Trim Then
                            ' The warning names the other user, taken trimmed from BENUTZER, on
                            ' line T2. The Exit Sub after ASK leaves the database unchanged.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Dieses Projekt wird momentan von dem Anwender:")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "'" & iBSStr(dtKAVOR.Rows(dgk)("BENUTZER")).Trim & "'")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "bearbeitet!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0 : Call ASK()
                            Exit Sub
                        End If
                    Next
                End If
            Catch exc As Exception
            End Try
            'checken ob jemand in PGMKAIBS.KAVOR unter PROGRAMM = "210START" das Projekt in DRVOR bearbeitet/offen und wenn dann Hinweis "ok" -> Exit
            'jedoch gekoppelte eigene Programme AAVOR als Wert in DRVOR nicht gelten lassen
            comXXXXXXXSTART.Parameters.Clear()
            ' Same check for sessions registered under 210START. Both program entries must be
            ' clear before the rename confirmation is shown.
            Try
                ' Same setup as the 310START lookup. Only the PROGRAMM value differs, so both
                ' checks read the same KAVOR columns DRVOR and BENUTZER.
                With comXXXXXXXSTART
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "210START"
                    .CommandType = CommandType.Text
                End With
                daKAVOR.SelectCommand = comXXXXXXXSTART
                ' dtKAVOR is cleared first so the rows of the 310START lookup do not mix into this
                ' one.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' As above, the loop runs only when the Fill reports rows and then covers every
                ' row in dtKAVOR.
                If daKAVOR.Fill(dtKAVOR) > 0 Then
                    gk = dtKAVOR.Rows.Count - 1
                    For dgk = 0 To gk
                        DRMYOM = dtKAVOR.Rows(dgk)("DRVOR")
                        ' Same test as for 310START. A row blocks the rename only when its
                        ' PROJEKT_NR item matches the source and its BENUTZER is someone else.
                        If PROJEKT_NR = iBSStr(GetItemID(DRMYOM, "PROJEKT_NR")).Trim And AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(dgk)("BENUTZER")).Trim Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Dieses Projekt wird momentan von dem Anwender:")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "'" & iBSStr(dtKAVOR.Rows(dgk)("BENUTZER")).Trim & "'")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "bearbeitet!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0 : Call ASK()
                            Exit Sub
                        End If
                    Next
                End If
            Catch exc As Exception
            End Try
            ' This final confirmation comes after the target number has been found free and no
            ' other user is blocking the project. It is the last point where the user can stop the
            ' rename.
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll das Projekt tatsächlich 'umbenannt' werden?")
            PutItemID(ASKText, "T1", "Sicherheitshalber sollte das Projekt vorher archiviert werden!")
            PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0 : Call ASK()
            ' Any choice but OK (B1 "Abbruch" gives 2) jumps to weiter at the end of this branch.
            ' Nothing is renamed and the form stays open.
            If DollarStatus > 1 Then GoTo weiter

            ' L_PB_ANZ switches the progress display on with the arguments shown. It is switched
            ' off again with "AUS" only after the commit.
            Call L_PB_ANZ("EIN", 23)
            ' The first progress step marks the start, and one more follows every table except the
            ' last.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor : UPB.PerformStep()
            ' A single command object is used for every UPDATE. Each block sets connection, text,
            ' transaction and parameters again, so no state carries over from the previous table.
            Dim com As New OdbcCommand
            ' The transaction is started on cnnPGMKAIBS. Each UPDATE joins it through
            ' .Transaction, and nothing written here is final until trans.Commit.
            Dim trans As OdbcTransaction = cnnPGMKAIBS.BeginTransaction()

            ' All UPDATEs run in one transaction. If a step that shows an error message exits,
            ' the transaction is rolled back and every table keeps the old number. The wait
            ' cursor and progress bar are not reset on that path.
            With com
                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' ODBC binds the ? placeholders by position, not by parameter name, so the
                    ' three Add calls must stay in the order new number, firm, old number. The
                    ' repeated name "PROJEKT" does not matter.
                    .CommandText = "UPDATE KABPOS SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    ' On an ODBC connection with an open transaction, a command must carry that
                    ' transaction, or ExecuteNonQuery raises an error instead of running.
                    .Transaction = trans
                    ' Example: PROJEKT_NR = "P100", firm 1 and target " P200 " give UPDATE KABPOS
                    ' SET PROJEKT = 'P200' WHERE FIRMA = 1 AND PROJEKT = 'P100'.
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    ' An UPDATE that matches no rows is not an error. A project without rows in
                    ' this table is still renamed in the others.
                    .ExecuteNonQuery()
                Catch ex As Exception
                    ' Fehlermeldung is built from the current stack trace and the exception. The
                    ' transaction is then rolled back and the sub exits.
                    MessageBox.Show("Fehler beim Umbenennen der Positionen!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    ' Finally runs on success and also on the error path before the Exit Sub in
                    ' Catch. The same com is then set up again for the next table.
                    .Dispose()
                End Try

                ' One progress step per finished table, whether the UPDATE succeeded or its error
                ' was swallowed.
                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' OKABPOS is the second table. A failure here shows the "Langtextbereiche"
                    ' message and rolls back the KABPOS update as well.
                    .CommandText = "UPDATE OKABPOS SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der Positionen [Langtextbereiche]!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABPON failures stop the rename and roll back KABPOS and OKABPOS with it.
                    .CommandText = "UPDATE KABPON SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der Positionsnotizen!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                ' An error in this table is swallowed and the rename moves on. The same holds for
                ' KABPOV, KABME4, KABMET, KABKTM, KABAUS, KABGOZ, KABBIE, KABKOE, KABPRN and
                ' KABKTR. Only the other tables stop the rename on failure.
                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABPOT SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' Errors in KABPOV are caught and ignored, so the rename continues to KABTL.
                    .CommandText = "UPDATE KABPOV SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABTL is one of the tables whose failure stops the whole rename with a
                    ' rollback.
                    .CommandText = "UPDATE KABTL SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der Teilleistungen!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABEKT, KABMEK and KABMED below all stop the rename on failure and show the
                    ' table name in their message.
                    .CommandText = "UPDATE KABEKT SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABEKT!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABMEK SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABMEK!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABMED SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABMED!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABME4 and KABMET below do not stop the rename when they fail.
                    .CommandText = "UPDATE KABME4 SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABMET SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABKTM, KABAUS, KABGOZ and KABBIE follow in this order, each with its error
                    ' swallowed.
                    .CommandText = "UPDATE KABKTM SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABAUS SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABGOZ SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABBIE SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABKOA stops the rename on failure. At this point fifteen earlier updates
                    ' are rolled back.
                    .CommandText = "UPDATE KABKOA SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABKOA!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABKOE SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABPOA and KABPRA below stop the rename on failure.
                    .CommandText = "UPDATE KABPOA SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABPOA!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABPRA SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABPRA!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABPRN failures are swallowed like the other non-stopping tables.
                    .CommandText = "UPDATE KABPRN SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABPRZ failures stop the rename and show the message text given here.
                    .CommandText = "UPDATE KABPRZ SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABPRA!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABKTR failures are swallowed, and the rename moves on to KABULV.
                    .CommandText = "UPDATE KABKTR SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' KABULV is the last table before the header and stops the rename on failure.
                    .CommandText = "UPDATE KABULV SET PROJEKT = ? WHERE FIRMA = ? AND PROJEKT = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der KABPRA!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try

                UPB.PerformStep()

                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' The project header is renamed last, and it uses its NUMMER column instead of
                    ' PROJEKT. Until this step succeeds the header keeps the old number, so an
                    ' exit in any earlier step leaves the project still found under PROJEKT_NR.
                    .CommandText = "UPDATE KABPRO SET NUMMER = ? WHERE FIRMA = ? AND NUMMER = ?"
                    .Transaction = trans
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(H_ZIEL.Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    ' The header update uses the same three parameters in the same order as the
                    ' other tables, so the target number replaces NUMMER where the firm and the
                    ' old number match.
                    .ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Umbenennen der Projekte!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim FM As New Fehlermeldung(ST, ex)
                    trans.Rollback() : Exit Sub
                Finally
                    .Dispose()
                End Try
            End With
            ' The commit is reached only when no stopping step has exited. Updates of swallowed
            ' tables that did succeed are committed together with the rest.
            trans.Commit()
            ' The message still shows the old number, because PROJEKT_NR is reassigned only after
            ' this line. For example, it reads "Das Projekt 'P100' wurde umbenannt in 'P200'".
            MessageBox.Show("Das Projekt '" & PROJEKT_NR & "' wurde umbenannt in '" & iBSStr(H_ZIEL.Value).Trim & "'", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The cursor goes back to the arrow and the progress display is switched off. This
            ' happens only on the successful path.
            Cursor.Current = System.Windows.Forms.Cursors.Arrow : Call L_PB_ANZ("AUS", 0)

            Try
                ' Both project variables and the user's stored project in KAUSER row 0 take the
                ' new number. A failure while saving is ignored and does not undo the rename.
                PROJEKT_AKT = H_ZIEL.Value : PROJEKT_NR = H_ZIEL.Value
                ' Row 0 of dtKAUSER must already exist. If the table is empty, this line throws,
                ' and the Catch below ignores the error.
                dtKAUSER.Rows(0)("FIRMA") = AppVar.FIRMA : dtKAUSER.Rows(0)("PROJEKT") = H_ZIEL.Value
                ' daKAUSER.Update writes the changed row back through the adapter's own commands,
                ' outside the committed rename transaction.
                daKAUSER.Update(dtKAUSER)
            Catch ex As Exception
            End Try

            ' The form closes after a successful rename; only the cancel path reaches weiter.
            Me.Close() : Exit Sub
' The label sits at the end of the rename branch. A jump here falls through End If and leaves the
' handler with the form open and the grid marks still set.
weiter:
        Else
            ' 2 clears the marks and 3 keeps them. Both deselect only the rows that were marked.
            If DollarStatus > 1 Then
                ' Only rows whose MARK is True are touched. Unmarked rows keep both their
                ' selection and their mark.
                For Each Row As UltraGridRow In OZANZ.Rows
                    If Row.Cells("MARK").Value = True Then
                        ' The selection is removed in both cancel cases. For example, DollarStatus
                        ' 3 leaves MARK on rows 2, 4 and 5 but deselects them.
                        Row.Selected = False
                        If DollarStatus = 2 Then Row.Cells("MARK").Value = False
                    End If
                Next
            Else
                ' DollarStatus 0 or 1 copies the marked positions, or only the project data when
                ' none are marked.
                Call L_KOPIEREN()
            End If
        End If
    End Sub
End Class
