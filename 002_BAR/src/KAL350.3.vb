' Sums measurement results per position for one sheet and hands each position on for further
' processing. L_BLATT_ME reads the sheet's KABMED rows ordered by OZ, so rows with the same OZ are
' adjacent, and adds up ERG while the OZ stays the same. Each time the OZ changes, and once more
' at the end, it calls L_BLATT_OZ with the running total still in BlattMenge. L_BLATT_OZ loads the
' matching KABPOS row and passes it to KAS113_LSHIFT and L_GR300. If either query returns nothing,
' an information message is shown and that method stops.
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Lokale Subs"

    Private Sub L_BLATT_ME(ByVal _blatt As String)

        ' Menge je Blatt holen
        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? ORDER BY OZ"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _blatt
            cmdDB.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdDB
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            ' An empty sheet must stop here, because the loop below reads Rows(0) without
            ' checking.
            If dtKABMED.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Aufmaß im Blatt '" & _blatt & "' vorhanden!")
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
                PutItemID(ASKText, "BI", "I") ' Information
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

        Catch ex As Exception
            ' A failed query is reported through Fehlermeldung and the method returns, so no
            ' totals are computed.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub calls above.
            cmdDB.Dispose()
        End Try

        start_s5 = ""
        start_t5 = ""

        start_s4 = ""
        start_t4 = ""

        start_s3 = ""
        start_t3 = ""

        start_s2 = ""
        start_t2 = ""

        start_s1 = ""
        start_t1 = ""

        ' BlattMenge holds the running total of the current OZ group.
        BlattMenge = 0

        ' The first row's OZ starts the first group.
        Dim _oz_start As String = iBSStr(dtKABMED.Rows(0).Item("OZ"))

        For i = 0 To dtKABMED.Rows.Count - 1

            If _oz_start = iBSStr(dtKABMED.Rows(i).Item("OZ")) Then
                ' Rows marked "*" or "H" add nothing to the total.
                If iBSStr(dtKABMED.Rows(i).Item("KZ")) = "*" Or iBSStr(dtKABMED.Rows(i).Item("KZ")) = "H" Then
                Else
                    BlattMenge = BlattMenge + iBSDec(dtKABMED.Rows(i).Item("ERG"))
                End If
            Else
                ' The previous group is finished, so it is handed on while BlattMenge still holds
                ' its total. The new group then starts from this row's ERG. Example: rows A/2,
                ' A/3, B/5 give L_BLATT_OZ("A") with 5, and BlattMenge becomes 5 for B.
                L_BLATT_OZ(_oz_start)
                _oz_start = iBSStr(dtKABMED.Rows(i).Item("OZ"))

                If iBSStr(dtKABMED.Rows(i).Item("KZ")) = "*" Or iBSStr(dtKABMED.Rows(i).Item("KZ")) = "H" Then
                    BlattMenge = 0
                Else
                    BlattMenge = iBSDec(dtKABMED.Rows(i).Item("ERG"))
                End If
            End If
        Next
        ' The loop never closes the last group, so it is handed on here.
        L_BLATT_OZ(_oz_start)
    End Sub
    Private Sub L_BLATT_OZ(ByVal _oz As String)

        ' An empty OZ is skipped without a query.
        If _oz = "" Then
            Exit Sub
        End If

        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _oz
            cmdDB.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' A missing position shows a message and skips L_GR300.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Position '" & _oz & "' ist nicht -mehr- vorhanden!")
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
                PutItemID(ASKText, "BI", "I") ' Information
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try

        ' The OZ comes from the fetched KABPOS row, not from the argument.
        KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ' Only the first matching position row is used.
        Dim _row As DataRow = dtKABPOS.Rows(0)

        L_GR300(_row)

    End Sub
#End Region

End Class
