' Copies the rows of three tables, KABMED, KABME4 and KABGOZ, that belong to one source project
' and item into the target project zprojekt under a new item number, keeping the company PR_FIRMA.
' Each method follows the same path. A parameterised SELECT fills a fresh DataTable through the
' class's adapter for that table. Each fetched row is then duplicated with only PROJEKT and OZ
' replaced, and the adapter writes the duplicate back at once. The connection, adapters, tables,
' zprojekt, PR_FIRMA and the ASKText dialog buffer are class state shared with the rest of the
' form.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Controls
Imports GL

Partial Friend Class KABPO113
    Inherits iBSForm


    ''' <summary>
    ''' Copies the KABMED rows of project _qpr, item _qoz to project zprojekt, item _zoz. Nothing is
    ''' written when the read fails or finds no rows.
    ''' </summary>
    Private Sub L_KABMED(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        Dim cmd As New OdbcCommand
        Dim dr As DataRow
        Dim dr_new As DataRow
        Dim i As Integer

        Try

            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the parameters must be added in the
            ' order FIRMA, PROJEKT, OZ. The names given to Add are not matched against the SQL.
            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _qoz

            cmd.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmd

            dtKABMED.Clear()

            ' A new table replaces the old one, so rows left from an earlier call are gone and the
            ' columns come from this SELECT.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed on
            ' this path as well.
            If dtKABMED.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' The stack trace is captured with file and line information and passed with the
            ' exception to GL.Fehlermeldung. The method then returns without copying anything.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' The upper bound is evaluated once, before the first pass, so the copies appended below
        ' are never reached by i and copied again. Example: with 3 fetched rows, i runs from 0 to
        ' 2 while the table grows to 6 rows.
        For i = 0 To dtKABMED.Rows.Count - 1

            dr = dtKABMED.Rows(i)
            dr_new = dtKABMED.NewRow
            ' Every column is copied, FIRMA included, so the copy stays in the same company.
            ' Example: a row with PROJEKT = _qpr and OZ = _qoz becomes PROJEKT = zprojekt and OZ =
            ' _zoz, with all other values unchanged.
            For Each dc As DataColumn In dtKABMED.Columns
                dr_new(dc.ColumnName) = dr(dc.ColumnName)
            Next

            Try
                ' zprojekt is read from the form, not passed in, so the target project must be set
                ' before this call.
                dr_new("PROJEKT") = zprojekt
                dr_new("OZ") = _zoz
                dtKABMED.Rows.Add(dr_new)

                Try
                    ' Each call passes the whole table, but rows saved earlier were accepted by
                    ' the previous Update, so only the newly added row is inserted. A failed
                    ' Update is reported and ends the loop; the message below covers only
                    ' setting the keys or adding the row.
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim fm As New GL.Fehlermeldung(st, ex)
                    Exit For
                End Try

            Catch ex As Exception

                ' After the dialog closes, the loop goes on with the next source row, so a row
                ' that cannot be added is skipped rather than ending the copy.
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
                Call ASK()
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Same copy for KABME4, from project _qpr, item _qoz to zprojekt, item _zoz. A failed read is
    ''' reported, as in the KABMED and KABGOZ copies.
    ''' </summary>
    Private Sub L_KABME4(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        Dim cmd As New OdbcCommand
        Dim dr As DataRow
        Dim dr_new As DataRow
        Dim i As Integer

        Try

            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABME4 WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _qoz

            cmd.CommandType = CommandType.Text
            daKABME4.SelectCommand = cmd

            dtKABME4.Clear()

            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)
            If dtKABME4.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' As in the KABMED copy, the end bound is fixed before the loop. A failed Update ends the
        ' loop, while a failed add only skips that row.
        For i = 0 To dtKABME4.Rows.Count - 1

            dr = dtKABME4.Rows(i)
            dr_new = dtKABME4.NewRow
            For Each dc As DataColumn In dtKABME4.Columns
                dr_new(dc.ColumnName) = dr(dc.ColumnName)
            Next

            Try
                dr_new("PROJEKT") = zprojekt
                dr_new("OZ") = _zoz
                dtKABME4.Rows.Add(dr_new)

                Try
                    ' Rows inserted by earlier passes are not undone here when a later Update
                    ' fails.
                    daKABME4.Update(dtKABME4)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim fm As New GL.Fehlermeldung(st, ex)
                    Exit For
                End Try

            Catch ex As Exception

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
                Call ASK()
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Copies the KABGOZ rows of project _qpr, item _qoz to zprojekt, item _zoz by the same steps
    ''' as L_KABMED. Only the table and the wording of the error message differ.
    ''' </summary>
    Private Sub L_KABGOZ(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        Dim cmd As New OdbcCommand
        Dim dr As DataRow
        Dim dr_new As DataRow
        Dim i As Integer

        Try

            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _qoz

            cmd.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmd

            dtKABGOZ.Clear()

            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' The bound is taken from the fetched rows before any copy is added, so only the source
        ' rows are duplicated.
        For i = 0 To dtKABGOZ.Rows.Count - 1

            dr = dtKABGOZ.Rows(i)
            dr_new = dtKABGOZ.NewRow
            For Each dc As DataColumn In dtKABGOZ.Columns
                dr_new(dc.ColumnName) = dr(dc.ColumnName)
            Next

            Try
                ' The new keys are set before the row is added. A failure here, or in Rows.Add,
                ' leads to the Gewerkezuordnung message below and the next row.
                dr_new("PROJEKT") = zprojekt
                dr_new("OZ") = _zoz
                dtKABGOZ.Rows.Add(dr_new)

                Try
                    daKABGOZ.Update(dtKABGOZ)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim fm As New GL.Fehlermeldung(st, ex)
                    ' Leaving the loop here skips the remaining source rows. Copies already
                    ' written by earlier passes are not undone.
                    Exit For
                End Try

            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Gewerkezuordnung [KABGOZ]!")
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
                ' DollarStatus is reset to 0 right before ASK, as in the other two copies.
                DollarStatus = 0
                Call ASK()
            End Try
        Next

    End Sub

End Class
