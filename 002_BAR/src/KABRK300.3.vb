' Creates a new KABRKO record by copying the stored template row with NUMMER '0' for the chosen
' type, clearing its customer, text, sum and date fields, and inserting it under the number in
' H_RNR. For type 'R' with anlage_auto set, L_NR_HOCH first reads the KASBKR series row to propose
' the next number without storing it. L_NR_UP raises the stored counter only after the insert has
' gone through. Errors are reported through Fehlermeldung or an ASK dialog filled with PutItemID.
' DollarStatus carries the stop signal from L_NR_HOCH back to L_ANL_RK.
Imports GL


Partial Public Class KABRK300
	Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_ANL_RK()

        SUEIN.Value = ""

        Dim _jahr As Integer = 0
        Dim _bkr_ As Integer = 0

        ' Only type 'R' carries a year and series, which DD_BKR holds as 'year.series', so '24.3'
        ' gives _jahr 24 and _bkr_ 3. A value without a dot throws here, outside any Try. For
        ' other types both stay 0, so the template is looked up under JAHR 0 and BKR 0.
        If DD_TYP.Value = "R" Then

            Dim _values() As String = DD_BKR.Value.split(CType(".", Char))
            _jahr = iBSInt(_values(0))
            _bkr_ = iBSInt(_values(1))

        End If

        kst_vorgabe = 0
        sak_vorgabe = 0

        Dim cmdDB As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try
            cmdDB.Parameters.Clear()

            cmdDB.Connection = cnnPGMKAIBS
            ' The row with NUMMER '0' is the template for this company, type, year and series. All
            ' its column values seed the new record below.
            cmdDB.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
            cmdDB.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
            cmdDB.Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = _jahr
            cmdDB.Parameters.Add("BKR", Odbc.OdbcType.Char).Value = _bkr_
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            cmdDB.CommandType = CommandType.Text
            daKABRKO.SelectCommand = cmdDB

            dtKABRKO = New DataTable

            ' Fill errors are passed on to the outer handler, which reports them and stops. An
            ' empty table leads to the template-creation path below.
            Try
                daKABRKO.Fill(dtKABRKO)
            Catch ex As Exception
                Throw
            End Try
            ' The insert of the new invoice is built now: disposing cmdDB below leaves the
            ' adapter's select without connection and text.
            daKABRKO.InsertCommand = cbKABRKO.GetInsertCommand()

            ' With no template row, L_INI_RK is called and the user is told that the template was
            ' created under number '0'.
            If dtKABRKO.Rows.Count = 0 Then

                L_INI_RK()

                ASKText = ""
                PutItemID(ASKText, "T0", "Der Vorgabesatz wurde unter der Nummer '0' angelegt!")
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
                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

            End If

        Catch ex As Exception
            Dim stack As StackTrace = New StackTrace

            Dim aaa As Fehlermeldung = New Fehlermeldung(stack, ex, False, "")
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try


        Dim hrnr As Long = 0

        ' With anlage_auto set, a type 'R' record gets the next series number. A DollarStatus
        ' below 0 from L_NR_HOCH means no series row or a read error, and creation stops before
        ' anything is inserted.
        If DD_TYP.Value = "R" Then

            If anlage_auto = True Then

                L_NR_HOCH(hrnr, _jahr, _bkr_)
                If DollarStatus < 0 Then Exit Sub

                H_RNR.Value = hrnr

            End If

        Else

            ' For other types the user's entry in H_RNR is taken. If it cannot be converted, the
            ' error is ignored and hrnr stays 0, while the insert below still reads H_RNR.Value
            ' directly.
            Try
                hrnr = H_RNR.Value
            Catch ex As Exception
            End Try

        End If

        ' Übergabedaten sichern

        Dim SWdtRow As DataRow

        ' This runs outside any Try, so dtKABRKO must hold at least one row by this point.
        SWdtRow = dtKABRKO.Rows(0)

        ' Neuen Satz anlegen

        Dim dtRow As DataRow = dtKABRKO.NewRow

        ' Every column is copied from the template, so fields not reset below keep the template's
        ' values.
        For Each dc As DataColumn In dtKABRKO.Columns

            dtRow(dc.ColumnName) = SWdtRow(dc.ColumnName)
        Next

        ' Übergabedaten

        Try

            dtRow("NUMMER") = H_RNR.Value

            dtRow("KZ") = "N"
            dtRow("KD") = 0

            dtRow("AG_ANREDE") = ""
            dtRow("AG_NAME1") = ""
            dtRow("AG_NAME2") = ""
            dtRow("AG_NAME3") = ""
            dtRow("AG_NAME4") = ""
            dtRow("AG_STR") = ""
            dtRow("AG_LKZ") = ""
            dtRow("AG_PLZ") = ""
            dtRow("AG_ORT") = ""

            dtRow("FAKT_E_MAIL") = ""

            dtRow("TEXT_01") = ""
            dtRow("TEXT_02") = ""
            dtRow("TEXT_03") = ""
            dtRow("TEXT_04") = ""
            dtRow("TEXT_05") = ""
            dtRow("TEXT_06") = ""
            dtRow("TEXT_07") = ""
            dtRow("TEXT_08") = ""

            dtRow("RSUMME") = 0
            dtRow("ZSUMME") = 0

            dtRow("BABZUG") = 0
            dtRow("ZB_TEXT") = ""

            ' The invoice date starts as today, and the other three date columns start empty as
            ' DBNull.
            dtRow("RDATUM") = DateTime.Today
            dtRow("ZDATUM") = DBNull.Value
            dtRow("VDATUM") = DBNull.Value

            dtRow("LEMO") = DBNull.Value

            dtRow("PL_ANREDE") = ""

            dtRow("PL_NAME1") = ""
            dtRow("PL_NAME2") = ""
            dtRow("PL_NAME3") = ""
            dtRow("PL_NAME4") = ""
            dtRow("PL_STR") = ""
            dtRow("PL_LKZ") = ""
            dtRow("PL_PLZ") = ""
            dtRow("PL_ORT") = ""

            ' Abweichende Artenzuordnung

            Try
                ' A non-empty P01 on the selected DD_BKR row overrides the template's ART. Any
                ' error here, such as no active row, is ignored and the template value stays.
                If DD_BKR.ActiveRow.Cells("P01").Value <> "" Then

                    dtRow("ART") = DD_BKR.ActiveRow.Cells("P01").Value

                End If
            Catch ex As Exception
            End Try


            ' Übergabedaten

            dtKABRKO.Rows.Add(dtRow)

            Try
                ' Rows from Fill are Unchanged, so Update sends only the one added row through the
                ' insert command built earlier.
                daKABRKO.Update(dtKABRKO)
            Catch ex As Exception

                ' Only type 'R' reports the failure and stops. For other types the error is
                ' swallowed and the list and display are still refreshed. Because L_NR_HOCH does
                ' not reserve its number, an already-used number shows up here as an insert
                ' failure.
                If DD_TYP.Value = "R" Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Anlegen von '" & H_RNR.Value & "'. Eventuell ist die Nummer schon vergeben?")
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

                    Exit Sub

                End If

            End Try

        Catch ex As Exception
            Dim stack As StackTrace = New StackTrace

            Dim aaa As Fehlermeldung = New Fehlermeldung(stack, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The counter is raised only after a successful insert, so a failed insert leaves the
        ' series counter unchanged.
        If DD_TYP.Value = "R" Then
            If anlage_auto = True Then
                L_NR_UP(iBSLng(H_RNR.Value), _jahr, _bkr_)
            End If
        End If

        L_RK_LIST()
        L_ANZ_RK(H_RNR.Value)

        ' The form moves to level 1 and focus goes to KD.
        ebene = 1
        L_SCHALTEN()

        KD.Focus()

    End Sub

    ''' <summary>
    ''' Computes the next number of a series without storing it. The counter is only written by
    ''' L_NR_UP once the invoice exists. Sets DollarStatus to -1 when the series row does not exist or cannot be read.
    ''' </summary>
    Public Sub L_NR_HOCH(ByRef _hrnr As Long, ByRef _jahr As Integer, ByRef _bkr_ As Integer)

        DollarStatus = 0

        Dim cmdDB As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"

            ' The company comes from AppVar.FIRMA, while the KABRKO lookup above uses ALF_FNR.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdDB.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
            cmdDB.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr_

            cmdDB.CommandType = CommandType.Text
            daKASBKR.SelectCommand = cmdDB

            dtKASBKR = New DataTable

            daKASBKR.Fill(dtKASBKR)

            If dtKASBKR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Belegkreis '" & _jahr & "." & _bkr_ & "' ist nicht vorhanden!")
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

                ' -1 is set after ASK, so the caller's DollarStatus < 0 check stops whatever the
                ' dialog leaves in DollarStatus.
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim stack As StackTrace = New StackTrace

            Dim aaa As Fehlermeldung = New Fehlermeldung(stack, ex, False, "")
            DollarStatus = -1
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        ' A zero RNR15 means the series counts in RNR. With RNR 41 the proposal is 42. Otherwise
        ' RNR15 is read as a Long and incremented in the same way.
        If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) = 0 Then
            _hrnr = iBSInt(dtKASBKR.Rows(0).Item("RNR")) + 1
        Else
            _hrnr = iBSLng(dtKASBKR.Rows(0).Item("RNR15")) + 1
        End If

        Dim rnr_von As Integer = iBSInt(dtKASBKR.Rows(0).Item("RNR_VON"))
        Dim rnr_bis As Integer = iBSInt(dtKASBKR.Rows(0).Item("RNR_BIS"))

    End Sub

    ''' <summary>
    ''' Re-reads the series row and writes _hrnr into whichever counter L_NR_HOCH used, RNR15 if
    ''' non-zero, else RNR. If the row is missing, nothing is written and nothing is reported.
    ''' </summary>
    Public Sub L_NR_UP(ByVal _hrnr As Long, ByVal _jahr As Integer, ByVal _bkr_ As Integer)

        Dim cmdDB As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdDB.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
            cmdDB.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr_

            cmdDB.CommandType = CommandType.Text
            daKASBKR.SelectCommand = cmdDB
            ' The counter is written back through the builder's commands.
            cbKASBKR.DataAdapter = daKASBKR

            dtKASBKR = New DataTable

            daKASBKR.Fill(dtKASBKR)

            If dtKASBKR.Rows.Count > 0 Then

                If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) = 0 Then

                    ' The counter never moves backward. With RNR 45 and _hrnr 43 nothing is
                    ' written, while with RNR 42 it becomes 43. An equal value is still written.
                    If iBSInt(dtKASBKR.Rows(0).Item("RNR")) > _hrnr Then Exit Sub

                    dtKASBKR.Rows(0).Item("RNR") = _hrnr

                Else

                    If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) > _hrnr Then Exit Sub

                    dtKASBKR.Rows(0).Item("RNR15") = _hrnr

                End If

                ' BENUTZER is cleared in the same update as the counter.
                dtKASBKR.Rows(0).Item("BENUTZER") = ""

                Try
                    ' A failed write is reported here but not passed on, so L_ANL_RK continues as
                    ' if the counter had been raised.
                    daKASBKR.Update(dtKASBKR)
                Catch ex As Exception
                    Dim stack As StackTrace = New StackTrace

                    Dim aaa As Fehlermeldung = New Fehlermeldung(stack, ex, False, "")
                End Try

            End If

        Catch ex As Exception
            Dim stack As StackTrace = New StackTrace

            Dim aaa As Fehlermeldung = New Fehlermeldung(stack, ex, False, "")
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub

End Class
