' Copies a cost calculation into the project whose number is in H_NUMMER, either from the company
' template or from another project. L_ANL_KA takes "0" to mean the template: KASKOA header rows
' and KASKOE comment rows, read for KA_FIRMA, become KABKOA and KABKOE rows under PR_FIRMA in
' group "A". The template row numbered "1" also writes planning figures into KABPRZ. Any other
' value is a source project number whose KABKOA and KABKOE rows are duplicated with only PROJEKT
' changed. Each new row is written at once through the form's shared adapters and tables, so a
' failure part way leaves the rows written so far, and errors are shown through Fehlermeldung
' instead of being raised to the caller.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win
Imports iBS.GlobalVar.Projekt
Imports System.Data.Odbc
Imports System.Math
Imports Infragistics
Imports iBS.GlobalVar
Imports iBS
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'KA Verschiebetabelle für Vorlage
    '-------------------------------------------
    'Kalkulation

    'Projekt

    'Kalkulation


    '-----------------------------------------------------------VORLAGE----------------------------------------------------------------
    Private Sub L_ANL_KA(ByVal _vorlage As String)

        ' When iBSInt reads KA_FIRMA as 0, the application's company is used, so the template is
        ' read for the current company unless another one was set.
        If iBSInt(KA_FIRMA) = 0 Then KA_FIRMA = AppVar.FIRMA


        ' The string "0" selects the company template. Any other string is passed unchanged as the
        ' source PROJEKT in the KABKOA and KABKOE queries below.
        If _vorlage = "0" Then


            '------------------------------------------------------------------------Kalkulation------------------------------------------------------------------------

            '----------------------------------------------------------------------Kopfdaten----------------------------------------------------------------------
            Dim cmdKASKOA As New OdbcCommand
            cmdKASKOA.Parameters.Clear()
            Try
                cmdKASKOA.Connection = cnnPGMKAIBS
                ' Sorting by NUMMER makes the header rows get inserted in template order, one per
                ' loop pass.
                cmdKASKOA.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"

                cmdKASKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = KA_FIRMA
                cmdKASKOA.CommandType = CommandType.Text
                daKASKOA.SelectCommand = cmdKASKOA
                dtKASKOA = New DataTable
                dtKASKOA.Clear()
                daKASKOA.Fill(dtKASKOA)


                Dim rowKABKOA As DataRow
                Dim i As Integer

                'Keine Vorlage vorhanden
                If dtKASKOA.Rows.Count = 0 Then
                    ' Without template header rows the method ends here. The comment template is
                    ' then not copied either, and PR_FIRMA keeps whatever value it had.
                    Exit Sub
                Else
                    If iBSInt(PR_FIRMA) = 0 Then PR_FIRMA = AppVar.FIRMA
                    ' The new project's (still empty) cost types give dtKABKOA its columns and
                    ' daKABKOA its insert command, as L_ANZ_PRO does for a project shown.
                    daKABKOA.SelectCommand = New OdbcCommand("SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ?", cnnPGMKAIBS)
                    daKABKOA.SelectCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    daKABKOA.SelectCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = H_NUMMER.Value
                    dtKABKOA = New DataTable
                    daKABKOA.Fill(dtKABKOA)
                    daKABKOA.InsertCommand = New OdbcCommandBuilder(daKABKOA).GetInsertCommand(True)

                    ' Each template row is built, added to dtKABKOA and written at once, so the
                    ' rows inserted so far are already stored if a later one fails.
                    For i = 0 To dtKASKOA.Rows.Count - 1
                        rowKABKOA = dtKABKOA.NewRow
                        rowKABKOA.Item("FIRMA") = PR_FIRMA
                        rowKABKOA.Item("PROJEKT") = H_NUMMER.Value
                        ' Every copied row gets group "A". The template's own columns supply
                        ' everything else except FIRMA and PROJEKT.
                        rowKABKOA.Item("GRUPPE") = "A"
                        rowKABKOA.Item("NUMMER") = iBSStr(dtKASKOA.Rows(i).Item("NUMMER")).Trim
                        rowKABKOA.Item("BEZ") = iBSStr(dtKASKOA.Rows(i).Item("BEZ")).Trim
                        rowKABKOA.Item("KBEZ") = iBSStr(dtKASKOA.Rows(i).Item("KBEZ")).Trim
                        rowKABKOA.Item("BEZ") = iBSStr(dtKASKOA.Rows(i).Item("BEZ")).Trim
                        rowKABKOA.Item("ART") = iBSStr(dtKASKOA.Rows(i).Item("ART")).Trim
                        rowKABKOA.Item("KAART") = iBSStr(dtKASKOA.Rows(i).Item("KAART")).Trim
                        rowKABKOA.Item("ME") = iBSStr(dtKASKOA.Rows(i).Item("ME")).Trim
                        ' On an MSS database MIT_LEI and MIT_FAK are always set to true through
                        ' iBSDBBool. Other database types copy the template value as trimmed text.
                        If AppVar.DBIBS_DBTYP = "MSS" Then
                            rowKABKOA.Item("MIT_LEI") = iBSDBBool(True)
                        Else
                            rowKABKOA.Item("MIT_LEI") = iBSStr(dtKASKOA.Rows(i).Item("MIT_LEI")).Trim
                        End If
                        If AppVar.DBIBS_DBTYP = "MSS" Then
                            rowKABKOA.Item("MIT_FAK") = iBSDBBool(True)
                        Else
                            rowKABKOA.Item("MIT_FAK") = iBSStr(dtKASKOA.Rows(i).Item("MIT_FAK")).Trim
                        End If

                        rowKABKOA.Item("ML") = iBSDec(dtKASKOA.Rows(i).Item("ML"))
                        rowKABKOA.Item("ZFAK") = iBSDec(dtKASKOA.Rows(i).Item("ZFAK"))
                        rowKABKOA.Item("BGK") = iBSDec(dtKASKOA.Rows(i).Item("BGK"))
                        rowKABKOA.Item("AGK") = iBSDec(dtKASKOA.Rows(i).Item("AGK"))
                        rowKABKOA.Item("WUG") = iBSDec(dtKASKOA.Rows(i).Item("WUG"))
                        rowKABKOA.Item("KFAK") = iBSDec(dtKASKOA.Rows(i).Item("KFAK"))
                        rowKABKOA.Item("BFAK") = iBSDec(dtKASKOA.Rows(i).Item("BFAK"))
                        rowKABKOA.Item("BFAK_K") = iBSDec(dtKASKOA.Rows(i).Item("BFAK_K"))
                        rowKABKOA.Item("KA_SUM") = iBSStr(dtKASKOA.Rows(i).Item("KA_SUM")).Trim
                        rowKABKOA.Item("BEBU_SACH") = iBSInt(dtKASKOA.Rows(i).Item("BEBU_SACH"))
                        rowKABKOA.Item("BEBU_ZEILE") = iBSInt(dtKASKOA.Rows(i).Item("BEBU_ZEILE"))
                        rowKABKOA.Item("UMLAGE") = iBSInt(dtKASKOA.Rows(i).Item("UMLAGE"))
                        rowKABKOA.Item("BAS") = iBSStr(dtKASKOA.Rows(i).Item("BAS")).Trim
                        rowKABKOA.Item("EPAUF") = iBSStr(dtKASKOA.Rows(i).Item("EPAUF")).Trim
                        rowKABKOA.Item("AUF_FAK") = iBSDec(dtKASKOA.Rows(i).Item("AUF_FAK"))
                        rowKABKOA.Item("FELD") = iBSInt(dtKASKOA.Rows(i).Item("FELD"))
                        rowKABKOA.Item("FELD_BEZ") = iBSStr(dtKASKOA.Rows(i).Item("FELD_BEZ")).Trim

                        'DB BOOL 
                        If AppVar.DBIBS_DBTYP = "MSS" Then
                            rowKABKOA.Item("P01") = iBSDBBool(False)
                            rowKABKOA.Item("P02") = iBSDBBool(False)
                            rowKABKOA.Item("P03") = iBSDBBool(False)
                            rowKABKOA.Item("P04") = iBSDBBool(False)
                            rowKABKOA.Item("P05") = iBSDBBool(False)
                        Else
                            rowKABKOA.Item("P01") = iBSStr(dtKASKOA.Rows(i).Item("P01")).Trim
                            rowKABKOA.Item("P02") = iBSStr(dtKASKOA.Rows(i).Item("P02")).Trim
                            rowKABKOA.Item("P03") = iBSStr(dtKASKOA.Rows(i).Item("P03")).Trim
                            rowKABKOA.Item("P04") = iBSStr(dtKASKOA.Rows(i).Item("P04")).Trim
                            rowKABKOA.Item("P05") = iBSStr(dtKASKOA.Rows(i).Item("P05")).Trim
                        End If

                        ' On MSS the change date is null. Other database types get the default
                        ' Date value, so the column always holds a value there.
                        If AppVar.DBIBS_DBTYP = "MSS" Then
                            rowKABKOA.Item("AEN_DAT") = DBNull.Value
                        Else
                            rowKABKOA.Item("AEN_DAT") = New Date
                        End If

                        rowKABKOA.Item("KOM") = iBSStr(dtKASKOA.Rows(i).Item("KOM")).Trim

                        ' Any exception while reading or setting BGK_AUS is swallowed. The column
                        ' keeps the new row's default and the copy goes on.
                        Try
                            rowKABKOA.Item("BGK_AUS") = iBSStr(dtKASKOA.Rows(i).Item("BGK_AUS")).Trim
                        Catch ex As Exception

                        End Try

                        ' The change user and change description start empty on every copied row.
                        rowKABKOA.Item("AEN_USER") = ""
                        rowKABKOA.Item("AEN_WAS") = ""

                        dtKABKOA.Rows.Add(rowKABKOA)


                        ' Update sends only rows in the Added state and accepts them after a
                        ' successful write. On the third template row, for example, dtKABKOA holds
                        ' two accepted rows and one added row, so only one INSERT is sent.
                        Try
                            'Kalkulation in Projekt eintragen
                            daKABKOA.Update(dtKABKOA)

                        Catch exp As Exception
                            ' A failed header write is reported and ends the method. Later header
                            ' rows, their planning figures and all comments are then not copied.
                            Dim ex As New Fehlermeldung(New StackTrace, exp)
                            Exit Sub
                        End Try

                        'Planungszahlen Eigenes Feld
                        If iBSStr(dtKASKOA.Rows(i).Item("NUMMER")).Trim = "1" Then
                            ' Only the template row whose NUMMER is "1" carries SK_PRO and LN_PRO
                            ' into the project's KABPRZ planning record.
                            Dim cmdKABPRZ As New OdbcCommand
                            cmdKABPRZ.Parameters.Clear()
                            Try
                                cmdKABPRZ.Connection = cnnPGMKAIBS
                                cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

                                cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = H_NUMMER.Value
                                cmdKABPRZ.CommandType = CommandType.Text

                                daKABPRZ.SelectCommand = cmdKABPRZ
                                dtKABPRZ = New DataTable
                                daKABPRZ.Fill(dtKABPRZ)

                                ' If the project has no KABPRZ row yet, one is inserted with
                                ' PRO_SK and PRO_LN set to "0" in DATEN. This makes sure a row 0
                                ' exists for the step below.
                                If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                                    Dim rowKABPRZ As DataRow
                                    rowKABPRZ = dtKABPRZ.NewRow
                                    Dim daten As String = ""
                                    PutItemID(daten, "PRO_SK", "0")
                                    PutItemID(daten, "PRO_LN", "0")
                                    rowKABPRZ.Item("DATEN") = daten
                                    rowKABPRZ.Item("FIRMA") = PR_FIRMA
                                    rowKABPRZ.Item("PROJEKT") = H_NUMMER.Value
                                    dtKABPRZ.Rows.Add(rowKABPRZ)
                                    daKABPRZ.Update(dtKABPRZ)
                                End If

                                Try
                                    Dim daten As String
                                    daten = dtKABPRZ.Rows(0).Item("DATEN")

                                    Dim rowKABPRZ As DataRow = dtKABPRZ.Rows(0)
                                    ' PutItemID stores the keyed values in the DATEN string, with
                                    ' both fractions scaled by 100. For example, an SK_PRO of 0.15
                                    ' is stored under PRO_SK as 15.
                                    PutItemID(daten, "PRO_SK", iBSDec(dtKASKOA.Rows(i).Item("SK_PRO")) * 100)
                                    PutItemID(daten, "PRO_LN", iBSDec(dtKASKOA.Rows(i).Item("LN_PRO")) * 100)

                                    rowKABPRZ.Item("DATEN") = daten
                                    rowKABPRZ.Item("FIRMA") = PR_FIRMA
                                    rowKABPRZ.Item("PROJEKT") = H_NUMMER.Value
                                    daKABPRZ.Update(dtKABPRZ)
                                Catch ex As Exception
                                    ' A failure while writing the planning figures is only
                                    ' reported. The loop carries on with the next header row.
                                    Dim exp As New Fehlermeldung(New StackTrace, ex)
                                End Try


                            Catch ex As Exception
                                ' Errors while reading KABPRZ are also only reported, and the
                                ' header copy continues.
                                Dim exp As New Fehlermeldung(New StackTrace, ex)
                            Finally
                                cmdKABPRZ.Dispose()
                            End Try
                        End If
                    Next
                End If


            Catch ex As Exception
                Dim exp As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally
                cmdKASKOA.Dispose()
            End Try

            '----------------------------------------------------------------------Kommentardaten----------------------------------------------------------------------
            Dim cmdKASKOE As New OdbcCommand
            cmdKASKOE.Parameters.Clear()
            Try

                'Kommentare
                cmdKASKOE.Connection = cnnPGMKAIBS
                ' The comment template is read for the same KA_FIRMA and in NUMMER order. This
                ' part runs only when the header part did not end the method.
                cmdKASKOE.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? ORDER BY NUMMER ASC"

                cmdKASKOE.Parameters.Add("FIRMA", OdbcType.Int).Value = KA_FIRMA
                cmdKASKOE.CommandType = CommandType.Text
                daKASKOE.SelectCommand = cmdKASKOE
                dtKASKOE = New DataTable
                dtKASKOE.Clear()
                daKASKOE.Fill(dtKASKOE)


                Dim rowKABKOE As DataRow
                Dim i As Integer

                'Keine Vorlage vorhanden
                If dtKASKOE.Rows.Count = 0 Then
                    ' With no comment template the method ends, and the header rows already
                    ' written stay in place.
                    Exit Sub
                Else

                    For i = 0 To dtKASKOE.Rows.Count - 1
                        ' In this branch dtKABKOE and daKABKOE are used as they were set up before
                        ' the call. New rows take that table's columns, and the writes use that
                        ' adapter's insert command.
                        rowKABKOE = dtKABKOE.NewRow
                        rowKABKOE.Item("FIRMA") = PR_FIRMA
                        rowKABKOE.Item("PROJEKT") = H_NUMMER.Value
                        rowKABKOE.Item("GRUPPE") = "A"
                        rowKABKOE.Item("NUMMER") = iBSStr(dtKASKOE.Rows(i).Item("NUMMER")).Trim
                        rowKABKOE.Item("BEBU_ZUF") = iBSInt(dtKASKOE.Rows(i).Item("BEBU_ZUF"))
                        rowKABKOE.Item("BEBU_BGK") = iBSInt(dtKASKOE.Rows(i).Item("BEBU_BGK"))
                        rowKABKOE.Item("BEBU_AGK") = iBSInt(dtKASKOE.Rows(i).Item("BEBU_AGK"))
                        rowKABKOE.Item("BEBU_WUG") = iBSInt(dtKASKOE.Rows(i).Item("BEBU_WUG"))
                        rowKABKOE.Item("KOMMENTAR") = iBSStr(dtKASKOE.Rows(i).Item("KOMMENTAR")).Trim

                        dtKABKOE.Rows.Add(rowKABKOE)


                        ' A failed comment write is reported and ends the method, leaving the
                        ' comments copied so far.
                        Try
                            'Kommentare in Projekt eintragen
                            daKABKOE.Update(dtKABKOE)

                        Catch ex As Exception
                            Dim exp As New Fehlermeldung(New StackTrace, ex)
                            Exit Sub
                        End Try

                    Next
                End If


            Catch ex As Exception
                ' Errors while reading the comment template are reported after the header rows are
                ' already stored. The method then ends normally.
                Dim exp As New Fehlermeldung(New StackTrace, ex)
            Finally
                cmdKASKOE.Dispose()
            End Try




        Else
            '------------------------------------------------------------------------Kalkulation aus Projekt importieren-----------------------------------------------------

            '----------------------------------------------------------------Kopfdaten------------------------------------------------------------
            Dim cmdKABKOA As New OdbcCommand
            Try
                'Kalkulation auslesen
                cmdKABKOA.Parameters.Clear()
                cmdKABKOA.Connection = cnnPGMKAIBS
                ' Here PR_FIRMA is not defaulted. The caller's value selects the source rows, and
                ' it also ends up in the copies through their FIRMA column.
                cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
                cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = _vorlage
                cmdKABKOA.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmdKABKOA
                ' Clear runs on the previous table before it is replaced, so dtKABKOA must already
                ' exist when this branch runs.
                dtKABKOA.Clear()
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                ' The insert command comes from a new command builder over this SELECT *. It
                ' therefore covers every column read from the source project.
                daKABKOA.InsertCommand = New OdbcCommandBuilder(daKABKOA).GetInsertCommand(True)

                'Keine Vorlage vorhanden
                If dtKABKOA.Rows.Count = 0 Then
                    ' A source project without calculation rows ends the method. Nothing is
                    ' copied, comments included.
                    Exit Sub
                End If

            Catch ex As Exception
                Dim exp As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally
                cmdKABKOA.Dispose()
            End Try

            Dim rowOLD As DataRow
            Dim rowNEW As DataRow
            Dim i As Integer

            ' VB evaluates the upper bound of a For loop only once. The rows appended below are
            ' therefore not visited again: four source rows give indices 0 to 3, while the table
            ' grows to eight.
            For i = 0 To dtKABKOA.Rows.Count - 1

                rowOLD = dtKABKOA.Rows(i)
                rowNEW = dtKABKOA.NewRow

                ' Every column is copied as it stands, including GRUPPE, FIRMA and the change
                ' fields. Only PROJEKT is overwritten next.
                For Each col As DataColumn In dtKABKOA.Columns
                    rowNEW.Item(col.ColumnName) = rowOLD.Item(col.ColumnName)
                Next

                Try
                    rowNEW.Item("PROJEKT") = H_NUMMER.Value
                    ' Rows filled from the source project are unchanged, so each Update inserts
                    ' just the row added here.
                    dtKABKOA.Rows.Add(rowNEW)
                    'AUSGABEDATEN AKTUALISIEREN

                    Try
                        ' A failed write is reported and ends the method. The remaining header
                        ' rows and all comments are then not copied.
                        daKABKOA.Update(dtKABKOA)
                    Catch exp As Exception
                        Dim ex As New Fehlermeldung(New StackTrace, exp)
                        Exit Sub
                    End Try


                Catch exp As Exception
                    ' An error while setting PROJEKT or adding the row is reported and ends the
                    ' method, the same as a failed write.
                    Dim ex As New Fehlermeldung(New StackTrace, exp)
                    Exit Sub
                Finally

                End Try
            Next


            '----------------------------------------------------------------Kommentardaten-------------------------------------------------------------
            Dim cmdKABKOE As New OdbcCommand
            Try
                'Kalkulation auslesen
                cmdKABKOE.Parameters.Clear()
                cmdKABKOE.Connection = cnnPGMKAIBS
                cmdKABKOE.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
                cmdKABKOE.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABKOE.Parameters.Add("PROJEKT", OdbcType.Char).Value = _vorlage
                cmdKABKOE.CommandType = CommandType.Text
                daKABKOE.SelectCommand = cmdKABKOE
                dtKABKOE.Clear()
                dtKABKOE = New DataTable
                daKABKOE.Fill(dtKABKOE)
                ' Unlike the header part, the insert command comes from the form's cbKABKOE
                ' builder and not from a new one. It has to match the SELECT that daKABKOE now
                ' uses.
                daKABKOE.InsertCommand = cbKABKOE.GetInsertCommand(True)

                'Keine Vorlage vorhanden
                If dtKABKOE.Rows.Count = 0 Then
                    ' A source project without comments ends the method here, and the copied
                    ' header rows stay.
                    Exit Sub
                End If

            Catch ex As Exception
                Dim exp As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally
                cmdKABKOE.Dispose()
            End Try

            Dim rowOLDe As DataRow
            Dim rowNEWe As DataRow
            Dim ia As Integer

            ' The loop bound is fixed at the source comment count, so appended copies are not
            ' processed again.
            For ia = 0 To dtKABKOE.Rows.Count - 1

                rowOLDe = dtKABKOE.Rows(ia)
                rowNEWe = dtKABKOE.NewRow

                For Each col As DataColumn In dtKABKOE.Columns
                    rowNEWe.Item(col.ColumnName) = rowOLDe.Item(col.ColumnName)
                Next

                Try
                    rowNEWe.Item("PROJEKT") = H_NUMMER.Value
                    dtKABKOE.Rows.Add(rowNEWe)
                    'AUSGABEDATEN AKTUALISIEREN

                    Try
                        ' A failed comment write stops the copying of the remaining comments. It
                        ' shows a message and leaves the header rows in place.
                        daKABKOE.Update(dtKABKOE)
                    Catch exp As Exception
                        Dim ex As New Fehlermeldung(New StackTrace, exp)
                        Exit For
                    End Try


                Catch exp As Exception
                    ' Any other error for a comment row is reported, and the loop moves on to the
                    ' next source comment.
                    Dim ex As New Fehlermeldung(New StackTrace, exp)
                Finally

                End Try

            Next


        End If


    End Sub

End Class
