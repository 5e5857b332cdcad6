' Saves the current KASTL record from the form fields, then writes a second set of values into the
' same record and mirrors the result in the TLANZ grid. The record is read twice by firm, catalog
' and number through the shared daKASTL adapter and dtKASTL table. The first pass stores
' description, unit, factors, hours, costs, group and sequence. The second pass runs after
' L_SPEICHERN_EKT and L_ANZ and overwrites STD and KOS with tlerg_h and tlerg_e. A failure in
' either write pass reports the error and leaves the method.
Imports GL

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN_TL()

        Dim cmdKASTL As New Odbc.OdbcCommand
        cmdKASTL.Parameters.Clear()
        Try
            cmdKASTL.Connection = cnnPGMKAIBS
            cmdKASTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdKASTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            cmdKASTL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdKASTL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdKASTL.CommandType = CommandType.Text
            daKASTL.SelectCommand = cmdKASTL

            ' A fresh table is created for each read, so if Fill fails the table is empty and the
            ' Rows(0) access below throws into the following catch, which ends the method without
            ' saving.
            dtKASTL = New DataTable()
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        Try
            dtKASTL.Rows(0)("BEZ") = iBSStr(BEZ.Value).Trim

            dtKASTL.Rows(0)("ME") = iBSStr(H_ME.Value).Trim

            dtKASTL.Rows(0)("RAF") = iBSStr(RAF.Value).Trim
            dtKASTL.Rows(0)("FAK") = iBSDec(A_RAF.Text)
            dtKASTL.Rows(0)("RAL") = iBSStr(RAL.Value).Trim
            dtKASTL.Rows(0)("LEI") = iBSDec(A_RAL.Text)

            dtKASTL.Rows(0)("STD") = iBSDec(A_STD.Text)
            dtKASTL.Rows(0)("KOS") = iBSDec(A_KOS.Text)

            ' An empty group text stores an empty group. Otherwise only the text before the first
            ' space is matched against the trimmed KEY cell of every dropdown row; for example,
            ' text "12 Montage" gives "12" and is accepted if any row has KEY "12".
            If iBSStr(DD_GRUPPE.Text).Trim = "" Then
                dtKASTL.Rows(0)("GRUPPE") = ""
            Else
                Dim _DD_GRUPPE() As String = DD_GRUPPE.Text.Split(" "c)
                Dim found As Boolean = False
                For i = 0 To DD_GRUPPE.Rows.Count - 1
                    If iBSStr(DD_GRUPPE.Rows(i).Cells("KEY").Value).Trim = _DD_GRUPPE(0) Then
                        found = True
                    End If
                Next
                ' A match stores the dropdown's Value, not its text. No match stores LetzteGruppe
                ' instead and shows a warning with a single OK button, after which saving goes on.
                If found = True Then
                    dtKASTL.Rows(0)("GRUPPE") = iBSStr(DD_GRUPPE.Value).Trim
                Else
                    dtKASTL.Rows(0)("GRUPPE") = LetzteGruppe
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die TL Gruppe '" & iBSStr(DD_GRUPPE.Value).Trim & "' ist nicht vorhanden!")
                    PutItemID(ASKText, "T1", "Die letzte Gruppe wird wieder aktiviert.")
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                End If
            End If

            dtKASTL.Rows(0)("FOLGE") = iBSStr(FOLGE.Value).Trim
            ' Writes the first-pass changes back through daKASTL before the follow-up steps run.
            daKASTL.Update(dtKASTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            cmdKASTL.Dispose()
            Exit Sub
        End Try

        ' These two calls run only after the first write succeeded; the record is then read again
        ' so the second write starts from the stored state.
        L_SPEICHERN_EKT()

        L_ANZ()

        ' Without clearing, three more parameters would be appended after the first three, and the
        ' positional ? placeholders would bind the old values.
        cmdKASTL.Parameters.Clear()
        Try
            cmdKASTL.Connection = cnnPGMKAIBS
            cmdKASTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdKASTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            cmdKASTL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdKASTL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdKASTL.CommandType = CommandType.Text
            daKASTL.SelectCommand = cmdKASTL

            dtKASTL = New DataTable()
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        Try
            ' The STD and KOS values written from the form in the first pass are replaced here by
            ' tlerg_h and tlerg_e.
            dtKASTL.Rows(0)("STD") = iBSDec(tlerg_h)
            dtKASTL.Rows(0)("KOS") = iBSDec(tlerg_e)
            daKASTL.Update(dtKASTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKASTL Is Nothing Then
                cmdKASTL.Dispose()
            End If
        End Try

        Try
            ' Zero shows as an empty cell. Other hours use four decimals with group separators, so
            ' 1234.5 shows as "1,234.5000" where comma and point are the separators. Errors here,
            ' such as a missing active row, are ignored.
            If iBSDec(dtKASTL.Rows(0)("STD")) = 0 Then
                TLANZ.ActiveRow.Cells("STD").Value = ""
            Else
                TLANZ.ActiveRow.Cells("STD").Value = iBSDec(dtKASTL.Rows(0)("STD")).ToString("###,###,##0.0000")
            End If
        Catch ex As Exception

        End Try

        Try
            If iBSDec(dtKASTL.Rows(0)("KOS")) = 0 Then
                TLANZ.ActiveRow.Cells("KOS").Value = ""
            Else
                ' Costs use two decimals, so 0.5 shows as "0.50".
                TLANZ.ActiveRow.Cells("KOS").Value = iBSDec(dtKASTL.Rows(0)("KOS")).ToString("###,###,##0.00")
            End If
        Catch ex As Exception

        End Try

        Try
            ' Only the first grid row whose trimmed TNR equals H_NUMMER gets the new description
            ' and unit; the loop stops there.
            For Each t1 As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows
                If iBSStr(t1.Cells("TNR").Value).Trim = H_NUMMER.Value Then
                    Try
                        t1.Cells("BEZ").Value = iBSStr(BEZ.Value).Trim
                        t1.Cells("ME_").Value = iBSStr(H_ME.Value).Trim
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        H_NUMMER.Focus()

    End Sub

End Class
