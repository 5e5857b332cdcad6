' Looks up a project's record in KABPRZ by company and project number and derives a folder path
' from it: the BAUAKTE root, the project's BAUAKTE entry from the DATEN field, and optionally
' BAUAKTE_PR.
Partial Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_HOLE_BA(ByVal _pnr As String)

        ' Reset first, so a missing row, an empty BAUAKTE entry or a failed query leaves the path
        ' empty instead of keeping the previous project's value.
        BAUAKTE_PROJEKT = ""

        Dim cmdODBC As New System.Data.Odbc.OdbcCommand
        cmdODBC.Parameters.Clear()
        Try
            cmdODBC.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so parameters must be added in FIRMA, PROJEKT
            ' order.
            cmdODBC.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdODBC.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdODBC.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pnr
            cmdODBC.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdODBC
            dtKABPRZ = New System.Data.DataTable()
            daKABPRZ.Fill(dtKABPRZ)
            Dim _AB As String = ""
            ' Only the first matching row is used.
            If dtKABPRZ.Rows.Count > 0 Then
                _AB = CStr(dtKABPRZ.Rows(0).Item("DATEN"))
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE")).Trim <> "" Then
                    ' Example: entry "Haus1" with BAUAKTE_PR blank gives BAUAKTE\Haus1; with
                    ' BAUAKTE_PR "Plan" it gives BAUAKTE\Haus1\Plan.
                    If GL.GLModule.iBSStr(BAUAKTE_PR).Trim = "" Then
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & GL.GLModule.iBSStr(GL.UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE")).Trim
                    Else
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & GL.GLModule.iBSStr(GL.UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are reported, not rethrown, so callers just see BAUAKTE_PROJEKT still empty.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If cmdODBC IsNot Nothing Then cmdODBC.Dispose()
        End Try
    End Sub

End Class
