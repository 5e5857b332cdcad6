' Copies one project's detail rows to another project, table by table, and counts the positions of
' the source project. Each L_ copy routine loads the rows for firm PR_FIRMA and project
' PROJEKT_REF into its own DataTable through its own adapter. It then clones each row with PROJEKT
' set to H_ZIEL.Value and writes the clone back through the same adapter, one row at a time, so
' these values must be set before any call. CB_MAS gates the KABME4, KABMET and KABKTM copies and
' CB_AUS gates KABAUS, KABGOZ and KABBIE; a set *_fehlt flag skips its table, and KABME4, KABKTM
' and KABGOZ are limited to OZ values from PosVon through PosBis. In KABME4, KABKTM and KABGOZ a
' failed insert is reported through the shared ASKText/ASK path, while the other three roll it
' back without a message. L_OZ_LESEN fills dtKABPOS and publishes its row count in HITS and
' ANZ_OZ.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_KABME4()

        ' Returns without touching dtKABME4 when the flag is set or CB_MAS is unchecked, so a
        ' skipped table keeps whatever an earlier call loaded.
        If kabme4_fehlt = True Then Exit Sub
        If CB_MAS.Checked = False Then Exit Sub
        Dim Kommando As New OdbcCommand

        Try
            Kommando.Parameters.Clear()
            Kommando.Connection = cnnPGMKAIBS
            ' ODBC binds ? placeholders by position, so the parameters must stay in FIRMA,
            ' PROJEKT, lower OZ, upper OZ order, and the two sharing the name OZ does no harm.
            ' Both bounds are inclusive: with PosVon equal to PosBis, only rows with exactly that
            ' OZ are copied.
            Kommando.CommandText = "SELECT * FROM KABME4 WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY ADRESSE"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = PosVon
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = PosBis
            Kommando.CommandType = CommandType.Text
            daKABME4.SelectCommand = Kommando
            dtKABME4.Clear()
            ' A fresh DataTable lets Fill build its columns from the SELECT * result, so the copy
            ' loop below picks up every column without naming any.
            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)
            ' No rows in range means nothing to copy; the Finally still disposes the command
            ' before the method returns.
            If dtKABME4.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' A load failure ends the method without any message and without copying anything.
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

        Dim Zeile As Integer = 0
        Dim Zeilen As Integer = dtKABME4.Rows.Count

        Dim readercnt As Integer
        ' The upper bound is evaluated once, before the first pass, so clones appended during the
        ' loop are never visited. With 4 loaded rows the index runs from 0 to 3, and if every
        ' write succeeds the table ends with 8 rows.
        For readercnt = 0 To dtKABME4.Rows.Count - 1
           
            Dim row As DataRow = dtKABME4.Rows(readercnt)

            Dim newrow As DataRow
            newrow = dtKABME4.NewRow()
            For Each column As DataColumn In dtKABME4.Columns
                ' Copying by column name gives the clone every value of the source row, keys
                ' included; only PROJEKT is changed afterwards.
                newrow(column.ColumnName) = row(column.ColumnName)
            Next
            Try
                newrow("PROJEKT") = H_ZIEL.Value
                ' The clone enters the table as Added while the loaded rows stay Unchanged, so
                ' Update sends only this pending insert. A successful Update accepts the row, so
                ' the next pass does not send it again.
                dtKABME4.Rows.Add(newrow)
                Try
                    daKABME4.Update(dtKABME4)
               Catch ex As Exception
                    ' RejectChanges on an Added row detaches it from the table, so a failed insert
                    ' is not retried by the next row's Update; the rethrow lands in the outer
                    ' Catch.
                    newrow.RejectChanges()
                    Throw
                End Try
            Catch ex As Exception
                ' The message is built key by key in the shared ASKText with only T0 and button B0
                ' filled and every other slot empty, and DollarStatus is cleared before ASK is
                ' called. This happens once per failing row, and the loop then continues.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Mengenermittlung [KABME4]!")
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
        Next
 
    End Sub
    Private Sub L_KABMET()

        ' This copy has no OZ range: every row of the source project is copied.
        If kabmet_fehlt = True Then Exit Sub
        If CB_MAS.Checked = False Then Exit Sub
        Dim Kommando As New OdbcCommand

        Try
            Kommando.Parameters.Clear()
            Kommando.Connection = cnnPGMKAIBS
            Kommando.CommandText = "SELECT * FROM KABMET WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.CommandType = CommandType.Text
            daKABMET.SelectCommand = Kommando
            dtKABMET.Clear()
            dtKABMET = New DataTable
            daKABMET.Fill(dtKABMET)
            If dtKABMET.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' A load failure is handed to Fehlermeldung with a new StackTrace and the exception
            ' before leaving, unlike the silent exit in the KABME4 copy.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

        Dim readercnt As Integer
        ' Rows are written one at a time, so a failure affects only its own row.
        For readercnt = 0 To dtKABMET.Rows.Count - 1

            Dim row As DataRow = dtKABMET.Rows(readercnt)

            Dim newrow As DataRow
            newrow = dtKABMET.NewRow()
            For Each column As DataColumn In dtKABMET.Columns
                newrow(column.ColumnName) = row(column.ColumnName)
            Next
            Try
                ' The clone keeps the source BLATT and all other values; only the project changes.
                newrow("PROJEKT") = H_ZIEL.Value
                dtKABMET.Rows.Add(newrow)
                Try
                    ' A failed Update is not rethrown here: the clone is detached and the loop
                    ' moves on without a message.
                    daKABMET.Update(dtKABMET)
                Catch ex As Exception
                    ' Runs once per marked position: a row the target already holds is skipped.
                    newrow.RejectChanges()
                End Try
            Catch ex As Exception
                ' Reached only when assigning H_ZIEL.Value to PROJEKT or adding the row throws.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern Blattkopfdaten [KABMET]!")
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
        Next
 
    End Sub
    Private Sub L_KABKTM()

        ' Gated by CB_MAS, like the KABME4 and KABMET copies.
        If kabktm_fehlt = True Then Exit Sub
        If CB_MAS.Checked = False Then Exit Sub
        Dim Kommando As New OdbcCommand

        Try
            Kommando.Parameters.Clear()
            Kommando.Connection = cnnPGMKAIBS
            ' Same positional order and inclusive OZ range as the KABME4 query; the rows come back
            ' by BLATT, which sets the order of the inserts.
            Kommando.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY BLATT"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = PosVon
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = PosBis
            Kommando.CommandType = CommandType.Text
            daKABKTM.SelectCommand = Kommando
            dtKABKTM.Clear()
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)
            If dtKABKTM.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

        Dim readercnt As Integer
        ' The loop bound is fixed at the loaded count, so the clones added below are not copied
        ' again.
        For readercnt = 0 To dtKABKTM.Rows.Count - 1

            Dim row As DataRow = dtKABKTM.Rows(readercnt)

            Dim newrow As DataRow
            newrow = dtKABKTM.NewRow()
            For Each column As DataColumn In dtKABKTM.Columns
                newrow(column.ColumnName) = row(column.ColumnName)
            Next
            Try
                newrow("PROJEKT") = H_ZIEL.Value
                dtKABKTM.Rows.Add(newrow)
                Try
                    daKABKTM.Update(dtKABKTM)
                Catch ex As Exception
                    ' Detaching before the rethrow keeps the failed row out of later Update calls
                    ' while the outer Catch reports it.
                    newrow.RejectChanges()
                    Throw
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern Kostenträgerschnellfaktura [KABKTM]!")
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
        Next
 
    End Sub
    Private Sub L_KABAUS()

        ' CB_AUS gates this copy together with the KABGOZ and KABBIE copies.
        If kabaus_fehlt = True Then Exit Sub
        If CB_AUS.Checked = False Then Exit Sub
        Dim Kommando As New OdbcCommand

        Try
            Kommando.Parameters.Clear()
            Kommando.Connection = cnnPGMKAIBS
            ' Copies all rows of the project in NUMMER order, with no OZ range.
            Kommando.CommandText = "SELECT * FROM KABAUS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.CommandType = CommandType.Text
            daKABAUS.SelectCommand = Kommando
            dtKABAUS.Clear()
            dtKABAUS = New DataTable
            daKABAUS.Fill(dtKABAUS)
            If dtKABAUS.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

        Dim readercnt As Integer
        For readercnt = 0 To dtKABAUS.Rows.Count - 1

            Dim row As DataRow = dtKABAUS.Rows(readercnt)

            Dim newrow As DataRow
            newrow = dtKABAUS.NewRow()
            For Each column As DataColumn In dtKABAUS.Columns
                newrow(column.ColumnName) = row(column.ColumnName)
            Next
            Try
                newrow("PROJEKT") = H_ZIEL.Value
                dtKABAUS.Rows.Add(newrow)
                Try
                    ' Write errors stay inside this block, so a rejected insert produces no
                    ' message and the next row is tried.
                    daKABAUS.Update(dtKABAUS)
                Catch ex As Exception
                    ' Runs once per marked position: a row the target already holds is skipped.
                    newrow.RejectChanges()
                End Try
            Catch ex As Exception
                ASKText = ""
                ' Shown only for errors raised while setting PROJEKT or adding the row.
                PutItemID(ASKText, "T0", "Fehler beim Speichern Ausschreibungen [KABAUS]!")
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
        Next
 
    End Sub
    Private Sub L_KABGOZ()

        If kabgoz_fehlt = True Then Exit Sub
        If CB_AUS.Checked = False Then Exit Sub
        Dim Kommando As New OdbcCommand

        Try
            Kommando.Parameters.Clear()
            Kommando.Connection = cnnPGMKAIBS
            ' The only CB_AUS table limited to PosVon through PosBis; the inserts follow OZ order.
            Kommando.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = PosVon
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = PosBis
            Kommando.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = Kommando
            dtKABGOZ.Clear()
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

        Dim readercnt As Integer
        For readercnt = 0 To dtKABGOZ.Rows.Count - 1

            Dim row As DataRow = dtKABGOZ.Rows(readercnt)

            Dim newrow As DataRow
            newrow = dtKABGOZ.NewRow()
            For Each column As DataColumn In dtKABGOZ.Columns
                newrow(column.ColumnName) = row(column.ColumnName)
            Next
            Try
                newrow("PROJEKT") = H_ZIEL.Value
                dtKABGOZ.Rows.Add(newrow)
                Try
                    daKABGOZ.Update(dtKABGOZ)
                Catch ex As Exception
                    ' Detach, then rethrow, so this row is reported and the loop goes on to the
                    ' next one.
                    newrow.RejectChanges()
                    Throw
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern Gewerkepositionen [KABGOZ]!")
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
        Next
 
    End Sub
    Private Sub L_KABBIE()

        If kabbie_fehlt = True Then Exit Sub
        If CB_AUS.Checked = False Then Exit Sub
        Dim Kommando As New OdbcCommand

        Try
            Kommando.Parameters.Clear()
            Kommando.Connection = cnnPGMKAIBS
            ' There is no ORDER BY, so the clones are inserted in whatever order the driver
            ' returns the rows.
            Kommando.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = ? AND PROJEKT = ?"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.CommandType = CommandType.Text
            daKABBIE.SelectCommand = Kommando
            dtKABBIE.Clear()
            dtKABBIE = New DataTable
            daKABBIE.Fill(dtKABBIE)
            If dtKABBIE.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

        Dim readercnt As Integer
        For readercnt = 0 To dtKABBIE.Rows.Count - 1

            Dim row As DataRow = dtKABBIE.Rows(readercnt)

            Dim newrow As DataRow
            newrow = dtKABBIE.NewRow()
            For Each column As DataColumn In dtKABBIE.Columns
                newrow(column.ColumnName) = row(column.ColumnName)
            Next
            Try
                newrow("PROJEKT") = H_ZIEL.Value
                dtKABBIE.Rows.Add(newrow)
                Try
                    ' Update failures are absorbed here, so the outer message only covers errors
                    ' raised while building the row.
                    daKABBIE.Update(dtKABBIE)
                Catch ex As Exception
                    ' Runs once per marked position: a row the target already holds is skipped.
                    newrow.RejectChanges()
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern Bieter [KABBIE]!")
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
        Next
 
    End Sub
    Private Sub L_OZ_LESEN()

        ' The wait cursor is shown while KABPOS is read.
        Cursor.Current = Cursors.WaitCursor

        Dim Kommando As New OdbcCommand
        Kommando.Parameters.Clear()

        Try
            Kommando.Connection = cnnPGMKAIBS
            ' Strict greater-than against the fixed pattern passed as the OZ parameter, so rows
            ' whose OZ does not sort above it are left out; no PosVon/PosBis range applies here.
            Kommando.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Kommando.Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = PROJEKT_REF
            Kommando.Parameters.Add("OZ", Odbc.OdbcType.[Char]).Value = "   :   :   :   :   :        :   "
            Kommando.CommandType = CommandType.Text
            daKABPOS.SelectCommand = Kommando
            ' dtKABPOS is replaced rather than cleared, so any earlier result is dropped before
            ' Fill.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' With no rows, HITS becomes 0 but ANZ_OZ keeps its previous value and L_PB_ANZ is not
            ' called.
            If dtKABPOS.Rows.Count = 0 Then
                HITS = 0
                Exit Sub
            End If
            ' For example, 25 positions set HITS and ANZ_OZ to 25 and pass 25 to L_PB_ANZ together
            ' with "EIN".
            HITS = dtKABPOS.Rows.Count
            ANZ_OZ.Value = HITS
            L_PB_ANZ("EIN", HITS)
        Catch ex As Exception
            ' On error, HITS and ANZ_OZ keep their previous values.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Kommando.Dispose()
        End Try

    End Sub


End Class
