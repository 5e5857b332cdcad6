' Saves the device record being edited on the form back to KASGER. It reloads the row for the
' current company, catalogue and number, copies the input controls into it, checks the device
' group against the group dropdown, lets L_RECHNEN supply the two cost totals, and writes the row
' back through daKASGER. If the material or labour number now differs from MA_GRU_ORG or
' LO_GRU_ORG, it counts the other rows still carrying the old value, asks through ASK, and can
' rewrite them all with one UPDATE. It ends by reloading the GEANZ grid through L_ANZ and putting
' the new description into the matching grid row. dtKASGER and cmdSql are shared by all these
' steps, so each step reloads the table before it uses it.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KASGE022
    Inherits iBSForm '(3)VS.ENTW.iBS.iBSForm (3)System.Windows.Forms.Form

    ''' <summary>
    ''' Only updates an existing record: nothing here inserts a row, so the company, catalogue and
    ''' number must already identify one KASGER row.
    ''' </summary>
    Sub L_SPEICHERN()
        Dim cmdSql As New OdbcCommand
        cmdSql.Parameters.Clear()
        Try
            cmdSql.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the parameters must be added in the same
            ' order as the markers; their names play no part in binding.
            cmdSql.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdSql.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GE_FIRMA
            cmdSql.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            cmdSql.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            cmdSql.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmdSql
            ' A fresh table is used for every load, so its columns come from this SELECT and no
            ' rows are left over from an earlier load.
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)
        Catch ex As Exception
            ' Reporting the error does not stop the method; the write block below then works with
            ' whatever dtKASGER holds.
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            cmdSql.Dispose()
        End Try

        ' Every assignment targets Rows(0). If the SELECT found no row, the first assignment
        ' throws, and the handler at the end reports it and leaves with Exit Sub, so the cascades
        ' and the grid refresh are skipped.
        Try
            ' Text inputs are stored trimmed, and numeric inputs go through GL.iBSDec or GL.iBSInt
            ' before they are stored in the row.
            dtKASGER.Rows(0).Item("BEZ") = GL.iBSStr(BEZ.Value).Trim
            dtKASGER.Rows(0).Item("ME") = GL.iBSStr(H_ME.Value).Trim
            dtKASGER.Rows(0).Item("LO_STD") = GL.iBSDec(LO_STD.Value)
            dtKASGER.Rows(0).Item("LO_KA") = GL.iBSStr(DD_KA_LO.Value).Trim
            dtKASGER.Rows(0).Item("LO_KAT") = GL.iBSStr(DD_KT_LO.Value).Trim
            dtKASGER.Rows(0).Item("LO_GRU") = GL.iBSStr(LO_GRU.Value).Trim

            dtKASGER.Rows(0).Item("MA") = GL.iBSDec(MA_EP.Value)
            dtKASGER.Rows(0).Item("MA_KA") = GL.iBSStr(DD_KA_MA.Value).Trim
            dtKASGER.Rows(0).Item("MA_KAT") = GL.iBSStr(DD_KT_MA.Value).Trim
            dtKASGER.Rows(0).Item("MA_GRU") = GL.iBSStr(MA_GRU.Value).Trim

            dtKASGER.Rows(0).Item("AFA") = GL.iBSDec(AFA.Value)
            dtKASGER.Rows(0).Item("KA_AFA") = GL.iBSStr(DD_KA_AFA.Value).Trim
            dtKASGER.Rows(0).Item("FAKTOR_AFA") = GL.iBSDec(FAKTOR_AFA.Value)

            dtKASGER.Rows(0).Item("ZINS") = GL.iBSDec(ZINS.Value)
            dtKASGER.Rows(0).Item("KA_ZINS") = GL.iBSStr(DD_KA_ZINS.Value).Trim
            dtKASGER.Rows(0).Item("FAKTOR_ZINS") = GL.iBSDec(FAKTOR_ZINS.Value)

            dtKASGER.Rows(0).Item("STEUER") = GL.iBSDec(STEUER.Value)
            dtKASGER.Rows(0).Item("KA_STEUER") = GL.iBSStr(DD_KA_STEUER.Value).Trim
            dtKASGER.Rows(0).Item("FAKTOR_STEUER") = GL.iBSDec(FAKTOR_STEUER.Value)

            dtKASGER.Rows(0).Item("VERSI") = GL.iBSDec(VERSI.Value)
            dtKASGER.Rows(0).Item("KA_VERSI") = GL.iBSStr(DD_KA_VERSI.Value).Trim
            dtKASGER.Rows(0).Item("FAKTOR_VERSI") = GL.iBSDec(FAKTOR_VERSI.Value)

            dtKASGER.Rows(0).Item("REP") = GL.iBSDec(REP.Value)
            dtKASGER.Rows(0).Item("KA_REP") = GL.iBSStr(DD_KA_REP.Value).Trim
            dtKASGER.Rows(0).Item("FAKTOR_REP") = GL.iBSDec(FAKTOR_REP.Value)

            dtKASGER.Rows(0).Item("REIFEN") = GL.iBSDec(REIFEN.Value)
            dtKASGER.Rows(0).Item("KA_REIFEN") = GL.iBSStr(DD_KA_REIFEN.Value).Trim
            dtKASGER.Rows(0).Item("FAKTOR_REIFEN") = GL.iBSDec(FAKTOR_REIFEN.Value)

            dtKASGER.Rows(0).Item("ANSCHAFFUNG") = GL.iBSDec(ANSCHAFFUNG.Value)
            dtKASGER.Rows(0).Item("AJAHR") = GL.iBSInt(AJAHR.Value)
            dtKASGER.Rows(0).Item("STD_MON") = GL.iBSInt(STD_MON.Value)

            Try
                ' BGL is first stored as trimmed text; if the column rejects that value, the inner
                ' catch stores it again as an integer instead.
                dtKASGER.Rows(0).Item("BGL") = GL.iBSStr(BGL.Value).Trim
            Catch ex As Exception
                dtKASGER.Rows(0).Item("BGL") = GL.iBSInt(BGL.Value)
            End Try

            dtKASGER.Rows(0).Item("GEWICHT") = GL.iBSDec(GEWICHT.Value)

            dtKASGER.Rows(0).Item("STD_REIFEN") = GL.iBSInt(STD_REIFEN.Value)
            dtKASGER.Rows(0).Item("SAKO") = GL.iBSInt(SAKO.Value)
            dtKASGER.Rows(0).Item("LSTG") = GL.iBSInt(LSTG.Value)
            dtKASGER.Rows(0).Item("VERBRAUCH") = GL.iBSDec(VERBRAUCH.Value)
            dtKASGER.Rows(0).Item("SCHMIFA") = GL.iBSDec(SCHMIFA.Value)

            'REGEL!
            If GL.iBSStr(DD_GRUPPE.Text).Trim = "" Then
                ' An empty or blank dropdown text clears the group rather than failing the check.
                dtKASGER.Rows(0).Item("GRUPPE") = ""
            Else
                ' Only the text before the first space is compared. For example, "12 Bagger" gives
                ' "12", which must equal a trimmed KEY cell of some dropdown row.
                Dim STRING_ARR() As String = DD_GRUPPE.Text.Split(" "c)
                Dim vorhanden As Boolean = False
                ' The loop does not stop at a match; it only records whether any row's KEY
                ' matched.
                For i As Integer = 0 To DD_GRUPPE.Rows.Count - 1
                    If GL.iBSStr(DD_GRUPPE.Rows(i).Cells("KEY").Value).Trim = STRING_ARR(0) Then
                        vorhanden = True
                    End If
                Next
                If vorhanden = True Then
                    dtKASGER.Rows(0).Item("GRUPPE") = GL.iBSStr(DD_GRUPPE.Value).Trim
                Else
                    ' An unknown group is not saved. The previous group LetzteGruppe is put back,
                    ' a warning is shown, and the save goes on with the other fields.
                    dtKASGER.Rows(0).Item("GRUPPE") = LetzteGruppe
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Gerätegruppe '" & GL.iBSStr(DD_GRUPPE.Value).Trim & "' ist nicht vorhanden!")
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
                    ' DollarStatus is reset before each ASK, so only the answer to this dialog is
                    ' read afterwards.
                    DollarStatus = 0

                    ASK()
                End If
            End If


            ' L_RECHNEN runs after all inputs are in the row and before KOSTEN_L and KOSTEN_V are
            ' read from kosten_l and kosten_v.
            L_RECHNEN()

            Try
                ' A failure to store the two cost totals is ignored on purpose, so the row is
                ' still written by the Update below.
                dtKASGER.Rows(0).Item("KOSTEN_L") = kosten_l
                dtKASGER.Rows(0).Item("KOSTEN_V") = kosten_v
            Catch ex As Exception

            End Try

            ' Writes the changed row back through the adapter. This is the only point where the
            ' edited fields reach the database.
            daKASGER.Update(dtKASGER)


        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            ' After a failed save the material and labour cascades and the grid refresh do not
            ' run.
            Exit Sub
        Finally
        End Try


        ' The cascade is offered only when the trimmed current material number differs from the
        ' value held in MA_GRU_ORG.
        If MA_GRU_ORG <> GL.iBSStr(MA_GRU.Value).Trim Then

            cmdSql.Parameters.Clear()
            Try
                cmdSql.Connection = cnnPGMKAIBS
                cmdSql.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND MA_GRU = ?"
                cmdSql.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GE_FIRMA
                cmdSql.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                cmdSql.Parameters.Add("MA_GRU", OdbcType.Char).Value = MA_GRU_ORG
                cmdSql.CommandType = CommandType.Text
                daKASGER.SelectCommand = cmdSql
                ' From here on dtKASGER holds the other devices with the old number, not the
                ' record just saved.
                dtKASGER = New DataTable
                dtKASGER.Clear()
                daKASGER.Fill(dtKASGER)
                ' The prompt appears only when at least one other row in this company and catalogue
                ' still carries the old material number.
                If dtKASGER.Rows.Count > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die geänderte Materialnummer in alle '" & dtKASGER.Rows.Count & "' Geräte übernommen werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")

                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")

                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0

                    ASK()

                    ' The bulk update runs only if ASK leaves DollarStatus above 1; it was set to
                    ' 0 just before the dialog.
                    If DollarStatus > 1 Then
                        Try
                            cmdSql.Connection = cnnPGMKAIBS
                            cmdSql.Parameters.Clear()
                            ' MA_GRU appears twice, once as the new value in SET and once as the
                            ' old value in WHERE. Because binding is by position, the two
                            ' parameters with the same name do not clash.
                            cmdSql.CommandText = "UPDATE KASGER SET MA_GRU = ? WHERE FIRMA = ? AND KATALOG = ? AND MA_GRU = ?"
                            cmdSql.Parameters.Add("MA_GRU", OdbcType.Char).Value = GL.iBSStr(MA_GRU.Value).Trim
                            cmdSql.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GE_FIRMA
                            cmdSql.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                            cmdSql.Parameters.Add("MA_GRU", OdbcType.Char).Value = MA_GRU_ORG
                            cmdSql.CommandType = CommandType.Text
                            cmdSql.ExecuteNonQuery()
                        Catch ex As Exception
                            ' Rethrowing sends the error to the outer handler, which reports it,
                            ' and the confirmation message below is skipped.
                            Throw

                        Finally
                            cmdSql.Dispose()
                        End Try
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Materialnummer '" & GL.iBSStr(MA_GRU.Value).Trim & "' wurde übernommen!")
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

                    End If ' MA_GRU  Änderungen 
                End If ' dtKASGER.rows.count > 1
            Catch ex As Exception
                Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Finally
                cmdSql.Dispose()
            End Try
        End If
        ' Same cascade as for the material number, applied to the labour number LO_GRU and its
        ' stored original LO_GRU_ORG.
        If LO_GRU_ORG <> GL.iBSStr(LO_GRU.Value).Trim Then
            cmdSql.Parameters.Clear()
            Try
                cmdSql.Connection = cnnPGMKAIBS
                cmdSql.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND LO_GRU = ?"
                cmdSql.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GE_FIRMA
                cmdSql.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                cmdSql.Parameters.Add("LO_GRU", OdbcType.Char).Value = LO_GRU_ORG
                cmdSql.CommandType = CommandType.Text
                daKASGER.SelectCommand = cmdSql
                dtKASGER = New DataTable
                dtKASGER.Clear()
                daKASGER.Fill(dtKASGER)
                ' The prompt appears only when at least one other row still carries the old labour
                ' number.
                If dtKASGER.Rows.Count > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die geänderte Lohnstammnummer in alle '" & dtKASGER.Rows.Count & "' Geräte übernommen werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")

                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")

                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0

                    ASK()

                    ' As above, the labour-number rewrite runs only when DollarStatus is above 1
                    ' after the dialog.
                    If DollarStatus > 1 Then
                        Try
                            cmdSql.Connection = cnnPGMKAIBS
                            cmdSql.Parameters.Clear()
                            cmdSql.CommandText = "UPDATE KASGER SET LO_GRU = ? WHERE FIRMA = ? AND KATALOG = ? AND LO_GRU = ?"
                            cmdSql.Parameters.Add("LO_GRU", OdbcType.Char).Value = GL.iBSStr(LO_GRU.Value).Trim
                            cmdSql.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GE_FIRMA
                            cmdSql.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                            cmdSql.Parameters.Add("LO_GRU", OdbcType.Char).Value = LO_GRU_ORG
                            cmdSql.CommandType = CommandType.Text
                            cmdSql.ExecuteNonQuery()
                        Catch ex As Exception
                            Throw

                        Finally
                            cmdSql.Dispose()
                        End Try
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Lohnstammnummer '" & GL.iBSStr(LO_GRU.Value).Trim & "' wurde übernommen!")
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

                    End If ' LO_GRU Änderungen 
                End If
            Catch ex As Exception
                Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Finally
                cmdSql.Dispose()
            End Try
        End If

        ' L_ANZ reloads the grid first; the description is then set on the reloaded row so it
        ' shows the saved text.
        L_ANZ()
        For Each extCurrentRow As UltraGridRow In GEANZ.Rows
            ' Only the first row whose trimmed GNR equals the current number is updated, and the
            ' loop then stops.
            If GL.iBSStr(extCurrentRow.Cells("GNR").Value).Trim = H_NUMMER.Value Then
                Try
                    extCurrentRow.Cells("BEZ").Value = GL.iBSStr(BEZ.Value).Trim
                Catch ex As Exception
                    ' If the cell rejects the value, the grid row keeps its old description and
                    ' the loop stops.
                    Exit For
                End Try
                Exit For
            End If
        Next

        ' Focus goes back to the number field only on the path where the save did not leave early.
        H_NUMMER.Focus()
    End Sub

End Class
