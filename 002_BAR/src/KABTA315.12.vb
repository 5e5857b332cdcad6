' Builds a tree-shaped DataSet from the rows of dtKABPOS and binds it to OZANZ, with four levels
' of group rows in L_OZ_TREE4 and five in L_OZ_TREE5. For each row, KAS113_LSHIFT splits the OZ
' into level keys (G_ST5 to G_ST1, G_POS, G_IND) and a display prefix G_DROZ. The row then goes
' into the table of the deepest level whose key is filled. The counter p_int remembers which
' levels the last group row left open, so placeholder "Fehlstufe" rows can stand in for skipped
' parents. DataRelations over the repeated key columns link each level to the next. Any exception,
' including one raised while adding a relation, makes the method fall back to L_OZ_LIST.
Imports GL

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Four-level variant: the group tables st4, st3, st2 and st1 sit above the pos table, and each
    ''' table repeats the key columns of all its ancestors so the relations can match on composite
    ''' keys.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        Try
            ' Rows.Add below fills columns by position, so the column order declared here (keys
            ' first, then TX, then OZ) must match every Rows.Add call that targets the table.
            Dim ds As New DataSet()
            Dim dt1 As New DataTable()
            dt1.TableName = "st4"
            dt1.Columns.Add("S4", GetType(String))
            dt1.Columns.Add("TX", GetType(String))
            dt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt1)
            Dim dt2 As New DataTable()
            dt2.TableName = "st3"
            dt2.Columns.Add("S4", GetType(String))
            dt2.Columns.Add("S3", GetType(String))
            dt2.Columns.Add("TX", GetType(String))
            dt2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt2)
            Dim dt3 As New DataTable()
            dt3.TableName = "st2"
            dt3.Columns.Add("S4", GetType(String))
            dt3.Columns.Add("S3", GetType(String))
            dt3.Columns.Add("S2", GetType(String))
            dt3.Columns.Add("TX", GetType(String))
            dt3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt3)
            Dim dt4 As New DataTable()
            dt4.TableName = "st1"
            dt4.Columns.Add("S4", GetType(String))
            dt4.Columns.Add("S3", GetType(String))
            dt4.Columns.Add("S2", GetType(String))
            dt4.Columns.Add("S1", GetType(String))
            dt4.Columns.Add("TX", GetType(String))
            dt4.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt4)
            Dim dt5 As New DataTable()
            dt5.TableName = "pos"
            dt5.Columns.Add("S4", GetType(String))
            dt5.Columns.Add("S3", GetType(String))
            dt5.Columns.Add("S2", GetType(String))
            dt5.Columns.Add("S1", GetType(String))
            dt5.Columns.Add("S0", GetType(String))
            dt5.Columns.Add("TX", GetType(String))
            dt5.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt5)
            ' p_int counts how many levels below the last group row are still missing: 3 after an
            ' st4 row, 2 after st3, 1 after st2, and 0 after an st1 row or a position.
            Dim p_level As Integer
            Dim p_int As Integer = 0
            Dim G_OZ, G_TEXT As String
            ' Rows are handled strictly in dtKABPOS order, because the placeholder logic depends
            ' on which kind of row came directly before.
            For g As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The progress interval grows with the row count. With 750 rows p_level is g Mod
                ' 100, so the bar steps at g = 100, 200, …, 700 (seven times). Below 50 rows
                ' p_level stays 0, so the bar steps on every row after the first.
                If (dtKABPOS.Rows.Count < 50) Then
                    p_level = 0
                ElseIf (dtKABPOS.Rows.Count < 100) Then
                    p_level = g Mod 10
                ElseIf (dtKABPOS.Rows.Count < 500) Then
                    p_level = g Mod 50
                ElseIf (dtKABPOS.Rows.Count < 1000) Then
                    p_level = g Mod 100
                ElseIf (dtKABPOS.Rows.Count < 2000) Then
                    p_level = g Mod 200
                ElseIf (dtKABPOS.Rows.Count < 3000) Then
                    p_level = g Mod 300
                ElseIf (dtKABPOS.Rows.Count < 4000) Then
                    p_level = g Mod 400
                ElseIf (dtKABPOS.Rows.Count < 5000) Then
                    p_level = g Mod 500
                Else
                    p_level = g Mod 1000
                End If
                ' The g > 0 test skips a step for the very first row, where every Mod result is 0.
                If p_level = 0 And g > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & g & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If
                ' The display text drops CR/LF pairs so the node shows on one line. Group rows
                ' (KZ_STUFE true) show the plain text only.
                G_OZ = iBSStr(dtKABPOS.Rows(g).Item("OZ"))
                If iBSBool(dtKABPOS.Rows(g).Item("KZ_STUFE")) Then
                    G_TEXT = iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                Else
                    ' For non-group rows, a non-blank DIM is put in front as "[DIM] · ". For
                    ' example, DIM "m2" and TEXT "Wand" give "[m2] · Wand".
                    If iBSStr(dtKABPOS.Rows(g).Item("DIM")).Trim = "" Then
                        G_TEXT = iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    Else
                        G_TEXT = "[" & iBSStr(dtKABPOS.Rows(g).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    End If
                    ' A non-zero EP_FAK adds a price prefix, plus a percent prefix when PROZENT is
                    ' non-zero. For example, 1234.5 and 10 give "[1,234.50 €][10.00 %] · " before
                    ' the text, with separators taken from the current culture.
                    If iBSDec(dtKABPOS.Rows(g).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(g).Item("PROZENT")) = 0 Then
                            G_TEXT = "[" & iBSDec(dtKABPOS.Rows(g).Item("EP_FAK")).ToString("###,###,##0.00") & " €] · " & G_TEXT
                        Else
                            G_TEXT = "[" & iBSDec(dtKABPOS.Rows(g).Item("EP_FAK")).ToString("###,###,##0.00") & " €][" & iBSDec(dtKABPOS.Rows(g).Item("PROZENT")).ToString("##0.00") & " %] · " & G_TEXT
                        End If
                    End If
                End If
                ' The branches below read the level keys, G_POS, G_IND and G_DROZ from the G_
                ' variables passed here, so they reflect this row's OZ only after this call.
                KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' TX of every real row is the OZ display form followed by the built text.
                Dim G_DROZTX As String = G_DROZ & " · " & G_TEXT

                ' A position needs parents at all four levels. If the preceding group rows stopped
                ' early, placeholder rows are added for the missing levels; for example, an st4
                ' row followed directly by a position adds st3, st2 and st1 placeholders. Each
                ' placeholder's TX is its dotted key, and its OZ is "Fehlstufe".
                If G_POS <> "" Then
                    If p_int = 3 Then
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt4.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If p_int = 2 Then
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt4.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If p_int = 1 Then
                        dt4.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' An index suffix makes the S0 key POS_IND, so a position and its indexed
                    ' variants stay separate rows.
                    If G_IND = vbNullString Then
                        dt5.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_DROZTX, G_OZ)
                    Else
                        dt5.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, G_DROZTX, G_OZ)
                    End If
                    ' After a position, the next row needs no placeholder, whatever level it is
                    ' on.
                    p_int = 0
                ElseIf G_ST1 <> "" Then
                    If p_int = 2 Then
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dt4.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_DROZTX, G_OZ)
                    p_int = 0
                ElseIf G_ST2 <> "" Then
                    If p_int = 3 Then
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    dt3.Rows.Add(G_ST4, G_ST3, G_ST2, G_DROZTX, G_OZ)
                    p_int = 1
                ElseIf G_ST3 <> "" Then
                    dt2.Rows.Add(G_ST4, G_ST3, G_DROZTX, G_OZ)
                    p_int = 2
                ElseIf G_ST4 <> "" Then
                    dt1.Rows.Add(G_ST4, G_DROZTX, G_OZ)
                    p_int = 3
                End If
            Next

            ' The relations are added only after every row is in place, so the constraint checks
            ' run once against the complete tables.
            iBS_SetStatusText("Positionen 00 aktiv...")

            ' A DataRelation created this way also creates a unique constraint on the parent
            ' columns and a foreign key on the child columns. Duplicate parent keys, or child keys
            ' with no parent row, throw here and lead to the L_OZ_LIST fallback.
            Dim dc0 As DataColumn = ds.Tables("st4").Columns("S4")
            Dim dc1 As DataColumn = ds.Tables("st3").Columns("S4")
            Dim dr01 As DataRelation = New DataRelation("S4_S3", dc0, dc1)
            ds.Relations.Add(dr01)
            Dim dc11 As DataColumn = ds.Tables("st3").Columns("S4")
            Dim dc12 As DataColumn = ds.Tables("st3").Columns("S3")
            Dim dc2 As DataColumn = ds.Tables("st2").Columns("S4")
            Dim dc3 As DataColumn = ds.Tables("st2").Columns("S3")
            ' st2 rows hang under st3 through the pair (S4, S3), because S3 values alone may
            ' repeat under different S4 values.
            Dim dr12 As DataRelation = New DataRelation("S3_S2", New DataColumn() {dc11, dc12}, New DataColumn() {dc2, dc3})
            ds.Relations.Add(dr12)
            Dim dc21 As DataColumn = ds.Tables("st2").Columns("S4")
            Dim dc22 As DataColumn = ds.Tables("st2").Columns("S3")
            Dim dc23 As DataColumn = ds.Tables("st2").Columns("S2")
            Dim dc31 As DataColumn = ds.Tables("st1").Columns("S4")
            Dim dc32 As DataColumn = ds.Tables("st1").Columns("S3")
            Dim dc33 As DataColumn = ds.Tables("st1").Columns("S2")
            Dim dr23 As DataRelation = New DataRelation("S2_S1", New DataColumn() {dc21, dc22, dc23}, New DataColumn() {dc31, dc32, dc33})
            ds.Relations.Add(dr23)
            Dim dc41 As DataColumn = ds.Tables("st1").Columns("S4")
            Dim dc42 As DataColumn = ds.Tables("st1").Columns("S3")
            Dim dc43 As DataColumn = ds.Tables("st1").Columns("S2")
            Dim dc44 As DataColumn = ds.Tables("st1").Columns("S1")

            Dim dc51 As DataColumn = ds.Tables("pos").Columns("S4")
            Dim dc52 As DataColumn = ds.Tables("pos").Columns("S3")
            Dim dc53 As DataColumn = ds.Tables("pos").Columns("S2")
            Dim dc54 As DataColumn = ds.Tables("pos").Columns("S1")
            ' The pos table links to st1 through all four group keys. Its own S0 column is not
            ' part of any relation.
            Dim dr51 As DataRelation = New DataRelation("S1_S0", New DataColumn() {dc41, dc42, dc43, dc44}, New DataColumn() {dc51, dc52, dc53, dc54})
            ds.Relations.Add(dr51)


            ' The whole DataSet is bound, together with its relations, so OZANZ receives both the
            ' tables and the parent/child links.
            OZANZ.DataSource = ds

        Catch ex As Exception
            ' On any failure while building or relating the tables, the flat list is shown
            ' instead. The partly built DataSet is discarded and was never bound.
            L_OZ_LIST()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Five-level variant: same flow as L_OZ_TREE4, with an extra top table st5, keys carried
    ''' through S5, and rows that hold only an index placed at the top level.
    ''' </summary>
    Private Sub L_OZ_TREE5()
        Try
            Dim ds As New DataSet()
            Dim dt1 As New DataTable()
            dt1.TableName = "st5"
            dt1.Columns.Add("S5", GetType(String))
            dt1.Columns.Add("TX", GetType(String))
            dt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt1)
            Dim dt2 As New DataTable()
            dt2.TableName = "st4"
            dt2.Columns.Add("S5", GetType(String))
            dt2.Columns.Add("S4", GetType(String))
            dt2.Columns.Add("TX", GetType(String))
            dt2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt2)
            Dim dt3 As New DataTable()
            dt3.TableName = "st3"
            dt3.Columns.Add("S5", GetType(String))
            dt3.Columns.Add("S4", GetType(String))
            dt3.Columns.Add("S3", GetType(String))
            dt3.Columns.Add("TX", GetType(String))
            dt3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt3)
            Dim dt4 As New DataTable()
            dt4.TableName = "st2"
            dt4.Columns.Add("S5", GetType(String))
            dt4.Columns.Add("S4", GetType(String))
            dt4.Columns.Add("S3", GetType(String))
            dt4.Columns.Add("S2", GetType(String))
            dt4.Columns.Add("TX", GetType(String))
            dt4.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt4)
            Dim dt5 As New DataTable()
            dt5.TableName = "st1"
            dt5.Columns.Add("S5", GetType(String))
            dt5.Columns.Add("S4", GetType(String))
            dt5.Columns.Add("S3", GetType(String))
            dt5.Columns.Add("S2", GetType(String))
            dt5.Columns.Add("S1", GetType(String))
            dt5.Columns.Add("TX", GetType(String))
            dt5.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt5)
            Dim dt6 As New DataTable()
            dt6.TableName = "pos"
            dt6.Columns.Add("S5", GetType(String))
            dt6.Columns.Add("S4", GetType(String))
            dt6.Columns.Add("S3", GetType(String))
            dt6.Columns.Add("S2", GetType(String))
            dt6.Columns.Add("S1", GetType(String))
            dt6.Columns.Add("S0", GetType(String))
            dt6.Columns.Add("TX", GetType(String))
            dt6.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt6)

            ' p_int here ranges up to 4: 4 after an st5 row, 3 after st4, 2 after st3, 1 after
            ' st2, and 0 after st1 or a position.
            Dim p_level As Integer
            Dim p_int As Integer = 0
            Dim G_OZ, G_TEXT As String

            ' Progress stepping uses the same row-count thresholds as L_OZ_TREE4.
            For g As Integer = 0 To dtKABPOS.Rows.Count - 1
                If (dtKABPOS.Rows.Count < 50) Then
                    p_level = 0
                ElseIf (dtKABPOS.Rows.Count < 100) Then
                    p_level = g Mod 10
                ElseIf (dtKABPOS.Rows.Count < 500) Then
                    p_level = g Mod 50
                ElseIf (dtKABPOS.Rows.Count < 1000) Then
                    p_level = g Mod 100
                ElseIf (dtKABPOS.Rows.Count < 2000) Then
                    p_level = g Mod 200
                ElseIf (dtKABPOS.Rows.Count < 3000) Then
                    p_level = g Mod 300
                ElseIf (dtKABPOS.Rows.Count < 4000) Then
                    p_level = g Mod 400
                ElseIf (dtKABPOS.Rows.Count < 5000) Then
                    p_level = g Mod 500
                Else
                    p_level = g Mod 1000
                End If
                If p_level = 0 And g > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & g & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If
                G_OZ = iBSStr(dtKABPOS.Rows(g).Item("OZ"))
                ' G_TEXT is first set to the plain text only because G_DROZTX is built from it
                ' right after the split.
                G_TEXT = iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' TX is built again below, once the dimension and price prefixes are in G_TEXT.
                Dim G_DROZTX As String = G_DROZ & " · " & G_TEXT

                ' The same text building as in L_OZ_TREE4 follows, overwriting G_TEXT with the
                ' prefixed form for non-group rows.
                If iBSBool(dtKABPOS.Rows(g).Item("KZ_STUFE")) Then
                    G_TEXT = iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                Else
                    If iBSStr(dtKABPOS.Rows(g).Item("DIM")).Trim = "" Then
                        G_TEXT = iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    Else
                        G_TEXT = "[" & iBSStr(dtKABPOS.Rows(g).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(g).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    End If
                    If iBSDec(dtKABPOS.Rows(g).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(g).Item("PROZENT")) = 0 Then
                            G_TEXT = "[" & iBSDec(dtKABPOS.Rows(g).Item("EP_FAK")).ToString("###,###,##0.00") & " €] · " & G_TEXT
                        Else
                            G_TEXT = "[" & iBSDec(dtKABPOS.Rows(g).Item("EP_FAK")).ToString("###,###,##0.00") & " €][" & iBSDec(dtKABPOS.Rows(g).Item("PROZENT")).ToString("##0.00") & " %] · " & G_TEXT
                        End If
                    End If
                End If
                ' From here on TX carries the prefixed text, so all rows added below use it.
                G_DROZTX = G_DROZ & " · " & G_TEXT
                If G_POS <> "" Then
                    ' After an st5 row, a position needs placeholders in st4, st3, st2 and st1.
                    ' Their TX values join only the keys from S4 down, while the S5 key still goes
                    ' into the key column so the relations match.
                    If p_int = 4 Then
                        dt2.Rows.Add(G_ST5, G_ST4, G_ST5 & "." & G_ST4, "Fehlstufe")
                        dt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt4.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt5.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If p_int = 3 Then
                        dt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt4.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt5.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If p_int = 2 Then
                        dt4.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt5.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If p_int = 1 Then
                        dt5.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = vbNullString Then
                        dt6.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_DROZTX, G_OZ)
                    Else
                        dt6.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, G_DROZTX, G_OZ)
                    End If
                    p_int = 0
                ElseIf G_ST1 <> "" Then
                    If p_int = 2 Then
                        dt4.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dt5.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_DROZTX, G_OZ)
                    p_int = 0
                ElseIf G_ST2 <> "" Then
                    If p_int = 3 Then
                        dt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    dt4.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_DROZTX, G_OZ)
                    p_int = 1
                ElseIf G_ST3 <> "" Then
                    dt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_DROZTX, G_OZ)
                    p_int = 2
                ElseIf G_ST4 <> "" Then
                    dt2.Rows.Add(G_ST5, G_ST4, G_DROZTX, G_OZ)
                    p_int = 3
                ElseIf G_ST5 <> "" Then
                    dt1.Rows.Add(G_ST5, G_DROZTX, G_OZ)
                    p_int = 4
                ElseIf G_POS = "" And G_IND <> "" Then
                    dt1.Rows.Add(G_IND, G_IND & " " & G_DROZTX, G_OZ)
                End If
            Next

            ' Refresh repaints the form so the status text is visible before the relations are
            ' built.
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            ' Relations chain st5 → st4 → st3 → st2 → st1 → pos, and each step matches on all keys
            ' above the child level. Adding them applies the same unique and foreign-key checks as
            ' in L_OZ_TREE4.
            Dim dc0 As DataColumn = ds.Tables("st5").Columns("S5")
            Dim dc1 As DataColumn = ds.Tables("st4").Columns("S5")
            Dim dr01 As DataRelation = New DataRelation("S5_S4", dc0, dc1)
            ds.Relations.Add(dr01)

            Dim dc11 As DataColumn = ds.Tables("st4").Columns("S5")
            Dim dc12 As DataColumn = ds.Tables("st4").Columns("S4")
            Dim dc2 As DataColumn = ds.Tables("st3").Columns("S5")
            Dim dc3 As DataColumn = ds.Tables("st3").Columns("S4")
            Dim dr12 As DataRelation = New DataRelation("S4_S3", New DataColumn() {dc11, dc12}, New DataColumn() {dc2, dc3})
            ds.Relations.Add(dr12)

            Dim dc21 As DataColumn = ds.Tables("st3").Columns("S5")
            Dim dc22 As DataColumn = ds.Tables("st3").Columns("S4")
            Dim dc23 As DataColumn = ds.Tables("st3").Columns("S3")
            Dim dc31 As DataColumn = ds.Tables("st2").Columns("S5")
            Dim dc32 As DataColumn = ds.Tables("st2").Columns("S4")
            Dim dc33 As DataColumn = ds.Tables("st2").Columns("S3")

            Dim dr23 As DataRelation = New DataRelation("S3_S2", New DataColumn() {dc21, dc22, dc23}, New DataColumn() {dc31, dc32, dc33})
            ds.Relations.Add(dr23)

            Dim dc41 As DataColumn = ds.Tables("st2").Columns("S5")
            Dim dc42 As DataColumn = ds.Tables("st2").Columns("S4")
            Dim dc43 As DataColumn = ds.Tables("st2").Columns("S3")
            Dim dc44 As DataColumn = ds.Tables("st2").Columns("S2")
            Dim dc51 As DataColumn = ds.Tables("st1").Columns("S5")
            Dim dc52 As DataColumn = ds.Tables("st1").Columns("S4")
            Dim dc53 As DataColumn = ds.Tables("st1").Columns("S3")
            Dim dc54 As DataColumn = ds.Tables("st1").Columns("S2")
            Dim dr34 As DataRelation = New DataRelation("S2_S1", New DataColumn() {dc41, dc42, dc43, dc44}, New DataColumn() {dc51, dc52, dc53, dc54})
            ds.Relations.Add(dr34)

            Dim dc61 As DataColumn = ds.Tables("st1").Columns("S5")
            Dim dc62 As DataColumn = ds.Tables("st1").Columns("S4")
            Dim dc63 As DataColumn = ds.Tables("st1").Columns("S3")
            Dim dc64 As DataColumn = ds.Tables("st1").Columns("S2")
            Dim dc65 As DataColumn = ds.Tables("st1").Columns("S1")

            Dim dc71 As DataColumn = ds.Tables("pos").Columns("S5")
            Dim dc72 As DataColumn = ds.Tables("pos").Columns("S4")
            Dim dc73 As DataColumn = ds.Tables("pos").Columns("S3")
            Dim dc74 As DataColumn = ds.Tables("pos").Columns("S2")
            Dim dc75 As DataColumn = ds.Tables("pos").Columns("S1")
            ' pos rows link to st1 through all five group keys. S0 stays outside the relation.
            Dim dr45 As DataRelation = New DataRelation("S1_S0", New DataColumn() {dc61, dc62, dc63, dc64, dc65}, New DataColumn() {dc71, dc72, dc73, dc74, dc75})
            ds.Relations.Add(dr45)

            ' Binding happens only after every relation was added without an exception.
            OZANZ.DataSource = ds

        Catch ex As Exception
            ' Any exception here shows the flat list instead of the tree.
            L_OZ_LIST()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Menu item that only moves the keyboard focus to OZANZ. It does not reload or rebuild its
    ''' data.
    ''' </summary>
    Private Sub tsm_OZANZ_Click(sender As Object, e As EventArgs) Handles tsm_OZANZ.Click
        OZANZ.Focus()
    End Sub

End Class
