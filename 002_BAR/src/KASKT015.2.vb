' Saves the catalog entry on the form back to the KASKAT table. It first checks the type and, for
' type "H", that all four UK fields are filled, and stops with a message box if not. It then loads
' the row by company and number over the shared connection, writes the form values into it and
' commits it through the shared adapter. After a successful save it calls L_ANZ and copies the new
' description into the matching grid row.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Sub L_SPEICHERN()
        ' An empty type shows a single-line message with only an OK button, then returns focus to
        ' the dropdown without saving.
        If DD_TYP.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Katalogtyp eingegeben!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DD_TYP.Focus()
            Exit Sub
        End If

        ' For type "H", a blank value in any of the four UK fields after trimming cancels the
        ' save. The message lists which letter belongs to which field.
        If DD_TYP.Value = "H" And (iBSStr(UK_MA.Value).Trim = "" Or iBSStr(UK_GE.Value).Trim = "" Or iBSStr(UK_LO.Value).Trim = "" Or iBSStr(UK_TL.Value).Trim = "") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Einträge in dem Hauptkatalog '" & iBSStr(H_NUMMER.Value).Trim & "' sind nicht vollständig!")
            PutItemID(ASKText, "T1", "Material= M")
            PutItemID(ASKText, "T2", "Gerät=G")
            PutItemID(ASKText, "T3", "Lohn=L")
            PutItemID(ASKText, "T4", "Stammteilleistungen=T")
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
            Exit Sub
        End If

        Dim befSQL As New Odbc.OdbcCommand
        befSQL.Parameters.Clear()
        Try
            befSQL.Connection = cnnPGMKAIBS
            ' ODBC uses positional "?" placeholders, so the parameters must be added in the same
            ' order as they appear in the query.
            befSQL.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            befSQL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            befSQL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            befSQL.CommandType = CommandType.Text

            daKASKAT.SelectCommand = befSQL
            ' A fresh table is used on each call, so it holds only the row found by this query.
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Fehler As New Fehlermeldung(trace, ex, False, "")
            Exit Sub
        Finally
            befSQL.Dispose()
        End Try

        Try
            ' If no row matched, Rows.Item(0) throws and the handler reports it, so no update is
            ' sent.
            dtKASKAT.Rows.Item(0).Item("BEZ") = iBSStr(BEZ.Value).Trim
            dtKASKAT.Rows.Item(0).Item("TYP") = DD_TYP.Value
            dtKASKAT.Rows.Item(0).Item("UK_MA") = UK_MA.Value
            dtKASKAT.Rows.Item(0).Item("UK_GE") = UK_GE.Value
            dtKASKAT.Rows.Item(0).Item("UK_LO") = UK_LO.Value
            dtKASKAT.Rows.Item(0).Item("UK_TL") = UK_TL.Value
            dtKASKAT.Rows.Item(0).Item("KOM") = KOM.Value
            daKASKAT.Update(dtKASKAT)
        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Fehler As New Fehlermeldung(trace, ex, False, "")
            Exit Sub
        Finally
        End Try

        L_ANZ()

        Dim lRow As UltraWinGrid.UltraGridRow

        ' KNR is trimmed before comparison but H_NUMMER is not. Only the first matching row gets
        ' the new description, then the loop ends.
        For Each lRow In KTANZ.Rows
            If iBSStr(lRow.Cells("KNR").Value).Trim = H_NUMMER.Value Then
                Try
                    lRow.Cells("BEZ").Value = iBSStr(BEZ.Value).Trim

                Catch ex As Exception
                    Exit Try
                End Try
                Exit For
            End If
        Next

        H_NUMMER.Focus()
    End Sub

End Class
