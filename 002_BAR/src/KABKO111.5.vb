' Copies records of the source project PROJEKT_REF into the target project H_ZIEL.Value, one table
' per method. KABPOT, KABPOV, KABTL, KABEKT and KABMED are limited to positions with OZ from
' PosVon to PosBis, while KABMEK takes all rows of the project. Each method reads into its
' form-level adapter and DataTable field, appends a copy of every row it read with PROJEKT
' replaced, and writes each copy back through the same adapter right after adding it. The flags
' kabpot_fehlt, kabpov_fehlt, kabmek_fehlt and kabmed_fehlt and the checkboxes CB_KAL and CB_MAS
' decide which tables are copied. A failed read goes to GL.Fehlermeldung and ends that method,
' while a failed write is shown with ASK for that row and the loop goes on.
Imports System.Data.Odbc
Imports GL
Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies the KABPOT rows in the OZ range into the target project and is skipped entirely when
    ''' kabpot_fehlt is set.
    ''' </summary>
    Private Sub L_KABPOT()

        If kabpot_fehlt = True Then Exit Sub

        Dim KABPOT_cmd As New Odbc.OdbcCommand

        Try

            With KABPOT_cmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, not by name, so the parameters must stay
                ' in the order FIRMA, PROJEKT, lower OZ, upper OZ; the two parameters both named
                ' OZ are told apart only by that order.
                .CommandText = "SELECT * FROM KABPOT WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                ' OZ is bound as Char, so the range is a text comparison: under a plain character
                ' ordering "10" sorts before "2", so it falls outside a range from "2" to "9".
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosVon
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosBis
                .CommandType = CommandType.Text

                daKABPOT.SelectCommand = KABPOT_cmd
                dtKABPOT.Clear()
                ' A fresh DataTable takes its columns from the SELECT result on each Fill, so the
                ' copy loop works on whatever columns KABPOT returns.
                dtKABPOT = New DataTable
                ' Fill leaves the rows it reads unchanged, so the later Update calls send only
                ' rows added by the loop and never resend the source rows.
                daKABPOT.Fill(dtKABPOT)

                ' With no matching rows nothing is copied; the Finally block still disposes the
                ' command on this early exit.
                If dtKABPOT.Rows.Count = 0 Then Exit Sub

            End With

        Catch exc As Exception
            Dim st As New StackTrace()
            ' A read error is passed with the current stack trace to GL.Fehlermeldung, and the
            ' method ends before any row is copied.
            Dim errhand As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If Not KABPOT_cmd Is Nothing Then KABPOT_cmd.Dispose()
        End Try

        Dim i As Integer
        Dim SourceRow, NeueZeile As DataRow

        ' VB evaluates the upper bound once before the loop, so the appended copies are not
        ' visited again: with 3 rows read, i runs 0 to 2 while the table grows to 6 rows.
        For i = 0 To dtKABPOT.Rows.Count - 1

            SourceRow = dtKABPOT.Rows(i)
            NeueZeile = dtKABPOT.NewRow
            ' Every column is copied by name from the source row and only PROJEKT is changed
            ' afterwards, so FIRMA, OZ and all other values match the source.
            For Each Spalte As DataColumn In dtKABPOT.Columns
                NeueZeile(Spalte.ColumnName) = SourceRow(Spalte.ColumnName)
            Next
            Try
                With NeueZeile
                    .Item("PROJEKT") = H_ZIEL.Value
                End With
                dtKABPOT.Rows.Add(NeueZeile)
                Try
                    ' Each Update follows a single Rows.Add, and a successful Update accepts the
                    ' row's changes by default, so the next call sends only the next new row.
                    daKABPOT.Update(dtKABPOT)
                Catch ex As Exception
                    ' Removing the failed copy keeps it from staying in the table as an added row
                    ' that the next Update would try to send again; the rethrow hands the error to
                    ' the outer handler for the message.
                    dtKABPOT.Rows.Remove(NeueZeile)
                    Throw
                End Try
            Catch ex As Exception

                'Fehlermeldung
                ASKText = ""
                ' Starting from an empty ASKText, the message goes under T0, only B0 gets "OK",
                ' the other T and B keys are set empty and BI gets "F"; ASK then shows it with
                ' DollarStatus reset to 0.
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Textergänzungen [KABPOT]!")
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
                ' After the dialog the loop goes on with the next row, so one failed copy does not
                ' stop the rest of the table.
                ASK()
            Finally
            End Try

        Next

    End Sub


    ''' <summary>
    ''' Follows the same read, copy and write sequence as L_KABPOT for KABPOV and is skipped when
    ''' kabpov_fehlt is set.
    ''' </summary>
    Private Sub L_KABPOV()

        If kabpov_fehlt = True Then Exit Sub

        Dim KABPOV_cmd As New Odbc.OdbcCommand

        Try

            With KABPOV_cmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' The same positional binding applies: FIRMA, PROJEKT, then the lower and upper OZ
                ' bounds.
                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosVon
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosBis
                .CommandType = CommandType.Text

                daKABPOV.SelectCommand = KABPOV_cmd
                dtKABPOV.Clear()
                dtKABPOV = New DataTable
                ' Read rows stay unchanged, so only the copies appended below reach the database.
                daKABPOV.Fill(dtKABPOV)

                If dtKABPOV.Rows.Count = 0 Then Exit Sub

            End With

        Catch exc As Exception
            Dim st As New StackTrace()
            Dim errhand As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If Not KABPOV_cmd Is Nothing Then KABPOV_cmd.Dispose()
        End Try

        Dim i As Integer
        Dim SourceRow, NeueZeile As DataRow

        ' The bound is fixed at the count read, so the loop touches only source rows, never the
        ' copies it adds.
        For i = 0 To dtKABPOV.Rows.Count - 1

            SourceRow = dtKABPOV.Rows(i)
            NeueZeile = dtKABPOV.NewRow
            For Each Spalte As DataColumn In dtKABPOV.Columns
                NeueZeile(Spalte.ColumnName) = SourceRow(Spalte.ColumnName)
            Next

            Try
                With NeueZeile
                    .Item("PROJEKT") = H_ZIEL.Value
                End With
                dtKABPOV.Rows.Add(NeueZeile)
                Try
                    daKABPOV.Update(dtKABPOV)
                Catch ex As Exception
                    ' The failed copy is taken out before rethrowing so the next row's Update does
                    ' not retry it.
                    dtKABPOV.Rows.Remove(NeueZeile)
                    Throw
                End Try
            Catch ex As Exception

                'Fehlermeldung
                ASKText = ""
                ' Reported per row; later rows are still copied after the user confirms.
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Positionsvariablen [KABPOV]!")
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

    ''' <summary>
    ''' Runs only when CB_KAL is checked; unlike the KABPOT and KABPOV copies, no missing-table flag
    ''' is tested.
    ''' </summary>
    Private Sub L_KABTL()

        If CB_KAL.Checked = False Then Exit Sub

        Dim KABTL_cmd As New Odbc.OdbcCommand

        Try

            With KABTL_cmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosVon
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosBis
                .CommandType = CommandType.Text

                daKABTL.SelectCommand = KABTL_cmd
                dtKABTL.Clear()
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)

                ' An empty range ends the method here, and the command is still disposed by
                ' Finally.
                If dtKABTL.Rows.Count = 0 Then Exit Sub

            End With

        Catch exc As Exception
            Dim st As New StackTrace()
            Dim errhand As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If Not KABTL_cmd Is Nothing Then KABTL_cmd.Dispose()
        End Try

        Dim kk As Integer = 0
        Dim kka As Integer = dtKABTL.Rows.Count

        Dim i As Integer
        Dim SourceRow, NeueZeile As DataRow

        ' Loops over the rows read only, with the bound evaluated once.
        For i = 0 To dtKABTL.Rows.Count - 1

            SourceRow = dtKABTL.Rows(i)
            NeueZeile = dtKABTL.NewRow
            For Each Spalte As DataColumn In dtKABTL.Columns
                NeueZeile(Spalte.ColumnName) = SourceRow(Spalte.ColumnName)
            Next

            Try
                With NeueZeile
                    ' Each copy gets the target project from H_ZIEL.Value, read again for every
                    ' row.
                    .Item("PROJEKT") = H_ZIEL.Value
                End With
                dtKABTL.Rows.Add(NeueZeile)
                Try
                    daKABTL.Update(dtKABTL)
                Catch ex As Exception
                    ' Without this removal a rejected copy would remain an added row and fail
                    ' again on every later Update.
                    dtKABTL.Rows.Remove(NeueZeile)
                    Throw
                End Try
            Catch ex As Exception

                'Fehlermeldung
                ASKText = ""
                ' Same per-row message as the other tables, naming KABTL.
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistungen [KABTL]!")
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

    ''' <summary>
    ''' Also depends only on CB_KAL, so KABTL and KABEKT are copied or skipped together.
    ''' </summary>
    Private Sub L_KABEKT()

        If CB_KAL.Checked = False Then Exit Sub

        Dim KABEKT_cmd As New Odbc.OdbcCommand

        Try

            With KABEKT_cmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosVon
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosBis
                .CommandType = CommandType.Text

                daKABEKT.SelectCommand = KABEKT_cmd
                dtKABEKT.Clear()
                dtKABEKT = New DataTable
                ' Fill gives the new table KABEKT's columns and marks its rows unchanged.
                daKABEKT.Fill(dtKABEKT)

                If dtKABEKT.Rows.Count = 0 Then Exit Sub

            End With

        Catch exc As Exception
            Dim st As New StackTrace()
            Dim errhand As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If Not KABEKT_cmd Is Nothing Then KABEKT_cmd.Dispose()
        End Try

        Dim kk As Integer = 0
        Dim kka As Integer = dtKABEKT.Rows.Count

        Dim i As Integer
        Dim SourceRow, NeueZeile As DataRow

        For i = 0 To dtKABEKT.Rows.Count - 1

            SourceRow = dtKABEKT.Rows(i)
            NeueZeile = dtKABEKT.NewRow
            For Each Spalte As DataColumn In dtKABEKT.Columns
                NeueZeile(Spalte.ColumnName) = SourceRow(Spalte.ColumnName)
            Next

            Try
                With NeueZeile
                    .Item("PROJEKT") = H_ZIEL.Value
                End With
                dtKABEKT.Rows.Add(NeueZeile)
                Try
                    ' Sends just the copy added in this pass, since earlier copies were accepted
                    ' by their own Update.
                    daKABEKT.Update(dtKABEKT)
                Catch ex As Exception
                    dtKABEKT.Rows.Remove(NeueZeile)
                    Throw
                End Try
            Catch ex As Exception

                'Fehlermeldung
                ASKText = ""
                ' Shown once for each KABEKT row whose copy could not be added or written.
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Einzelkosten [KABEKT]!")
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

    ''' <summary>
    ''' Runs only when kabmek_fehlt is false and CB_MAS is checked.
    ''' </summary>
    Private Sub L_KABMEK()

        If kabmek_fehlt = True Then Exit Sub

        If CB_MAS.Checked = False Then Exit Sub

        Dim KABMEK_cmd As New Odbc.OdbcCommand

        Try

            With KABMEK_cmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' No OZ filter here: every KABMEK row of the source project is read, whatever
                ' PosVon and PosBis are, ordered by BLATT.
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .CommandType = CommandType.Text

                daKABMEK.SelectCommand = KABMEK_cmd
                dtKABMEK.Clear()
                dtKABMEK = New DataTable
                daKABMEK.Fill(dtKABMEK)

                ' A source project without KABMEK rows ends the method with nothing written.
                If dtKABMEK.Rows.Count = 0 Then Exit Sub

            End With

        Catch exc As Exception
            Dim st As New StackTrace()
            Dim errhand As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If Not KABMEK_cmd Is Nothing Then KABMEK_cmd.Dispose()
        End Try

        Dim i As Integer
        Dim SourceRow, NeueZeile As DataRow

        For i = 0 To dtKABMEK.Rows.Count - 1

            SourceRow = dtKABMEK.Rows(i)
            NeueZeile = dtKABMEK.NewRow
            For Each Spalte As DataColumn In dtKABMEK.Columns
                NeueZeile(Spalte.ColumnName) = SourceRow(Spalte.ColumnName)
            Next

            Try
                With NeueZeile
                    .Item("PROJEKT") = H_ZIEL.Value
                End With
                ' If adding the copy itself fails, it never reaches Update and the outer handler
                ' reports it.
                dtKABMEK.Rows.Add(NeueZeile)
                Try
                    daKABMEK.Update(dtKABMEK)
                Catch ex As Exception
                    ' A sheet the target project already holds is skipped.
                    dtKABMEK.Rows.Remove(NeueZeile)
                End Try
            Catch ex As Exception

                'Fehlermeldung
                ASKText = ""
                ' Because the inner handler swallows Update errors, this message appears only when
                ' setting PROJEKT or adding the row fails, not when writing it fails.
                PutItemID(ASKText, "T0", "Fehler beim Speichern Blattkopfdaten [KABMEK]!")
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

    ''' <summary>
    ''' Has the same gates as L_KABMEK: kabmed_fehlt must be false and CB_MAS checked.
    ''' </summary>
    Private Sub L_KABMED()

        If kabmed_fehlt = True Then Exit Sub

        If CB_MAS.Checked = False Then Exit Sub

        Dim KABMED_cmd As New Odbc.OdbcCommand

        Try

            With KABMED_cmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Unlike the KABMEK read, this one is limited to the OZ range, and its rows come
                ' ordered by ADRESSE instead of OZ.
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY ADRESSE"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosVon
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = PosBis
                .CommandType = CommandType.Text

                daKABMED.SelectCommand = KABMED_cmd
                dtKABMED.Clear()
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)

                If dtKABMED.Rows.Count = 0 Then Exit Sub

            End With

        Catch exc As Exception
            Dim st As New StackTrace()
            Dim errhand As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If Not KABMED_cmd Is Nothing Then KABMED_cmd.Dispose()
        End Try

        Dim kk As Integer = 0
        Dim kka As Integer = dtKABMED.Rows.Count

        Dim i As Integer
        Dim SourceRow, NeueZeile As DataRow

        For i = 0 To dtKABMED.Rows.Count - 1

            SourceRow = dtKABMED.Rows(i)
            ' The new row has the columns Fill produced, so the name-by-name copy finds every
            ' source column.
            NeueZeile = dtKABMED.NewRow
            For Each Spalte As DataColumn In dtKABMED.Columns
                NeueZeile(Spalte.ColumnName) = SourceRow(Spalte.ColumnName)
            Next

            Try
                With NeueZeile
                    .Item("PROJEKT") = H_ZIEL.Value
                End With
                dtKABMED.Rows.Add(NeueZeile)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    ' Unlike KABMEK, a failed write here is rethrown after removal, so each
                    ' rejected row shows its own dialog.
                    dtKABMED.Rows.Remove(NeueZeile)
                    Throw
                End Try
            Catch ex As Exception

                'Fehlermeldung
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Mengenermittlung [KABMED]!")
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
                ' After the dialog the remaining KABMED rows are still tried.
                ASK()
            Finally
            End Try

        Next

    End Sub


End Class
