' Restores archived project records into the KABKOA and KABKTR tables, one record string per call.
' Each method reads named fields from the record with GL.UFModule.GetItemID, fills a new row of a
' form-level DataTable, and saves it through the matching data adapter. Firm and project come from
' FA_NEU and, when set, PR_NEU instead of the archived values, and L_MUSTER is called with that
' project key before the row is built. With Projekt_überschreiben set, a row with the same key is
' first deleted over cnnPGMKAIBS, so the insert replaces it. A failed save removes the row from
' the shared table and reports the error through GL.Fehlermeldung.
Imports System.Data.Odbc

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Reorganisation Projekte"

    ''' <summary>
    ''' Builds one KABKOA row from the archived record in _satz and saves it; does nothing when
    ''' kabkoa_fehlt is true or CB_PRO is false.
    ''' </summary>
    Private Sub L_REARCHIV_KABKOA(ByVal _satz As String)

        If kabkoa_fehlt = True Then Exit Sub
        If CB_PRO = False Then Exit Sub

        Try
            Dim myrow As System.Data.DataRow

            ' The archived project number is only the fallback key; the PR_NEU check below may
            ' replace it.
            Dim _Item As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim

            ' An empty PR_NEU keeps the archived project; otherwise every restored row goes under
            ' PR_NEU, so an archived project 4711 with PR_NEU "5000" is stored as project 5000.
            If PR_NEU = "" Then

            Else
                _Item = PR_NEU

            End If

            ' Called with the project key after substitution, so it gets the same key the row is
            ' saved under.
            L_MUSTER(_Item)

            ' The row stays detached until Rows.Add below; the key columns are filled first
            ' because the delete reads GRUPPE and NUMMER back from this row.
            myrow = dtKABKOA.NewRow
            myrow.Item("FIRMA") = FA_NEU
            myrow.Item("PROJEKT") = _Item
            myrow.Item("GRUPPE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GRUPPE")).Trim
            myrow.Item("NUMMER") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NUMMER")).Trim

            ' The delete uses the same four key values the new row gets, so an existing row with
            ' that key is removed before the insert.
            If Projekt_überschreiben = True Then
                Using CMD As New OdbcCommand
                    Try

                        CMD.Connection = cnnPGMKAIBS
                        CMD.Parameters.Clear()

                        ' ODBC binds "?" placeholders by position, not by parameter name, so the
                        ' Add calls must stay in the same order as the WHERE clause.
                        CMD.CommandText = "DELETE KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"

                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = _Item
                        CMD.Parameters.Add("GRUPPE", OdbcType.Char).Value = myrow.Item("GRUPPE")
                        CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = myrow.Item("NUMMER")
                        CMD.CommandType = CommandType.Text
                        ' Any error from the delete is swallowed, and the import goes on to the
                        ' insert regardless.
                        CMD.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                End Using
            End If

            ' If any field below throws outside its own Try, control jumps to the empty catch and
            ' the row is still added with only the columns set so far.
            Try

                myrow.Item("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ")).Trim
                myrow.Item("KBEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KBEZ")).Trim
                myrow.Item("ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ART")).Trim
                myrow.Item("KAART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KAART")).Trim
                myrow.Item("ME") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ME")).Trim

                ' Only the text "True" or "T" counts as set; empty, "F" or anything else is stored
                ' as false through iBSDBBool.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "MIT_FAK")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "MIT_FAK")).Trim = "T" Then
                    myrow.Item("MIT_FAK") = GL.GLModule.iBSDBBool(True)
                Else
                    myrow.Item("MIT_FAK") = GL.GLModule.iBSDBBool(False)
                End If
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "MIT_LEI")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "MIT_LEI")).Trim = "T" Then
                    myrow.Item("MIT_LEI") = GL.GLModule.iBSDBBool(True)
                Else
                    myrow.Item("MIT_LEI") = GL.GLModule.iBSDBBool(False)
                End If

                ' Numeric fields arrive with a decimal point, which is swapped for a comma before
                ' the string goes into the column, so "12.5" becomes "12,5". If the column rejects
                ' the value, the catch stores a fallback instead; ML falls back to 0.
                Try

                    myrow.Item("ML") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ML")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("ML") = "0"

                End Try

                ' The factor columns from ZFAK through WUG_ORG, and AUF_FAK further down, fall
                ' back to 1 rather than 0 when the value cannot be stored.
                Try

                    myrow.Item("ZFAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ZFAK")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("ZFAK") = "1"

                End Try


                Try

                    myrow.Item("BGK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BGK")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("BGK") = "1"

                End Try


                Try

                    myrow.Item("AGK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AGK")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("AGK") = "1"

                End Try


                Try

                    myrow.Item("WUG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "WUG")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("WUG") = "1"

                End Try


                Try

                    myrow.Item("KFAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KFAK")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KFAK") = "1"

                End Try

                Try

                    myrow.Item("KFAK2") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KFAK2")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KFAK2") = "1"

                End Try


                Try

                    myrow.Item("BFAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BFAK")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("BFAK") = "1"

                End Try


                Try

                    myrow.Item("BFAK_K") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BFAK_K")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("BFAK_K") = "1"

                End Try

                Try

                    myrow.Item("ZFAK_ORG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ZFAK_ORG")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("ZFAK_ORG") = "1"

                End Try

                Try

                    myrow.Item("BGK_ORG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BGK_ORG")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("BGK_ORG") = "1"

                End Try

                Try

                    myrow.Item("AGK_ORG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AGK_ORG")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("AGK_ORG") = "1"

                End Try

                Try

                    myrow.Item("WUG_ORG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "WUG_ORG")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("WUG_ORG") = "1"

                End Try

                ' KA_SUM is copied as trimmed text, while the BEBU and UMLAGE columns are
                ' converted with iBSInt.
                myrow.Item("KA_SUM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KA_SUM")).Trim
                myrow.Item("BEBU_SACH") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "BEBU_SACH"))
                myrow.Item("BEBU_ZEILE") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "BEBU_ZEILE"))
                myrow.Item("UMLAGE") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "UMLAGE"))
                myrow.Item("BAS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BAS")).Trim
                myrow.Item("EPAUF") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "EPAUF")).Trim


                ' AUF_FAK follows the factor rule and defaults to 1.
                Try

                    myrow.Item("AUF_FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AUF_FAK")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("AUF_FAK") = "1"

                End Try

                ' The cost columns KOS_D through KOS_IST fall back to 0 when the value cannot be
                ' stored.
                Try

                    myrow.Item("KOS_D") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_D")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_D") = "0"

                End Try

                Try

                    myrow.Item("KOS_I") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_I")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_I") = "0"

                End Try

                Try

                    myrow.Item("KOS_U") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_U")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_U") = "0"

                End Try


                Try

                    myrow.Item("KOS_F") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_F")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_F") = "0"

                End Try

                Try

                    myrow.Item("KOS_V") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_V")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_V") = "0"

                End Try

                Try

                    myrow.Item("KOS_NEP") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_NEP")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_NEP") = "0"

                End Try

                Try

                    myrow.Item("KOS_VA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_VA")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_VA") = "0"

                End Try

                Try

                    myrow.Item("KOS_FA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_FA")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_FA") = "0"

                End Try

                Try

                    myrow.Item("KOS_GS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_GS")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_GS") = "0"

                End Try

                Try

                    myrow.Item("KOS_IST") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS_IST")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("KOS_IST") = "0"

                End Try

                ' The hour columns STUNDEN through STD_IST follow the same rule and default to 0.
                Try

                    myrow.Item("STUNDEN") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STUNDEN")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("STUNDEN") = "0"

                End Try

                Try

                    myrow.Item("STUNDEN_F") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STUNDEN_F")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("STUNDEN_F") = "0"

                End Try

                Try

                    myrow.Item("STD_VA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD_VA")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("STD_VA") = "0"

                End Try

                Try

                    myrow.Item("STD_FA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD_FA")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("STD_FA") = "0"

                End Try

                Try

                    myrow.Item("STD_GS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD_GS")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("STD_GS") = "0"

                End Try

                Try

                    myrow.Item("STD_IST") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD_IST")).Replace(".", ",")

                Catch ex As Exception

                    myrow.Item("STD_IST") = "0"

                End Try

                ' FELD is converted with iBSInt; the other columns down to P05 are copied as
                ' trimmed text.
                myrow.Item("FELD") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "FELD"))
                myrow.Item("FELD_BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FELD_BEZ")).Trim
                myrow.Item("P01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P01")).Trim
                myrow.Item("P02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P02")).Trim
                myrow.Item("P03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P03")).Trim
                myrow.Item("P04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P04")).Trim
                myrow.Item("P05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P05")).Trim

                ' _Item is reused here; the project key was already written to the row, so
                ' overwriting it has no effect on PROJEKT.
                Try

                    _Item = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AEN_DAT"))

                    ' The archived value is read as year in characters 0–3, month in 4–5 and day
                    ' in 6–7, then rebuilt as day/month/year. A value shorter than eight
                    ' characters makes Substring throw, and the column is simply left unset.
                    myrow.Item("AEN_DAT") = _Item.Substring(6, 2) & "/" & _Item.Substring(4, 2) & "/" & _Item.Substring(0, 4)


                Catch ex As Exception


                End Try

                Try

                    _Item = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NR_VON"))

                    ' Same reordering as AEN_DAT, with the same rule that a short value leaves the
                    ' column unset.
                    myrow.Item("NR_VON") = _Item.Substring(6, 2) & "/" & _Item.Substring(4, 2) & "/" & _Item.Substring(0, 4)


                Catch ex As Exception


                End Try

                myrow.Item("AEN_USER") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AEN_USER")).Trim
                myrow.Item("AEN_WAS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AEN_WAS")).Trim
                myrow.Item("NR_ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NR_ART")).Trim
                myrow.Item("NR_KOM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NR_KOM")).Trim
                ' In the record, line breaks in the comment field are stored as "|"; they are
                ' turned back into CR LF here.
                myrow.Item("KOM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOM")).Trim.Replace("|", vbCrLf)
                myrow.Item("U_VERSION") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "U_VERSION")).Trim

            Catch ex As Exception

            End Try

            ' The row is added even when field mapping stopped partway, as long as NewRow and the
            ' key columns succeeded.
            dtKABKOA.Rows.Add(myrow)

            Try
                ' Update writes every pending change in dtKABKOA. Removing the failed row keeps it
                ' from being sent again with the next record's Update.
                daKABKOA.Update(dtKABKOA)
            Catch ex As Exception
                dtKABKOA.Rows.Remove(myrow)
                ' The exception is handed to GL.Fehlermeldung with the current stack trace, and
                ' processing continues with the caller's next record.
                Dim fmU As New GL.Fehlermeldung(New StackTrace(True), ex, False)
            End Try

        Catch ex As Exception

            ' Catches errors outside the inner handlers, such as from L_MUSTER or NewRow. The row
            ' is then never added.
            Dim st As New StackTrace(True)
            Dim fm As GL.Fehlermeldung

            fm = New GL.Fehlermeldung(st, ex, False)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds one KABKTR row from the archived record in _satz and saves it; does nothing when
    ''' kabktr_fehlt is true or CB_PRO is false.
    ''' </summary>
    Private Sub L_REARCHIV_KABKTR(ByVal _satz As String)

        If kabktr_fehlt = True Then Exit Sub
        If CB_PRO = False Then Exit Sub

        ' Lets the UI handle pending window messages before each record is processed.
        Application.DoEvents()
        Try

            Dim myrow As System.Data.DataRow

            Dim _Item As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim

            ' Same project substitution as for KABKOA: a non-empty PR_NEU replaces the archived
            ' project number.
            If PR_NEU = "" Then

            Else
                _Item = PR_NEU

            End If

            ' Called with the substituted key, as in L_REARCHIV_KABKOA.
            L_MUSTER(_Item)

            myrow = dtKABKTR.NewRow
            myrow.Item("FIRMA") = FA_NEU
            myrow.Item("PROJEKT") = _Item
            myrow.Item("NUMMER") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NUMMER")).Trim

            ' This table's key is FIRMA, PROJEKT and NUMMER only, with no GRUPPE, so the delete
            ' matches on those three values in that positional order.
            If Projekt_überschreiben = True Then
                Using CMD As New OdbcCommand
                    Try

                        CMD.Connection = cnnPGMKAIBS
                        CMD.Parameters.Clear()

                        CMD.CommandText = "DELETE KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"

                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = _Item
                        CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = myrow.Item("NUMMER")
                        CMD.CommandType = CommandType.Text
                        ' Delete errors are ignored here too, and the insert is still attempted.
                        CMD.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                End Using
            End If

            ' Unlike L_REARCHIV_KABKOA, there is no inner Try around the field mapping. Any
            ' failure here goes to the outer catch, and the row is never added.
            myrow.Item("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ")).Trim
            ' AG is converted with iBSInt; the other client fields are copied as trimmed text.
            myrow.Item("AG") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "AG"))
            myrow.Item("AG_NAME1") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AG_NAME1")).Trim
            myrow.Item("AG_NAME2") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AG_NAME2")).Trim
            myrow.Item("AG_STR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AG_STR")).Trim
            myrow.Item("AG_LKZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AG_LKZ")).Trim
            myrow.Item("AG_PLZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AG_PLZ")).Trim
            myrow.Item("AG_ORT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AG_ORT")).Trim

            myrow.Item("U_VERSION") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "U_VERSION")).Trim


            ' The row is added to the shared table only after all its columns are filled.
            dtKABKTR.Rows.Add(myrow)

            Try
                ' Saves all pending changes of dtKABKTR; on failure the row is removed so later
                ' calls do not send it again.
                daKABKTR.Update(dtKABKTR)
            Catch ex As Exception
                dtKABKTR.Rows.Remove(myrow)
                Dim fmU As New GL.Fehlermeldung(New StackTrace(True), ex, False)
            End Try

        Catch ex As Exception

            ' Reports errors from L_MUSTER, NewRow or the field mapping; nothing is added to
            ' dtKABKTR in that case.
            Dim st As New StackTrace(True)
            Dim fm As GL.Fehlermeldung

            fm = New GL.Fehlermeldung(st, ex, False)

        Finally

        End Try

    End Sub
#End Region

End Class
