' Turns the rows of dtKABPOS into a hierarchical DataSet for OZANZ and a flat position table for
' FIANZ. It comes in a two-level variant (L_OZ_TREE2) and a three-level variant (L_OZ_TREE3) that
' differ only in depth. Each row's OZ is passed to KAS113_LSHIFT, and the shared G_ST*, G_POS,
' G_IND and G_DROZ fields read afterwards decide whether the row becomes a stage header or a
' position. The tables are then joined by DataRelations over the stage columns; any exception
' reaching the outer handler drops the tree and calls L_OZ_LIST instead. The progress display is
' opened with L_PB_ANZ("EIN", ...) and closed with L_PB_ANZ("AUS", 0) on both paths.
Imports GL

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Classifies each row by the deepest part read back after parsing. A non-empty G_POS goes to
    ''' pos, else a non-empty G_ST1 goes to st1, else a non-empty G_ST2 goes to st2. A row with none
    ''' of these still reaches dtPOS but gets no tree row.
    ''' </summary>
    Private Sub L_OZ_TREE2()

        Try

            ' Every child table repeats its parents' stage columns (pos carries S2 and S1) so the
            ' relations built after the loop can match on them.
            Dim ds As New DataSet
            Dim dt2 As New DataTable
            dt2.TableName = "st2"
            dt2.Columns.Add("S2", GetType(String))
            dt2.Columns.Add("TX", GetType(String))
            dt2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt2)

            Dim dt1 As New DataTable
            dt1.TableName = "st1"
            dt1.Columns.Add("S2", GetType(String))
            dt1.Columns.Add("S1", GetType(String))
            dt1.Columns.Add("TX", GetType(String))
            dt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt1)

            Dim dtp As New DataTable
            dtp.TableName = "pos"
            dtp.Columns.Add("S2", GetType(String))
            dtp.Columns.Add("S1", GetType(String))
            dtp.Columns.Add("S0", GetType(String))
            dtp.Columns.Add("TX", GetType(String))
            dtp.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtp)

            ' lLevel is 1 right after an st2 header that no st1 row has followed yet, and 0
            ' otherwise; it drives the placeholder row below.
            Dim lStep As Integer
            Dim lLevel As Integer = 0

            ' dtPOS is rebuilt on every call, and each row that gets through the inner Try is
            ' added to it, whatever its tree level.
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i = 0 To dtKABPOS.Rows.Count - 1

                ' Picks a step interval from the total row count. With 250 rows i Mod 50 is 0 at i
                ' = 50, 100, 150 and 200, giving four steps. Below 50 rows lStep is always 0, so
                ' every row after the first steps.
                If dtKABPOS.Rows.Count < 50 Then
                    lStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    lStep = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    lStep = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    lStep = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    lStep = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    lStep = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    lStep = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    lStep = i Mod 500
                Else
                    lStep = i Mod 1000
                End If

                ' The i > 0 test keeps the first row, where every Mod is 0, from stepping.
                If lStep = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim shOZ As String = iBSStr(dtKABPOS.Rows(i).Item("OZ"))

                ' A failure here only leaves this row out of dtPOS; the Catch is empty and the row
                ' still goes on into the tree.
                Try
                    drPOS = dtPOS.NewRow
                    Call KAS113_LSHIFT(shOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(i).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' ToString uses the current culture, so the comparison only blanks zero
                    ' quantities where the comma is the decimal separator.
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                    ' ALL is the text, quantity and unit joined with no separator.
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception
                End Try

                Dim shOZT As String

                ' Rows flagged KZ_STUFE get their plain text. Other rows are prefixed with [DIM]
                ' when a unit is present, then with the EP_FAK amount, plus PROZENT when that is
                ' nonzero.
                If iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) Then
                    shOZT = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    If iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim = "" Then
                        shOZT = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        shOZT = "[" & iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    If iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(i).Item("PROZENT")) = 0 Then
                            ' Example: EP_FAK 12.5 with PROZENT 0 and DIM "m2" under a
                            ' comma-decimal culture gives "[12,50 €] · [m2] · " followed by the
                            ' text.
                            shOZT = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")).ToString("###,###,##0.00") & " €" & "] · " & shOZT
                        Else
                            shOZT = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")).ToString("###,###,##0.00") & " €" & "]" & "[" & _
                                    iBSDec(dtKABPOS.Rows(i).Item("PROZENT")).ToString("##0.00") & " %" & "] · " & shOZT
                        End If
                    End If
                End If

                ' Parses shOZ again, so the fields used from here on don't depend on the first Try
                ' block having reached its own call.
                Call KAS113_LSHIFT(shOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim shPA As String = ""

                If Not G_POS = "" Then
                    ' POSART "N", or a value iBSInt reads as 1, adds no prefix. Any other value on
                    ' a position row is looked up with L_LESE_PA, and a non-empty result is put in
                    ' front of the label.
                    If iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim, shPA)
                        If Not shPA = "" Then
                            shOZT = shPA & " · " & shOZT
                        End If
                    End If
                End If

                ' The displayed label always starts with G_DROZ, so header and position rows show
                ' their formatted OZ first.
                Dim shOZTF As String = G_DROZ & " · " & shOZT

                '2-Stellige Ozs

                If Not G_POS = "" Then
                    ' A position right after an st2 header would have no st1 parent, so a
                    ' placeholder st1 row is added. Its TX is "S2.S1" and its OZ is "Fehlstufe".
                    ' It is added only once, because lLevel is reset to 0 just below.
                    If lLevel = 1 Then
                        dt1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' In VB a String equals Nothing also when it is empty, so an empty G_IND gives
                    ' S0 = G_POS; otherwise S0 is G_POS_G_IND.
                    If G_IND = Nothing Then
                        dtp.Rows.Add(G_ST2, G_ST1, G_POS, shOZTF, shOZ)
                    Else
                        dtp.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, shOZTF, shOZ)
                    End If
                    lLevel = 0
                ElseIf Not G_ST1 = "" Then
                    dt1.Rows.Add(G_ST2, G_ST1, shOZTF, shOZ)
                    lLevel = 0
                ElseIf Not G_ST2 = "" Then
                    dt2.Rows.Add(G_ST2, shOZTF, shOZ)
                    lLevel = 1
                End If

                ' LEPO takes the OZ of the first position row, and only while it is still empty.
                If LEPO = "" And Not G_POS = "" Then
                    LEPO = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                End If

            Next i

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'Create the relationships between the tables.
            Dim dcParent1() As DataColumn = {ds.Tables("st2").Columns("S2")}
            Dim dcChild1() As DataColumn = {ds.Tables("st1").Columns("S2")}
            Dim drParentChild1 As DataRelation
            ' With the default constructor the relation creates a unique constraint on the parent
            ' columns and a foreign key on the child columns. These are checked against the rows
            ' already loaded when it is added, so duplicate parent keys or a child without a
            ' parent throw here and lead to L_OZ_LIST.
            drParentChild1 = New DataRelation("S2_S1", dcParent1, dcChild1)
            ds.Relations.Add(drParentChild1)

            Dim dcParent2() As DataColumn = {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim dcChild2() As DataColumn = {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim drParentChild2 As DataRelation
            drParentChild2 = New DataRelation("S1_S0", dcParent2, dcChild2)
            ds.Relations.Add(drParentChild2)

            ' OZANZ gets the whole DataSet, with the relations linking st2 to st1 and st1 to pos.
            OZANZ.DataSource = ds

            ' dvPOS is a new view over the dtPOS just built, and FIANZ is bound to it.
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

        Catch ex As Exception

            ' Also taken when a relation fails, so a row order that leaves an orphan stage shows
            ' the flat list rather than the tree.
            Call L_OZ_LIST()

        Finally

        End Try

        ' Runs after both the success path and the fallback, because it sits outside the Try.
        Call L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Same procedure as L_OZ_TREE2 with one more stage (S3 over S2 over S1). It needs placeholders
    ''' for two possible gaps, and three relations whose keys grow by one column per level.
    ''' </summary>
    Private Sub L_OZ_TREE3()

        Try

            Dim ds As New DataSet
            Dim dt3 As New DataTable
            dt3.TableName = "st3"
            dt3.Columns.Add("S3", GetType(String))
            dt3.Columns.Add("TX", GetType(String))
            dt3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt3)

            Dim dt2 As New DataTable
            dt2.TableName = "st2"
            dt2.Columns.Add("S3", GetType(String))
            dt2.Columns.Add("S2", GetType(String))
            dt2.Columns.Add("TX", GetType(String))
            dt2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt2)

            Dim dt1 As New DataTable
            dt1.TableName = "st1"
            dt1.Columns.Add("S3", GetType(String))
            dt1.Columns.Add("S2", GetType(String))
            dt1.Columns.Add("S1", GetType(String))
            dt1.Columns.Add("TX", GetType(String))
            dt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt1)

            Dim dtp As New DataTable
            dtp.TableName = "pos"
            dtp.Columns.Add("S3", GetType(String))
            dtp.Columns.Add("S2", GetType(String))
            dtp.Columns.Add("S1", GetType(String))
            dtp.Columns.Add("S0", GetType(String))
            dtp.Columns.Add("TX", GetType(String))
            dtp.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtp)

            Dim lStep As Integer
            ' lLevel is 2 after an st3 header, 1 after an st2 header, and 0 after an st1 or
            ' position row.
            Dim lLevel As Integer = 0

            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    lStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    lStep = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    lStep = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    lStep = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    lStep = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    lStep = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    lStep = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    lStep = i Mod 500
                Else
                    lStep = i Mod 1000
                End If

                If lStep = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim shOZ As String = iBSStr(dtKABPOS.Rows(i).Item("OZ"))

                Try
                    drPOS = dtPOS.NewRow
                    Call KAS113_LSHIFT(shOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(i).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception
                End Try

                Dim shOZT As String

                If iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) Then
                    shOZT = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    If iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim = "" Then
                        shOZT = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        shOZT = "[" & iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    If iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(i).Item("PROZENT")) = 0 Then
                            shOZT = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")).ToString("###,###,##0.00") & " €" & "] · " & shOZT
                        Else
                            shOZT = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")).ToString("###,###,##0.00") & " €" & "]" & "[" & _
                                    iBSDec(dtKABPOS.Rows(i).Item("PROZENT")).ToString("##0.00") & " %" & "] · " & shOZT
                        End If
                    End If
                End If

                Call KAS113_LSHIFT(shOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim shPA As String = ""

                If Not G_POS = "" Then
                    If iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim, shPA)
                        If Not shPA = "" Then
                            shOZT = shPA & " · " & shOZT
                        End If
                    End If
                End If

                Dim shOZTF As String = G_DROZ & " · " & shOZT

                '3-Stellige Ozs

                If Not G_POS = "" Then
                    ' A position directly after an st3 header lacks both st2 and st1 parents, so
                    ' both placeholders are added, each with "Fehlstufe" in OZ and the dotted
                    ' stage path as TX.
                    If lLevel = 2 Then
                        dt2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' Directly after an st2 header only the st1 parent is missing.
                    If lLevel = 1 Then
                        dt1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dtp.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, shOZTF, shOZ)
                    Else
                        dtp.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, shOZTF, shOZ)
                    End If
                    lLevel = 0
                ElseIf Not G_ST1 = "" Then
                    ' An st1 row directly after an st3 header needs a placeholder st2 parent
                    ' first.
                    If lLevel = 2 Then
                        dt2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dt1.Rows.Add(G_ST3, G_ST2, G_ST1, shOZTF, shOZ)
                    lLevel = 0
                ElseIf Not G_ST2 = "" Then
                    dt2.Rows.Add(G_ST3, G_ST2, shOZTF, shOZ)
                    lLevel = 1
                ElseIf Not G_ST3 = "" Then
                    ' An st3 header sets lLevel to 2, so the next lower-level row knows both
                    ' intermediate stages are still missing.
                    dt3.Rows.Add(G_ST3, shOZTF, shOZ)
                    lLevel = 2
                End If

                If LEPO = "" And Not G_POS = "" Then
                    LEPO = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                End If

            Next i

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'Create the relationships between the tables.
            Dim dcParent1() As DataColumn = {ds.Tables("st3").Columns("S3")}
            Dim dcChild1() As DataColumn = {ds.Tables("st2").Columns("S3")}
            Dim drParentChild1 As DataRelation
            drParentChild1 = New DataRelation("S3_S2", dcParent1, dcChild1)
            ds.Relations.Add(drParentChild1)

            Dim dcParent2() As DataColumn = {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim dcChild2() As DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim drParentChild2 As DataRelation
            drParentChild2 = New DataRelation("S2_S1", dcParent2, dcChild2)
            ds.Relations.Add(drParentChild2)

            ' The pos rows match their st1 parent on all three stage columns. Two st1 rows with
            ' the same S3, S2 and S1 would break the unique constraint and end in L_OZ_LIST.
            Dim dcParent3() As DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim dcChild3() As DataColumn = {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim drParentChild3 As DataRelation
            drParentChild3 = New DataRelation("S1_S0", dcParent3, dcChild3)
            ds.Relations.Add(drParentChild3)

            OZANZ.DataSource = ds

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

        Catch ex As Exception

            ' Same fallback as in L_OZ_TREE2; dtPOS, dvPOS and LEPO keep whatever the loop had set
            ' before the exception.
            Call L_OZ_LIST()

        Finally

        End Try

        ' Closes the progress display on both paths.
        Call L_PB_ANZ("AUS", 0)

    End Sub

End Class
