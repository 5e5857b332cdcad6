' Copies the rows of the tables KASGEW, KASBKR, KASKAT and KASKOA from the company number in
' QFIRMA to the one in ZFIRMA over the ODBC connection cnnPGMKAIBS. Each table has its own method,
' and each method runs the same steps in order. It loads the table's schema and builds commands
' with an OdbcCommandBuilder. It then reloads the source company's rows, appends a copy of each
' row with FIRMA replaced, and writes each copy at once with the adapter's Update. Each outcome,
' including an empty source, becomes a row with MAR set to False in the shared log table dtPROTO,
' and each successful insert adds one to AnzFeh.
Imports System.Data
Imports System.Data.Odbc

Imports System.Drawing
Imports System.Drawing.Font

Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Define objects "
    '-------------
    ' BISHERIGE -
    '-------------

#End Region

    ''' <summary>
    ''' Copies the KASGEW rows of the QFIRMA company to the ZFIRMA company. Rows are read in TYP,
    ''' NUMMER order, so the log entries follow that order.
    ''' </summary>
    Private Sub L_KASGEW()

        Me.iBS_SetStatusText("KASGEW...")
        ' Refresh repaints the form so the new status text shows before the database calls below
        ' block the form.
        Me.Refresh()

        '----------------------------
        ' KASGEW Initialisieren     -
        '----------------------------
        Dim objSELCMD As New OdbcCommand
        objSELCMD.Parameters.Clear()

        Try
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE OHNE INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = -1"
            objSELCMD.CommandType = CommandType.Text
            ' Command ausführen:
            daKASGEW.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASGEW = New DataTable
            ' This Fill gives dtKASGEW the table's columns through the adapter's SelectCommand.
            ' The OdbcCommandBuilder in the next block derives its commands from that select, so
            ' it must be created after this step.
            daKASGEW.Fill(dtKASGEW)
        Catch ex As Exception
            Dim myST As New StackTrace
            ' On failure, the exception and the current stack trace go to GL.Fehlermeldung and the
            ' method ends, so no row is copied and nothing is written to dtPROTO.
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        '---------------------------------------------------
        ' UPDATEcommand generieren
        '---------------------------------------------------
        Try
            cbKASGEW = New OdbcCommandBuilder(daKASGEW)
            ' Passing True names the generated parameters after the columns. Only the insert
            ' command is used by the copy loop, because every copy is added as a new row.
            daKASGEW.InsertCommand = cbKASGEW.GetInsertCommand(True)
            daKASGEW.UpdateCommand = cbKASGEW.GetUpdateCommand(True)
            daKASGEW.DeleteCommand = cbKASGEW.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        ' ALLE KASGEW einlesen
        Try
            ' SQL Command initialisieren:
            objSELCMD.Parameters.Clear()
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE MIT INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? ORDER BY TYP, NUMMER"

            ' The parameter is positional and binds to the single ? in the ODBC text. iBSInt turns
            ' the QFIRMA control value into the company number being read.
            objSELCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GL.GLModule.iBSInt(QFIRMA.Value)
            objSELCMD.CommandType = CommandType.Text

            daKASGEW.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASGEW.Clear()
            ' Filling a fresh table leaves dtKASGEW holding only the source company's rows, all
            ' Unchanged after Fill. The insert command built earlier still fits because the
            ' columns are the same.
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
            ' An empty source produces one "nicht vorhanden" log entry and ends the method. This
            ' case is not passed to GL.Fehlermeldung.
            If dtKASGEW.Rows.Count = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "KASGEW mit der Firmennummer: '" & GL.GLModule.iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)

                Exit Sub
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
            objSELCMD?.Dispose()
        End Try

        Dim lngI As Integer
        Dim NEWROW As DataRow
        Dim drDataRowTO As DataRow
        Dim dcDataColumn As DataColumn

        ' The loop's upper bound is evaluated once, so copies appended to dtKASGEW during the loop
        ' are never visited. Rows(lngI) keeps pointing at a source row because additions go after
        ' the original rows; for example, 3 source rows give lngI 0 to 2 while the table grows to
        ' as many as 6 rows.
        For lngI = 0 To dtKASGEW.Rows.Count - 1
            NEWROW = dtKASGEW.Rows(lngI)
            drDataRowTO = dtKASGEW.NewRow()
            For Each dcDataColumn In dtKASGEW.Columns
                ' Every column is copied by name, key columns included. Only FIRMA is overwritten
                ' next, so a source row with FIRMA q and NUMMER n becomes a row with FIRMA z and
                ' NUMMER n.
                drDataRowTO(dcDataColumn.ColumnName) = NEWROW(dcDataColumn.ColumnName)
            Next dcDataColumn
            ' An exception while setting FIRMA or adding the row reaches the empty outer Catch.
            ' The loop then goes on to the next row without writing a log entry.
            Try
                drDataRowTO("FIRMA") = GL.GLModule.iBSInt(ZFIRMA.Value)

                dtKASGEW.Rows.Add(drDataRowTO)

                Try
                    ' Update sends every pending change in the table. Source rows are Unchanged,
                    ' and earlier copies were either accepted on success or removed on failure, so
                    ' only this new row is inserted.
                    daKASGEW.Update(dtKASGEW)
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASGEW [" & GL.GLModule.iBSStr(dtKASGEW.Rows(lngI).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' AnzFeh goes up by one for each row that was inserted successfully; a failed
                    ' insert leaves it unchanged.
                    AnzFeh = AnzFeh + 1
                Catch ex As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASGEW [" & GL.GLModule.iBSStr(dtKASGEW.Rows(lngI).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    ' Removing the failed copy takes it out of the table's pending changes.
                    ' Otherwise every later call to Update would retry the same insert and fail
                    ' again.
                    dtKASGEW.Rows.Remove(drDataRowTO)
                    dtPROTO.Rows.Add(drPROTO)
                End Try

            Catch ex As Exception
            Finally

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs the same copy procedure for KASBKR. Source rows are ordered by JAHR and BKR, and those
    ''' two columns identify each row in the log.
    ''' </summary>
    Private Sub L_KASBKR()

        Me.iBS_SetStatusText("KASBKR...")
        Me.Refresh()

        '----------------------------
        ' KASBKR Initialisieren     -
        '----------------------------
        Dim objSELCMD As New OdbcCommand
        objSELCMD.Parameters.Clear()

        Try
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE OHNE INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = -1"
            objSELCMD.CommandType = CommandType.Text
            ' Command ausführen:
            daKASBKR.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASBKR = New DataTable
            ' As in L_KASGEW, this Fill supplies the schema that the command builder below relies
            ' on, so the two steps must stay in this order.
            daKASBKR.Fill(dtKASBKR)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        '---------------------------------------------------
        ' UPDATEcommand generieren
        '---------------------------------------------------
        Try
            ' A new OdbcCommandBuilder is bound to daKASBKR on each call and replaces any builder
            ' already held in cbKASBKR.
            cbKASBKR = New OdbcCommandBuilder(daKASBKR)
            daKASBKR.InsertCommand = cbKASBKR.GetInsertCommand(True)
            daKASBKR.UpdateCommand = cbKASBKR.GetUpdateCommand(True)
            daKASBKR.DeleteCommand = cbKASBKR.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        ' ALLE KASBKR einlesen
        Try
            ' SQL Command initialisieren:
            objSELCMD.Parameters.Clear()
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE MIT INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR, BKR"

            ' Only the QFIRMA company's rows are read. Existing rows of the ZFIRMA company are not
            ' loaded or checked here, so a collision with them could surface only as an exception
            ' from Update below.
            objSELCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GL.GLModule.iBSInt(QFIRMA.Value)
            objSELCMD.CommandType = CommandType.Text

            daKASBKR.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASBKR.Clear()
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
            ' With no source rows, the log gets a single "nicht vorhanden" entry and no copy is
            ' attempted.
            If dtKASBKR.Rows.Count = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "KASBKR mit der Firmennummer: '" & GL.GLModule.iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
            objSELCMD?.Dispose()
        End Try

        Dim lngI As Integer
        Dim NEWROW As DataRow
        Dim drDataRowTO As DataRow
        Dim dcDataColumn As DataColumn

        ' Because the bound is fixed before the first pass, each source row is handled exactly
        ' once, even though every successful copy makes dtKASBKR longer.
        For lngI = 0 To dtKASBKR.Rows.Count - 1
            NEWROW = dtKASBKR.Rows(lngI)
            drDataRowTO = dtKASBKR.NewRow()
            For Each dcDataColumn In dtKASBKR.Columns
                drDataRowTO(dcDataColumn.ColumnName) = NEWROW(dcDataColumn.ColumnName)
            Next dcDataColumn
            Try
                drDataRowTO("FIRMA") = GL.GLModule.iBSInt(ZFIRMA.Value)

                ' Adding the copy puts it in the Added state, which is what makes Update use the
                ' insert command for it.
                dtKASBKR.Rows.Add(drDataRowTO)

                Try
                    daKASBKR.Update(dtKASBKR)
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    ' The log text takes JAHR and BKR from the source row at lngI rather than from
                    ' the copy. Both rows hold the same values because only FIRMA differs.
                    drPROTO.Item("BEZ") = "KASBKR [" & dtKASBKR.Rows(lngI).Item("JAHR") & "/" & dtKASBKR.Rows(lngI).Item("BKR") & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh = AnzFeh + 1
                Catch ex As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASBKR [" & dtKASBKR.Rows(lngI).Item("JAHR") & "/" & dtKASBKR.Rows(lngI).Item("BKR") & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    ' The copy is removed before the log row is added, so the next Update sees
                    ' only the next new row.
                    dtKASBKR.Rows.Remove(drDataRowTO)
                    dtPROTO.Rows.Add(drPROTO)
                End Try

            Catch ex As Exception
            Finally

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Runs the same copy procedure for KASKAT, with source rows ordered by NUMMER and NUMMER shown
    ''' in the log.
    ''' </summary>
    Private Sub L_KASKAT()

        Me.iBS_SetStatusText("KASKAT...")
        Me.Refresh()

        '----------------------------
        ' KASKAT Initialisieren     -
        '----------------------------
        Dim objSELCMD As New OdbcCommand
        objSELCMD.Parameters.Clear()

        Try
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE OHNE INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = -1"
            objSELCMD.CommandType = CommandType.Text
            ' Command ausführen:
            daKASKAT.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASKAT = New DataTable
            ' This schema Fill must come before the command builder below, because the builder
            ' takes its column list from this select.
            daKASKAT.Fill(dtKASKAT)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        '---------------------------------------------------
        ' UPDATEcommand generieren
        '---------------------------------------------------
        Try
            ' The builder's commands are fixed here. Replacing SelectCommand later does not change
            ' the InsertCommand that the loop depends on.
            cbKASKAT = New OdbcCommandBuilder(daKASKAT)
            daKASKAT.InsertCommand = cbKASKAT.GetInsertCommand(True)
            daKASKAT.UpdateCommand = cbKASKAT.GetUpdateCommand(True)
            daKASKAT.DeleteCommand = cbKASKAT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        ' ALLE KASKAT einlesen
        Try
            ' SQL Command initialisieren:
            objSELCMD.Parameters.Clear()
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE MIT INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? ORDER BY NUMMER"

            ' The source company is read from QFIRMA and passed as an integer parameter.
            objSELCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GL.GLModule.iBSInt(QFIRMA.Value)
            objSELCMD.CommandType = CommandType.Text

            daKASKAT.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASKAT.Clear()
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            ' An empty source ends the method after one log entry, so the insert commands built
            ' above go unused in that case.
            If dtKASKAT.Rows.Count = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "KASKAT mit der Firmennummer: '" & GL.GLModule.iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
            objSELCMD?.Dispose()
        End Try

        Dim lngI As Integer
        Dim NEWROW As DataRow
        Dim drDataRowTO As DataRow
        Dim dcDataColumn As DataColumn

        ' Source rows occupy positions 0 to the original count minus one. Copies are appended
        ' after them and fall outside this range.
        For lngI = 0 To dtKASKAT.Rows.Count - 1
            NEWROW = dtKASKAT.Rows(lngI)
            drDataRowTO = dtKASKAT.NewRow()
            For Each dcDataColumn In dtKASKAT.Columns
                drDataRowTO(dcDataColumn.ColumnName) = NEWROW(dcDataColumn.ColumnName)
            Next dcDataColumn
            Try
                drDataRowTO("FIRMA") = GL.GLModule.iBSInt(ZFIRMA.Value)

                dtKASKAT.Rows.Add(drDataRowTO)

                Try
                    ' Each call inserts at most one row, so a failure affects only the current
                    ' copy and the rest of the loop still runs.
                    daKASKAT.Update(dtKASKAT)
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASKAT [" & GL.GLModule.iBSStr(dtKASKAT.Rows(lngI).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' The counter is incremented only after Update returned without an exception.
                    AnzFeh = AnzFeh + 1
                Catch ex As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASKAT [" & GL.GLModule.iBSStr(dtKASKAT.Rows(lngI).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    ' Taking the failed copy out keeps dtKASKAT holding just the source rows and
                    ' the accepted copies.
                    dtKASKAT.Rows.Remove(drDataRowTO)
                    dtPROTO.Rows.Add(drPROTO)
                End Try

            Catch ex As Exception
            Finally
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs the same copy procedure for KASKOA, with source rows ordered by NUMMER.
    ''' </summary>
    Private Sub L_KASKOA()

        Me.iBS_SetStatusText("KASKOA...")
        Me.Refresh()

        '----------------------------
        ' KASKOA Initialisieren     -
        '----------------------------
        Dim objSELCMD As New OdbcCommand
        objSELCMD.Parameters.Clear()

        Try
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE OHNE INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = -1"
            objSELCMD.CommandType = CommandType.Text
            ' Command ausführen:
            daKASKOA.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASKOA = New DataTable
            ' The first Fill provides the column schema. Any failure here goes to GL.Fehlermeldung
            ' and stops before any copy.
            daKASKOA.Fill(dtKASKOA)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        '---------------------------------------------------
        ' UPDATEcommand generieren
        '---------------------------------------------------
        Try
            cbKASKOA = New OdbcCommandBuilder(daKASKOA)
            ' The update and delete commands are built along with the insert command, although the
            ' copy loop only adds rows.
            daKASKOA.InsertCommand = cbKASKOA.GetInsertCommand(True)
            daKASKOA.UpdateCommand = cbKASKOA.GetUpdateCommand(True)
            daKASKOA.DeleteCommand = cbKASKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        ' ALLE KASKOA einlesen
        Try
            ' SQL Command initialisieren:
            objSELCMD.Parameters.Clear()
            ' Connections
            objSELCMD.Connection = cnnPGMKAIBS
            'TABELLE MIT INHALT LADEN
            objSELCMD.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER"

            ' iBSInt turns the QFIRMA control value into the company number that filters the
            ' source rows.
            objSELCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GL.GLModule.iBSInt(QFIRMA.Value)
            objSELCMD.CommandType = CommandType.Text

            daKASKOA.SelectCommand = objSELCMD
            ' Ext. Table erzeugen:
            dtKASKOA.Clear()
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)
            ' Finding no KASKOA rows for the source company is logged and ends the method without
            ' an error report.
            If dtKASKOA.Rows.Count = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "KASKOA mit der Firmennummer: '" & GL.GLModule.iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim X As New GL.Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
            ' The command is disposed in Finally, whether the reload above succeeded or failed.
            objSELCMD?.Dispose()
        End Try

        Dim lngI As Integer
        Dim NEWROW As DataRow
        Dim drDataRowTO As DataRow
        Dim dcDataColumn As DataColumn

        ' The bound uses the count of source rows taken before any copy is appended, so the loop
        ' stops after the last original row.
        For lngI = 0 To dtKASKOA.Rows.Count - 1
            NEWROW = dtKASKOA.Rows(lngI)
            drDataRowTO = dtKASKOA.NewRow()
            For Each dcDataColumn In dtKASKOA.Columns
                drDataRowTO(dcDataColumn.ColumnName) = NEWROW(dcDataColumn.ColumnName)
            Next dcDataColumn
            Try
                drDataRowTO("FIRMA") = GL.GLModule.iBSInt(ZFIRMA.Value)

                dtKASKOA.Rows.Add(drDataRowTO)

                Try
                    ' Only the newly added copy is pending, so Update inserts exactly that row
                    ' under the ZFIRMA company.
                    daKASKOA.Update(dtKASKOA)
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASKOA [" & GL.GLModule.iBSStr(dtKASKOA.Rows(lngI).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' AnzFeh counts successful inserts across all four methods, because the same
                    ' counter is incremented in each of them.
                    AnzFeh = AnzFeh + 1
                Catch ex As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    ' The failure entry names the source row's NUMMER, read from the row at lngI,
                    ' which is still the source row at this point.
                    drPROTO.Item("BEZ") = "KASKOA [" & GL.GLModule.iBSStr(dtKASKOA.Rows(lngI).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & GL.GLModule.iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    dtKASKOA.Rows.Remove(drDataRowTO)
                    dtPROTO.Rows.Add(drPROTO)
                End Try

            Catch ex As Exception
            Finally
            End Try
        Next
    End Sub

End Class
