' Copies a project's rows in several ODBC tables from the source project PROJEKT_REF to the target
' project in H_ZIEL.Value, within firm PR_FIRMA. Each method loads the source rows into a fresh
' DataTable through that table's adapter. It clones each row column by column, changes only
' PROJEKT, adds the clone and calls the adapter's Update so that the added row is inserted. Load
' and Update failures are reported through Fehlermeldung. A failure while setting PROJEKT or
' adding the row shows an ASK message with a single OK button, and the loop then goes on. L_KABPRZ
' copies only one row and then empties the BAUAKTE item in the target's DATEN text.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies KABKOA rows and then, unless kabkoe_fehlt is set, KABKOE rows into the target
    ''' project. Any early Exit Sub in the KABKOA part also skips the KABKOE copy: an empty source,
    ''' a failed load or a failed Update.
    ''' </summary>
    Private Sub L_KABKOA()
        Dim cmdPGMPROT As OdbcCommand = New OdbcCommand
        Dim rowAlt As DataRow
        Dim drKAB As DataRow
        Dim j As DataColumn

        Try
            ' Parameters are added in the order of the ? markers because ODBC binds them by
            ' position, not by the names FIRMA and PROJEKT.
            cmdPGMPROT.Parameters.Clear()
            cmdPGMPROT.Connection = cnnPGMKAIBS
            cmdPGMPROT.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmdPGMPROT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPROT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmdPGMPROT.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdPGMPROT
            ' The old table is emptied and then replaced by a new one, so Fill builds the columns
            ' from the SELECT * result. The copy loop below walks exactly those columns.
            dtKABKOA.Clear()
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' With no source rows nothing is copied and the method returns, which also leaves
            ' KABKOE uncopied.
            If dtKABKOA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            ' The Fehlermeldung object is created only to report the exception and is not kept;
            ' the method then returns without copying anything.
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The upper bound is taken once, before any copy is added, so only the original rows are
        ' visited. For example, 3 loaded rows give indices 0 to 2, although the table grows to 4,
        ' 5 and 6 rows as copies are appended.
        For zaehler = 0 To dtKABKOA.Rows.Count - 1
            rowAlt = dtKABKOA.Rows(zaehler)
            ' NewRow gives a detached row with the table's schema. Every column, including FIRMA
            ' and NUMMER, is copied by name from the source row.
            drKAB = dtKABKOA.NewRow
            For Each j In dtKABKOA.Columns
                drKAB.Item(j.ColumnName) = rowAlt.Item(j.ColumnName)
            Next
            Try
                ' Only PROJEKT differs from the source. A row with PROJEKT equal to PROJEKT_REF
                ' and NUMMER 5 becomes the same row with PROJEKT set to H_ZIEL.Value and NUMMER
                ' still 5.
                drKAB.Item("PROJEKT") = H_ZIEL.Value
                dtKABKOA.Rows.Add(drKAB)
                Try
                    ' Update is given the whole table, but rows loaded by Fill are Unchanged, so
                    ' only the newly added copy is written. An Update error is caught here, reported
                    ' through Fehlermeldung, and ends the method. The message below appears only when setting
                    ' PROJEKT or adding the row fails.
                    daKABKOA.Update(dtKABKOA)
                Catch exf As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim F As Fehlermeldung = New Fehlermeldung(st, exf, False, "")
                    Exit Sub
                End Try
            Catch ex As Exception
                ' The message is built as ID items in ASKText, with only T0 and B0 filled.
                ' DollarStatus is reset to 0 before ASK, and afterwards the loop continues with
                ' the next source row.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Kostenarten [KABKOA]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
                cmdPGMPROT.Dispose()
            End Try
        Next zaehler

        ' KABKOE is copied only when kabkoe_fehlt is False. It uses its own command and adapter
        ' but the same firm, source project and target project.
        If kabkoe_fehlt Then Exit Sub
        Dim cmdPGMPRAX As OdbcCommand = New OdbcCommand
        Dim rowAxt As DataRow
        Dim drPRX As DataRow
        Dim j1 As DataColumn

        Try
            cmdPGMPRAX.Parameters.Clear()
            cmdPGMPRAX.Connection = cnnPGMKAIBS
            cmdPGMPRAX.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmdPGMPRAX.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPRAX.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmdPGMPRAX.CommandType = CommandType.Text
            daKABKOE.SelectCommand = cmdPGMPRAX
            dtKABKOE.Clear()
            dtKABKOE = New DataTable
            daKABKOE.Fill(dtKABKOE)
            ' With no KABKOE source rows the method ends without any message; a load error is
            ' reported through Fehlermeldung instead.
            If dtKABKOE.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The loop bound is fixed before copies are appended, as in the KABKOA loop, so each
        ' source row is copied once.
        For zaehler As Int32 = 0 To dtKABKOE.Rows.Count - 1
            rowAxt = dtKABKOE.Rows(zaehler)
            drPRX = dtKABKOE.NewRow
            For Each j1 In dtKABKOE.Columns
                drPRX.Item(j1.ColumnName) = rowAxt.Item(j1.ColumnName)
            Next
            Try
                drPRX.Item("PROJEKT") = H_ZIEL.Value
                dtKABKOE.Rows.Add(drPRX)
                Try
                    daKABKOE.Update(dtKABKOE)
                Catch ex1 As Exception
                    ' An Update error is reported and stops the remaining KABKOE rows. Rows
                    ' already inserted stay in the target project.
                    Dim st As StackTrace = New StackTrace()
                    Dim F As Fehlermeldung = New Fehlermeldung(st, ex1, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Kostenarten [KABKOE]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
                cmdPGMPRAX.Dispose()
            End Try
        Next zaehler
    End Sub

    ''' <summary>
    ''' Copies KABPOA rows of the source project, ordered by NUMMER, unless kabpoa_fehlt is set. The
    ''' structure and error handling match the KABKOE part of L_KABKOA.
    ''' </summary>
    Private Sub L_KABPOA()
        If kabpoa_fehlt Then Exit Sub
        Dim cmdPGMPROT As OdbcCommand = New OdbcCommand
        Dim rowAlt As DataRow
        Dim drKAB As DataRow
        Dim j As DataColumn

        Try
            cmdPGMPROT.Parameters.Clear()
            cmdPGMPROT.Connection = cnnPGMKAIBS
            cmdPGMPROT.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmdPGMPROT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPROT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmdPGMPROT.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdPGMPROT
            dtKABPOA.Clear()
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            If dtKABPOA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        For zaehler = 0 To dtKABPOA.Rows.Count - 1
            rowAlt = dtKABPOA.Rows(zaehler)
            drKAB = dtKABPOA.NewRow
            For Each j In dtKABPOA.Columns
                drKAB.Item(j.ColumnName) = rowAlt.Item(j.ColumnName)
            Next
            Try
                drKAB.Item("PROJEKT") = H_ZIEL.Value
                dtKABPOA.Rows.Add(drKAB)
                Try
                    daKABPOA.Update(dtKABPOA)
                Catch exf As Exception
                    ' An Update error is reported and stops the remaining rows. Earlier copies stay
                    ' written.
                    Dim st As StackTrace = New StackTrace()
                    Dim F As Fehlermeldung = New Fehlermeldung(st, exf, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Positionsarten [KABPOA]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
                cmdPGMPROT.Dispose()
            End Try
        Next zaehler
    End Sub

    ''' <summary>
    ''' Copies KABPRA rows only when CB_MAS is checked. The query has no ORDER BY, so the copies are
    ''' inserted in whatever order the driver returns the rows.
    ''' </summary>
    Private Sub L_KABPRA()
        If Not CB_MAS.Checked Then Exit Sub

        Dim cmdPGMPRAA As OdbcCommand = New OdbcCommand
        Dim rowAxt As DataRow
        Dim drPRA As DataRow
        Dim jtx As DataColumn

        Try
            cmdPGMPRAA.Parameters.Clear()
            cmdPGMPRAA.Connection = cnnPGMKAIBS
            cmdPGMPRAA.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ?"
            cmdPGMPRAA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPRAA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmdPGMPRAA.CommandType = CommandType.Text
            daKABPRA.SelectCommand = cmdPGMPRAA
            dtKABPRA.Clear()
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
            If dtKABPRA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        For zaehler = 0 To dtKABPRA.Rows.Count - 1
            rowAxt = dtKABPRA.Rows(zaehler)
            drPRA = dtKABPRA.NewRow
            For Each jtx In dtKABPRA.Columns
                drPRA.Item(jtx.ColumnName) = rowAxt.Item(jtx.ColumnName)
            Next
            Try
                drPRA.Item("PROJEKT") = H_ZIEL.Value
                dtKABPRA.Rows.Add(drPRA)
                Try
                    ' Only the freshly added row is in Added state, so each Update inserts just
                    ' that one row. A failure stops the remaining KABPRA copies, and earlier
                    ' copies stay written.
                    daKABPRA.Update(dtKABPRA)
                Catch exf As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim F As Fehlermeldung = New Fehlermeldung(st, exf, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Abschlagszahlungen [KABPRA]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
                cmdPGMPRAA.Dispose()
            End Try
        Next zaehler
    End Sub

    ''' <summary>
    ''' Copies KABPRN rows unless kabprn_fehlt is set, in the unordered sequence the query returns.
    ''' </summary>
    Private Sub L_KABPRN()
        If kabprn_fehlt Then Exit Sub
        Dim cmdPGMPRPT As OdbcCommand = New OdbcCommand
        Dim rowAxt As DataRow
        Dim drPRN As DataRow
        Dim jtv As DataColumn

        Try
            cmdPGMPRPT.Parameters.Clear()
            cmdPGMPRPT.Connection = cnnPGMKAIBS
            cmdPGMPRPT.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ?"
            cmdPGMPRPT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPRPT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmdPGMPRPT.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmdPGMPRPT
            dtKABPRN.Clear()
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
            If dtKABPRN.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        For zaehler = 0 To dtKABPRN.Rows.Count - 1
            rowAxt = dtKABPRN.Rows(zaehler)
            drPRN = dtKABPRN.NewRow
            For Each jtv In dtKABPRN.Columns
                drPRN.Item(jtv.ColumnName) = rowAxt.Item(jtv.ColumnName)
            Next
            Try
                drPRN.Item("PROJEKT") = H_ZIEL.Value
                dtKABPRN.Rows.Add(drPRN)
                Try
                    ' The same one-row-per-Update rule holds here. Exit For ends the method, since
                    ' nothing follows the loop.
                    daKABPRN.Update(dtKABPRN)
                Catch exf As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim F As Fehlermeldung = New Fehlermeldung(st, exf, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Projekttexte [KABPRN]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
                cmdPGMPRPT.Dispose()
            End Try
        Next zaehler
    End Sub

    ''' <summary>
    ''' Copies only one KABPRZ row of the source project, unless kabprz_fehlt is set. It then
    ''' reloads the target's KABPRZ rows and empties the BAUAKTE item in the DATEN text of the first
    ''' one.
    ''' </summary>
    Private Sub L_KABPRZ()
        If kabprz_fehlt Then Exit Sub
        Dim cmdPGMPRZT As OdbcCommand = New OdbcCommand
        Dim rowAxt As DataRow
        Dim drPRZ As DataRow
        Dim jtu As DataColumn

        Try
            cmdPGMPRZT.Parameters.Clear()
            cmdPGMPRZT.Connection = cnnPGMKAIBS
            cmdPGMPRZT.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdPGMPRZT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPRZT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmdPGMPRZT.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdPGMPRZT
            dtKABPRZ.Clear()
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Only Rows(0) is copied, even when the source has several rows. Without ORDER BY, which
        ' row that is depends on the driver.
        rowAxt = dtKABPRZ.Rows(0)
        drPRZ = dtKABPRZ.NewRow
        For Each jtu In dtKABPRZ.Columns
            drPRZ.Item(jtu.ColumnName) = rowAxt.Item(jtu.ColumnName)
        Next
        Try
            drPRZ.Item("PROJEKT") = H_ZIEL.Value
            dtKABPRZ.Rows.Add(drPRZ)
            Try
                daKABPRZ.Update(dtKABPRZ)
            Catch ex3 As Exception
                Dim st As StackTrace = New StackTrace()
                Dim F As Fehlermeldung = New Fehlermeldung(st, ex3, False, "")
                ' A failed insert ends the method, so the BAUAKTE step below is skipped. A failure
                ' while setting PROJEKT or adding the row instead shows the ASK message, and the
                ' BAUAKTE step still runs.
                Exit Sub
            End Try
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern der Projektzusatzdaten [KABPRZ]!")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally
        End Try

        Try
            ' The command was not disposed above, so it is reused here. Clearing its parameters
            ' keeps exactly two positional values, and the second one is now the target project
            ' instead of PROJEKT_REF.
            cmdPGMPRZT.Parameters.Clear()
            cmdPGMPRZT.Connection = cnnPGMKAIBS
            cmdPGMPRZT.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdPGMPRZT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdPGMPRZT.Parameters.Add("PROJEKT", OdbcType.Char).Value = H_ZIEL.Value
            cmdPGMPRZT.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdPGMPRZT
            dtKABPRZ.Clear()
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            ' Rows(0) is the first target row returned. It is the fresh copy only when the target
            ' held no KABPRZ row before. With no target row, the step is skipped.
            If dtKABPRZ.Rows.Count > 0 Then
                Try
                    Dim drNEUX As DataRow
                    drNEUX = dtKABPRZ.Rows(0)
                    Dim rdata As String
                    ' DATEN is assigned to a String, so a DBNull value fails the conversion and is
                    ' reported through the ex4 handler.
                    rdata = drNEUX.Item("DATEN")
                    ' rdata is passed to PutItemID with the key BAUAKTE and an empty value and
                    ' then written back into DATEN. The row becomes Modified, so Update sends it
                    ' as a change rather than as an insert.
                    PutItemID(rdata, "BAUAKTE", "")
                    drNEUX.Item("DATEN") = rdata
                    daKABPRZ.Update(dtKABPRZ)
                Catch ex4 As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim F As Fehlermeldung = New Fehlermeldung(st, ex4, False, "")
                    ' On this exit the copied KABPRZ row stays in the target with its DATEN
                    ' unchanged, and the outer Finally still disposes the command.
                    Exit Sub
                Finally
                End Try
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed only here, after both queries of this method have run.
            cmdPGMPRZT.Dispose()
        End Try
    End Sub

End Class
