' Sets up the form's data adapters for twenty tables in one pass. For each table it posts a
' progress text, points a new ODBC select at one of two connections using a filter value such as
' -1, and fills a fresh DataTable so the table takes on the result's columns. It then lets an
' OdbcCommandBuilder derive insert, update and delete commands from that select. The da*, dt* and
' cb* members are fields of the partial KABIE790 form, so the rest of the class reads and writes
' through them once L_KASINI has run. Each failure is caught by itself, reported through ASKText,
' ASK and Fehlermeldung, and the method carries on with the next step.
Imports GL

Partial Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the setup steps in a fixed order and returns nothing, so success shows only in the
    ''' adapter, table and builder fields and in any ASK prompts raised on the way. Every Catch
    ''' swallows its exception, so a caller cannot tell from the call alone whether all adapters are
    ''' ready. If a builder step fails, that adapter's InsertCommand, UpdateCommand and
    ''' DeleteCommand keep whatever they held before this call. Besides the twenty numbered steps
    ''' there is a builder-only step for KAUSERE between steps 18 and 19, so twenty-one builders are
    ''' created.
    ''' </summary>
    Private Sub L_KASINI()

        ' One local command per table. Each is handed to its adapter as SelectCommand below, so it
        ' outlives this method through the adapter field even though the variable is local. The
        ' builder of the same step then reads this command to derive the write commands.
        Dim CmdKASMAT As New Odbc.OdbcCommand
        Dim CmdKASLON As New Odbc.OdbcCommand
        Dim CmdKASGER As New Odbc.OdbcCommand
        Dim CmdKASKOA As New Odbc.OdbcCommand
        Dim CmdKASKOE As New Odbc.OdbcCommand
        Dim CmdKASPOA As New Odbc.OdbcCommand
        Dim CmdKASTL As New Odbc.OdbcCommand
        Dim CmdKASEKT As New Odbc.OdbcCommand
        Dim CmdKASFOR As New Odbc.OdbcCommand
        Dim CmdGLADRES As New Odbc.OdbcCommand
        Dim CmdGLME As New Odbc.OdbcCommand
        Dim CmdKASGEW As New Odbc.OdbcCommand
        Dim CmdKASSDA As New Odbc.OdbcCommand
        Dim CmdKASPST As New Odbc.OdbcCommand
        Dim CmdKASKAT As New Odbc.OdbcCommand
        Dim CmdKASBKR As New Odbc.OdbcCommand
        Dim CmdADUSER As New Odbc.OdbcCommand
        Dim CmdADFAUSER As New Odbc.OdbcCommand
        Dim CmdKAUSERZ As New Odbc.OdbcCommand
        Dim CmdFIBUCH As New Odbc.OdbcCommand

        ' This is only the denominator of the progress text, because the step numbers 1 to 20 are
        ' written as literals. Adding or removing a table means changing both this value and the
        ' literals. For example, step 10 shows "Tabellen initialisieren aktiv [10 von 20]... ".
        Dim iStep As Integer = 20

        ' The wait cursor is set once and covers the whole run, since each Fill and each builder
        ' call below is a blocking round trip to the database.
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        iBS_SetStatusText("Tabellen initialisieren aktiv [1 von " & iStep & "]... ")
        ' Refresh repaints the form right away, so the new status text appears before the
        ' following Fill blocks. Without it, the text could stay unpainted until the whole method
        ' ends.
        Refresh()

        ' Clearing before any parameter is added limits the command to what this step adds. KASMAT
        ' adds none, so its select runs with the filter written into the SQL text.
        CmdKASMAT.Parameters.Clear()

        Try
            ' KASMAT is read through cnnPGMKAIBS, as are most tables here. GLADRES, GLME, ADUSER,
            ' ADFAUSER and FIBUCH use cnnPGMDBIBS instead, and each builder's write commands
            ' follow the connection of the select they are derived from.
            CmdKASMAT.Connection = cnnPGMKAIBS
            ' FIRMA = -1 limits the result to rows carrying that company value. Whatever rows come
            ' back, Fill still creates the DataTable's columns from the result, and that column
            ' set is what the builder and later code work with.
            CmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = -1"
            CmdKASMAT.CommandType = CommandType.Text
            ' The select must be on the adapter before the builder in the next Try is created,
            ' because OdbcCommandBuilder derives the write commands from the adapter's
            ' SelectCommand.
            daKASMAT.SelectCommand = CmdKASMAT
            ' A fresh DataTable replaces any earlier dtKASMAT. Calling L_KASINI again therefore
            ' drops the rows and pending changes of the old table instead of merging into it.
            dtKASMAT = New DataTable
            ' Fill opens the connection itself if it is closed and closes it again afterwards, and
            ' leaves an already open connection open. If Fill throws, control jumps to the Catch
            ' with dtKASMAT already replaced by the new empty table.
            daKASMAT.Fill(dtKASMAT)
        Catch ex As Exception
            ' The ASKText items are written as a full set before ASK is called. T0 carries the
            ' message naming the table, T1 to T5 and B1 to B5 are blanked so no text from an
            ' earlier PutItemID call remains there, B0 is set to OK and BI to W. Every Catch in
            ' this method writes this same set and differs only in the table named in T0.
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASMAT)!")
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
            ' DollarStatus is reset to 0 just before ASK. This method never reads it afterwards
            ' and goes on with the next step whatever ASK does with it.
            DollarStatus = 0
            ASK()
            ' A StackTrace taken inside the Catch records the call path through L_KASINI. It is
            ' passed to Fehlermeldung together with the caught exception, False and an empty
            ' string. The exception is not rethrown, so control leaves the Try normally and the
            ' KASMAT builder step still runs.
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Creating the builder attaches it to daKASMAT. The three Get calls then build their
            ' SQL from the columns of the select, and True makes parameter names follow the column
            ' names instead of generic positional names. The update and delete commands need a
            ' primary key or unique column in the result, otherwise the call throws and the Catch
            ' below reports KASMAT. A select that cannot run also leaves the builder without a
            ' schema to read, so one broken table can raise two prompts, one from each Try.
            cbKASMAT = New Odbc.OdbcCommandBuilder(daKASMAT)
            ' The derived commands are stored on the adapter, so a later Update on daKASMAT can
            ' send row changes as inserts, updates and deletes without hand-written SQL. They are
            ' fixed to the column set the builder sees now.
            daKASMAT.InsertCommand = cbKASMAT.GetInsertCommand(True)
            daKASMAT.UpdateCommand = cbKASMAT.GetUpdateCommand(True)
            daKASMAT.DeleteCommand = cbKASMAT.GetDeleteCommand(True)
        Catch ex As Exception
            ' The text is the same as in the select's Catch, so T0 alone does not show which of
            ' the two steps failed. Only the exception and stack trace passed to Fehlermeldung
            ' differ.
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASMAT)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 2 applies the KASMAT pattern to KASLON on the same connection.
        iBS_SetStatusText("Tabellen initialisieren aktiv [2 von " & iStep & "]... ")
        Refresh()

        CmdKASLON.Parameters.Clear()

        Try
            CmdKASLON.Connection = cnnPGMKAIBS
            ' The filter -1 sits in the SQL text itself rather than in a parameter, so this select
            ' has nothing to bind before Fill.
            CmdKASLON.CommandText = "SELECT * FROM KASLON WHERE FIRMA = -1"
            CmdKASLON.CommandType = CommandType.Text
            daKASLON.SelectCommand = CmdKASLON
            dtKASLON = New DataTable
            ' If this Fill fails, dtKASLON is still the empty table created just above rather than
            ' Nothing. Later code that reads its Rows then sees zero rows instead of hitting a
            ' null reference.
            daKASLON.Fill(dtKASLON)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASLON)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' This builder reads the select assigned at the start of this step, so it has to stay
            ' after that assignment. Moving it earlier would make the builder work from the
            ' previous select or from none.
            cbKASLON = New Odbc.OdbcCommandBuilder(daKASLON)
            daKASLON.InsertCommand = cbKASLON.GetInsertCommand(True)
            daKASLON.UpdateCommand = cbKASLON.GetUpdateCommand(True)
            daKASLON.DeleteCommand = cbKASLON.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASLON)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 3, KASGER, again on cnnPGMKAIBS with FIRMA = -1.
        iBS_SetStatusText("Tabellen initialisieren aktiv [3 von " & iStep & "]... ")
        Refresh()

        CmdKASGER.Parameters.Clear()

        Try
            CmdKASGER.Connection = cnnPGMKAIBS
            CmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = -1"
            CmdKASGER.CommandType = CommandType.Text
            daKASGER.SelectCommand = CmdKASGER
            dtKASGER = New DataTable
            ' A KASGER failure is reported and the method continues, so the steps after it run
            ' whether or not this table could be read.
            daKASGER.Fill(dtKASGER)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASGER)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' The builder is created even when the select above failed. In that case the Get calls
            ' typically throw too, and the Catch reports KASGER again.
            cbKASGER = New Odbc.OdbcCommandBuilder(daKASGER)
            daKASGER.InsertCommand = cbKASGER.GetInsertCommand(True)
            daKASGER.UpdateCommand = cbKASGER.GetUpdateCommand(True)
            daKASGER.DeleteCommand = cbKASGER.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASGER)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 4, KASKOA, keeps the same connection and filter.
        iBS_SetStatusText("Tabellen initialisieren aktiv [4 von " & iStep & "]... ")
        Refresh()

        CmdKASKOA.Parameters.Clear()

        Try
            CmdKASKOA.Connection = cnnPGMKAIBS
            CmdKASKOA.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = -1"
            CmdKASKOA.CommandType = CommandType.Text
            daKASKOA.SelectCommand = CmdKASKOA
            dtKASKOA = New DataTable
            ' Fill only fetches rows and columns here. The write commands come from the builder in
            ' the next Try, so dtKASKOA cannot be saved through daKASKOA until that step succeeds.
            daKASKOA.Fill(dtKASKOA)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASKOA)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' The True argument makes the generated parameter names follow KASKOA's column names,
            ' which keeps them readable if code later inspects the adapter's command parameters.
            cbKASKOA = New Odbc.OdbcCommandBuilder(daKASKOA)
            daKASKOA.InsertCommand = cbKASKOA.GetInsertCommand(True)
            daKASKOA.UpdateCommand = cbKASKOA.GetUpdateCommand(True)
            daKASKOA.DeleteCommand = cbKASKOA.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASKOA)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try


        ' Step 5, KASKOE, follows the same select-then-builder pattern.
        iBS_SetStatusText("Tabellen initialisieren aktiv [5 von " & iStep & "]... ")
        Refresh()

        CmdKASKOE.Parameters.Clear()

        Try
            CmdKASKOE.Connection = cnnPGMKAIBS
            CmdKASKOE.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = -1"
            CmdKASKOE.CommandType = CommandType.Text
            daKASKOE.SelectCommand = CmdKASKOE
            dtKASKOE = New DataTable
            ' A failure here leaves daKASKOE with its new SelectCommand even though dtKASKOE has
            ' no columns, because the assignment happens before Fill.
            daKASKOE.Fill(dtKASKOE)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASKOE)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASKOE. After it succeeds, daKASKOE has all four commands, one select
            ' and three derived ones.
            cbKASKOE = New Odbc.OdbcCommandBuilder(daKASKOE)
            daKASKOE.InsertCommand = cbKASKOE.GetInsertCommand(True)
            daKASKOE.UpdateCommand = cbKASKOE.GetUpdateCommand(True)
            daKASKOE.DeleteCommand = cbKASKOE.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASKOE)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try


        ' Step 6, KASPOA.
        iBS_SetStatusText("Tabellen initialisieren aktiv [6 von " & iStep & "]... ")
        Refresh()

        CmdKASPOA.Parameters.Clear()

        Try
            CmdKASPOA.Connection = cnnPGMKAIBS
            CmdKASPOA.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = -1"
            CmdKASPOA.CommandType = CommandType.Text
            daKASPOA.SelectCommand = CmdKASPOA
            dtKASPOA = New DataTable
            ' The result's columns become dtKASPOA's schema. Rows matching FIRMA = -1, if any
            ' exist, are loaded as unchanged rows.
            daKASPOA.Fill(dtKASPOA)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASPOA)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' The derived update and delete commands match rows on the key columns of KASPOA's
            ' result, with the optimistic checks that OdbcCommandBuilder adds by default.
            cbKASPOA = New Odbc.OdbcCommandBuilder(daKASPOA)
            daKASPOA.InsertCommand = cbKASPOA.GetInsertCommand(True)
            daKASPOA.UpdateCommand = cbKASPOA.GetUpdateCommand(True)
            daKASPOA.DeleteCommand = cbKASPOA.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASPOA)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 7, KASTL.
        iBS_SetStatusText("Tabellen initialisieren aktiv [7 von " & iStep & "]... ")
        Refresh()

        CmdKASTL.Parameters.Clear()

        Try
            CmdKASTL.Connection = cnnPGMKAIBS
            CmdKASTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = -1"
            CmdKASTL.CommandType = CommandType.Text
            daKASTL.SelectCommand = CmdKASTL
            dtKASTL = New DataTable
            ' Fill blocks on cnnPGMKAIBS. The status text for step 7 was painted by the Refresh
            ' above, so it stays visible while this call runs.
            daKASTL.Fill(dtKASTL)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASTL)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASTL. A table without a primary key or unique column would let
            ' GetInsertCommand succeed but make GetUpdateCommand throw, leaving daKASTL with an
            ' insert command and no update or delete command.
            cbKASTL = New Odbc.OdbcCommandBuilder(daKASTL)
            daKASTL.InsertCommand = cbKASTL.GetInsertCommand(True)
            daKASTL.UpdateCommand = cbKASTL.GetUpdateCommand(True)
            daKASTL.DeleteCommand = cbKASTL.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASTL)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 8, KASEKT, the last table filtered on FIRMA before KASFOR.
        iBS_SetStatusText("Tabellen initialisieren aktiv [8 von " & iStep & "]... ")
        Refresh()

        CmdKASEKT.Parameters.Clear()

        Try
            CmdKASEKT.Connection = cnnPGMKAIBS
            CmdKASEKT.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = -1"
            CmdKASEKT.CommandType = CommandType.Text
            daKASEKT.SelectCommand = CmdKASEKT
            dtKASEKT = New DataTable
            ' If this Fill fails, the prompt names KASEKT and the method still moves on to the
            ' KASEKT builder and then to step 9.
            daKASEKT.Fill(dtKASEKT)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASEKT)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASEKT. cbKASEKT is kept in a field, so the builder stays attached to
            ' daKASEKT after this method returns.
            cbKASEKT = New Odbc.OdbcCommandBuilder(daKASEKT)
            daKASEKT.InsertCommand = cbKASEKT.GetInsertCommand(True)
            daKASEKT.UpdateCommand = cbKASEKT.GetUpdateCommand(True)
            daKASEKT.DeleteCommand = cbKASEKT.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASEKT)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try


        ' Step 9 is the first select that uses a placeholder, and it filters KASFOR on NUMMER
        ' instead of FIRMA.
        iBS_SetStatusText("Tabellen initialisieren aktiv [9 von " & iStep & "]... ")
        Refresh()

        CmdKASFOR.Parameters.Clear()

        Try
            CmdKASFOR.Connection = cnnPGMKAIBS
            ' ODBC binds ? markers by position, not by name. The name NUMMER on the parameter
            ' below is only a label, and what matters is that it is the first and only parameter
            ' in the collection.
            CmdKASFOR.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
            ' NUMMER is bound as Char with the text "-1", not the integer -1 that the FIRMA
            ' filters use. Add returns the new OdbcParameter, so its Value is set in the same
            ' statement.
            CmdKASFOR.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "-1"
            CmdKASFOR.CommandType = CommandType.Text
            daKASFOR.SelectCommand = CmdKASFOR
            dtKASFOR = New DataTable
            ' The select's parameter has to be in place before Fill. With the marker unbound, the
            ' driver would reject the statement and the Catch would report KASFOR.
            daKASFOR.Fill(dtKASFOR)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASFOR)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' The builder makes its own parameters for the write commands from the result's
            ' columns. The NUMMER parameter of the select is not reused in them.
            cbKASFOR = New Odbc.OdbcCommandBuilder(daKASFOR)
            daKASFOR.InsertCommand = cbKASFOR.GetInsertCommand(True)
            daKASFOR.UpdateCommand = cbKASFOR.GetUpdateCommand(True)
            daKASFOR.DeleteCommand = cbKASFOR.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASFOR)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 10 switches to the second connection, and GLADRES is filtered on IDENT rather than
        ' FIRMA.
        iBS_SetStatusText("Tabellen initialisieren aktiv [10 von " & iStep & "]... ")
        Refresh()

        CmdGLADRES.Parameters.Clear()

        Try
            ' cnnPGMDBIBS is used from here for GLADRES and GLME. Fill opens and closes it in the
            ' same way as the first connection when it is closed.
            CmdGLADRES.Connection = cnnPGMDBIBS
            ' IDENT = -1 is written as a literal like the FIRMA filters, so this command has no
            ' parameter to bind.
            CmdGLADRES.CommandText = "SELECT * FROM GLADRES WHERE IDENT = -1"
            CmdGLADRES.CommandType = CommandType.Text
            daGLADRES.SelectCommand = CmdGLADRES
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (GLADRES)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' The write commands for GLADRES take their connection from this select, so GLADRES
            ' changes go to cnnPGMDBIBS rather than to the connection the KAS tables use.
            cbGLADRES = New Odbc.OdbcCommandBuilder(daGLADRES)
            daGLADRES.InsertCommand = cbGLADRES.GetInsertCommand(True)
            daGLADRES.UpdateCommand = cbGLADRES.GetUpdateCommand(True)
            daGLADRES.DeleteCommand = cbGLADRES.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (GLADRES)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try


        ' Step 11, GLME, also on cnnPGMDBIBS and filtered on FIRMA = -1 again.
        iBS_SetStatusText("Tabellen initialisieren aktiv [11 von " & iStep & "]... ")
        Refresh()

        CmdGLME.Parameters.Clear()

        Try
            CmdGLME.Connection = cnnPGMDBIBS
            CmdGLME.CommandText = "SELECT * FROM GLME WHERE FIRMA = -1"
            CmdGLME.CommandType = CommandType.Text
            daGLME.SelectCommand = CmdGLME
            dtGLME = New DataTable()
            ' The GLME failure path is the same as for the other tables: the prompt names GLME,
            ' and dtGLME is left as the empty new table.
            daGLME.Fill(dtGLME)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (GLME)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for GLME, which completes the second-connection group before the method
            ' returns to cnnPGMKAIBS for step 12.
            cbGLME = New Odbc.OdbcCommandBuilder(daGLME)
            daGLME.InsertCommand = cbGLME.GetInsertCommand(True)
            daGLME.UpdateCommand = cbGLME.GetUpdateCommand(True)
            daGLME.DeleteCommand = cbGLME.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (GLME)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 12 goes back to cnnPGMKAIBS for KASGEW.
        iBS_SetStatusText("Tabellen initialisieren aktiv [12 von " & iStep & "]... ")
        Refresh()

        CmdKASGEW.Parameters.Clear()

        Try
            CmdKASGEW.Connection = cnnPGMKAIBS
            CmdKASGEW.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = -1"
            CmdKASGEW.CommandType = CommandType.Text
            daKASGEW.SelectCommand = CmdKASGEW
            dtKASGEW = New DataTable
            ' The result's columns become dtKASGEW's schema, which is what the KASGEW builder
            ' below and any binding to dtKASGEW depend on.
            daKASGEW.Fill(dtKASGEW)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASGEW)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASGEW. If it fails, daKASGEW keeps its select but its write commands
            ' stay as they were before this call.
            cbKASGEW = New Odbc.OdbcCommandBuilder(daKASGEW)
            daKASGEW.InsertCommand = cbKASGEW.GetInsertCommand(True)
            daKASGEW.UpdateCommand = cbKASGEW.GetUpdateCommand(True)
            daKASGEW.DeleteCommand = cbKASGEW.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASGEW)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 13, KASSDA.
        iBS_SetStatusText("Tabellen initialisieren aktiv [13 von " & iStep & "]... ")
        Refresh()

        CmdKASSDA.Parameters.Clear()

        Try
            CmdKASSDA.Connection = cnnPGMKAIBS
            CmdKASSDA.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = -1"
            CmdKASSDA.CommandType = CommandType.Text
            daKASSDA.SelectCommand = CmdKASSDA
            dtKASSDA = New DataTable
            ' Both KASSDA failures, in the select and in the builder, are reported with the same
            ' T0 text.
            daKASSDA.Fill(dtKASSDA)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASSDA)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASSDA. Its SQL is generated at this point from the current column set
            ' of KASSDA.
            cbKASSDA = New Odbc.OdbcCommandBuilder(daKASSDA)
            daKASSDA.InsertCommand = cbKASSDA.GetInsertCommand(True)
            daKASSDA.UpdateCommand = cbKASSDA.GetUpdateCommand(True)
            daKASSDA.DeleteCommand = cbKASSDA.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASSDA)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 14, KASPST.
        iBS_SetStatusText("Tabellen initialisieren aktiv [14 von " & iStep & "]... ")
        Refresh()

        CmdKASPST.Parameters.Clear()

        Try
            CmdKASPST.Connection = cnnPGMKAIBS
            CmdKASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = -1"
            CmdKASPST.CommandType = CommandType.Text
            daKASPST.SelectCommand = CmdKASPST
            dtKASPST = New DataTable
            ' Fill replaces nothing in the database and only reads. Any later changes to dtKASPST
            ' reach KASPST only through the commands built in the next Try.
            daKASPST.Fill(dtKASPST)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASPST)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASPST, derived from the select set at the start of step 14.
            cbKASPST = New Odbc.OdbcCommandBuilder(daKASPST)
            daKASPST.InsertCommand = cbKASPST.GetInsertCommand(True)
            daKASPST.UpdateCommand = cbKASPST.GetUpdateCommand(True)
            daKASPST.DeleteCommand = cbKASPST.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASPST)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 15, KASKAT.
        iBS_SetStatusText("Tabellen initialisieren aktiv [15 von " & iStep & "]... ")
        Refresh()

        CmdKASKAT.Parameters.Clear()

        Try
            CmdKASKAT.Connection = cnnPGMKAIBS
            CmdKASKAT.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = -1"
            CmdKASKAT.CommandType = CommandType.Text
            daKASKAT.SelectCommand = CmdKASKAT
            dtKASKAT = New DataTable
            ' A failure here does not affect the adapters already prepared in steps 1 to 14, since
            ' each step works only on its own command, adapter, table and builder.
            daKASKAT.Fill(dtKASKAT)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASKAT)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASKAT.
            cbKASKAT = New Odbc.OdbcCommandBuilder(daKASKAT)
            daKASKAT.InsertCommand = cbKASKAT.GetInsertCommand(True)
            daKASKAT.UpdateCommand = cbKASKAT.GetUpdateCommand(True)
            daKASKAT.DeleteCommand = cbKASKAT.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASKAT)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 16, KASBKR, the last FIRMA-filtered table on cnnPGMKAIBS before the user tables.
        iBS_SetStatusText("Tabellen initialisieren aktiv [16 von " & iStep & "]... ")
        Refresh()

        CmdKASBKR.Parameters.Clear()

        Try
            CmdKASBKR.Connection = cnnPGMKAIBS
            CmdKASBKR.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = -1"
            CmdKASBKR.CommandType = CommandType.Text
            daKASBKR.SelectCommand = CmdKASBKR
            dtKASBKR = New DataTable
            ' If this fails, dtKASBKR is empty with no columns, and any later code that looks up
            ' KASBKR columns by name would not find them.
            daKASBKR.Fill(dtKASBKR)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASBKR)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KASBKR.
            cbKASBKR = New Odbc.OdbcCommandBuilder(daKASBKR)
            daKASBKR.InsertCommand = cbKASBKR.GetInsertCommand(True)
            daKASBKR.UpdateCommand = cbKASBKR.GetUpdateCommand(True)
            daKASBKR.DeleteCommand = cbKASBKR.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KASBKR)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 17, ADUSER, filtered by user rather than by company and read through cnnPGMDBIBS.
        iBS_SetStatusText("Tabellen initialisieren aktiv [17 von " & iStep & "]... ")
        Refresh()

        CmdADUSER.Parameters.Clear()

        Try
            CmdADUSER.Connection = cnnPGMDBIBS
            ' BENUTZER is compared through a positional ? marker, bound by the single parameter
            ' added on the next line.
            CmdADUSER.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
            ' The literal user name ##IBS## is bound as Char. It is passed as a parameter rather
            ' than written into the SQL text, so its # characters need no quoting.
            CmdADUSER.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "##IBS##"
            CmdADUSER.CommandType = CommandType.Text
            daADUSER.SelectCommand = CmdADUSER
            dtADUSER = New DataTable
            ' Fill takes its columns from ADUSER whatever rows match ##IBS##, so dtADUSER gets the
            ' full column set of ADUSER.
            daADUSER.Fill(dtADUSER)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (ADUSER)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for ADUSER. The BENUTZER parameter of the select plays no part in the
            ' generated commands.
            cbADUSER = New Odbc.OdbcCommandBuilder(daADUSER)
            daADUSER.InsertCommand = cbADUSER.GetInsertCommand(True)
            daADUSER.UpdateCommand = cbADUSER.GetUpdateCommand(True)
            daADUSER.DeleteCommand = cbADUSER.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (ADUSER)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 18, ADFAUSER, with the same BENUTZER filter and connection as ADUSER.
        iBS_SetStatusText("Tabellen initialisieren aktiv [18 von " & iStep & "]... ")
        Refresh()

        CmdADFAUSER.Parameters.Clear()

        Try
            CmdADFAUSER.Connection = cnnPGMDBIBS
            ' Same positional pattern as ADUSER. The command is new, so ##IBS## below is its first
            ' and only parameter.
            CmdADFAUSER.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER = ?"
            CmdADFAUSER.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "##IBS##"
            CmdADFAUSER.CommandType = CommandType.Text
            daADFAUSER.SelectCommand = CmdADFAUSER
            dtADFAUSER = New DataTable
            ' An ADFAUSER failure is reported by itself, and ADUSER's adapter prepared in step 17
            ' is left as it is.
            daADFAUSER.Fill(dtADFAUSER)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (ADFAUSER)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for ADFAUSER.
            cbADFAUSER = New Odbc.OdbcCommandBuilder(daADFAUSER)
            daADFAUSER.InsertCommand = cbADFAUSER.GetInsertCommand(True)
            daADFAUSER.UpdateCommand = cbADFAUSER.GetUpdateCommand(True)
            daADFAUSER.DeleteCommand = cbADFAUSER.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (ADFAUSER)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' KAUSERE gets no select, table or progress text in this method, and its builder works
            ' from whatever SelectCommand daKAUSERE already holds. If it holds none, the Get calls
            ' throw and the Catch reports KAUSERE. The progress count stays at 20 because this
            ' step has no number.
            cbKAUSERE = New Odbc.OdbcCommandBuilder(daKAUSERE)
            daKAUSERE.InsertCommand = cbKAUSERE.GetInsertCommand(True)
            daKAUSERE.UpdateCommand = cbKAUSERE.GetUpdateCommand(True)
            daKAUSERE.DeleteCommand = cbKAUSERE.GetDeleteCommand(True)
        Catch ex As Exception
            ' The only T0 text in the method that comes from a builder step alone; there is no
            ' matching select Catch for KAUSERE here.
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KAUSERE)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 19, KAUSERZ, filtered by user like ADUSER but read through cnnPGMKAIBS.
        iBS_SetStatusText("Tabellen initialisieren aktiv [19 von " & iStep & "]... ")
        Refresh()

        CmdKAUSERZ.Parameters.Clear()

        Try
            ' This is the only user-filtered table on cnnPGMKAIBS. ADUSER and ADFAUSER use
            ' cnnPGMDBIBS.
            CmdKAUSERZ.Connection = cnnPGMKAIBS
            CmdKAUSERZ.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            ' The same literal ##IBS## as in steps 17 and 18, bound as Char.
            CmdKAUSERZ.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "##IBS##"
            CmdKAUSERZ.CommandType = CommandType.Text
            daKAUSERZ.SelectCommand = CmdKAUSERZ
            dtKAUSERZ = New DataTable
            ' dtKAUSERZ takes its columns from KAUSERZ's result. On failure it is empty, and the
            ' method goes on to the KAUSERZ builder.
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KAUSERZ)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' Builder for KAUSERZ.
            cbKAUSERZ = New Odbc.OdbcCommandBuilder(daKAUSERZ)
            daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
            daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
            daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (KAUSERZ)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        ' Step 20, FIBUCH, the last table and the last to use cnnPGMDBIBS.
        iBS_SetStatusText("Tabellen initialisieren aktiv [20 von " & iStep & "]... ")
        Refresh()

        CmdFIBUCH.Parameters.Clear()

        Try
            CmdFIBUCH.Connection = cnnPGMDBIBS
            ' FIBUCH is filtered on FIRMA through a marker, unlike the KAS tables, which write
            ' FIRMA = -1 into the SQL text.
            CmdFIBUCH.CommandText = "SELECT * FROM FIBUCH WHERE FIRMA = ?"
            ' Here FIRMA is bound as Int with -999, not the -1 of the other FIRMA filters.
            ' Odbc.OdbcType.Int makes the driver send a whole number instead of text.
            CmdFIBUCH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = -999
            CmdFIBUCH.CommandType = CommandType.Text
            daFIBUCH.SelectCommand = CmdFIBUCH
            dtFIBUCH = New DataTable
            ' Fill loads FIBUCH rows with FIRMA = -999, if any, and in every case gives dtFIBUCH
            ' the full column set.
            daFIBUCH.Fill(dtFIBUCH)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (FIBUCH)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

        Try
            ' The last builder. After it, L_KASINI returns with the wait cursor still set and the
            ' status text still reading step 20 of 20, whether or not any step failed.
            cbFIBUCH = New Odbc.OdbcCommandBuilder(daFIBUCH)
            daFIBUCH.InsertCommand = cbFIBUCH.GetInsertCommand(True)
            daFIBUCH.UpdateCommand = cbFIBUCH.GetUpdateCommand(True)
            daFIBUCH.DeleteCommand = cbFIBUCH.GetDeleteCommand(True)
        Catch ex As Exception
            PutItemID(ASKText, "T0", "Fehler beim Öffen/Initialisieren (FIBUCH)!")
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
            Dim st As New StackTrace()
            Dim LbB As Fehlermeldung
            LbB = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try


    End Sub

End Class
