' Shows, in the FOEIN grid, the KABMED rows that make up one formula block around the address in
' KABME310_ADR, read for the current firm, project, OZ and sheet. L_ME_ANZ loads all rows of the
' sheet into dtKABMED, sorted by address. It then walks backward from the selected address to find
' the first address of the block (iAnf) and forward to find the last (iEnd). Every row whose
' address falls in that range is copied into dtADR, with columns filled according to the formula
' number in KABME310_FNR. Along the way it also sets the form fields tscb_KTR, KZ, KOM_9, FAKTOR
' and D, then binds dtADR to the grid.
Option Explicit On

Imports System.Data.Odbc
Imports combit.ListLabel27.DataProviders
Imports GL
Imports Infragistics.Win

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " >>>>> Variablen <<<<<"

#End Region

#Region " >>>>> Methoden-/Routinen <<<<<"

    ''' <summary>
    ''' Formula number 0 is handed entirely to L_ME_ANZ_00. Every other number takes the path below,
    ''' which depends on the fields KABME310_FNR, KABME310_OZ_, KABME310_BNR, KABME310_ADR, PR_FIRMA
    ''' and PROJEKT_NR being set before the call.
    ''' </summary>
    Private Sub L_ME_ANZ()

        If KABME310_FNR = 0 Then

            L_ME_ANZ_00()

        Else

            Dim cmdKABMED As New OdbcCommand
            Dim ie1 As Integer
            Dim iAnf As String
            Dim iEnd As String
            Dim ir1 As Integer
            Dim iZei As Integer
            Dim iMax As Decimal
            Dim rowADR As DataRow

            Try
                cmdKABMED.Connection = cnnPGMKAIBS
                ' The query ignores the formula number and returns every row of the sheet. The
                ' loops below rely on ORDER BY ADRESSE to find a block as a run of adjacent rows.
                cmdKABMED.CommandText =
                        "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT = ? ORDER BY ADRESSE ASC"

                cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABMED.Parameters.Add("OZ", OdbcType.Char).Value = KABME310_OZ_
                cmdKABMED.Parameters.Add("BLATT", OdbcType.Char).Value = KABME310_BNR
                cmdKABMED.CommandType = CommandType.Text
                daKABMED.SelectCommand = cmdKABMED
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)

                ' An empty sheet means nothing can be shown, so the user is told, the form is
                ' closed and the method ends before any loop touches the empty table.
                If dtKABMED.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Formel '" & KABME310_FNR & "' nicht gefunden!")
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()

                    Me.Close()

                    Exit Sub
                End If

            Catch ex As Exception
                ' A failed query is reported and ends the method, so none of the loops below run
                ' on a table that may be missing or only partly filled.
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
                ' The command is disposed after the fill, while daKABMED still holds it as its
                ' SelectCommand.
                If cmdKABMED IsNot Nothing Then cmdKABMED.Dispose()
            End Try

            ' Finds the first row whose address matches the selected one. If nothing matches, the
            ' loop runs to its end and leaves ie1 equal to Rows.Count.
            For ie1 = 0 To (dtKABMED.Rows.Count - 1)
                If iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim = KABME310_ADR Then Exit For
            Next
            ' No row carries the selected address, so nothing is shown and the grid stays unbound.
            If ie1 > dtKABMED.Rows.Count - 1 Then Exit Sub

            ' Hier müssen wir zurück spulen, da mehrere Zeilen in der KABMED
            ' mit selber Adresse existieren.

            iAnf = iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim

            ' Rows that share the address last accepted are always taken, whatever their formula.
            ' A row with a new address is taken only if it uses the same formula and is not a
            ' closing row (KZ "Z" or "=" in any of RZ2 to RZ5). That closing row belongs to the
            ' previous block.
            While ie1 >= 0
                If iAnf = iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim Then
                Else
                    If iBSInt(dtKABMED.Rows(ie1).Item("FORMEL")) <> KABME310_FNR Or
                            iBSStr(dtKABMED.Rows(ie1).Item("KZ")).Trim = "Z" Or
                            iBSStr(dtKABMED.Rows(ie1).Item("RZ2")).Trim = "=" Or
                            iBSStr(dtKABMED.Rows(ie1).Item("RZ3")).Trim = "=" Or
                            iBSStr(dtKABMED.Rows(ie1).Item("RZ4")).Trim = "=" Or
                            iBSStr(dtKABMED.Rows(ie1).Item("RZ5")).Trim = "=" Then Exit While
                End If

                ' Hier den Textgruppenvorschlag
                iAnf = iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim
                ' The walk goes backward, so the KTR that stays in the box comes from the earliest
                ' accepted row with a non-blank KTR.
                If iBSStr(dtKABMED.Rows(ie1).Item("KTR")).Trim <> "" Then
                    tscb_KTR.Text = iBSStr(dtKABMED.Rows(ie1).Item("KTR")).Trim
                End If

                ie1 -= 1
            End While

            ' Steps back onto the first accepted row. If the walk ran off the start of the table,
            ' ie1 is -1 and becomes 0.
            ie1 += 1
            iEnd = iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim
            ' ie1 is at least 0 here, so the loop ends only by Exit Do. A closing row is included
            ' and its address becomes iEnd. A row of another formula is left out, keeping iEnd at
            ' the row before. Reading past the last row throws and also keeps the last address.
            Do While ie1 >= 0
                Try
                    If iBSInt(dtKABMED.Rows(ie1).Item("FORMEL")) <> KABME310_FNR Then Exit Do

                    If iBSStr(dtKABMED.Rows(ie1).Item("KZ")).Trim = "Z" Or
                                    iBSStr(dtKABMED.Rows(ie1).Item("RZ2")).Trim = "=" Or
                                    iBSStr(dtKABMED.Rows(ie1).Item("RZ3")).Trim = "=" Or
                                    iBSStr(dtKABMED.Rows(ie1).Item("RZ4")).Trim = "=" Or
                                    iBSStr(dtKABMED.Rows(ie1).Item("RZ5")).Trim = "=" Then
                        iEnd = iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim ' Ende der Adresse
                        Exit Do
                    End If

                    iEnd = iBSStr(dtKABMED.Rows(ie1).Item("ADRESSE")).Trim
                    ie1 += 1
                Catch ex As Exception
                    Exit Do
                End Try
            Loop

            ' DataColumnCollection.Add throws on a duplicate name, so dtADR must not already hold
            ' these columns when this runs. The call is outside any Try, so that exception leaves
            ' the method.
            dtADR.Columns.Add("ADR", GetType(String))
            dtADR.Columns.Add("WE1", GetType(String))
            dtADR.Columns.Add("WE2", GetType(String))
            dtADR.Columns.Add("WE3", GetType(String))
            dtADR.Columns.Add("WE4", GetType(String))
            dtADR.Columns.Add("WE5", GetType(String))
            dtADR.Columns.Add("ERG", GetType(String))

            ' Only formula 23 fills FAK, and only formulas 23 and 25 fill RZ5. Other formulas must
            ' not write to these columns, because the columns exist only for those two numbers.
            If KABME310_FNR = 23 Then
                dtADR.Columns.Add("FAK", GetType(String))
                dtADR.Columns.Add("RZ5", GetType(String))
            End If

            If KABME310_FNR = 25 Then
                dtADR.Columns.Add("RZ5", GetType(String))
            End If

            iZei = 0
            ' iMax starts far below any expected WERT1, so for formulas 52 and 54 the first row
            ' never stops the listing.
            iMax = -999999
            ' The loop reads at most 1001 rows. A larger sheet is cut off at that point. For a
            ' smaller one, reading past the last row throws and ends the loop through the outer
            ' Catch.
            For ir1 = 0 To 1000
                Try

                    ' This is a plain string comparison of the trimmed addresses. It matches the
                    ' block only where that order agrees with the database's ORDER BY ADRESSE.
                    If (iBSStr(dtKABMED.Rows(ir1).Item("ADRESSE")).Trim >= iAnf) And (iBSStr(dtKABMED.Rows(ir1).Item("ADRESSE")).Trim <= iEnd) Then
                        rowADR = dtADR.NewRow
                        ' Adresse
                        Try
                            rowADR.Item("ADR") = iBSStr(dtKABMED.Rows(ir1).Item("ADRESSE")).Trim
                        Catch ex As Exception
                            Exit For
                        End Try

                        ' Kennzeichen
                        KZ.Value = iBSStr(dtKABMED.Rows(ir1).Item("KZ")).Trim

                        ' Kommentar
                        If KABME310_FNR = 23 Then
                            ' For formula 23, only rows at the block's first address set the
                            ' comment. For other formulas, each row in range overwrites it, so the
                            ' last row wins.
                            If iBSStr(dtKABMED.Rows(ir1).Item("ADRESSE")).Trim = iAnf Then KOM_9.Value = iBSStr(dtKABMED.Rows(ir1).Item("KOMMENTAR")).Trim
                        Else
                            KOM_9.Value = iBSStr(dtKABMED.Rows(ir1).Item("KOMMENTAR")).Trim
                        End If

                        ' Faktor
                        FAKTOR.Value = iBSDec(dtKABMED.Rows(ir1).Item("FAKTOR")).ToString("####0.000")
                        ' The "0,000" checks here and below blank zero values only when the
                        ' current culture uses a comma as its decimal separator. For example, 0
                        ' formats as "0,000" and becomes blank, while 12.5 formats as "12,500" and
                        ' is kept.
                        If FAKTOR.Value = "0,000" Then FAKTOR.Value = ""

                        'VZ
                        If iBSStr(dtKABMED.Rows(ir1).Item("VZ")).Trim = "-" AndAlso FAKTOR.Value <> "" Then FAKTOR.Value *= -1

                        ' For formulas 21 and 22, WE1 stays empty. WERT1 of the closing row is
                        ' shown in D instead, further below.
                        If KABME310_FNR = 21 Or KABME310_FNR = 22 Then

                            ' Adresse
                            rowADR.Item("WE1") = ""

                            ' Wert 2-5
                            rowADR.Item("WE2") = iBSDec(dtKABMED.Rows(ir1).Item("WERT2")).ToString("####0.000")
                            rowADR.Item("WE3") = iBSDec(dtKABMED.Rows(ir1).Item("WERT3")).ToString("####0.000")
                            rowADR.Item("WE4") = iBSDec(dtKABMED.Rows(ir1).Item("WERT4")).ToString("####0.000")
                            rowADR.Item("WE5") = iBSDec(dtKABMED.Rows(ir1).Item("WERT5")).ToString("####0.000")

                            ' A formula 22 row that has "=" in RZ3 shows only WE2, WE3 and the
                            ' result. Its WE4 and WE5 are cleared.
                            If (KABME310_FNR = 22 And iBSStr(dtKABMED.Rows(ir1).Item("RZ3")).Trim = "=") Then

                                rowADR.Item("WE4") = ""
                                rowADR.Item("WE5") = ""

                            End If

                            ' Ergebnis
                            rowADR.Item("ERG") = iBSDec(dtKABMED.Rows(ir1).Item("ERG")).ToString("####0.000")
                            If (rowADR.Item("ERG") = "0,000") Then rowADR.Item("ERG") = ""

                        ElseIf KABME310_FNR = 23 Then

                            ' For each of the five operands, a non-blank ADRn reference is shown
                            ' as text in place of WERTn. Only WE3 to WE5 are blanked when they are
                            ' zero, while WE1 and WE2 keep "0,000".
                            If iBSStr(dtKABMED.Rows(ir1).Item("ADR1")).Trim = "" Then
                                rowADR.Item("WE1") = iBSDec(dtKABMED.Rows(ir1).Item("WERT1")).ToString("####0.000")
                            Else
                                rowADR.Item("WE1") = dtKABMED.Rows(ir1).Item("ADR1")
                            End If

                            If iBSStr(dtKABMED.Rows(ir1).Item("ADR2")).Trim = "" Then
                                rowADR.Item("WE2") = iBSDec(dtKABMED.Rows(ir1).Item("WERT2")).ToString("####0.000")
                            Else
                                rowADR.Item("WE2") = dtKABMED.Rows(ir1).Item("ADR2")
                            End If

                            If iBSStr(dtKABMED.Rows(ir1).Item("ADR3")).Trim = "" Then
                                rowADR.Item("WE3") = iBSDec(dtKABMED.Rows(ir1).Item("WERT3")).ToString("####0.000")
                                If rowADR.Item("WE3") = "0,000" Then rowADR.Item("WE3") = ""
                            Else
                                rowADR.Item("WE3") = dtKABMED.Rows(ir1).Item("ADR3")
                            End If

                            If iBSStr(dtKABMED.Rows(ir1).Item("ADR4")).Trim = "" Then
                                rowADR.Item("WE4") = iBSDec(dtKABMED.Rows(ir1).Item("WERT4")).ToString("####0.000")
                                If rowADR.Item("WE4") = "0,000" Then rowADR.Item("WE4") = ""
                            Else
                                rowADR.Item("WE4") = dtKABMED.Rows(ir1).Item("ADR4")
                            End If

                            If iBSStr(dtKABMED.Rows(ir1).Item("ADR5")).Trim = "" Then
                                rowADR.Item("WE5") = iBSDec(dtKABMED.Rows(ir1).Item("WERT5")).ToString("####0.000")
                                If rowADR.Item("WE5") = "0,000" Then rowADR.Item("WE5") = ""
                            Else
                                rowADR.Item("WE5") = dtKABMED.Rows(ir1).Item("ADR5")
                            End If

                            ' Ergebnis
                            rowADR.Item("ERG") = iBSDec(dtKABMED.Rows(ir1).Item("ERG")).ToString("####0.000")
                            If (rowADR.Item("ERG") = "0,000") Then rowADR.Item("ERG") = ""

                            rowADR.Item("RZ5") = iBSStr(dtKABMED.Rows(ir1).Item("RZ5")).Trim

                            ' Faktor
                            If iBSDec(dtKABMED.Rows(ir1).Item("FAKTOR")) = 0 Then
                                ' A zero factor ends up as an empty cell. The "0,00" written first
                                ' is overwritten at once.
                                rowADR.Item("FAK") = "0,00"
                                rowADR.Item("FAK") = ""
                            Else
                                rowADR.Item("FAK") = iBSDec(dtKABMED.Rows(ir1).Item("FAKTOR")).ToString("##0.000")
                                ' A negative sign uses the raw FAKTOR column text, not the
                                ' "##0.000" value formatted just above. If that text is blank, the
                                ' cell shows "-1,000".
                                If iBSStr(dtKABMED.Rows(ir1).Item("VZ")).Trim = "-" Then
                                    If iBSStr(dtKABMED.Rows(ir1).Item("FAKTOR")).Trim = "" Then
                                        rowADR.Item("FAK") = "-1,000"
                                    Else
                                        rowADR.Item("FAK") = "-" & iBSStr(dtKABMED.Rows(ir1).Item("FAKTOR")).Trim
                                    End If
                                End If
                            End If

                        ElseIf KABME310_FNR = 25 Then

                            ' Wert 1-5
                            rowADR.Item("WE1") = iBSDec(dtKABMED.Rows(ir1).Item("WERT1")).ToString("####0.000")
                            rowADR.Item("WE2") = iBSDec(dtKABMED.Rows(ir1).Item("WERT2")).ToString("####0.000")
                            rowADR.Item("WE3") = iBSDec(dtKABMED.Rows(ir1).Item("WERT3")).ToString("####0.000")
                            If rowADR.Item("WE3") = "0,000" Then rowADR.Item("WE3") = ""
                            rowADR.Item("WE4") = iBSDec(dtKABMED.Rows(ir1).Item("WERT4")).ToString("####0.000")
                            If rowADR.Item("WE4") = "0,000" Then rowADR.Item("WE4") = ""
                            rowADR.Item("WE5") = iBSDec(dtKABMED.Rows(ir1).Item("WERT5")).ToString("####0.000")
                            If rowADR.Item("WE5") = "0,000" Then rowADR.Item("WE5") = ""

                            ' Ergebnis
                            rowADR.Item("ERG") = iBSDec(dtKABMED.Rows(ir1).Item("ERG")).ToString("####0.000")
                            If (rowADR.Item("ERG") = "0,000") Then rowADR.Item("ERG") = ""

                            rowADR.Item("RZ5") = iBSStr(dtKABMED.Rows(ir1).Item("RZ5")).Trim

                        ElseIf KABME310_FNR = 52 Then

                            ' Wert 1-3
                            rowADR.Item("WE1") = iBSDec(dtKABMED.Rows(ir1).Item("WERT1")).ToString("####0.000")
                            rowADR.Item("WE2") = iBSDec(dtKABMED.Rows(ir1).Item("WERT2")).ToString("####0.000")
                            rowADR.Item("WE3") = iBSDec(dtKABMED.Rows(ir1).Item("WERT3")).ToString("####0.000")

                            ' Ergebnis
                            rowADR.Item("ERG") = iBSDec(dtKABMED.Rows(ir1).Item("ERG")).ToString("####0.000")
                            If (rowADR.Item("ERG") = "0,000") Then rowADR.Item("ERG") = ""

                            ' Formulas 52 and 54 list only a non-decreasing run of WERT1. For
                            ' example, with WERT1 values 1, 2, 5, 3, the rows with 1, 2 and 5 are
                            ' shown, and the row with 3 ends the loop before it is added.
                            If iBSDec(rowADR.Item("WE1")) < iMax Then
                                Exit For
                            End If
                            iMax = iBSDec(rowADR.Item("WE1"))

                        ElseIf KABME310_FNR = 54 Then
                            ' Wert 1-4
                            rowADR.Item("WE1") = iBSDec(dtKABMED.Rows(ir1).Item("WERT1")).ToString("####0.000")
                            rowADR.Item("WE2") = iBSDec(dtKABMED.Rows(ir1).Item("WERT2")).ToString("####0.000")
                            rowADR.Item("WE3") = iBSDec(dtKABMED.Rows(ir1).Item("WERT3")).ToString("####0.000")
                            rowADR.Item("WE4") = iBSDec(dtKABMED.Rows(ir1).Item("WERT4")).ToString("####0.000")

                            ' Ergebnis
                            rowADR.Item("ERG") = iBSDec(dtKABMED.Rows(ir1).Item("ERG")).ToString("####0.000")
                            If (rowADR.Item("ERG") = "0,000") Then rowADR.Item("ERG") = ""

                            If iBSDec(rowADR.Item("WE1")) < iMax Then
                                Exit For
                            End If
                            iMax = iBSDec(rowADR.Item("WE1"))

                        ElseIf KABME310_FNR = 56 Then

                            ' A row whose TERM contains "[LS" is still added to dtADR, but only
                            ' its ADR cell is filled. All other cells stay DBNull.
                            If iBSStr(dtKABMED.Rows(ir1).Item("TERM")).Trim.IndexOf("[LS") >= 0 Then
                            Else
                                ' L-Satz
                                rowADR.Item("WE1") = iBSStr(dtKABMED.Rows(ir1).Item("KOMMENTAR")).Trim
                                rowADR.Item("WE2") = iBSDec(dtKABMED.Rows(ir1).Item("WERT1")).ToString("#####0.000")
                                ' The date uses the short date pattern of the current culture.
                                rowADR.Item("WE3") = iBSDate(dtKABMED.Rows(ir1).Item("DATUM")).ToString("d")
                                rowADR.Item("WE4") = iBSStr(dtKABMED.Rows(ir1).Item("KOM")).Trim

                                ' Ergebnis
                                rowADR.Item("ERG") = iBSDec(dtKABMED.Rows(ir1).Item("ERG")).ToString("####0.000")
                                If (rowADR.Item("ERG") = "0,000") Then rowADR.Item("ERG") = ""
                            End If

                        End If

                        ' A formula number not handled above still adds a row, with only ADR
                        ' filled.
                        dtADR.Rows.Add(rowADR)
                        ' iZei counts the rows added to dtADR, so the padding tops the grid up to
                        ' 199 rows.
                        iZei += 1

                        ' "=" in RZ3 or RZ5 marks a closing row. It is added first and then ends
                        ' the listing, even if rows up to iEnd remain.
                        If iBSStr(dtKABMED.Rows(ir1).Item("RZ3")).Trim = "=" Or iBSStr(dtKABMED.Rows(ir1).Item("RZ5")).Trim = "=" Then

                            ' For formulas 21 and 22, the closing row's WERT1 goes to D, blanked
                            ' when zero. For formulas 23 and 25, nothing is set here.
                            If KABME310_FNR = 21 Or KABME310_FNR = 22 Then
                                D.Value = iBSDec(dtKABMED.Rows(ir1).Item("WERT1")).ToString("####0.000")
                                If D.Value = "0,000" Then D.Value = ""
                            ElseIf KABME310_FNR = 23 Or KABME310_FNR = 25 Then


                            End If
                            Exit For
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure while reading or filling a row stops the listing. The rows added
                    ' so far are kept and still shown.
                    Exit For
                End Try
            Next

            ' Formula 23 gets no blank padding rows, so the grid shows only the block's rows. The
            ' padding rows below do not fill FAK or RZ5.
            If KABME310_FNR = 23 Then
            Else
                If iZei < 199 Then
                    Do Until iZei >= 199
                        rowADR = dtADR.NewRow
                        rowADR.Item("ADR") = ""
                        rowADR.Item("WE1") = ""
                        rowADR.Item("WE2") = ""
                        rowADR.Item("WE3") = ""
                        rowADR.Item("WE4") = ""
                        rowADR.Item("WE5") = ""
                        rowADR.Item("ERG") = ""
                        dtADR.Rows.Add(rowADR)
                        iZei += 1
                    Loop
                End If
            End If

            ' The grid's value lists are cleared before dtADR is bound as the new data source.
            FOEIN.DisplayLayout.ValueLists.Clear()
            FOEIN.DataSource = dtADR

        End If

    End Sub

#End Region

End Class
