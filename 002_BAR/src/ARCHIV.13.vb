' Builds one KABULV row from a text record read through GL.UFModule.GetItemID and writes it to the
' database through daKABULV. It uses form state: the guard flags, the replacement company FA_NEU
' and project PR_NEU, and the Projekt_überschreiben switch. When that switch is set, the row with
' the same key is first deleted over cnnPGMKAIBS, so the insert replaces it. Any failure ends in
' GL.Fehlermeldung rather than reaching the caller.
Imports System.Data.Odbc

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '08.02.2023 Neukalkulation KABULV
    Private Sub L_REARCHIV_KABULV(_satz As String)

        ' Nothing is written when kabulv_fehlt is set or CB_KAL is off.
        If kabulv_fehlt = True Then Exit Sub
        If CB_KAL = False Then Exit Sub
        ' Processes pending window messages so the form stays responsive while records are handled
        ' one by one.
        Application.DoEvents()


        Try

            Dim _Projekt As String = GL.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim
            ' A non-empty PR_NEU replaces the record's project: record PROJEKT "A1" with PR_NEU
            ' "B2" gives "B2" for the row and for the delete key.
            If PR_NEU = "" Then '1311040179 -> Projekt geändert
            Else
                _Projekt = PR_NEU
            End If
            ' L_MUSTER gets the resolved project before the row is built.
            L_MUSTER(_Projekt)

            Dim row As DataRow
            row = dtKABULV.NewRow
            ' The company always comes from FA_NEU, never from the record.
            row.Item("FIRMA") = FA_NEU
            row.Item("PROJEKT") = _Projekt
            row.Item("VERFAHREN") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "VERFAHREN")).Trim
            row.Item("NUMMER") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "NUMMER"))

            If Projekt_überschreiben = True Then
                Using cmd As OdbcCommand = New OdbcCommand
                    ' A failed delete is swallowed, so the insert below still runs; a row left in
                    ' place under the same key can then make the Update fail.
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KABULV WHERE FIRMA = ? AND PROJEKT = ? " _
                        & "AND VERFAHREN = ? AND NUMMER = ?"
                        ' ODBC binds parameters by position, so they must be added in the order of
                        ' the ? marks; the names are not used for matching.
                        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = _Projekt
                        cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = row.Item("VERFAHREN")
                        cmd.Parameters.Add("NUMMER", OdbcType.Int).Value = GL.iBSInt(GL.UFModule.GetItemID(_satz, "NUMMER"))
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                End Using
            Else
            End If

            row.Item("BEZ") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ")).Trim
            row.Item("ART") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "ART")).Trim
            row.Item("KA") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "KA")).Trim
            Try
                ' A point in the record becomes a comma, so "1.5" is stored as "1,5"; any
                ' exception while reading or assigning stores "0" instead.
                row.Item("ANZ") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "ANZ")).Replace(".", ",")
            Catch ex As Exception
                row.Item("ANZ") = "0"
            End Try
            Try
                row.Item("FAK") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "FAK")).Replace(".", ",")
            Catch ex As Exception
                row.Item("FAK") = "0"
            End Try
            Try
                row.Item("PRO") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "PRO")).Replace(".", ",")
            Catch ex As Exception
                row.Item("PRO") = "0"
            End Try
            Try
                row.Item("KOS") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "KOS")).Replace(".", ",")
            Catch ex As Exception
                row.Item("KOS") = "0"
            End Try
            row.Item("ADD01") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD01"))
            row.Item("ADD02") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD02"))
            row.Item("ADD03") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD03"))
            row.Item("ADD04") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD04"))
            row.Item("ADD05") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD05"))
            row.Item("ADD06") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD06"))
            row.Item("ADD07") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD07"))
            row.Item("ADD08") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD08"))
            row.Item("ADD09") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD09"))
            row.Item("ADD10") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "ADD10"))

            row.Item("BASZEI") = GL.iBSInt(GL.UFModule.GetItemID(_satz, "BASZEI"))
            ' Only the texts "True" and "T" count as true; anything else, including an empty
            ' field, stores false.
            If GL.iBSStr(GL.UFModule.GetItemID(_satz, "EPB")).Trim() = "True" Or GL.iBSStr(GL.UFModule.GetItemID(_satz, "EPB")).Trim() = "T" Then
                row.Item("EPB") = GL.iBSDBBool(True)
            Else
                row.Item("EPB") = GL.iBSDBBool(False)
            End If
            If GL.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_H")).Trim() = "True" Or GL.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_H")).Trim() = "T" Then
                row.Item("KZ_H") = GL.iBSDBBool(True)
            Else
                row.Item("KZ_H") = GL.iBSDBBool(False)
            End If
            row.Item("FORMEL") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "FORMEL")).Trim()
            row.Item("SS1") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "SS1")).Trim()
            row.Item("SS2") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "SS2")).Trim()
            row.Item("SS3") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "SS3")).Trim()
            row.Item("SS4") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "SS4")).Trim()

            row.Item("ML_KA") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "ML_KA")).Trim()
            row.Item("UE") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "UE")).Trim()
            ' The record keeps comment lines joined by "|", so "a|b" becomes two lines.
            row.Item("KOM") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "KOM")).Trim().Replace("|", vbNewLine)
            row.Item("U_VERSION") = GL.iBSStr(GL.UFModule.GetItemID(_satz, "U_VERSION")).Trim()

            ' The row now has the Added state, which makes Update issue an insert for it.
            dtKABULV.Rows.Add(row)

            Try
                ' Update sends every pending row in dtKABULV. A row that fails is removed from
                ' dtKABULV and the error is reported.
                daKABULV.Update(dtKABULV)
            Catch ex As Exception
                ' Rejecting an added row takes it out of dtKABULV, so a later Update does not send
                ' it again; the rethrow hands the error to the outer handler.
                row.RejectChanges()
                Throw
            End Try

        Catch ex As Exception
            ' Every error from the steps above ends here and is passed to GL.Fehlermeldung with a
            ' fresh StackTrace, so the caller carries on with the next record.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally

        End Try

    End Sub

End Class
