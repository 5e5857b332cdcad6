' Renumbers one position of a project across twelve tables over the ODBC connection cnnPGMKAIBS,
' and forwards a menu click to L_F268. L_UM takes its inputs from form fields set elsewhere in the
' class: alte_oz, neue_oz, PR_FIRMA and PROJEKT_NR. The connection must already be open when it is
' called. Each table gets a fresh OdbcCommand, run through that table's form-level data adapter
' inside the single transaction trUM, so the twelve changes are committed together or rolled back
' together. The shared counter AnzFeh carries failures out of each Try block to the final
' commit-or-rollback test, and stays raised after the call for any code that reads it.
Imports System.Data.Odbc

Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Moves one position number of the project from alte_oz to neue_oz in eleven tables, with one
    ''' UPDATE per table, each in its own Try, all in one transaction. If one table fails, the
    ''' tables after it are still tried, and then all of them are rolled back. Rows are matched by
    ''' PR_FIRMA but always written with FIRMA = 268, so moved rows no longer match PR_FIRMA unless
    ''' PR_FIRMA is 268. A second run with the same numbers then finds nothing to move. A table with
    ''' no row for alte_oz is updated zero times, without an error.
    ''' </summary>
    Private Sub L_UM()

        ' Only failures raised during this call decide the outcome, so the counter is later
        ' compared against its value on entry rather than against zero; errors counted by earlier
        ' calls do not force a rollback here.
        Dim AnzFehVorher As Integer = AnzFeh
        ' BeginTransaction throws if the connection is closed; that exception is not inside any
        ' Try, so it leaves L_UM without raising AnzFeh and without changing any table.
        Dim trUM As OdbcTransaction = cnnPGMKAIBS.BeginTransaction()

        ' Every table goes through the same steps: new command, bind it to the connection and
        ' transaction, set the SQL and four parameters, execute it through the adapter, count any
        ' exception, then dispose the command.
        Dim cmdFZuordnungUpdate As New OdbcCommand()
        cmdFZuordnungUpdate.Parameters.Clear()

        ' Exceptions in this block and in every following block are counted in AnzFeh.
        ' The next table is still updated.
        Try
            cmdFZuordnungUpdate.Connection = cnnPGMKAIBS
            ' While a local transaction is pending on the connection, the ODBC provider refuses to
            ' execute a command whose Transaction is not set, so leaving this line out would make
            ' the block fail and count an error.
            cmdFZuordnungUpdate.Transaction = trUM
            cmdFZuordnungUpdate.CommandText = "UPDATE KABTL SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            ' ODBC binds the ? placeholders by position, not by name, so the four Add calls must
            ' stay in placeholder order: neue_oz for SET, then PR_FIRMA, PROJEKT_NR and alte_oz
            ' for WHERE; the repeated name OZ has no effect on binding.
            cmdFZuordnungUpdate.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            ' PR_FIRMA is bound as Int, so a value that cannot be converted to an integer fails
            ' when the command runs inside this Try and is counted like a database error.
            cmdFZuordnungUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungUpdate.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungUpdate.CommandType = CommandType.Text

            ' Fill is used only to execute the statement; an UPDATE returns no result set, so
            ' dtKABTL becomes a new empty table, replacing whatever the field held before, and the
            ' number of changed rows is never read.
            daKABTL.SelectCommand = cmdFZuordnungUpdate
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

        Catch myException As Exception
            ' The exception is swallowed and its message is not kept, so the only trace of which
            ' table failed is that AnzFeh went up.
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungUpdate IsNot Nothing) Then
                ' This runs whether or not the block failed, so no command outlives its block; the
                ' changes it made stay pending in trUM after disposal.
                cmdFZuordnungUpdate.Dispose()
            End If
        End Try

        ' Same steps for KABEKT; from here on only the table name, the adapter and the DataTable
        ' field change from block to block.
        Dim cmdFZuordnungUpdate2 As New OdbcCommand()
        cmdFZuordnungUpdate2.Parameters.Clear()

        Try
            cmdFZuordnungUpdate2.Connection = cnnPGMKAIBS
            cmdFZuordnungUpdate2.Transaction = trUM
            cmdFZuordnungUpdate2.CommandText = "UPDATE KABEKT SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungUpdate2.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungUpdate2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungUpdate2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungUpdate2.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungUpdate2.CommandType = CommandType.Text

            daKABEKT.SelectCommand = cmdFZuordnungUpdate2
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungUpdate2 IsNot Nothing) Then
                cmdFZuordnungUpdate2.Dispose()
            End If
        End Try

        Dim cmdFZuordnungUpdate3 As New OdbcCommand()
        cmdFZuordnungUpdate3.Parameters.Clear()

        Try
            cmdFZuordnungUpdate3.Connection = cnnPGMKAIBS
            cmdFZuordnungUpdate3.Transaction = trUM
            cmdFZuordnungUpdate3.CommandText = "UPDATE KABMED SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungUpdate3.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungUpdate3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungUpdate3.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungUpdate3.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungUpdate3.CommandType = CommandType.Text

            daKABMED.SelectCommand = cmdFZuordnungUpdate3
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungUpdate3 IsNot Nothing) Then
                cmdFZuordnungUpdate3.Dispose()
            End If
        End Try

        Dim cmdFZuordnungUpdate4 As New OdbcCommand()
        cmdFZuordnungUpdate4.Parameters.Clear()

        Try
            cmdFZuordnungUpdate4.Connection = cnnPGMKAIBS
            cmdFZuordnungUpdate4.Transaction = trUM
            cmdFZuordnungUpdate4.CommandText = "UPDATE KABKTM SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungUpdate4.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungUpdate4.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungUpdate4.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungUpdate4.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungUpdate4.CommandType = CommandType.Text

            daKABKTM.SelectCommand = cmdFZuordnungUpdate4
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungUpdate4 IsNot Nothing) Then
                cmdFZuordnungUpdate4.Dispose()
            End If
        End Try

        ' Despite Delete in the names, this block and the next four run UPDATE statements of the
        ' same form as the blocks before.
        Dim cmdFZuordnungDelete As New OdbcCommand()
        cmdFZuordnungDelete.Parameters.Clear()

        Try
            cmdFZuordnungDelete.Connection = cnnPGMKAIBS
            cmdFZuordnungDelete.Transaction = trUM
            cmdFZuordnungDelete.CommandText = "UPDATE KABAOP SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungDelete.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungDelete.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungDelete.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungDelete.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungDelete.CommandType = CommandType.Text

            daKABAOP.SelectCommand = cmdFZuordnungDelete
            dtKABAOP = New DataTable
            daKABAOP.Fill(dtKABAOP)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungDelete IsNot Nothing) Then
                cmdFZuordnungDelete.Dispose()
            End If
        End Try

        Dim cmdFZuordnungDelete2 As New OdbcCommand()
        cmdFZuordnungDelete2.Parameters.Clear()

        Try
            cmdFZuordnungDelete2.Connection = cnnPGMKAIBS
            cmdFZuordnungDelete2.Transaction = trUM
            cmdFZuordnungDelete2.CommandText = "UPDATE KABGOZ SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungDelete2.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungDelete2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungDelete2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungDelete2.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungDelete2.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmdFZuordnungDelete2
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungDelete2 IsNot Nothing) Then
                cmdFZuordnungDelete2.Dispose()
            End If
        End Try

        Dim cmdFZuordnungDelete3 As New OdbcCommand()
        cmdFZuordnungDelete3.Parameters.Clear()

        Try
            cmdFZuordnungDelete3.Connection = cnnPGMKAIBS
            cmdFZuordnungDelete3.Transaction = trUM
            cmdFZuordnungDelete3.CommandText = "UPDATE KABPOT SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungDelete3.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungDelete3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungDelete3.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungDelete3.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungDelete3.CommandType = CommandType.Text

            daKABPOT.SelectCommand = cmdFZuordnungDelete3
            dtKABPOT = New DataTable
            daKABPOT.Fill(dtKABPOT)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungDelete3 IsNot Nothing) Then
                cmdFZuordnungDelete3.Dispose()
            End If
        End Try

        Dim cmdFZuordnungDelete4 As New OdbcCommand()
        cmdFZuordnungDelete4.Parameters.Clear()

        Try
            cmdFZuordnungDelete4.Connection = cnnPGMKAIBS
            cmdFZuordnungDelete4.Transaction = trUM
            cmdFZuordnungDelete4.CommandText = "UPDATE KABPON SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungDelete4.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungDelete4.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungDelete4.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungDelete4.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungDelete4.CommandType = CommandType.Text

            daKABPON.SelectCommand = cmdFZuordnungDelete4
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungDelete4 IsNot Nothing) Then
                cmdFZuordnungDelete4.Dispose()
            End If
        End Try

        Dim cmdFZuordnungDelete5 As New OdbcCommand()
        cmdFZuordnungDelete5.Parameters.Clear()

        Try
            cmdFZuordnungDelete5.Connection = cnnPGMKAIBS
            cmdFZuordnungDelete5.Transaction = trUM
            cmdFZuordnungDelete5.CommandText = "UPDATE KABPOV SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdFZuordnungDelete5.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdFZuordnungDelete5.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdFZuordnungDelete5.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdFZuordnungDelete5.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdFZuordnungDelete5.CommandType = CommandType.Text

            daKABPOV.SelectCommand = cmdFZuordnungDelete5
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdFZuordnungDelete5 IsNot Nothing) Then
                cmdFZuordnungDelete5.Dispose()
            End If
        End Try

        Dim cmdKABME4Update As New OdbcCommand()
        cmdKABME4Update.Parameters.Clear()

        Try
            cmdKABME4Update.Connection = cnnPGMKAIBS
            cmdKABME4Update.Transaction = trUM
            cmdKABME4Update.CommandText = "UPDATE KABME4 SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABME4Update.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdKABME4Update.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABME4Update.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABME4Update.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdKABME4Update.CommandType = CommandType.Text

            daKABME4.SelectCommand = cmdKABME4Update
            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdKABME4Update IsNot Nothing) Then
                cmdKABME4Update.Dispose()
            End If
        End Try

        Dim cmdKABPOSUpdate As New OdbcCommand()
        cmdKABPOSUpdate.Parameters.Clear()

        Try
            cmdKABPOSUpdate.Connection = cnnPGMKAIBS
            cmdKABPOSUpdate.Transaction = trUM
            ' This block targets OKABPOS through daOKABPOS even though the command is named for
            ' KABPOS; the KABPOS table itself is handled by the next block.
            cmdKABPOSUpdate.CommandText = "UPDATE OKABPOS SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOSUpdate.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdKABPOSUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOSUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOSUpdate.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdKABPOSUpdate.CommandType = CommandType.Text

            daOKABPOS.SelectCommand = cmdKABPOSUpdate
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)

        Catch myException As Exception
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdKABPOSUpdate IsNot Nothing) Then
                cmdKABPOSUpdate.Dispose()
            End If
        End Try

        ' KABPOS is updated last, after all the other tables. Its failure is counted
        ' in AnzFeh, and the rollback below takes the other tables back to alte_oz.
        Dim cmdKABPOSUpdate2 As New OdbcCommand()
        cmdKABPOSUpdate2.Parameters.Clear()

        Try
            cmdKABPOSUpdate2.Connection = cnnPGMKAIBS
            cmdKABPOSUpdate2.Transaction = trUM
            cmdKABPOSUpdate2.CommandText = "UPDATE KABPOS SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOSUpdate2.Parameters.Add("OZ", OdbcType.Char).Value = neue_oz
            cmdKABPOSUpdate2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOSUpdate2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOSUpdate2.Parameters.Add("OZ", OdbcType.Char).Value = alte_oz
            cmdKABPOSUpdate2.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdKABPOSUpdate2
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch myException As Exception
            ' A single call adds at most 1 here.
            AnzFeh = AnzFeh + 1
            'Fehlerbehandlung
        Finally
            If (cmdKABPOSUpdate2 IsNot Nothing) Then
                cmdKABPOSUpdate2.Dispose()
            End If
        End Try

        ' Example: AnzFeh is 2 on entry, so AnzFehVorher is 2; if the KABMED and KABPOS updates
        ' throw, AnzFeh ends at 4 and the transaction is rolled back, and if nothing throws it
        ' stays at 2 and the changes are committed.
        If AnzFeh > AnzFehVorher Then
            ' Rollback also undoes the tables whose UPDATE succeeded; the dt fields replaced above
            ' stay as new empty tables either way, and an exception from Rollback or Commit is not
            ' caught here.
            trUM.Rollback()
        Else
            trUM.Commit()
        End If


    End Sub
    ''' <summary>
    ''' The handler passes the literal "Laut" to L_F268 and does nothing else.
    ''' </summary>
    Private Sub tsm_F268_Click(sender As Object, e As EventArgs) Handles tsm_F268.Click
        L_F268("Laut")
    End Sub

End Class
