' Rebuilds archived records from serialized record strings into the KABAUS, KABGOZ and KABBIE
' tables, and checks an address record in GLADRES against a record. Each table routine reads its
' fields from _satz through UFModule.GetItemID, may swap in PR_NEU as the project, and stamps
' FA_NEU as the firm. When Projekt_überschreiben is set, it first deletes any existing row with
' the same key, then adds the new row through its data adapter. The routines share form-level
' state: the skip flags, CB_AUS, the ODBC connections, and DataTables that keep their rows across
' calls. Errors inside a table routine are caught and handed to Fehlermeldung, so the caller never
' receives an exception from them.
Imports GL

Partial Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "ARCHIVIEREN - KABAUS"
    Private Sub L_REARCHIV_KABAUS(ByVal _satz As String)
        ' Both guards must pass: nothing is written when this table is flagged as missing or when
        ' CB_AUS is off.
        If kabaus_fehlt = True Then Exit Sub
        If CB_AUS = False Then Exit Sub

        ' Processes pending window messages before each record, so the form keeps responding while
        ' many records are handled one call at a time.
        System.Windows.Forms.Application.DoEvents()

        Try
            Dim strProjekt As String
            strProjekt = iBSStr(UFModule.GetItemID(_satz, "PROJEKT")).Trim

            ' An empty PR_NEU keeps the record's own project, and any other value moves the record
            ' to that project; the chosen value is also the PROJEKT key used by the delete below.
            If PR_NEU = "" Then
                'wie original
            Else
                'Neu übergeben
                strProjekt = PR_NEU
            End If
            L_MUSTER(strProjekt)

            Dim dRow As DataRow = dtKABAUS.NewRow
            ' FIRMA always comes from FA_NEU and never from the record, so every record is written
            ' under the target firm.
            dRow.Item("FIRMA") = FA_NEU
            dRow.Item("PROJEKT") = strProjekt
            dRow.Item("NUMMER") = iBSStr(UFModule.GetItemID(_satz, "NUMMER")).Trim

            ' The delete uses the same key values as the new row (FIRMA, PROJEKT, NUMMER), so an
            ' overwrite replaces the old row instead of colliding with it; if the delete fails,
            ' the error is swallowed and the insert is still attempted.
            If Projekt_überschreiben = True Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KABAUS WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = strProjekt
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = dRow.Item("NUMMER")
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                End Using
            End If

            ' Multi-line text is stored in the record with | as the line separator, so "A|B"
            ' becomes two lines here.
            dRow.Item("BEZ") = iBSStr(UFModule.GetItemID(_satz, "BEZ")).Trim.Replace("|", vbNewLine)

            Dim Datum As String
            Try
                ' Dates arrive as eight characters ordered year, month, day and are rearranged to
                ' day/month/year, so "12345678" becomes "78/56/1234". A shorter value makes
                ' Substring throw, and the empty catch then leaves the column as NewRow created
                ' it.
                Datum = iBSStr(UFModule.GetItemID(_satz, "DAT_AB"))
                dRow.Item("DAT_AB") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try

            ' GEW_01 to GEW_10 and TEXT get the same trimming and | conversion as BEZ.
            dRow.Item("GEW_01") = iBSStr(UFModule.GetItemID(_satz, "GEW_01")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_02") = iBSStr(UFModule.GetItemID(_satz, "GEW_02")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_03") = iBSStr(UFModule.GetItemID(_satz, "GEW_03")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_04") = iBSStr(UFModule.GetItemID(_satz, "GEW_04")).Trim.Replace("|", vbNewLine)

            dRow.Item("GEW_05") = iBSStr(UFModule.GetItemID(_satz, "GEW_05")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_06") = iBSStr(UFModule.GetItemID(_satz, "GEW_06")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_07") = iBSStr(UFModule.GetItemID(_satz, "GEW_07")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_08") = iBSStr(UFModule.GetItemID(_satz, "GEW_08")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_09") = iBSStr(UFModule.GetItemID(_satz, "GEW_09")).Trim.Replace("|", vbNewLine)
            dRow.Item("GEW_10") = iBSStr(UFModule.GetItemID(_satz, "GEW_10")).Trim.Replace("|", vbNewLine)
            dRow.Item("TEXT") = iBSStr(UFModule.GetItemID(_satz, "TEXT")).Trim.Replace("|", vbNewLine)

            ' Rows collect in the shared table. Update sends only rows still marked as added, so
            ' after a successful call earlier records are not sent again. A row that fails is
            ' taken out of the table again and the error is reported.
            dtKABAUS.Rows.Add(dRow)
            Try
                daKABAUS.Update(dtKABAUS)
                Exit Sub
            Catch ex As Exception
                dtKABAUS.Rows.Remove(dRow)
                Throw
            End Try
        Catch ex As Exception
            ' Any failure above ends here, including an Update error rethrown after its row was
            ' removed, and is passed to Fehlermeldung with the current stack trace.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
        End Try
    End Sub
#End Region

#Region "ARCHIVIEREN - KABGOZ"
    Private Sub L_REARCHIV_KABGOZ(ByVal _satz As String)
        If kabgoz_fehlt = True Then Exit Sub
        If CB_AUS = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try
            Dim strProjekt As String
            strProjekt = iBSStr(UFModule.GetItemID(_satz, "PROJEKT")).Trim

            If PR_NEU = "" Then
                'wie original
            Else
                'Neu übergeben
                strProjekt = PR_NEU
            End If
            L_MUSTER(strProjekt)

            Dim dRow As DataRow = dtKABGOZ.NewRow
            dRow.Item("FIRMA") = FA_NEU
            dRow.Item("PROJEKT") = strProjekt
            ' OZ is not trimmed, unlike GEWERK, so any padding it carries becomes part of the key
            ' used by both the delete and the insert.
            dRow.Item("OZ") = iBSStr(UFModule.GetItemID(_satz, "OZ"))
            dRow.Item("GEWERK") = iBSStr(UFModule.GetItemID(_satz, "GEWERK")).Trim
            dRow.Item("SUB") = iBSInt(UFModule.GetItemID(_satz, "SUB"))

            If Projekt_überschreiben = True Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' This table has a five-column key, and all five values must match those
                        ' just placed in the row for the old row to be removed.
                        cmd.CommandText = "DELETE KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND GEWERK = ? AND SUB = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = strProjekt
                        cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dRow.Item("OZ")
                        cmd.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = dRow.Item("GEWERK")
                        cmd.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = dRow.Item("SUB")
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                End Using
            End If

            Try
                ' Numeric fields turn a dot into a comma before storing, so "12.5" is stored as
                ' "12,5". If the value cannot be stored in the column, the catch writes "0"
                ' instead.
                dRow.Item("EP") = iBSStr(UFModule.GetItemID(_satz, "EP")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("EP") = "0"
            End Try
            Try
                dRow.Item("SUMME") = iBSStr(UFModule.GetItemID(_satz, "SUMME")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("SUMME") = "0"
            End Try
            Try
                dRow.Item("MENGE") = iBSStr(UFModule.GetItemID(_satz, "MENGE")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("MENGE") = "0"
            End Try
            Try
                dRow.Item("NL_P") = iBSStr(UFModule.GetItemID(_satz, "NL_P")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("NL_P") = "0"
            End Try
            Try
                dRow.Item("NL_B") = iBSStr(UFModule.GetItemID(_satz, "NL_B")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("NL_B") = "0"
            End Try

            ' RANG, ANZ_OZ and STATUS have no catch of their own, so an exception here abandons
            ' the whole record through the outer handler.
            dRow.Item("RANG") = iBSInt(UFModule.GetItemID(_satz, "RANG"))
            dRow.Item("ANZ_OZ") = iBSInt(UFModule.GetItemID(_satz, "ANZ_OZ"))
            Try
                dRow.Item("BASIS") = iBSStr(UFModule.GetItemID(_satz, "BASIS")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("BASIS") = "0"
            End Try

            ' The flag is true only for "True" or "T" after trimming; any other value, including
            ' an empty one, stores false.
            If iBSStr(UFModule.GetItemID(_satz, "KZ_NA")).Trim = "True" Or iBSStr(UFModule.GetItemID(_satz, "KZ_NA")).Trim = "T" Then
                dRow.Item("KZ_NA") = iBSDBBool(True)
            Else
                dRow.Item("KZ_NA") = iBSDBBool(False)
            End If

            If iBSStr(UFModule.GetItemID(_satz, "KZ_EU")).Trim = "True" Or iBSStr(UFModule.GetItemID(_satz, "KZ_EU")).Trim = "T" Then
                dRow.Item("KZ_EU") = iBSDBBool(True)
            Else
                dRow.Item("KZ_EU") = iBSDBBool(False)
            End If

            If iBSStr(UFModule.GetItemID(_satz, "KZ_AB")).Trim = "True" Or iBSStr(UFModule.GetItemID(_satz, "KZ_AB")).Trim = "T" Then
                dRow.Item("KZ_AB") = iBSDBBool(True)
            Else
                dRow.Item("KZ_AB") = iBSDBBool(False)
            End If

            dRow.Item("STATUS") = iBSInt(UFModule.GetItemID(_satz, "STATUS"))

            Dim Datum As String
            Try
                ' DAT_AUS and DAT_EIN use the same eight-character reordering, each inside its own
                ' Try, so one bad date does not stop the other from being set.
                Datum = iBSStr(UFModule.GetItemID(_satz, "DAT_AUS"))
                dRow.Item("DAT_AUS") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                Datum = iBSStr(UFModule.GetItemID(_satz, "DAT_EIN"))
                dRow.Item("DAT_EIN") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try

            dRow.Item("KOM") = iBSStr(UFModule.GetItemID(_satz, "KOM")).Trim.Replace("|", vbNewLine)

            ' This follows the same add, update and remove-on-failure sequence as KABAUS, so a
            ' rejected row does not stay behind in dtKABGOZ.
            dtKABGOZ.Rows.Add(dRow)
            Try
                daKABGOZ.Update(dtKABGOZ)
                Exit Sub
            Catch ex As Exception
                dtKABGOZ.Rows.Remove(dRow)
                Throw
            End Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
        End Try
    End Sub
#End Region

#Region "ARCHIVIEREN - KABBIE"
    Private Sub L_REARCHIV_KABBIE(ByVal _satz As String)
        If kabbie_fehlt = True Then Exit Sub
        If CB_AUS = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try
            Dim strProjekt As String
            strProjekt = iBSStr(UFModule.GetItemID(_satz, "PROJEKT")).Trim

            If PR_NEU = "" Then
                'wie original
            Else
                'Neu übergeben
                strProjekt = PR_NEU
            End If
            L_MUSTER(strProjekt)

            Dim dRow As DataRow = dtKABBIE.NewRow
            dRow.Item("FIRMA") = FA_NEU
            dRow.Item("PROJEKT") = strProjekt
            dRow.Item("NUMMER") = iBSStr(UFModule.GetItemID(_satz, "NUMMER")).Trim
            ' BIETER is the fourth key column; the delete below reads it again from the record,
            ' which yields the same integer stored here.
            dRow.Item("BIETER") = iBSInt(UFModule.GetItemID(_satz, "BIETER"))

            If Projekt_überschreiben = True Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KABBIE WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ? AND BIETER = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = strProjekt
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = dRow.Item("NUMMER")
                        cmd.Parameters.Add("BIETER", Odbc.OdbcType.Int).Value = iBSInt(UFModule.GetItemID(_satz, "BIETER"))
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                End Using
            End If

            ' AUSGANG and EINGANG are rearranged from year-month-day to day/month/year as in the
            ' other tables, and a malformed value leaves that column unset.
            Dim Datum As String
            Try
                Datum = iBSStr(UFModule.GetItemID(_satz, "AUSGANG"))
                dRow.Item("AUSGANG") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                Datum = iBSStr(UFModule.GetItemID(_satz, "EINGANG"))
                dRow.Item("EINGANG") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try

            ' B1, B2, P1 and P2 follow the same dot-to-comma rule, with "0" written if a value
            ' cannot be stored.
            Try
                dRow.Item("B1") = iBSStr(UFModule.GetItemID(_satz, "B1")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("B1") = "0"
            End Try
            Try
                dRow.Item("B2") = iBSStr(UFModule.GetItemID(_satz, "B2")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("B2") = "0"
            End Try
            Try
                dRow.Item("P1") = iBSStr(UFModule.GetItemID(_satz, "P1")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("P1") = "0"
            End Try
            Try
                dRow.Item("P2") = iBSStr(UFModule.GetItemID(_satz, "P2")).Replace(".", ",")
            Catch ex As Exception
                dRow.Item("P2") = "0"
            End Try

            dRow.Item("TEXT") = iBSStr(UFModule.GetItemID(_satz, "TEXT")).Trim.Replace("|", vbNewLine)

            ' A failed Update removes this row again before rethrowing, so the next call's Update
            ' does not retry it.
            dtKABBIE.Rows.Add(dRow)
            Try
                daKABBIE.Update(dtKABBIE)
                Exit Sub
            Catch ex As Exception
                dtKABBIE.Rows.Remove(dRow)
                Throw
            End Try
        Catch ex As Exception
            ' Errors from the delete-free path, the date and number handling, or the Update all
            ' end here; the caller continues with its next record.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
        End Try
    End Sub
#End Region

#Region "ARCHIVIEREN"
    ''' <summary>
    ''' Reads an address ident from the record and compares the stored GLADRES names with the
    ''' record's NAME1 and NAME2.
    ''' </summary>
    Private Sub L_REARCHIV_ADR_XXXX(ByVal _satz As String)
        Dim GLADRES_Ident As Int32 = 0
        ' The first eight characters select which prefixed IDENT key to read, and any other prefix
        ' leaves the ident at 0. _satz must be at least eight characters long, because this
        ' Substring lies outside any Try.
        If _satz.Substring(0, 8) = "IBS_ADR1" Then
            GLADRES_Ident = iBSInt(UFModule.GetItemID(_satz, "IBS_ADR1:IDENT"))
        ElseIf _satz.Substring(0, 8) = "IBS_ADR2" Then
            GLADRES_Ident = iBSInt(UFModule.GetItemID(_satz, "IBS_ADR2:IDENT"))
        ElseIf _satz.Substring(0, 8) = "IBS_ADR3" Then
            GLADRES_Ident = iBSInt(UFModule.GetItemID(_satz, "IBS_ADR3:IDENT"))
        End If
        Dim _name1, _name2 As String

        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                cmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = GLADRES_Ident

                cmd.CommandType = Data.CommandType.Text
                ' The table is cleared first, so Rows(0) can only come from this query and not
                ' from a row left by an earlier call.
                dtGLADRES.Clear()
                With daGLADRES
                    .SelectCommand = cmd
                    .Fill(dtGLADRES)
                End With
                ' With no matching row, the name comparison is skipped.
                If dtGLADRES.Rows.Count > 0 Then
                    _name1 = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                    _name2 = iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
                    ' Both names are trimmed on both sides before comparing. And evaluates both
                    ' comparisons, and only a match on both returns early.
                    If _name1 = iBSStr(UFModule.GetItemID(_satz, "NAME1")).Trim _
                        And _name2 = iBSStr(UFModule.GetItemID(_satz, "NAME2")).Trim Then
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                ' Any query or lookup error ends the method without a report, unlike the table
                ' routines above.
                Exit Sub
            End Try
        End Using
    End Sub
#End Region

End Class
