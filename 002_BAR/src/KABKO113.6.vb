' Copies the rows of KABMED, KABME4, KABKTM and KABGOZ that match company PR_FIRMA, a source
' project and a source OZ into the current project ZProjekt under a target OZ, with one routine
' per table. Each routine runs only when its menu item is checked: tsm_MAS for the first three
' tables and tsm_AUS for KABGOZ. Each one refills the form's table field through its adapter,
' appends a column-by-column copy of every loaded row and calls Update after each append. KABMED
' copies also get new ADRESSE values: L_ADR_HOCH reads the highest address already in ZProjekt,
' and L_ADR_PLUS advances it once per copied row. A failed load ends a routine with nothing
' copied, a failed Update stops the copy, and any other error on a row shows a message through
' PutItemID and ASK before the loop moves on.
Imports System.Data.Odbc
Imports GL.GLSub
Imports GL.GLModule
Imports GL.UFModule
Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _qpr and _qoz select the source rows, and the copies go to ZProjekt with OZ set to _zoz.
    ''' L_ADR_HOCH must run before the source query because it replaces dtKABMED and
    ''' daKABMED.SelectCommand with its own query on ZProjekt. The query below replaces both again,
    ''' so only X survives from that call.
    ''' </summary>
    Private Sub L_KABMED(_zoz As String, _qpr As String, _qoz As String)

        ' When tsm_MAS is unchecked, the method returns before touching dtKABMED or the database.
        If Not tsm_MAS.Checked = True Then Exit Sub

        ' X holds the last address handed out. It stays empty if L_ADR_HOCH fails, and L_ADR_PLUS
        ' then throws on Substring for every row, which the per-row Catch reports.
        Dim X As String : X = ""

        L_ADR_HOCH(X)

        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABMED" &
                                " WHERE FIRMA = ?" &
                                " AND PROJEKT = ?" &
                                " AND OZ = ?"
            ' ODBC binds the ? placeholders by position, so parameters must be added in the order
            ' FIRMA, PROJEKT, OZ to match the query text.
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            cmdDB.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdDB
            ' The fresh DataTable gets its columns from Fill, so the copy loop works on whatever
            ' columns the query returns.
            dtKABMED.Clear()
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' With no matching source rows there is nothing to copy, and no addresses are used up.
            If dtKABMED.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' A failed load is reported and the method ends before any copy is made.
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' The loop bound is evaluated once, when the loop starts, so rows appended inside it are
        ' not visited. With 3 source rows the loop runs for indexes 0 to 2, and the table ends
        ' with 6 rows.
        For I1 As Integer = 0 To dtKABMED.Rows.Count - 1
            Dim drKABMED As DataRow = dtKABMED.Rows(I1)
            Dim drNEU As DataRow = dtKABMED.NewRow
            ' Every column is copied by name, so all values carry over unchanged except the three
            ' overwritten below.
            For Each dc As DataColumn In dtKABMED.Columns
                drNEU(dc.ColumnName) = drKABMED(dc.ColumnName)
            Next
            Try

                ' The target project is ZProjekt, not the source project _qpr.
                drNEU.Item("PROJEKT") = ZProjekt
                drNEU.Item("OZ") = _zoz
                ' The address is advanced before it is assigned, so the highest address already in
                ' ZProjekt is never reused. Starting from 0007C0, the first copy gets 0007D0 and
                ' the second gets 0007E0.
                L_ADR_PLUS(X)
                drNEU.Item("ADRESSE") = X
                ' The added row has state Added while the loaded rows are Unchanged, which is why
                ' Update sends only this row.
                dtKABMED.Rows.Add(drNEU)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    ' A failed insert is reported and ends the copy; rows inserted before it
                    ' remain.
                    Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit For
                End Try

            Catch ex As Exception
                ' Any exception while preparing or adding the row, including one from L_ADR_PLUS,
                ' shows a message with a single button, and the loop continues with the next
                ' source row.
                ASKText = ""
                ' T0 carries the message text and B0 the only button caption; the remaining T and
                ' B slots are set empty.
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
                ASK()
            Finally
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Returns through _adr the highest ADRESSE already stored for PR_FIRMA and ZProjekt, or 0001A0
    ''' when that project has none. Sorting the text column in descending order follows numeric
    ''' order because L_ADR_PLUS writes four zero-padded digits and then a letter, so 0012A0 sorts
    ''' above 0009Z0.
    ''' </summary>
    Sub L_ADR_HOCH(ByRef _adr As String)

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABMED" &
                                " WHERE FIRMA = ?" &
                                " AND PROJEKT = ?" &
                                " ORDER BY ADRESSE DESC"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            ' Addresses are counted in the target project ZProjekt, not in the project being
            ' copied from.
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = ZProjekt
            cmdDB.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdDB
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' Starting from 0001A0, the first copied row receives 0001B0 after L_ADR_PLUS.
            If dtKABMED.Rows.Count = 0 Then
                _adr = "0001A0"
            Else
                ' Trim removes surrounding blanks so that the Substring offsets in L_ADR_PLUS
                ' begin at the first digit.
                _adr = iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
            End If
        Catch ex As Exception
            ' Failures here are not reported, and _adr keeps the value the caller passed in.
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Treats _adr as four digits, a letter and a trailing character, and moves it to the next
    ''' address. The letter steps from A to Z, and after Z the number goes up by one and the letter
    ''' restarts at A, so 0004Z0 becomes 0005A0. Input shorter than five characters makes Substring
    ''' throw to the caller.
    ''' </summary>
    Sub L_ADR_PLUS(ByRef _adr As String)

        Dim NR As Integer = iBSInt(_adr.Substring(0, 4))
        Dim BU As String = iBSStr(_adr.Substring(4, 1)).Trim
        ' Only upper-case A to Z are handled. Any other character falls through to the empty Else
        ' and is kept, so the address is rebuilt with the same letter and the same number.
        If BU = "Z" Then
            NR = NR + 1
            BU = "A"
        ElseIf BU = "A" Then
            BU = "B"
        ElseIf BU = "B" Then
            BU = "C"
        ElseIf BU = "C" Then
            BU = "D"
        ElseIf BU = "D" Then
            BU = "E"
        ElseIf BU = "E" Then
            BU = "F"
        ElseIf BU = "F" Then
            BU = "G"
        ElseIf BU = "G" Then
            BU = "H"
        ElseIf BU = "H" Then
            BU = "I"
        ElseIf BU = "I" Then
            BU = "J"
        ElseIf BU = "I" Then
            BU = "J"
        ElseIf BU = "J" Then
            BU = "K"
        ElseIf BU = "K" Then
            BU = "L"
        ElseIf BU = "L" Then
            BU = "M"
        ElseIf BU = "M" Then
            BU = "N"
        ElseIf BU = "N" Then
            BU = "O"
        ElseIf BU = "O" Then
            BU = "P"
        ElseIf BU = "P" Then
            BU = "Q"
        ElseIf BU = "Q" Then
            BU = "R"
        ElseIf BU = "R" Then
            BU = "S"
        ElseIf BU = "S" Then
            BU = "T"
        ElseIf BU = "T" Then
            BU = "U"
        ElseIf BU = "U" Then
            BU = "V"
        ElseIf BU = "V" Then
            BU = "W"
        ElseIf BU = "W" Then
            BU = "X"
        ElseIf BU = "X" Then
            BU = "Y"
        ElseIf BU = "Y" Then
            BU = "Z"
        Else
        End If
        ' The result always ends in 0, whatever the sixth input character was, and the number is
        ' padded to at least four digits. From 9999Z0 the result is 10000A0, seven characters
        ' long.
        _adr = NR.ToString("0000") & BU & "0"

    End Sub
    ''' <summary>
    ''' Copies KABME4 rows the same way L_KABMED copies KABMED rows, also gated on tsm_MAS. No
    ''' address is renumbered; apart from PROJEKT and OZ, every column keeps the source row's value.
    ''' </summary>
    Private Sub L_KABME4(_zoz As String, _qpr As String, _qoz As String)

        If Not tsm_MAS.Checked = True Then Exit Sub

        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABME4" &
                                " WHERE FIRMA = ?" &
                                " AND PROJEKT = ?" &
                                " AND OZ = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            cmdDB.CommandType = CommandType.Text
            ' The adapter takes this source query, replacing whatever SelectCommand it held
            ' before.
            daKABME4.SelectCommand = cmdDB
            dtKABME4.Clear()
            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)
            If dtKABME4.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' The bound is fixed when the loop starts, so rows appended inside it are not copied
        ' again.
        For I1 As Integer = 0 To dtKABME4.Rows.Count - 1
            Dim drKABME4 As DataRow = dtKABME4.Rows(I1)
            Dim drNEU As DataRow = dtKABME4.NewRow
            For Each dc As DataColumn In dtKABME4.Columns
                drNEU(dc.ColumnName) = drKABME4(dc.ColumnName)
            Next
            Try

                drNEU.Item("PROJEKT") = ZProjekt
                drNEU.Item("OZ") = _zoz
                dtKABME4.Rows.Add(drNEU)
                Try
                    ' As with KABMED, each call inserts only the newly added row, and a failure
                    ' is reported and stops the copy.
                    daKABME4.Update(dtKABME4)
                Catch ex As Exception
                    Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit For
                End Try

            Catch ex As Exception
                ' Same message layout as in L_KABMED, naming KABME4; the loop then moves on to the
                ' next source row.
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
    ''' <summary>
    ''' Copies KABKTM rows for the source project and OZ into ZProjekt under _zoz, gated on tsm_MAS
    ''' like KABMED and KABME4, with only PROJEKT and OZ changed.
    ''' </summary>
    Private Sub L_KABKTM(_zoz As String, _qpr As String, _qoz As String)

        If Not tsm_MAS.Checked = True Then Exit Sub

        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABKTM" &
                                " WHERE FIRMA = ?" &
                                " AND PROJEKT = ?" &
                                " AND OZ = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            cmdDB.CommandType = CommandType.Text
            daKABKTM.SelectCommand = cmdDB
            dtKABKTM.Clear()
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)
            If dtKABKTM.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' The bound is read once, so the copies appended here are never copied again in the same
        ' call.
        For I1 As Integer = 0 To dtKABKTM.Rows.Count - 1
            Dim drKABKTM As DataRow = dtKABKTM.Rows(I1)
            Dim drNEU As DataRow = dtKABKTM.NewRow
            For Each dc As DataColumn In dtKABKTM.Columns
                drNEU(dc.ColumnName) = drKABKTM(dc.ColumnName)
            Next
            Try

                drNEU.Item("PROJEKT") = ZProjekt
                drNEU.Item("OZ") = _zoz
                dtKABKTM.Rows.Add(drNEU)
                Try
                    ' A failed Update leaves the new row in dtKABKTM with state Added and ends the
                    ' loop.
                    daKABKTM.Update(dtKABKTM)
                Catch ex As Exception
                    Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit For
                End Try

            Catch ex As Exception
                ' Errors before Update, such as adding the row to the table, are shown here, and
                ' the next source row is still tried.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Mengenermittlung [KABKTM]!")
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
    ''' Gated on tsm_AUS rather than tsm_MAS, so this copy runs or is skipped independently of the
    ''' other three tables.
    ''' </summary>
    Private Sub L_KABGOZ(_zoz As String, _qpr As String, _qoz As String)

        If Not tsm_AUS.Checked = True Then Exit Sub

        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABGOZ" &
                                " WHERE FIRMA = ?" &
                                " AND PROJEKT = ?" &
                                " AND OZ = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            cmdDB.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmdDB
            dtKABGOZ.Clear()
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' As in the other routines, the loop covers only the rows loaded before it started.
        For I1 As Integer = 0 To dtKABGOZ.Rows.Count - 1
            Dim drKABGOZ As DataRow = dtKABGOZ.Rows(I1)
            Dim drNEU As DataRow = dtKABGOZ.NewRow
            For Each dc As DataColumn In dtKABGOZ.Columns
                drNEU(dc.ColumnName) = drKABGOZ(dc.ColumnName)
            Next
            Try
                drNEU.Item("PROJEKT") = ZProjekt
                drNEU.Item("OZ") = _zoz
                dtKABGOZ.Rows.Add(drNEU)
                Try
                    ' Only the newly added row is pending, so each Update inserts one copy; the
                    ' first failure ends the loop.
                    daKABGOZ.Update(dtKABGOZ)
                Catch ex As Exception
                    Dim objError As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit For
                End Try
            Catch ex As Exception
                ' The message text here names the assignment table KABGOZ; the button and slot
                ' layout matches the other routines.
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
                DollarStatus = 0
                ASK()
            Finally
            End Try
        Next

    End Sub

End Class
