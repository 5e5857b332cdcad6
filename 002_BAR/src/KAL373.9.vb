' Turns the rows of dtKABPOS into a nested data source for the OZANZ grid: each row's OZ is split
' by KAS113.KAS113_LSHIFT into level parts, and the row goes into one DataTable per level (a
' three-level and a four-level variant), with DataRelations linking each level to the next. When a
' position or lower heading follows a heading with levels skipped in between, placeholder rows
' marked "Fehlstufe" are added so every child still finds a parent. The VON fields take the parts
' of the first position row and the BIS fields the parts of the last one, read from letzte_oz
' after the loop. If building the tree fails, L_OZ_LIST is called instead. Activating a grid row
' splits its OZ again into the *_akt fields; every LSHIFT call here writes the same G_ variables,
' which are not declared locally, so they hold the result of the most recent call.
Imports GL

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Three-level tree: st3 → st2 → st1 → pos. Keys are built cumulatively, so an st1 row is
    ''' identified by S3+S2+S1 and a pos row's parent by the same three columns.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try
            Dim OZANZ_DataSet As New DataSet

            ' Top level, keyed by S3 alone. TX holds the text shown in the grid and OZ the raw OZ
            ' string read back in OZANZ_AfterRowActivate.
            Dim st3_DataTable As New DataTable
            st3_DataTable.TableName = "st3"
            st3_DataTable.Columns.Add("S3", GetType(String))
            st3_DataTable.Columns.Add("TX", GetType(String))
            st3_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st3_DataTable)

            Dim st2_DataTable As New DataTable
            st2_DataTable.TableName = "st2"
            st2_DataTable.Columns.Add("S3", GetType(String))
            st2_DataTable.Columns.Add("S2", GetType(String))
            st2_DataTable.Columns.Add("TX", GetType(String))
            st2_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st2_DataTable)

            Dim st1_DataTable As New DataTable
            st1_DataTable.TableName = "st1"
            st1_DataTable.Columns.Add("S3", GetType(String))
            st1_DataTable.Columns.Add("S2", GetType(String))
            st1_DataTable.Columns.Add("S1", GetType(String))
            st1_DataTable.Columns.Add("TX", GetType(String))
            st1_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st1_DataTable)

            ' Leaf rows; S0 holds the position part, with the index appended after "_" when
            ' present.
            Dim pos_DataTable As New DataTable
            pos_DataTable.TableName = "pos"
            pos_DataTable.Columns.Add("S3", GetType(String))
            pos_DataTable.Columns.Add("S2", GetType(String))
            pos_DataTable.Columns.Add("S1", GetType(String))
            pos_DataTable.Columns.Add("S0", GetType(String))
            pos_DataTable.Columns.Add("TX", GetType(String))
            pos_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(pos_DataTable)

            Dim ST3ST2ST1_OZANZ_Relation As System.Data.DataRelation

            ' Remembers how many levels below the last heading are still missing: 2 after an st3
            ' row, 1 after an st2 row, 0 once an st1 or position row has filled them. A following
            ' row uses it to insert "Fehlstufe" placeholders.
            Dim merker% = 0
            Dim PB_STEP%

            ' Shows the progress bar sized to the row count; it is switched off by the "AUS" call
            ' at the end, which runs even when the Try fails.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For X = 0 To dtKABPOS.Rows.Count - 1
                ' The progress step interval grows with the table size. For 250 rows the modulus
                ' is 50, so PerformStep fires at X = 50, 100, 150 and 200; from 5000 rows on it
                ' fires every 1000 rows.
                If dtKABPOS.Rows.Count < 100 Then
                    PB_STEP = X Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB_STEP = X Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB_STEP = X Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB_STEP = X Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB_STEP = X Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB_STEP = X Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB_STEP = X Mod 500
                Else
                    PB_STEP = X Mod 1000
                End If
                ' X > 0 skips the first row, where X Mod n is also 0.
                If PB_STEP = 0 And X > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & X & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim G_OZ = GLModule.iBSStr(dtKABPOS.Rows(X).Item("OZ"))
                Dim G_TEXT = GLModule.iBSStr(dtKABPOS.Rows(X).Item("TEXT"))

                ' The code reads G_ST3, G_ST2, G_ST1, G_POS, G_IND and G_DROZ after this call as
                ' the parts of G_OZ.
                Call KAS113.KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' G_DROZ is prefixed so the grid text shows the OZ in front of the description.
                Dim G_TEXT_AKTUELL = G_DROZ & " " & G_TEXT

                ' VON is taken from the first position row only while POS_VON is empty. This
                ' method never clears POS_VON, so a value left from an earlier run keeps the old
                ' VON.
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                ' The branches are tested from the deepest level upward, so a row is classified by
                ' the lowest non-empty part. A row with a position part is a leaf regardless of
                ' its level parts.
                If G_POS <> "" Then
                    letzte_oz = iBSStr(dtKABPOS.Rows(X).Item("OZ"))

                    ' merker = 2 means an st3 heading was followed directly by a position. The
                    ' placeholder st2 and st1 rows reuse this row's key parts so the relations
                    ' find a parent, use the dotted key as text, and store "Fehlstufe" in the OZ
                    ' column.
                    If merker = 2 Then
                        st2_DataTable.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        st1_DataTable.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If merker = 1 Then
                        st1_DataTable.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    ' An empty index gives S0 = POS; otherwise POS_IND, e.g. POS "10" and IND "A"
                    ' give "10_A".
                    If G_IND = vbNullString Then
                        pos_DataTable.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, G_TEXT_AKTUELL, G_OZ)
                    Else
                        pos_DataTable.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, G_TEXT_AKTUELL, G_OZ)

                    End If

                    merker = 0
                ElseIf G_ST1 <> "" Then
                    If merker = 2 Then
                        st2_DataTable.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    st1_DataTable.Rows.Add(G_ST3, G_ST2, G_ST1, G_TEXT_AKTUELL, G_OZ)
                    merker = 0
                ElseIf G_ST2 <> "" Then
                    st2_DataTable.Rows.Add(G_ST3, G_ST2, G_TEXT_AKTUELL, G_OZ)
                    merker = 1
                ElseIf G_ST3 <> "" Then
                    st3_DataTable.Rows.Add(G_ST3, G_TEXT_AKTUELL, G_OZ)
                    merker = 2
                ElseIf G_POS = "" And G_IND <> "" Then
                    st3_DataTable.Rows.Add(G_IND, G_IND & " " & G_TEXT_AKTUELL, G_OZ)
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Relations are added only after all rows are filled. With default constraints,
            ' Relations.Add also puts a unique constraint on the parent columns and a foreign key
            ' on the child columns, so duplicate parent keys or child rows without a matching
            ' parent throw here and lead to the Catch.
            ST3ST2ST1_OZANZ_Relation = New DataRelation("S3_S2", _
                New DataColumn() {OZANZ_DataSet.Tables("st3").Columns("S3")}, _
                New DataColumn() {OZANZ_DataSet.Tables("st2").Columns("S3")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            ST3ST2ST1_OZANZ_Relation = New DataRelation("S2_S1", _
                New DataColumn() {OZANZ_DataSet.Tables("st2").Columns("S3"), OZANZ_DataSet.Tables("st2").Columns("S2")}, _
                New DataColumn() {OZANZ_DataSet.Tables("st1").Columns("S3"), OZANZ_DataSet.Tables("st1").Columns("S2")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            ST3ST2ST1_OZANZ_Relation = New DataRelation("S1_S0", _
                New DataColumn() {OZANZ_DataSet.Tables("st1").Columns("S3"), OZANZ_DataSet.Tables("st1").Columns("S2"), OZANZ_DataSet.Tables("st1").Columns("S1")}, _
                New DataColumn() {OZANZ_DataSet.Tables("pos").Columns("S3"), OZANZ_DataSet.Tables("pos").Columns("S2"), OZANZ_DataSet.Tables("pos").Columns("S1")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            ' Binding the DataSet lets the grid show the first table as the root band and each
            ' relation as a child band.
            OZANZ.DataSource = OZANZ_DataSet
        Catch ex As Exception
            ' Any failure while reading, filling or relating the tables shows the plain list from
            ' L_OZ_LIST instead of the tree.
            Call L_OZ_LIST()
        Finally

        End Try

        ' Runs after the Try even when it failed. letzte_oz is not reset in this method, so
        ' without any position row it keeps its earlier value.
        Call KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

        Call L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Four-level variant: st4 → st3 → st2 → st1 → pos, built the same way with one more key column
    ''' in every table and merker ranging up to 3.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        Try
            Dim OZANZ_DataSet As New DataSet

            Dim st4_DataTable As New DataTable
            st4_DataTable.TableName = "st4"
            st4_DataTable.Columns.Add("S4", GetType(String))
            st4_DataTable.Columns.Add("TX", GetType(String))
            st4_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st4_DataTable)

            Dim st3_DataTable As New DataTable
            st3_DataTable.TableName = "st3"
            st3_DataTable.Columns.Add("S4", GetType(String))
            st3_DataTable.Columns.Add("S3", GetType(String))
            st3_DataTable.Columns.Add("TX", GetType(String))
            st3_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st3_DataTable)

            Dim st2_DataTable As New DataTable
            st2_DataTable.TableName = "st2"
            st2_DataTable.Columns.Add("S4", GetType(String))
            st2_DataTable.Columns.Add("S3", GetType(String))
            st2_DataTable.Columns.Add("S2", GetType(String))
            st2_DataTable.Columns.Add("TX", GetType(String))
            st2_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st2_DataTable)

            Dim st1_DataTable As New DataTable
            st1_DataTable.TableName = "st1"
            st1_DataTable.Columns.Add("S4", GetType(String))
            st1_DataTable.Columns.Add("S3", GetType(String))
            st1_DataTable.Columns.Add("S2", GetType(String))
            st1_DataTable.Columns.Add("S1", GetType(String))
            st1_DataTable.Columns.Add("TX", GetType(String))
            st1_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(st1_DataTable)

            Dim pos_DataTable As New DataTable
            pos_DataTable.TableName = "pos"
            pos_DataTable.Columns.Add("S4", GetType(String))
            pos_DataTable.Columns.Add("S3", GetType(String))
            pos_DataTable.Columns.Add("S2", GetType(String))
            pos_DataTable.Columns.Add("S1", GetType(String))
            pos_DataTable.Columns.Add("S0", GetType(String))
            pos_DataTable.Columns.Add("TX", GetType(String))
            pos_DataTable.Columns.Add("OZ", GetType(String))
            OZANZ_DataSet.Tables.Add(pos_DataTable)

            Dim ST3ST2ST1_OZANZ_Relation As System.Data.DataRelation

            Dim merker% = 0
            Dim PB_STEP%

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For X = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 100 Then
                    PB_STEP = X Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB_STEP = X Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB_STEP = X Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB_STEP = X Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB_STEP = X Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB_STEP = X Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB_STEP = X Mod 500
                Else
                    PB_STEP = X Mod 1000
                End If
                If PB_STEP = 0 And X > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & X & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim G_OZ = GLModule.iBSStr(dtKABPOS.Rows(X).Item("OZ"))
                Dim G_TEXT = GLModule.iBSStr(dtKABPOS.Rows(X).Item("TEXT"))

                Call KAS113.KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim G_TEXT_AKTUELL = G_DROZ & " " & G_TEXT

                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                If G_POS <> "" Then
                    letzte_oz = iBSStr(dtKABPOS.Rows(X).Item("OZ"))

                    ' merker = 3 means an st4 heading was followed directly by a position, so st3,
                    ' st2 and st1 placeholders are all needed; 2 and 1 need the lower two or one.
                    If merker = 3 Then
                        st3_DataTable.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        st2_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        st1_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If merker = 2 Then
                        st2_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        st1_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If merker = 1 Then
                        st1_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If G_IND = vbNullString Then
                        pos_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_TEXT_AKTUELL, G_OZ)
                    Else
                        pos_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, G_TEXT_AKTUELL, G_OZ)
                    End If

                    merker = 0
                ElseIf G_ST1 <> "" Then
                    ' An st1 heading needs placeholders only for the levels between it and the
                    ' last heading: st3 and st2 after an st4 row, st2 alone after an st3 row.
                    If merker = 3 Then
                        st3_DataTable.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        st2_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    If merker = 2 Then
                        st2_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    st1_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_TEXT_AKTUELL, G_OZ)
                    merker = 0
                ElseIf G_ST2 <> "" Then
                    ' An st2 heading directly after an st4 heading needs a placeholder st3 row.
                    If merker = 3 Then
                        st3_DataTable.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    st2_DataTable.Rows.Add(G_ST4, G_ST3, G_ST2, G_TEXT_AKTUELL, G_OZ)
                    merker = 1
                ElseIf G_ST3 <> "" Then
                    st3_DataTable.Rows.Add(G_ST4, G_ST3, G_TEXT_AKTUELL, G_OZ)
                    merker = 2
                ElseIf G_ST4 <> "" Then
                    st4_DataTable.Rows.Add(G_ST4, G_TEXT_AKTUELL, G_OZ)
                    merker = 3
                ElseIf G_POS = "" And G_IND <> "" Then
                    ' As in the three-level tree, an index-only row goes into the top table keyed
                    ' by its index.
                    st4_DataTable.Rows.Add(G_IND, G_IND & " " & G_TEXT_AKTUELL, G_OZ)
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Each relation's key grows by one column per level, matching the cumulative keys
            ' written above.
            ST3ST2ST1_OZANZ_Relation = New DataRelation("S4_S3", _
                New DataColumn() {OZANZ_DataSet.Tables("st4").Columns("S4")}, _
                New DataColumn() {OZANZ_DataSet.Tables("st3").Columns("S4")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            ST3ST2ST1_OZANZ_Relation = New DataRelation("S3_S2", _
                New DataColumn() {OZANZ_DataSet.Tables("st3").Columns("S4"), OZANZ_DataSet.Tables("st3").Columns("S3")}, _
                New DataColumn() {OZANZ_DataSet.Tables("st2").Columns("S4"), OZANZ_DataSet.Tables("st2").Columns("S3")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            ST3ST2ST1_OZANZ_Relation = New DataRelation("S2_S1", _
                New DataColumn() {OZANZ_DataSet.Tables("st2").Columns("S4"), OZANZ_DataSet.Tables("st2").Columns("S3"), OZANZ_DataSet.Tables("st2").Columns("S2")}, _
                New DataColumn() {OZANZ_DataSet.Tables("st1").Columns("S4"), OZANZ_DataSet.Tables("st1").Columns("S3"), OZANZ_DataSet.Tables("st1").Columns("S2")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            ST3ST2ST1_OZANZ_Relation = New DataRelation("S1_S0", _
                New DataColumn() {OZANZ_DataSet.Tables("st1").Columns("S4"), OZANZ_DataSet.Tables("st1").Columns("S3"), OZANZ_DataSet.Tables("st1").Columns("S2"), OZANZ_DataSet.Tables("st1").Columns("S1")}, _
                New DataColumn() {OZANZ_DataSet.Tables("pos").Columns("S4"), OZANZ_DataSet.Tables("pos").Columns("S3"), OZANZ_DataSet.Tables("pos").Columns("S2"), OZANZ_DataSet.Tables("pos").Columns("S1")})
            OZANZ_DataSet.Relations.Add(ST3ST2ST1_OZANZ_Relation)

            OZANZ.DataSource = OZANZ_DataSet
        Catch ex As Exception
            Call L_OZ_LIST()
        Finally

        End Try

        ' Same BIS handling as in L_OZ_TREE3, including after a failed build.
        Call KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

        Call L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' A click expands the grid's active row, so one click opens a heading's children.
    ''' </summary>
    Private Sub OZANZ_Click(sender As Object, e As EventArgs) Handles OZANZ.Click
        Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
    End Sub


    ''' <summary>
    ''' Stores the level parts of the activated row's OZ in the *_akt fields. While StartMerker is
    ''' True the event is ignored.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        Dim G_OZ$ = ""

        If StartMerker = True Then Exit Sub

        If Me.OZANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Try
            ' A failed read, such as a cell value that can't convert to String, exits and leaves
            ' the *_akt fields unchanged. Placeholder rows carry "Fehlstufe" as their OZ, and that
            ' text is what gets split below.
            G_OZ = Me.OZANZ.ActiveRow.Cells("OZ").Value
        Catch ex As Exception
            Exit Sub
        End Try

        ' Unlike in the tree builders, the parts here go into the *_akt fields rather than the
        ' VON/BIS controls.
        Call KAS113.KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        st5_akt = G_ST5
        st4_akt = G_ST4
        st3_akt = G_ST3
        st2_akt = G_ST2
        st1_akt = G_ST1
        pos_akt = G_POS
        ind_akt = G_IND
    End Sub

End Class
