Imports GL
Imports CYLARIA.ENTW

Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies every KASKOE row of the source company into the target company, with one insert per
    ''' row, and logs each result to dtPROTO.
    ''' </summary>
    Private Sub L_KASKOE()

        ' Refresh repaints the form so the status text is visible before the database work runs on
        ' this same call.
        Me.iBS_SetStatusText("KASKOE...")
        Me.Refresh()

        Dim mCMD As New System.Data.Odbc.OdbcCommand
        mCMD.Parameters.Clear()

        Try
            'DatenTable für gefundene Zeilen anlegen und mit Daten füllen
            mCMD.Connection = cnnPGMKAIBS
            ' This query only supplies the column layout for the command builder below. Its rows
            ' are replaced by the next Fill and are never copied.
            mCMD.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = -1"
            mCMD.CommandType = CommandType.Text
            daKASKOE.SelectCommand = mCMD
            dtKASKOE = New System.Data.DataTable
            daKASKOE.Fill(dtKASKOE)
        Catch exp As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            ' Any failure before the copy loop is passed to GL.Fehlermeldung and ends this table
            ' without a protocol entry.
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            cbKASKOE = New System.Data.Odbc.OdbcCommandBuilder(daKASKOE)
            ' The builder derives the insert from the select above. With True, the parameters are
            ' named after the columns. The loop only ever uses InsertCommand.
            daKASKOE.InsertCommand = cbKASKOE.GetInsertCommand(True)
            daKASKOE.UpdateCommand = cbKASKOE.GetUpdateCommand(True)
            daKASKOE.DeleteCommand = cbKASKOE.GetDeleteCommand(True)
        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            mCMD.Parameters.Clear()
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? ORDER BY NUMMER"
            ' ODBC binds ? placeholders by position, so the parameter name is ignored but the
            ' order of added parameters matters.
            mCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value)
            mCMD.CommandType = CommandType.Text
            daKASKOE.SelectCommand = mCMD
            dtKASKOE.Clear()
            dtKASKOE = New System.Data.DataTable
            daKASKOE.Fill(dtKASKOE)

            ' When the source company has no rows, one protocol entry is written and nothing is
            ' copied.
            If dtKASKOE.Rows.Count = 0 Then
                'Prüfen ob in Zielfirma ein Datensatz vorhanden ist
                'wenn nicht vorhanden
                '===================================================================================
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "KASKOE mit der Firmennummer: '" & iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
                '===================================================================================
            End If

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            Exit Sub
        Finally
            ' From here on only the generated insert command is run.
            If Not IsNothing(mCMD) Then mCMD.Dispose()
        End Try

        ' The upper bound is evaluated once, so the copies added inside the loop are never
        ' visited, and rows 0 to Count-1 stay the source rows. Example: 3 source rows with two
        ' successful inserts leave 5 rows in the table, 3 protocol entries and AnzFeh raised by 2.
        For i As Integer = 0 To dtKASKOE.Rows.Count - 1
            Dim drRead As DataRow = dtKASKOE.Rows(i)
            Dim drWrite As DataRow = dtKASKOE.NewRow
            For Each dcsource As DataColumn In dtKASKOE.Columns
                'Data-row kopieren
                drWrite(dcsource.ColumnName) = drRead(dcsource.ColumnName)
            Next
            ' An exception from setting FIRMA or from Rows.Add lands in the empty outer Catch.
            ' That row gets no protocol entry and the loop goes on with the next one.
            Try

                'Firmennummer eintragen
                drWrite("FIRMA") = iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value)
                'Data-row zur Tabelle hinzufügen
                dtKASKOE.Rows.Add(drWrite)
                'Update der DB durchführen
                'mit TRY abfangen
                'wenn nicht ok dann drPROTO erzeugen und in dtPROTO einfügen

                Try
                    ' Only the new row is pending at this point. Fill leaves the source rows
                    ' Unchanged, and a successful Update accepts the inserted row, so each call
                    ' sends a single insert.
                    daKASKOE.Update(dtKASKOE)

                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    ' Rows(i) is the source row, not the copy. Its NUMMER equals the copy's, since
                    ' only FIRMA was changed.
                    drPROTO("BEZ") = "KASKOE [" & iBSStr(dtKASKOE.Rows(i).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)

                    ' This counts successful inserts only, summed over all four tables. It is
                    ' never reset in these methods.
                    AnzFeh = AnzFeh + 1
                Catch exp As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASKOE [" & iBSStr(dtKASKOE.Rows(i).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' For an Added row, RejectChanges takes it out of the table again. Without
                    ' this step the failed insert would stay pending and be retried by the next
                    ' Update, so every later row would fail as well.
                    drWrite.RejectChanges()
                End Try

            Catch ex As Exception
            Finally

            End Try
        Next

    End Sub

#Region "Kasida Positionsarten"
    ''' <summary>
    ''' Same steps as L_KASKOE, applied to KASPST, except that rows are ordered and logged by STATUS
    ''' instead of NUMMER.
    ''' </summary>
    Private Sub L_KASPST()

        Me.iBS_SetStatusText("KASPST...")
        Me.Refresh()

        Dim mCMD As New System.Data.Odbc.OdbcCommand
        mCMD.Parameters.Clear()

        Try
            'DatenTable für gefundene Zeilen anlegen und mit Daten füllen
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASPST WHERE FIRMA = -1"
            mCMD.CommandType = CommandType.Text
            daKASPST.SelectCommand = mCMD
            dtKASPST = New System.Data.DataTable
            daKASPST.Fill(dtKASPST)
        Catch exp As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            cbKASPST = New System.Data.Odbc.OdbcCommandBuilder(daKASPST)
            daKASPST.InsertCommand = cbKASPST.GetInsertCommand(True)
            daKASPST.UpdateCommand = cbKASPST.GetUpdateCommand(True)
            daKASPST.DeleteCommand = cbKASPST.GetDeleteCommand(True)
        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            mCMD.Parameters.Clear()
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"
            mCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value)
            mCMD.CommandType = CommandType.Text
            daKASPST.SelectCommand = mCMD
            dtKASPST.Clear()
            dtKASPST = New System.Data.DataTable
            daKASPST.Fill(dtKASPST)

            If dtKASPST.Rows.Count = 0 Then
                'Prüfen ob in Zielfirma ein Datensatz vorhanden ist
                'wenn nicht vorhanden
                '===================================================================================
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "KASPST mit der Firmennummer: '" & iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
                '===================================================================================
            End If

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            Exit Sub
        Finally
            If Not IsNothing(mCMD) Then mCMD.Dispose()
        End Try

        For i As Integer = 0 To dtKASPST.Rows.Count - 1
            Dim drRead As DataRow = dtKASPST.Rows(i)
            Dim drWrite As DataRow = dtKASPST.NewRow
            For Each dcsource As DataColumn In dtKASPST.Columns
                'Data-row kopieren
                drWrite(dcsource.ColumnName) = drRead(dcsource.ColumnName)
            Next
            Try

                'Firmennummer eintragen
                drWrite("FIRMA") = iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value)
                'Data-row zur Tabelle hinzufügen
                dtKASPST.Rows.Add(drWrite)
                'Update der DB durchführen
                'mit TRY abfangen
                'wenn nicht ok dann drPROTO erzeugen und in dtPROTO einfügen

                Try
                    daKASPST.Update(dtKASPST)

                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASPST [" & iBSStr(dtKASPST.Rows(i).Item("STATUS")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1
                Catch exp As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASPST [" & iBSStr(dtKASPST.Rows(i).Item("STATUS")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    drWrite.RejectChanges()
                End Try

            Catch ex As Exception
            Finally

            End Try
        Next

    End Sub
#End Region

#Region "Kasida Inventuren"
    ''' <summary>
    ''' Same steps as L_KASKOE, applied to KASSDA and keyed by NUMMER.
    ''' </summary>
    Private Sub L_KASSDA()

        Me.iBS_SetStatusText("KASSDA...")
        Me.Refresh()

        Dim mCMD As New System.Data.Odbc.OdbcCommand
        mCMD.Parameters.Clear()

        Try
            'DatenTable für gefundene Zeilen anlegen und mit Daten füllen
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = -1"
            mCMD.CommandType = CommandType.Text
            daKASSDA.SelectCommand = mCMD
            dtKASSDA = New System.Data.DataTable
            daKASSDA.Fill(dtKASSDA)
        Catch exp As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            cbKASSDA = New System.Data.Odbc.OdbcCommandBuilder(daKASSDA)
            daKASSDA.InsertCommand = cbKASSDA.GetInsertCommand(True)
            daKASSDA.UpdateCommand = cbKASSDA.GetUpdateCommand(True)
            daKASSDA.DeleteCommand = cbKASSDA.GetDeleteCommand(True)
        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            mCMD.Parameters.Clear()
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? ORDER BY NUMMER"
            mCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value)
            mCMD.CommandType = CommandType.Text
            daKASSDA.SelectCommand = mCMD
            dtKASSDA.Clear()
            dtKASSDA = New System.Data.DataTable
            daKASSDA.Fill(dtKASSDA)

            If dtKASSDA.Rows.Count = 0 Then
                'Prüfen ob in Zielfirma ein Datensatz vorhanden ist
                'wenn nicht vorhanden
                '===================================================================================
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "KASSDA mit der Firmennummer: '" & iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
                '===================================================================================
            End If

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            Exit Sub
        Finally
            If Not IsNothing(mCMD) Then mCMD.Dispose()
        End Try

        For i As Integer = 0 To dtKASSDA.Rows.Count - 1
            Dim drRead As DataRow = dtKASSDA.Rows(i)
            Dim drWrite As DataRow = dtKASSDA.NewRow
            For Each dcsource As DataColumn In dtKASSDA.Columns
                'Data-row kopieren
                drWrite(dcsource.ColumnName) = drRead(dcsource.ColumnName)
            Next
            Try

                'Firmennummer eintragen
                drWrite("FIRMA") = iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value)
                'Data-row zur Tabelle hinzufügen
                dtKASSDA.Rows.Add(drWrite)
                'Update der DB durchführen
                'mit TRY abfangen
                'wenn nicht ok dann drPROTO erzeugen und in dtPROTO einfügen

                Try
                    daKASSDA.Update(dtKASSDA)

                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASSDA [" & iBSStr(dtKASSDA.Rows(i).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1
                Catch exp As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASSDA [" & iBSStr(dtKASSDA.Rows(i).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    drWrite.RejectChanges()
                End Try

            Catch ex As Exception
            Finally

            End Try
        Next

    End Sub
#End Region

#Region "Text-Bausteine"
    ''' <summary>
    ''' Same steps as L_KASKOE, applied to KASTEX and keyed by NUMMER.
    ''' </summary>
    Private Sub L_KASTEX()

        Me.iBS_SetStatusText("KASTEX...")
        Me.Refresh()

        Dim mCMD As New System.Data.Odbc.OdbcCommand
        mCMD.Parameters.Clear()

        Try
            'DatenTable für gefundene Zeilen anlegen und mit Daten füllen
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = -1"
            mCMD.CommandType = CommandType.Text
            daKASTEX.SelectCommand = mCMD
            dtKASTEX = New System.Data.DataTable
            daKASTEX.Fill(dtKASTEX)
        Catch exp As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            cbKASTEX = New System.Data.Odbc.OdbcCommandBuilder(daKASTEX)
            daKASTEX.InsertCommand = cbKASTEX.GetInsertCommand(True)
            daKASTEX.UpdateCommand = cbKASTEX.GetUpdateCommand(True)
            daKASTEX.DeleteCommand = cbKASTEX.GetDeleteCommand(True)
        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            If Not IsNothing(mCMD) Then mCMD.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            mCMD.Parameters.Clear()
            mCMD.Connection = cnnPGMKAIBS
            mCMD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? ORDER BY NUMMER"
            mCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value)
            mCMD.CommandType = CommandType.Text
            daKASTEX.SelectCommand = mCMD
            dtKASTEX.Clear()
            dtKASTEX = New System.Data.DataTable
            daKASTEX.Fill(dtKASTEX)

            If dtKASTEX.Rows.Count = 0 Then
                'Prüfen ob in Zielfirma ein Datensatz vorhanden ist
                'wenn nicht vorhanden
                '===================================================================================
                drPROTO = dtPROTO.NewRow
                drPROTO("MAR") = False
                drPROTO("BEZ") = "KASTEX mit der Firmennummer: '" & iBSInt(CType(QFIRMA, iBS.iBSuTextEditor).Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
                '===================================================================================
            End If

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, exp, False, "")
            Exit Sub
        Finally
            If Not IsNothing(mCMD) Then mCMD.Dispose()
        End Try

        For i As Integer = 0 To dtKASTEX.Rows.Count - 1
            Dim drRead As DataRow = dtKASTEX.Rows(i)
            Dim drWrite As DataRow = dtKASTEX.NewRow
            For Each dcsource As DataColumn In dtKASTEX.Columns
                'Data-row kopieren
                drWrite(dcsource.ColumnName) = drRead(dcsource.ColumnName)
            Next
            Try

                'Firmennummer eintragen
                drWrite("FIRMA") = iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value)
                'Data-row zur Tabelle hinzufügen
                dtKASTEX.Rows.Add(drWrite)
                'Update der DB durchführen
                'mit TRY abfangen
                'wenn nicht ok dann drPROTO erzeugen und in dtPROTO einfügen

                Try
                    daKASTEX.Update(dtKASTEX)

                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASTEX [" & iBSStr(dtKASTEX.Rows(i).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1
                Catch exp As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    drPROTO("BEZ") = "KASTEX [" & iBSStr(dtKASTEX.Rows(i).Item("NUMMER")).Trim & "] mit der Firmennummer: '" & iBSInt(CType(ZFIRMA, iBS.iBSuTextEditor).Value) & "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    drWrite.RejectChanges()
                End Try

            Catch ex As Exception
            Finally

            End Try
        Next

    End Sub
#End Region

End Class
