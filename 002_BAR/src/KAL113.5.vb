' Builds the tree shown in OZANZ from the rows of dtKABPOS, in three variants with one, two or
' three heading levels above the positions. Each row's OZ goes through BAR.KAS113.KAS113_LSHIFT,
' which overwrites the shared G_ fields with that OZ's parts. Those parts decide which table of a
' fresh DataSet receives the row, and DataRelations on the level columns then nest the tables. If
' anything in that part throws, L_OZ_LIST is called instead. Afterwards the OZ of the last
' position row is split again, and its parts fill the ST*_BIS, POS_BIS and IND_BIS controls.
Imports GL.GLModule

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' One-level variant: st1 holds the parent rows keyed by S1, and pos holds the child rows,
    ''' which carry that S1 plus the position number in S0.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        Try
            Dim strOZ, strTEXT As String

            Dim lngAdHoc As Integer

            Dim ds As New DataSet

            ' Besides level-1 headings, this table also takes rows for empty positions, keyed by
            ' their index instead of an S1 value.
            Dim dtParent As New DataTable
            dtParent.TableName = "st1"
            dtParent.Columns.Add("S1", GetType(System.String))
            dtParent.Columns.Add("TX", GetType(System.String))
            dtParent.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtParent)

            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S1", GetType(System.String))
            dtPos.Columns.Add("S0", GetType(System.String))
            dtPos.Columns.Add("TX", GetType(System.String))
            dtPos.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtPos)

            Dim intOZlast As Integer = 0
            Dim strDRoz As String

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' Picks how often the progress bar advances from the total row count. With 750
                ' rows, i Mod 100 is zero at i = 100, 200 … 700, giving seven steps. Below 50 rows
                ' the value is always 0, so every row after the first steps.
                If dtKABPOS.Rows.Count < 50 Then
                    lngAdHoc = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    lngAdHoc = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    lngAdHoc = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    lngAdHoc = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    lngAdHoc = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    lngAdHoc = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    lngAdHoc = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    lngAdHoc = i Mod 500
                Else
                    lngAdHoc = i Mod 1000
                End If

                ' The i > 0 test skips the first row, where every modulo is zero.
                If lngAdHoc = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                strOZ = iBSStr(dtKABPOS.Rows(i)("OZ")) : strTEXT = iBSStr(dtKABPOS.Rows(i)("TEXT"))

                ' The call overwrites every G_ field, so the values read below belong only to the
                ' current row and are lost at the next call.
                Call BAR.KAS113.KAS113_LSHIFT(strOZ,
                G_OZST5,
                G_OZST4,
                G_OZST3,
                G_OZST2,
                G_OZST1,
                G_OZPOS,
                G_OZIND,
                G_ST5,
                G_ST4,
                G_ST3,
                G_ST2,
                G_ST1,
                G_POS,
                G_IND,
                G_DROZ)

                strDRoz = G_DROZ & " " & strTEXT

                ' The position test comes first, so a row that has both a level part and a
                ' position number is filed as a position, not as a heading.
                If Not G_POS = "" Then 'Positionsleiste
                    ' Only position rows update letzte_oz, so after the loop it holds the OZ of
                    ' the last position. If there were no positions, it keeps whatever value it
                    ' had before this method ran.
                    letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    ' In Visual Basic, comparing a String with Nothing treats Nothing as "", so an
                    ' empty index also takes this branch. Otherwise, position "12" with index "a"
                    ' is stored as "12_a".
                    If G_IND = Nothing Then
                        dtPos.Rows.Add(G_ST1, G_POS, strDRoz, strOZ)
                    Else
                        dtPos.Rows.Add(G_ST1, G_POS + "_" + G_IND, strDRoz, strOZ)
                    End If

                    intOZlast = 0
                ElseIf Not G_ST1 = "" Then
                    dtParent.Rows.Add(G_ST1, strDRoz, strOZ)
                    intOZlast = 0

                ElseIf G_POS = "" And G_IND <> "" Then
                    ' A row with an index but no position number and no level part goes into the
                    ' parent table. The index serves as its key and is put in front of its text.
                    dtParent.Rows.Add(G_IND, G_IND & " " & strDRoz, strOZ)  'mit Leerpositionen ohne Pos-Nummer

                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            ' The relation is created with constraints by default. Adding it throws if parent keys
            ' repeat or a pos row's S1 has no st1 row, and control then falls through to the
            ' Catch.
            Dim aKey() As DataColumn
            Dim chKey() As DataColumn
            aKey = New DataColumn() {ds.Tables("st1").Columns("S1")}
            chKey = New DataColumn() {ds.Tables("pos").Columns("S1")}
            Dim relation As New DataRelation("S1_S0", aKey, chKey)
            ds.Relations.Add(relation)

            OZANZ.DataSource = ds

        Catch ex As Exception
            ' On any failure the flat list is shown instead of the tree.
            L_OZ_LIST()

        Finally

        End Try

        ' Runs after the Try block whether or not the tree was built. It restores the G_ fields
        ' from the last position's OZ, so the controls below show that position's parts and not
        ' the last row read.
        Call BAR.KAS113.KAS113_LSHIFT(letzte_oz,
                    G_OZST5,
                    G_OZST4,
                    G_OZST3,
                    G_OZST2,
                    G_OZST1,
                    G_OZPOS,
                    G_OZIND,
                    G_ST5,
                    G_ST4,
                    G_ST3,
                    G_ST2,
                    G_ST1,
                    G_POS,
                    G_IND,
                    G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1

        ' With no position part, a number of nines is used instead, chosen by G_OZPOS. For
        ' example, G_OZPOS = 3 gives "999", and any value outside 1 to 7 gives eight nines.
        If G_POS = "" Then
            If G_OZPOS = 1 Then
                G_POS = "9"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 3 Then
                G_POS = "999"
            ElseIf G_OZPOS = 4 Then
                G_POS = "9999"
            ElseIf G_OZPOS = 5 Then
                G_POS = "99999"
            ElseIf G_OZPOS = 6 Then
                G_POS = "999999"
            ElseIf G_OZPOS = 7 Then
                G_POS = "9999999"
            Else
                G_POS = "99999999"
            End If
        End If

        ' POS_BIS and IND_BIS are set after the nines fallback, so POS_BIS is never left empty by
        ' this method.
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub


    ''' <summary>
    ''' Two-level variant: st2 parents, st1 middle rows keyed by S2 and S1, and pos children keyed
    ''' by S2, S1 and the number in S0.
    ''' </summary>
    Private Sub L_OZ_TREE2()

        Try
            Dim strOZ, strTEXT As String

            Dim lngAdHoc As Integer

            Dim ds As New DataSet

            Dim dtParent As New DataTable
            dtParent.TableName = "st2"
            dtParent.Columns.Add("S2", GetType(System.String))
            dtParent.Columns.Add("TX", GetType(System.String))
            dtParent.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtParent)

            Dim dtSt1 As New DataTable
            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S2", GetType(System.String))
            dtSt1.Columns.Add("S1", GetType(System.String))
            dtSt1.Columns.Add("TX", GetType(System.String))
            dtSt1.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtSt1)

            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S2", GetType(System.String))
            dtPos.Columns.Add("S1", GetType(System.String))
            dtPos.Columns.Add("S0", GetType(System.String))
            dtPos.Columns.Add("TX", GetType(System.String))
            dtPos.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtPos)

            ' Holds 1 after an st2 heading and 0 after an st1 heading or a position. A position
            ' that follows an st2 heading directly therefore lacks its st1 row.
            Dim intOZlast As Integer = 0
            Dim strDRoz As String

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    lngAdHoc = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    lngAdHoc = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    lngAdHoc = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    lngAdHoc = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    lngAdHoc = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    lngAdHoc = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    lngAdHoc = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    lngAdHoc = i Mod 500
                Else
                    lngAdHoc = i Mod 1000
                End If

                If lngAdHoc = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                strOZ = iBSStr(dtKABPOS.Rows(i)("OZ")) : strTEXT = iBSStr(dtKABPOS.Rows(i)("TEXT"))

                ' Same decomposition as in the one-level variant. G_ST2 and G_ST1 are now both
                ' read to form the composite keys.
                Call BAR.KAS113.KAS113_LSHIFT(strOZ,
                G_OZST5,
                G_OZST4,
                G_OZST3,
                G_OZST2,
                G_OZST1,
                G_OZPOS,
                G_OZIND,
                G_ST5,
                G_ST4,
                G_ST3,
                G_ST2,
                G_ST1,
                G_POS,
                G_IND,
                G_DROZ)

                strDRoz = G_DROZ & " " & strTEXT

                If Not G_POS = "" Then 'Positionsleiste
                    letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    ' Inserts a placeholder st1 row with OZ "Fehlstufe" and text "S2.S1". This
                    ' lets the position that skipped level 1 find a parent under the S1_S0
                    ' relation. Positions with S2 "3" and S1 "1", for example, get the text "3.1".
                    If intOZlast = 1 Then 'Fehlstufe
                        dtSt1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dtPos.Rows.Add(G_ST2, G_ST1, G_POS, strDRoz, strOZ)
                    Else
                        dtPos.Rows.Add(G_ST2, G_ST1, G_POS + "_" + G_IND, strDRoz, strOZ)  'mit Indizierung der Positionsnummer
                    End If

                    intOZlast = 0
                ElseIf Not G_ST1 = "" Then
                    ' An st1 heading resets the flag, because any positions after it now have
                    ' their level-1 parent.
                    dtSt1.Rows.Add(G_ST2, G_ST1, strDRoz, strOZ)
                    intOZlast = 0

                ElseIf Not G_ST2 = "" Then
                    ' Setting the flag to 1 marks that no st1 row has been seen yet under this st2
                    ' heading.
                    dtParent.Rows.Add(G_ST2, strDRoz, strOZ)
                    intOZlast = 1

                ElseIf G_POS = "" And G_IND <> "" Then
                    dtParent.Rows.Add(G_IND, G_IND & " " & strDRoz, strOZ)  'mit Leerpositionen ohne Pos-Nummer

                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Dim aKey() As DataColumn
            Dim chKey() As DataColumn
            ' The first relation nests st1 under st2 by S2 alone.
            aKey = New DataColumn() {ds.Tables("st2").Columns("S2")}
            chKey = New DataColumn() {ds.Tables("st1").Columns("S2")}
            Dim relation As New DataRelation("S2_S1", aKey, chKey)
            ds.Relations.Add(relation)

            ' The second relation needs both columns, because the same S1 value can occur under
            ' different S2 headings.
            aKey = New DataColumn() {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            chKey = New DataColumn() {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim rel As New DataRelation("S1_S0", aKey, chKey)
            ds.Relations.Add(rel)

            OZANZ.DataSource = ds

        Catch ex As Exception
            ' As in the one-level variant, any exception, including a constraint failure from the
            ' relations, switches to the flat list.
            L_OZ_LIST()

        Finally

        End Try


        ' Re-splits letzte_oz so the G_ fields hold the last position's parts again before the
        ' controls are filled.
        Call BAR.KAS113.KAS113_LSHIFT(letzte_oz,
                G_OZST5,
                G_OZST4,
                G_OZST3,
                G_OZST2,
                G_OZST1,
                G_OZPOS,
                G_OZIND,
                G_ST5,
                G_ST4,
                G_ST3,
                G_ST2,
                G_ST1,
                G_POS,
                G_IND,
                G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1

        ' Same nines substitution as above when the last OZ has no position part.
        If G_POS = "" Then
            If G_OZPOS = 1 Then
                G_POS = "9"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 3 Then
                G_POS = "999"
            ElseIf G_OZPOS = 4 Then
                G_POS = "9999"
            ElseIf G_OZPOS = 5 Then
                G_POS = "99999"
            ElseIf G_OZPOS = 6 Then
                G_POS = "999999"
            ElseIf G_OZPOS = 7 Then
                G_POS = "9999999"
            Else
                G_POS = "99999999"
            End If
        End If

        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub

    ''' <summary>
    ''' Three-level variant: st3, st2, st1 and pos tables, each keyed by the level columns of every
    ''' table above it. Placeholder rows are filled in wherever a heading level was skipped.
    ''' </summary>
    Private Sub L_OZ_TREE3()

        Try
            Dim strOZ, strTEXT As String

            Dim lngAdHoc As Integer

            Dim ds As New DataSet

            Dim dtParent As New DataTable
            dtParent.TableName = "st3"
            dtParent.Columns.Add("S3", GetType(System.String))
            dtParent.Columns.Add("TX", GetType(System.String))
            dtParent.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtParent)

            Dim dtSt2 As New DataTable
            dtSt2.TableName = "st2"
            dtSt2.Columns.Add("S3", GetType(System.String))
            dtSt2.Columns.Add("S2", GetType(System.String))
            dtSt2.Columns.Add("TX", GetType(System.String))
            dtSt2.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtSt2)

            Dim dtSt1 As New DataTable
            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S3", GetType(System.String))
            dtSt1.Columns.Add("S2", GetType(System.String))
            dtSt1.Columns.Add("S1", GetType(System.String))
            dtSt1.Columns.Add("TX", GetType(System.String))
            dtSt1.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtSt1)

            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S3", GetType(System.String))
            dtPos.Columns.Add("S2", GetType(System.String))
            dtPos.Columns.Add("S1", GetType(System.String))
            dtPos.Columns.Add("S0", GetType(System.String))
            dtPos.Columns.Add("TX", GetType(System.String))
            dtPos.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtPos)

            ' Holds 2 after an st3 heading, 1 after an st2 heading, and 0 after an st1 heading or
            ' a position. It counts how many levels below the last heading are still missing.
            Dim intOZlast As Integer = 0
            Dim strDRoz As String

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    lngAdHoc = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    lngAdHoc = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    lngAdHoc = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    lngAdHoc = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    lngAdHoc = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    lngAdHoc = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    lngAdHoc = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    lngAdHoc = i Mod 500
                Else
                    lngAdHoc = i Mod 1000
                End If

                If lngAdHoc = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                strOZ = iBSStr(dtKABPOS.Rows(i)("OZ")) : strTEXT = iBSStr(dtKABPOS.Rows(i)("TEXT"))

                Call BAR.KAS113.KAS113_LSHIFT(strOZ,
                G_OZST5,
                G_OZST4,
                G_OZST3,
                G_OZST2,
                G_OZST1,
                G_OZPOS,
                G_OZIND,
                G_ST5,
                G_ST4,
                G_ST3,
                G_ST2,
                G_ST1,
                G_POS,
                G_IND,
                G_DROZ)

                strDRoz = G_DROZ & " " & strTEXT

                If Not G_POS = "" Then 'Positionsleiste
                    letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    ' A position directly after an st3 heading lacks both its st2 and its st1
                    ' parent, so placeholders are added to both tables. Their texts are "S3.S2"
                    ' and "S3.S2.S1".
                    If intOZlast = 2 Then 'Fehlstufe
                        dtSt2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtSt1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' A position directly after an st2 heading lacks only its st1 parent.
                    If intOZlast = 1 Then 'Fehlstufe
                        dtSt1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If


                    If G_IND = Nothing Then
                        dtPos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, strDRoz, strOZ)
                    Else
                        dtPos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS + "_" + G_IND, strDRoz, strOZ)  'mit Indizierung der Positionsnummer
                    End If

                    intOZlast = 0
                ElseIf Not G_ST1 = "" Then
                    ' An st1 heading directly after an st3 heading needs a placeholder st2 row
                    ' before it can nest. The st1 heading itself is then added normally.
                    If intOZlast = 2 Then 'Fehlstufe
                        dtSt2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dtSt1.Rows.Add(G_ST3, G_ST2, G_ST1, strDRoz, strOZ)
                    intOZlast = 0

                ElseIf Not G_ST2 = "" Then
                    dtSt2.Rows.Add(G_ST3, G_ST2, strDRoz, strOZ)
                    ' The flag is set to 1 so that a following position, but not a following st1
                    ' heading, gets a placeholder st1 row.
                    intOZlast = 1

                ElseIf Not G_ST3 = "" Then
                    dtParent.Rows.Add(G_ST3, strDRoz, strOZ)
                    ' Setting the flag to 2 means both lower levels are still open under this st3
                    ' heading.
                    intOZlast = 2

                ElseIf G_POS = "" And G_IND <> "" Then
                    ' Empty positions are keyed by their index in the top table here too. They
                    ' have no st2 or st1 rows beneath them.
                    dtParent.Rows.Add(G_IND, G_IND & " " & strDRoz, strOZ)  'mit Leerpositionen ohne Pos-Nummer

                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Dim aKey() As DataColumn
            Dim chKey() As DataColumn
            ' Each relation below matches on all level columns down to the parent's own level. S3
            ' alone links st2 to st3, S3 and S2 link st1, and S3, S2 and S1 link pos.
            aKey = New DataColumn() {ds.Tables("st3").Columns("S3")}
            chKey = New DataColumn() {ds.Tables("st2").Columns("S3")}
            Dim relation As New DataRelation("S3_S2", aKey, chKey)
            ds.Relations.Add(relation)

            aKey = New DataColumn() {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            chKey = New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim rel As New DataRelation("S2_S1", aKey, chKey)
            ds.Relations.Add(rel)

            aKey = New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            chKey = New DataColumn() {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim rela As New DataRelation("S1_S0", aKey, chKey)
            ds.Relations.Add(rela)

            OZANZ.DataSource = ds

        Catch ex As Exception
            ' Falls back to the flat list if building the three-level tree throws.
            L_OZ_LIST()

        Finally

        End Try


        ' This must stay the last KAS113_LSHIFT call before the controls are filled, since every
        ' call overwrites the G_ fields read below.
        Call BAR.KAS113.KAS113_LSHIFT(letzte_oz,
                G_OZST5,
                G_OZST4,
                G_OZST3,
                G_OZST2,
                G_OZST1,
                G_OZPOS,
                G_OZIND,
                G_ST5,
                G_ST4,
                G_ST3,
                G_ST2,
                G_ST1,
                G_POS,
                G_IND,
                G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1

        ' The nines substitution is the same as in the other variants. For example, G_OZPOS = 5
        ' gives "99999".
        If G_POS = "" Then
            If G_OZPOS = 1 Then
                G_POS = "9"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 3 Then
                G_POS = "999"
            ElseIf G_OZPOS = 4 Then
                G_POS = "9999"
            ElseIf G_OZPOS = 5 Then
                G_POS = "99999"
            ElseIf G_OZPOS = 6 Then
                G_POS = "999999"
            ElseIf G_OZPOS = 7 Then
                G_POS = "9999999"
            Else
                G_POS = "99999999"
            End If
        End If

        ' The index part of the last position is passed through unchanged, even when it is empty.
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub

End Class
