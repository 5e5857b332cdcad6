' Copies the data attached to one item of a source project into the current project. Each L_
' method reads the rows of one table that match the firm in BAR_Global.PR_FIRMA and the source
' project _qpr, and (except KABMEK) the source OZ _qoz, then appends a copy of each row that
' carries the project in ZProjekt and, for the item tables, the OZ _zoz. All methods follow one
' pattern on their own form-level adapter and table pair (daKABPON with dtKABPON and so on) over
' the shared connection cnnPGMKAIBS: the SelectCommand is replaced, the table is refilled, and
' each new row is written by its own Update call before the next one is built. KABTL and KABEKT
' are copied only while tsm_KAL is checked, and KABMEK only while tsm_MAS is checked. Read
' failures are reported through GL.Fehlermeldung and end the method, while failures in building a
' copy show a message through BAR_Subs.ASK and go on with the next row.
Imports System.Data
Imports System.Data.Odbc
Imports iBS
Imports iBS.BAR_Global
Imports iBS.GL.UFModule

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Speicherfunktionen

    Private Sub L_KABPON(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        ' The command is built fresh on each call and disposed in the Finally block, which also
        ' runs on both Exit Sub paths inside the Try.
        Dim GCom As New OdbcCommand

        Try
            GCom.Parameters.Clear()
            GCom.Connection = cnnPGMKAIBS
            GCom.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            ' ODBC placeholders are positional, so parameters must be added in the order of the ?
            ' marks; their names are not matched against the SQL.
            GCom.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            GCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            GCom.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            GCom.CommandType = CommandType.Text
            daKABPON.SelectCommand = GCom
            ' Clear empties the previous table object, which any other holder of that reference
            ' also sees. The field then gets a fresh table whose columns Fill builds from the
            ' result set, so the loop below always works on the current column set of KABPON.
            dtKABPON.Clear()
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
            ' No matching rows means there is nothing to copy, and the method returns without
            ' writing anything.
            If dtKABPON.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If GCom IsNot Nothing Then GCom.Dispose()
        End Try

        ' Kopie is the fetched source row, and Row is the copy built from it.
        Dim Kopie As DataRow
        Dim Row As DataRow

        Dim ii As Integer
        ' The upper bound is evaluated once when the loop starts, so rows appended inside the loop
        ' are not visited. With 3 source rows, ii runs from 0 to 2 and the table ends with 6 rows:
        ' the 3 fetched rows plus their 3 copies.
        For ii = 0 To dtKABPON.Rows.Count - 1
            Kopie = dtKABPON.Rows.Item(ii)
            ' NewRow gives a detached row with this table's columns; it joins the table only at
            ' Rows.Add.
            Row = dtKABPON.NewRow

            For Each K1 As DataColumn In dtKABPON.Columns
                ' Every column is copied by name, FIRMA included, so the copy stays in the same
                ' firm and differs only in the keys set below.
                Row.Item(K1.ColumnName) = Kopie.Item(K1.ColumnName)
            Next

            Try
                ' An exception from these assignments or from Rows.Add goes to the outer Catch,
                ' which shows a message and continues with the next source row.
                Row("PROJEKT") = ZProjekt
                Row("OZ") = _zoz

                ' Rows.Add puts the copy in the Added state, while the fetched rows are Unchanged
                ' after Fill. The Update below therefore sends only this copy, and a successful
                ' Update accepts it so that later passes do not send it again.
                dtKABPON.Rows.Add(Row)

                Try
                    daKABPON.Update(dtKABPON)

                Catch ex As Exception
                    ' A failed insert is reported and ends the loop. Copies saved on earlier
                    ' passes stay in the database, and later source rows are not copied.
                    Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For

                End Try
            Catch ex As Exception
                ' The dialog text is built as key/value items in the shared BAR_Global.ASKText,
                ' which is reset first so that nothing from an earlier message remains. T0 carries
                ' the message, T1 to T5 and B1 to B5 stay empty, B0 is "OK" and BI is "F".
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [KABPON]!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ' There is no Exit For here: after the message the loop carries on with the next
                ' source row, so one bad row does not stop the rest.
                BAR_Subs.ASK()
            Finally
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Performs the same copy as L_KABPON for the table KABPOT, through daKABPOT and dtKABPOT. A
    ''' failed insert likewise ends the loop and keeps the copies already written.
    ''' </summary>
    Private Sub L_KABPOT(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        Dim GCom As New OdbcCommand

        Try
            GCom.Parameters.Clear()
            GCom.Connection = cnnPGMKAIBS
            ' This uses the same firm, project and OZ filter as L_KABPON, with the parameters
            ' added in the order of the ? marks.
            GCom.CommandText = "SELECT * FROM KABPOT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            GCom.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            GCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            GCom.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            GCom.CommandType = CommandType.Text
            daKABPOT.SelectCommand = GCom
            dtKABPOT.Clear()
            dtKABPOT = New DataTable
            daKABPOT.Fill(dtKABPOT)
            If dtKABPOT.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' A failed read is reported and returns, as in L_KABPON.
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If GCom IsNot Nothing Then GCom.Dispose()
        End Try

        Dim Kopie As DataRow
        Dim Row As DataRow

        Dim ii As Integer
        ' As in L_KABPON, the bound is fixed at loop start, so the copies appended below are not
        ' copied again.
        For ii = 0 To dtKABPOT.Rows.Count - 1
            Kopie = dtKABPOT.Rows.Item(ii)
            Row = dtKABPOT.NewRow

            For Each K1 As DataColumn In dtKABPOT.Columns
                Row.Item(K1.ColumnName) = Kopie.Item(K1.ColumnName)
            Next

            Try
                Row("PROJEKT") = ZProjekt
                Row("OZ") = _zoz

                dtKABPOT.Rows.Add(Row)

                Try
                    ' Only the copy added just above is in the Added state, so each call writes
                    ' one row.
                    daKABPOT.Update(dtKABPOT)

                Catch ex As Exception
                    Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For

                End Try
            Catch ex As Exception
                BAR_Global.ASKText = ""
                ' The message names KABPOT, so the user can tell which table failed.
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [KABPOT]!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            Finally
            End Try

        Next
    End Sub

    ''' <summary>
    ''' Performs the same copy as L_KABPON for the table KABPOV, through daKABPOV and dtKABPOV.
    ''' </summary>
    Private Sub L_KABPOV(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        Dim GCom As New OdbcCommand

        Try
            GCom.Parameters.Clear()
            GCom.Connection = cnnPGMKAIBS
            GCom.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            GCom.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            GCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            GCom.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            GCom.CommandType = CommandType.Text
            daKABPOV.SelectCommand = GCom
            dtKABPOV.Clear()
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)
            If dtKABPOV.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' A failed read is reported and returns, as in L_KABPON.
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If GCom IsNot Nothing Then GCom.Dispose()
        End Try

        Dim Kopie As DataRow
        Dim Row As DataRow

        Dim ii As Integer
        For ii = 0 To dtKABPOV.Rows.Count - 1
            Kopie = dtKABPOV.Rows.Item(ii)
            Row = dtKABPOV.NewRow

            For Each K1 As DataColumn In dtKABPOV.Columns
                Row.Item(K1.ColumnName) = Kopie.Item(K1.ColumnName)
            Next

            Try
                Row("PROJEKT") = ZProjekt
                ' Every other column keeps its source value, so only PROJEKT and OZ set the copy
                ' apart from its source.
                Row("OZ") = _zoz

                dtKABPOV.Rows.Add(Row)

                Try
                    daKABPOV.Update(dtKABPOV)

                Catch ex As Exception
                    Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    ' Ends the KABPOV copy at the first failed insert, and the copies saved before
                    ' it stay in the database.
                    Exit For

                End Try
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [KABPOV]!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            Finally
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Copies the KABTL rows of the source item in the same way as L_KABPON, but only while the
    ''' menu item tsm_KAL is checked.
    ''' </summary>
    Private Sub L_KABTL(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        ' With the option off, the method returns before any query, so dtKABTL and daKABTL keep
        ' their previous contents and SelectCommand.
        If tsm_KAL.Checked = False Then
            Exit Sub
        End If

        Dim GCom As New OdbcCommand

        Try
            GCom.Parameters.Clear()
            GCom.Connection = cnnPGMKAIBS
            GCom.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            GCom.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            GCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            GCom.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            GCom.CommandType = CommandType.Text
            daKABTL.SelectCommand = GCom
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If GCom IsNot Nothing Then GCom.Dispose()
        End Try

        Dim Kopie As DataRow
        Dim Row As DataRow

        Dim ii As Integer
        For ii = 0 To dtKABTL.Rows.Count - 1
            Kopie = dtKABTL.Rows.Item(ii)
            Row = dtKABTL.NewRow

            For Each K1 As DataColumn In dtKABTL.Columns
                Row.Item(K1.ColumnName) = Kopie.Item(K1.ColumnName)
            Next

            Try
                Row("PROJEKT") = ZProjekt
                ' The copy keeps the source row's other columns and gets the target project and
                ' OZ.
                Row("OZ") = _zoz

                dtKABTL.Rows.Add(Row)

                Try
                    daKABTL.Update(dtKABTL)

                Catch ex As Exception
                    Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For

                End Try
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [KABTL]!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ' After the message, the loop continues with the next KABTL row.
                BAR_Subs.ASK()
            Finally
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Copies the KABEKT rows of the source item like L_KABTL, under the same tsm_KAL switch; only
    ''' the tables and the message text differ.
    ''' </summary>
    Private Sub L_KABEKT(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        If tsm_KAL.Checked = False Then
            Exit Sub
        End If

        Dim GCom As New OdbcCommand

        Try
            GCom.Parameters.Clear()
            GCom.Connection = cnnPGMKAIBS
            GCom.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            GCom.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            GCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            GCom.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            GCom.CommandType = CommandType.Text
            daKABEKT.SelectCommand = GCom
            dtKABEKT.Clear()
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If GCom IsNot Nothing Then GCom.Dispose()
        End Try

        Dim Kopie As DataRow
        Dim Row As DataRow

        Dim ii As Integer
        For ii = 0 To dtKABEKT.Rows.Count - 1
            Kopie = dtKABEKT.Rows.Item(ii)
            Row = dtKABEKT.NewRow

            For Each K1 As DataColumn In dtKABEKT.Columns
                Row.Item(K1.ColumnName) = Kopie.Item(K1.ColumnName)
            Next

            Try
                Row("PROJEKT") = ZProjekt
                Row("OZ") = _zoz

                dtKABEKT.Rows.Add(Row)

                Try
                    ' This writes only the copy added just before; on failure, the Exit For below
                    ' stops the remaining KABEKT rows.
                    daKABEKT.Update(dtKABEKT)

                Catch ex As Exception
                    Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For

                End Try
            Catch ex As Exception
                BAR_Global.ASKText = ""
                ' The message refers to the Einzelkosten table KABEKT rather than the item tables.
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Einzelkosten [KABEKT]!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            Finally
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Copies the KABMEK rows of the whole source project rather than of one item. It runs only
    ''' while tsm_MAS is checked and filters by firm and project only. It replaces only PROJEKT, so
    ''' each copy keeps its source OZ. A failed insert drops that one copy, and the loop goes on.
    ''' </summary>
    Private Sub L_KABMEK(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        If tsm_MAS.Checked = False Then
            Exit Sub
        End If

        Dim GCom As New OdbcCommand

        Try
            GCom.Parameters.Clear()
            GCom.Connection = cnnPGMKAIBS
            ' There are only two ? marks, so only FIRMA and PROJEKT are added, and neither _zoz
            ' nor _qoz affects this method.
            GCom.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?"
            GCom.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            GCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            GCom.CommandType = CommandType.Text
            daKABMEK.SelectCommand = GCom
            dtKABMEK.Clear()
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            If dtKABMEK.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If GCom IsNot Nothing Then GCom.Dispose()
        End Try

        Dim Kopie As DataRow
        Dim Row As DataRow

        Dim ii As Integer
        ' With 4 source sheets of which 1 insert fails, the database gains 3 rows. dtKABMEK ends
        ' with 7 rows: 4 fetched and 3 copies, since the failed copy is removed.
        For ii = 0 To dtKABMEK.Rows.Count - 1
            Kopie = dtKABMEK.Rows.Item(ii)
            Row = dtKABMEK.NewRow

            For Each K1 As DataColumn In dtKABMEK.Columns
                Row.Item(K1.ColumnName) = Kopie.Item(K1.ColumnName)
            Next

            Try
                ' OZ is not reassigned here, so each sheet keeps the OZ it had in the source
                ' project.
                Row("PROJEKT") = ZProjekt

                dtKABMEK.Rows.Add(Row)

                Try
                    ' A sheet the target already holds (so on each further row copied from the same
                    ' project) fails here: its row is removed, so that the next Update does not
                    ' send it again, and the loop continues with the next sheet. The item tables
                    ' stop at the first failure instead.
                    daKABMEK.Update(dtKABMEK)

                Catch ex As Exception
                    dtKABMEK.Rows.Remove(Row)

                End Try
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Aufmaßblätter [KABMEK]!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ' The message names KABMEK, and the loop continues with the next sheet afterwards.
                BAR_Subs.ASK()
            Finally
            End Try

        Next

    End Sub

End Class
