' Copies the rows of four tables (GLSL_UST and GLZB over cnnPGMDBIBS, KASFIT and KASPOA over
' cnnPGMKAIBS) from the company number in QFIRMA to the company number in ZFIRMA, with one method
' per table that follows the same steps. Each method first queries its table with FIRMA = -1 to
' get the column layout and lets an OdbcCommandBuilder generate the insert, update and delete
' commands. It then reloads the table with the rows of the QFIRMA company, clones every row under
' the ZFIRMA number and writes each clone straight back with the adapter's Update. The outcome of
' every row goes as a row into the shared dtPROTO table, and each Update that does not throw adds
' one to AnzFeh. Errors in the setup steps are handed to GL.Fehlermeldung and end the method.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Documents
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report
Imports Ionic.Zip
Imports Infragistics.Win.UltraWinGrid.Localization
Imports Infragistics.Win.UltraWinEditors
Imports System.Net.Mail
Imports GL
Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Copies the GLSL_UST rows of the QFIRMA company to the ZFIRMA company, one row at a time, and
    ''' logs each result to dtPROTO.
    ''' </summary>
    Private Sub L_GLSL_UST()
        ' The status text is set and the form is refreshed so the message is visible before the
        ' database work blocks the UI thread.
        iBS_SetStatusText("GLSL_UST...")
        Refresh()

        Dim OCMD As New OdbcCommand
        OCMD.Parameters.Clear()

        Try
            OCMD.Connection = cnnPGMDBIBS
            ' This query only serves to give the adapter a select statement with the table's
            ' columns, which the command builder below needs, while keeping the first fill small.
            OCMD.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = -1"
            OCMD.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = OCMD
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' The builder derives its statements from the adapter's current SelectCommand, so it
            ' has to run after that command is set; GetInsertCommand(True) names the parameters
            ' after the columns, and the generated commands stay fixed when the select text is
            ' changed afterwards.
            cbGLSL_UST = New OdbcCommandBuilder(daGLSL_UST)
            daGLSL_UST.InsertCommand = cbGLSL_UST.GetInsertCommand(True)
            daGLSL_UST.UpdateCommand = cbGLSL_UST.GetUpdateCommand(True)
            daGLSL_UST.DeleteCommand = cbGLSL_UST.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            OCMD.Parameters.Clear()
            OCMD.Connection = cnnPGMDBIBS
            ' The same OdbcCommand object is reused with new text and a parameter, so the earlier
            ' parameters are cleared first; the rows come back sorted by SL_UST, which sets the
            ' order of the copies and of the log entries.
            OCMD.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? ORDER BY SL_UST"
            OCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(QFIRMA.Value)
            OCMD.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = OCMD
            ' The old table is emptied and replaced by a fresh one, so the rows from the FIRMA =
            ' -1 query cannot end up in the copy loop.
            dtGLSL_UST.Clear()
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
            ' An empty source leaves one log entry naming the QFIRMA number and nothing is
            ' inserted.
            If dtGLSL_UST.Rows.Count = 0 Then 'Die Daten GLSL_UST nicht vorhanden.
                'Protokolllieren
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "GLSL_UST mit der Firmennummer: '" & iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If OCMD IsNot Nothing Then OCMD.Dispose()
        End Try

        ' The upper bound is worked out once, before the loop starts, so the clones appended
        ' during the loop are not visited; with 3 source rows, i runs 0 to 2 while the table grows
        ' to 6 rows.
        For i As Integer = 0 To dtGLSL_UST.Rows.Count - 1
            'Record vorhanden!
            Dim drCopy As DataRow = dtGLSL_UST.Rows(i)
            Dim drRow As DataRow = dtGLSL_UST.NewRow

            ' Every column is copied by name, so the clone matches the source row in all fields,
            ' including SL_UST, until FIRMA is replaced below.
            For Each Column As DataColumn In dtGLSL_UST.Columns
                drRow(Column.ColumnName) = drCopy(Column.ColumnName)
            Next
            ' If assigning FIRMA or adding the row throws, the outer handler catches it and the
            ' row is skipped with no log entry and no count.
            Try
                drRow("FIRMA") = iBSInt(ZFIRMA.Value)
                dtGLSL_UST.Rows.Add(drRow)
                Try
                    ' Only the newly added row is pending at this point, because earlier rows were
                    ' accepted by a successful Update or removed after a failed one, so each call
                    ' inserts exactly one record.
                    daGLSL_UST.Update(dtGLSL_UST)
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    ' Rows(i) is still the source row, because the clones are appended after the
                    ' original rows; its SL_UST equals the clone's value.
                    drPROTO("BEZ") = "GLSL_UST [" & dtGLSL_UST.Rows(i)("SL_UST") & "] mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' AnzFeh goes up only when Update returned without an exception.
                    AnzFeh += 1
                Catch ex As Exception
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "GLSL_UST [" & dtGLSL_UST.Rows(i)("SL_UST") & "] mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' RejectChanges on a row in the Added state takes it out of the table, so the
                    ' failed insert is not tried again by the next Update call.
                    drRow.RejectChanges()
                End Try
            Catch ex As Exception
            Finally
            End Try
        Next i

    End Sub

    ''' <summary>
    ''' Copies the GLZB rows from the QFIRMA company to the ZFIRMA company in the same way as
    ''' L_GLSL_UST, with ZB as the key shown in the log.
    ''' </summary>
    Private Sub L_GLZB()
        iBS_SetStatusText("GLZB...")
        Refresh()

        Dim OCMD As New OdbcCommand
        OCMD.Parameters.Clear()

        Try
            OCMD.Connection = cnnPGMDBIBS
            ' The FIRMA = -1 select gives the command builder the GLZB column layout before the
            ' real rows are read.
            OCMD.CommandText = "SELECT * FROM GLZB WHERE FIRMA = -1"
            OCMD.CommandType = CommandType.Text
            daGLZB.SelectCommand = OCMD
            dtGLZB = New DataTable
            daGLZB.Fill(dtGLZB)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbGLZB = New OdbcCommandBuilder(daGLZB)
            daGLZB.InsertCommand = cbGLZB.GetInsertCommand(True)
            daGLZB.UpdateCommand = cbGLZB.GetUpdateCommand(True)
            daGLZB.DeleteCommand = cbGLZB.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            OCMD.Parameters.Clear()
            OCMD.Connection = cnnPGMDBIBS
            ' The rows are sorted by ZB, so the clones are written in ZB order.
            OCMD.CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? ORDER BY ZB"
            OCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(QFIRMA.Value)
            OCMD.CommandType = CommandType.Text
            daGLZB.SelectCommand = OCMD
            dtGLZB.Clear()
            dtGLZB = New DataTable
            daGLZB.Fill(dtGLZB)
            If dtGLZB.Rows.Count = 0 Then 'Die Daten GLZB nicht vorhanden.
                'Protokolllieren
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "GLZB mit der Firmennummer: '" & iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If OCMD IsNot Nothing Then OCMD.Dispose()
        End Try

        ' As in L_GLSL_UST, the bound is fixed at the source row count, so index i never reaches
        ' the appended clones.
        For i As Integer = 0 To dtGLZB.Rows.Count - 1
            'Record nicht vorhanden!
            Dim drCopy As DataRow = dtGLZB.Rows(i)
            Dim drRow As DataRow = dtGLZB.NewRow

            For Each Column As DataColumn In dtGLZB.Columns
                drRow(Column.ColumnName) = drCopy(Column.ColumnName)
            Next
            Try
                ' Only FIRMA differs between the clone and its source row, so ZB and all other
                ' fields are taken over as they are.
                drRow("FIRMA") = iBSInt(ZFIRMA.Value)
                dtGLZB.Rows.Add(drRow)
                Try
                    ' Update writes just this one added row; a failure is logged with the source
                    ' ZB and the clone is removed again.
                    daGLZB.Update(dtGLZB)
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "GLZB [" & dtGLZB.Rows(i)("ZB") & "] mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh += 1
                Catch ex As Exception
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "GLZB [" & dtGLZB.Rows(i)("ZB") & "] mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' Removing the failed clone here keeps it out of every later Update call in
                    ' this loop.
                    drRow.RejectChanges()
                End Try
            Catch ex As Exception
            Finally
            End Try
        Next i

    End Sub

    ''' <summary>
    ''' Copies the KASFIT rows from the QFIRMA company to the ZFIRMA company, using cnnPGMKAIBS
    ''' instead of cnnPGMDBIBS for every command.
    ''' </summary>
    Private Sub L_KASFIT()
        iBS_SetStatusText("KASFIT...")
        Refresh()

        Dim OCMD As New OdbcCommand
        OCMD.Parameters.Clear()

        Try
            ' Both the layout query and the source query below must use the same connection as the
            ' insert commands the builder produces.
            OCMD.Connection = cnnPGMKAIBS
            OCMD.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = -1"
            OCMD.CommandType = CommandType.Text
            daKASFIT.SelectCommand = OCMD
            dtKASFIT = New DataTable
            daKASFIT.Fill(dtKASFIT)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKASFIT = New OdbcCommandBuilder(daKASFIT)
            daKASFIT.InsertCommand = cbKASFIT.GetInsertCommand(True)
            daKASFIT.UpdateCommand = cbKASFIT.GetUpdateCommand(True)
            daKASFIT.DeleteCommand = cbKASFIT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            OCMD.Parameters.Clear()
            OCMD.Connection = cnnPGMKAIBS
            ' No ORDER BY is given, so the copies are written in whatever order the database
            ' returns the rows.
            OCMD.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"
            OCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(QFIRMA.Value)
            OCMD.CommandType = CommandType.Text
            daKASFIT.SelectCommand = OCMD
            dtKASFIT.Clear()
            dtKASFIT = New DataTable
            daKASFIT.Fill(dtKASFIT)
            If dtKASFIT.Rows.Count = 0 Then 'Die Daten KASFIT nicht vorhanden.
                'Protokolllieren
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "KASFIT mit der Firmennummer: '" & iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If OCMD IsNot Nothing Then OCMD.Dispose()
        End Try

        ' The loop runs over the source rows only, as the bound is computed before the first clone
        ' is added.
        For i As Integer = 0 To dtKASFIT.Rows.Count - 1
            'Record vorhanden!
            Dim drCopy As DataRow = dtKASFIT.Rows(i)
            Dim drRow As DataRow = dtKASFIT.NewRow

            For Each Column As DataColumn In dtKASFIT.Columns
                drRow(Column.ColumnName) = drCopy(Column.ColumnName)
            Next
            Try
                drRow("FIRMA") = iBSInt(ZFIRMA.Value)
                dtKASFIT.Rows.Add(drRow)
                Try
                    ' One pending row per call, so success or failure is known for each copied
                    ' record.
                    daKASFIT.Update(dtKASFIT)
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    ' The KASFIT log entries carry no row key, so with several source rows the
                    ' entries can only be told apart by their order.
                    drPROTO("BEZ") = "KASFIT mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh += 1
                Catch ex As Exception
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASFIT mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    drRow.RejectChanges()
                End Try
            Catch ex As Exception
            Finally
            End Try
        Next i

    End Sub


    ''' <summary>
    ''' Copies the KASPOA rows from the QFIRMA company to the ZFIRMA company over cnnPGMKAIBS, with
    ''' NUMMER as the key shown in the log.
    ''' </summary>
    Private Sub L_KASPOA()
        iBS_SetStatusText("KASPOA...")
        Refresh()

        Dim OCMD As New OdbcCommand
        OCMD.Parameters.Clear()

        Try
            ' The FIRMA = -1 select provides the column layout the command builder needs to
            ' generate the KASPOA statements.
            OCMD.Connection = cnnPGMKAIBS
            OCMD.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = -1"
            OCMD.CommandType = CommandType.Text
            daKASPOA.SelectCommand = OCMD
            dtKASPOA = New DataTable
            daKASPOA.Fill(dtKASPOA)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKASPOA = New OdbcCommandBuilder(daKASPOA)
            daKASPOA.InsertCommand = cbKASPOA.GetInsertCommand(True)
            daKASPOA.UpdateCommand = cbKASPOA.GetUpdateCommand(True)
            daKASPOA.DeleteCommand = cbKASPOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            OCMD.Parameters.Clear()
            OCMD.Connection = cnnPGMKAIBS
            ' Sorting by NUMMER sets the order in which the clones are inserted and logged.
            OCMD.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER"
            OCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(QFIRMA.Value)
            OCMD.CommandType = CommandType.Text
            daKASPOA.SelectCommand = OCMD
            dtKASPOA.Clear()
            dtKASPOA = New DataTable
            daKASPOA.Fill(dtKASPOA)
            If dtKASPOA.Rows.Count = 0 Then 'Die Daten KASPOA nicht vorhanden.
                'Protokolllieren
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "KASPOA mit der Firmennummer: '" & iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If OCMD IsNot Nothing Then OCMD.Dispose()
        End Try

        ' The count is taken from the freshly filled table before any clone is appended.
        For i As Integer = 0 To dtKASPOA.Rows.Count - 1
            'Record vorhanden!
            Dim drCopy As DataRow = dtKASPOA.Rows(i)
            Dim drRow As DataRow = dtKASPOA.NewRow

            For Each Column As DataColumn In dtKASPOA.Columns
                drRow(Column.ColumnName) = drCopy(Column.ColumnName)
            Next
            Try
                drRow("FIRMA") = iBSInt(ZFIRMA.Value)
                dtKASPOA.Rows.Add(drRow)
                Try
                    ' A successful Update accepts the inserted row, so it is not sent again on the
                    ' next pass.
                    daKASPOA.Update(dtKASPOA)
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    ' The NUMMER in the message is read from source row i, which the clone shares.
                    drPROTO("BEZ") = "KASPOA [" & dtKASPOA.Rows(i)("NUMMER") & "] mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh += 1
                Catch ex As Exception
                    'Protokolllieren
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASPOA [" & dtKASPOA.Rows(i)("NUMMER") & "] mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' Taking the failed clone back out of the table means a single bad row does
                    ' not make every later insert in this loop fail as well.
                    drRow.RejectChanges()
                End Try
            Catch ex As Exception
            Finally
            End Try
        Next i

    End Sub
End Class
