' Creates a new project's dependent records by copying them from a template project into the
' project numbered H_NUMMER.Value of company PR_FIRMA, over the cnnPGMKAIBS connection. Each
' routine follows the same path. It fills a form-level DataTable through its shared data adapter.
' For each source row it then adds a field-by-field copy whose PROJEKT is the new number and saves
' it at once with the adapter's Update. Every call replaces the table field another method of the
' class may later read, and H_NUMMER must already hold the new number before any routine runs.
' Failures are caught inside the routines and mostly reported through GL.Fehlermeldung.
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies position types into the new project. A _vorlage of "0" takes the company list KASPOA
    ''' for PA_FIRMA and maps it column by column into KABPOA rows written under PR_FIRMA. Any other
    ''' value is a template project number whose KABPOA rows are cloned with only PROJEKT changed.
    ''' </summary>
    Private Sub L_ANL_PA(_vorlage As String)
        Dim cmdSelect As Odbc.OdbcCommand = New Odbc.OdbcCommand

        If _vorlage = "0" Then
            ' The command created above is only used by the template branch, so it is released
            ' here and a Using-scoped command takes its place.
            cmdSelect.Dispose()
            Using cmdSELECT2 As Odbc.OdbcCommand = New Odbc.OdbcCommand
                cmdSELECT2.Parameters.Clear()
                Try
                    cmdSELECT2.Connection = cnnPGMKAIBS
                    cmdSELECT2.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? AND NUMMER > ?  ORDER BY NUMMER ASC"
                    cmdSELECT2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PA_FIRMA
                    ' NUMMER > 0 leaves out list entries numbered zero or below, and ORDER BY
                    ' makes the inserts run in ascending number order.
                    cmdSELECT2.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 0
                    cmdSELECT2.CommandType = CommandType.Text
                    daKASPOA.SelectCommand = cmdSELECT2
                    dtKASPOA = New DataTable
                    dtKASPOA.Clear()
                    daKASPOA.Fill(dtKASPOA)

                    ' With no list entries there is nothing to copy, and the KABPOA adapter and
                    ' table are left untouched.
                    If dtKASPOA.Rows.Count = 0 Then
                        Exit Sub
                    End If
                    ' The new project's (still empty) position types give dtKABPOA its columns and
                    ' daKABPOA its insert command, as L_ANZ_PRO does for a project shown.
                    daKABPOA.SelectCommand = New Odbc.OdbcCommand("SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?", cnnPGMKAIBS)
                    daKABPOA.SelectCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    daKABPOA.SelectCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
                    dtKABPOA = New DataTable
                    daKABPOA.Fill(dtKABPOA)
                    daKABPOA.InsertCommand = New Odbc.OdbcCommandBuilder(daKABPOA).GetInsertCommand(True)

                    For I = 0 To dtKASPOA.Rows.Count - 1
                        Dim r_kabpoa As DataRow

                        r_kabpoa = dtKABPOA.NewRow

                        r_kabpoa.Item("FIRMA") = PR_FIRMA
                        r_kabpoa.Item("PROJEKT") = iBSStr(H_NUMMER.Value).Trim
                        ' Source values are turned into trimmed strings, and the DataRow converts
                        ' them to the target column's type on assignment. A value that doesn't
                        ' convert throws, which ends the whole copy through the outer catch.
                        r_kabpoa.Item("NUMMER") = iBSStr(dtKASPOA.Rows(I)("NUMMER")).Trim
                        r_kabpoa.Item("BEZEICHNUNG") = iBSStr(dtKASPOA.Rows(I)("BEZEICHNUNG")).Trim
                        r_kabpoa.Item("KURZ") = iBSStr(dtKASPOA.Rows(I)("KURZ")).Trim
                        r_kabpoa.Item("DRUCKBEZ") = iBSStr(dtKASPOA.Rows(I)("DRUCKBEZ")).Trim
                        ' On MSS databases, reading or storing DRBEZ_MAS is guarded: if it throws,
                        ' the row gets iBSDBBool(False) instead and the copy goes on. Other
                        ' database types take the value unguarded.
                        If AppVar.DBIBS_DBTYP = "MSS" Then
                            Try
                                r_kabpoa.Item("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(I)("DRBEZ_MAS")).Trim
                            Catch ex As Exception
                                r_kabpoa.Item("DRBEZ_MAS") = iBSDBBool(False)
                            End Try
                        Else
                            r_kabpoa.Item("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(I)("DRBEZ_MAS")).Trim
                        End If
                        r_kabpoa.Item("DRNEP") = iBSStr(dtKASPOA.Rows(I)("DRNEP")).Trim
                        r_kabpoa.Item("DRNEP") = iBSStr(dtKASPOA.Rows(I)("DRNEP")).Trim
                        r_kabpoa.Item("NEP") = iBSStr(dtKASPOA.Rows(I)("NEP")).Trim
                        r_kabpoa.Item("NACHTRAG") = iBSStr(dtKASPOA.Rows(I)("NACHTRAG")).Trim
                        r_kabpoa.Item("ENTFAELLT") = iBSStr(dtKASPOA.Rows(I)("ENTFAELLT")).Trim
                        r_kabpoa.Item("ZULAGE") = iBSStr(dtKASPOA.Rows(I)("ZULAGE")).Trim
                        r_kabpoa.Item("STAFFEL") = iBSStr(dtKASPOA.Rows(I)("STAFFEL")).Trim
                        r_kabpoa.Item("FIKTIV") = iBSStr(dtKASPOA.Rows(I)("FIKTIV")).Trim
                        r_kabpoa.Item("NICHT_UM") = iBSStr(dtKASPOA.Rows(I)("NICHT_UM")).Trim
                        r_kabpoa.Item("NEP_UM") = iBSStr(dtKASPOA.Rows(I)("NEP_UM")).Trim
                        r_kabpoa.Item("VORUMLAGE") = iBSStr(dtKASPOA.Rows(I)("VORUMLAGE")).Trim
                        r_kabpoa.Item("NURTEXT") = iBSStr(dtKASPOA.Rows(I)("NURTEXT")).Trim
                        r_kabpoa.Item("PAUSCHAL") = iBSStr(dtKASPOA.Rows(I)("PAUSCHAL")).Trim
                        r_kabpoa.Item("REGIE") = iBSStr(dtKASPOA.Rows(I)("REGIE")).Trim
                        r_kabpoa.Item("GAEB") = iBSStr(dtKASPOA.Rows(I)("GAEB")).Trim
                        r_kabpoa.Item("ASTRA") = iBSStr(dtKASPOA.Rows(I)("ASTRA")).Trim
                        r_kabpoa.Item("KOMMENTAR") = iBSStr(dtKASPOA.Rows(I)("KOMMENTAR")).Trim

                        dtKABPOA.Rows.Add(r_kabpoa)

                        ' Update sends every row still marked Added. A row whose insert failed
                        ' would stay Added and be sent again, and fail again, with each later
                        ' row's Update. Removing it keeps the following rows' saves independent of
                        ' it.
                        Try
                            daKABPOA.Update(dtKABPOA)
                        Catch ex As Exception
                            dtKABPOA.Rows.Remove(r_kabpoa)
                        End Try
                    Next

                Catch ex As Exception
                    ' Rows saved before the error stay in the database; only the rest are skipped.
                    Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try
            End Using
        Else
            Try
                cmdSelect.Parameters.Clear()
                cmdSelect.Connection = cnnPGMKAIBS
                ' Template rows with NUMMER above 0, in number order.
                cmdSelect.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER > ? ORDER BY NUMMER"
                cmdSelect.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdSelect.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _vorlage
                cmdSelect.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 0
                cmdSelect.CommandType = CommandType.Text
                daKABPOA.SelectCommand = cmdSelect
                dtKABPOA.Clear()
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)
                ' The builder derives the INSERT from the SelectCommand just set, so this must
                ' follow it. True names the parameters after the columns.
                daKABPOA.InsertCommand = New Odbc.OdbcCommandBuilder(daKABPOA).GetInsertCommand(True)
                If dtKABPOA.Rows.Count = 0 Then
                    cmdSelect.Dispose()
                    Exit Sub
                End If

            Catch ex As Exception
                cmdSelect.Dispose()
                Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
            For I = 0 To dtKABPOA.Rows.Count - 1
                Dim r_kabpoa As DataRow
                Dim t_kabpoa As DataRow

                r_kabpoa = dtKABPOA.Rows(I)
                t_kabpoa = dtKABPOA.NewRow

                ' Fill leaves the template rows Unchanged, so Update sends only the new copy.
                ' Every column is carried over and PROJEKT is overwritten afterwards.
                For Each col As DataColumn In dtKABPOA.Columns
                    t_kabpoa.Item(col.ColumnName) = r_kabpoa.Item(col.ColumnName)
                Next

                Try
                    t_kabpoa.Item("PROJEKT") = H_NUMMER.Value
                    dtKABPOA.Rows.Add(t_kabpoa)

                    ' A failed save is reported and stops copying the remaining rows.
                    Try
                        daKABPOA.Update(dtKABPOA)
                    Catch ex As Exception
                        Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        Exit For
                    End Try
                Catch ex As Exception
                    ' If setting the project or adding the row throws, a one-button dialog names
                    ' the position type as already present. The loop then goes on with the next
                    ' row instead of stopping.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Positionsart '" & iBSStr(dtKABPOA.Rows(I)("NUMMER")).Trim & "' ist bereits vorhanden!")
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

                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0

                    ASK()
                Finally
                    cmdSelect.Dispose()
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the template project's KABPRN rows to the new project. Each copy is stamped with
    ''' fresh DAT_ANL, DAT_AEN and DAT_VOR values from ZeitMarke and with AppVar.BENUTZER as
    ''' USER_ANL.
    ''' </summary>
    Private Sub L_ANL_PN(_vorlage As String)
        Dim cmdSelect As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try
            cmdSelect.Parameters.Clear()
            cmdSelect.Connection = cnnPGMKAIBS
            cmdSelect.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmdSelect.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSelect.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _vorlage
            cmdSelect.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmdSelect
            dtKABPRN.Clear()
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)

            If dtKABPRN.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Disposal in Finally also runs on both Exit Sub paths above.
            cmdSelect.Dispose()
        End Try

        For I = 0 To dtKABPRN.Rows.Count - 1
            Dim r_kabprn As DataRow
            Dim t_kabprn As DataRow

            r_kabprn = dtKABPRN.Rows(I)
            t_kabprn = dtKABPRN.NewRow

            For Each col As DataColumn In dtKABPRN.Columns
                t_kabprn.Item(col.ColumnName) = r_kabprn.Item(col.ColumnName)
            Next

            Try
                ' Only these five fields differ from the template row; everything else, NUMMER
                ' included, is kept.
                t_kabprn("PROJEKT") = H_NUMMER.Value
                t_kabprn("DAT_ANL") = ZeitMarke()
                t_kabprn("DAT_AEN") = ZeitMarke()
                t_kabprn("DAT_VOR") = ZeitMarke()
                t_kabprn("USER_ANL") = AppVar.BENUTZER
                dtKABPRN.Rows.Add(t_kabprn)

                ' A failed save is reported and stops copying the remaining notes.
                Try
                    daKABPRN.Update(dtKABPRN)
                Catch ex As Exception
                    Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ' An error while preparing or adding a copy reports and ends the whole routine,
                ' unlike the position-type copy, which shows a dialog and continues.
                Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Copies only the first KABPRZ row of the template project to the new project. If its insert
    ''' fails, the new project's stored rows are reloaded instead. The first of them then gets the
    ''' template's LVM_NOTIZ and VAM_NOTIZ flags set in its DATEN string.
    ''' </summary>
    Private Sub L_ANL_PZ(_vorlage As String)
        Dim cmdSelect As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try
            cmdSelect.Parameters.Clear()
            cmdSelect.Connection = cnnPGMKAIBS
            cmdSelect.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdSelect.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSelect.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _vorlage
            cmdSelect.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdSelect
            dtKABPRZ.Clear()
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdSelect.Dispose()
        End Try

        Dim ist_LV As Boolean = False
        Dim ist_VA As Boolean = False

        ' The flags are read from the item-ID string in DATEN before the copy, because the reload
        ' below replaces dtKABPRZ. Only the exact value "T" counts.
        If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "LVM_NOTIZ")) = "T" Then ist_LV = True
        If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "VAM_NOTIZ")) = "T" Then ist_VA = True

        Dim r_kabprz As DataRow
        Dim t_kabprz As DataRow

        r_kabprz = dtKABPRZ.Rows(0)
        t_kabprz = dtKABPRZ.NewRow

        For Each col As DataColumn In dtKABPRZ.Columns
            t_kabprz.Item(col.ColumnName) = r_kabprz.Item(col.ColumnName)
        Next

        Try
            t_kabprz.Item("PROJEKT") = H_NUMMER.Value
            dtKABPRZ.Rows.Add(t_kabprz)

            Try
                daKABPRZ.Update(dtKABPRZ)
            Catch ex As Exception
                ' Fallback path: the new project's own rows are loaded so the flags can be written
                ' into them.
                Using cmdSELECT2 As Odbc.OdbcCommand = New Odbc.OdbcCommand
                    Try
                        cmdSELECT2.Parameters.Clear()
                        cmdSELECT2.Connection = cnnPGMKAIBS
                        cmdSELECT2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                        cmdSELECT2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdSELECT2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                        cmdSELECT2.CommandType = CommandType.Text
                        daKABPRZ.SelectCommand = cmdSELECT2
                        dtKABPRZ.Clear()
                        dtKABPRZ = New DataTable
                        daKABPRZ.Fill(dtKABPRZ)
                        ' With no stored row for the new project, nothing is merged, and the
                        ' method ends after leaving the Using block.
                        If dtKABPRZ.Rows.Count > 0 Then
                            Try
                                ' Flags are only ever set to "T", never cleared. A template
                                ' without "T" leaves the existing row's value as it was.
                                If ist_LV = True Then
                                    With dtKABPRZ.Rows(0)
                                        Dim tmpDATEN As String = .Item("DATEN")

                                        PutItemID(tmpDATEN, "LVM_NOTIZ", "T")
                                        .Item("DATEN") = tmpDATEN
                                    End With
                                End If

                                If ist_VA = True Then
                                    With dtKABPRZ.Rows(0)
                                        Dim tmpDATEN As String = .Item("DATEN")

                                        PutItemID(tmpDATEN, "VAM_NOTIZ", "T")
                                        .Item("DATEN") = tmpDATEN
                                    End With
                                End If
                                ' Writes the changed DATEN back. A failure here ends the method
                                ' without a report.
                                daKABPRZ.Update(dtKABPRZ)
                            Catch ex3 As Exception
                                Exit Sub
                            Finally

                            End Try
                            Exit Sub
                        End If
                    Catch ex2 As Exception
                        Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    End Try
                End Using
            End Try
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Copies the template project's KABULV rows with VERFAHREN "A" and NUMMER above 8999 to the
    ''' new project. Each row is saved on its own, and copying stops at the first failed save.
    ''' </summary>
    Private Sub L_ANL_BG(_vorlage As String)
        Dim cmdSelect As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try
            cmdSelect.Parameters.Clear()
            cmdSelect.Connection = cnnPGMKAIBS
            cmdSelect.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"
            cmdSelect.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSelect.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _vorlage
            cmdSelect.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
            ' The comparison is strict, so a row numbered 8999 is left out; with whole numbers,
            ' 9000 is the lowest copied.
            cmdSelect.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            cmdSelect.CommandType = CommandType.Text
            daKABULV.SelectCommand = cmdSelect
            dtKABULV.Clear()
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)

            If dtKABULV.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdSelect.Dispose()
        End Try

        ' As in the other copies, the bound is fixed at the start, so the rows added inside the
        ' loop are not copied again.
        For I = 0 To dtKABULV.Rows.Count - 1
            Dim r_kabulv As DataRow
            Dim t_kabulv As DataRow

            r_kabulv = dtKABULV.Rows(I)
            t_kabulv = dtKABULV.NewRow

            For Each col As DataColumn In dtKABULV.Columns
                t_kabulv.Item(col.ColumnName) = r_kabulv.Item(col.ColumnName)
            Next

            Try
                t_kabulv.Item("PROJEKT") = H_NUMMER.Value
                dtKABULV.Rows.Add(t_kabulv)

                ' A failed save is reported and stops copying the remaining rows.
                Try
                    daKABULV.Update(dtKABULV)
                Catch ex As Exception
                    Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ' An error while preparing or adding a copy reports and ends the routine; rows
                ' saved before it remain.
                Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        Next
    End Sub

End Class
