' Builds a nested outline dataset from the rows of dtKABPOS and binds it to OZANZ. Each row's OZ
' goes through KAS113_LSHIFT_REF, and the REF_ values it sets are read straight afterwards as that
' row's stage and position parts. The row is then sorted into a stage table or the "pos" table.
' The three routines differ only in how many stage levels they build (one, two or three), and each
' links its tables with DataRelations on the stage key columns so the bound control can nest them.
' If any step throws, the user is told and L_RL_LIST is called instead.
Imports GL

Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds a two-level tree: stage-1 headings in "st1" with their positions in "pos", joined on
    ''' column S1.
    ''' </summary>
    Private Sub L_RL_TREE1()
        Try
            Dim dsKATBAU = New DataSet
            Dim dtSt1 = New DataTable
            Dim drSt1 As DataRow

            ' One row per stage-1 heading; S1 is the parent key of relation S1_S0, so its values
            ' must be unique when the relation is added.
            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S1", GetType(String))
            dtSt1.Columns.Add("TX", GetType(String))
            dtSt1.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtSt1)

            Dim dtPos = New DataTable
            Dim drPos As DataRow

            ' S0 holds the position number, with the index appended after an underscore when there
            ' is one.
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S1", GetType(String))
            dtPos.Columns.Add("S0", GetType(String))
            dtPos.Columns.Add("TX", GetType(String))
            dtPos.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtPos)

            Dim ProgStep As Integer
            Dim S_L_1 = 0
            Dim S_S1_TX, S_S1_OZ, S_S1_TX_OZ As String

            ' Progress is throttled by the total row count. For 750 rows ProgStep is i Mod 100, so
            ' UPB steps at i = 100, 200 … 700, which is seven steps. Below 50 rows ProgStep is
            ' always 0, so it steps on every row from i = 1.
            For i = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    ProgStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ProgStep = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ProgStep = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ProgStep = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ProgStep = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ProgStep = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ProgStep = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ProgStep = i Mod 500
                Else
                    ProgStep = i Mod 1000
                End If

                ' i > 0 skips the first row, where i Mod n is also 0.
                If ProgStep = 0 And i > 0 Then
                    UPB.PerformStep()
                    Call iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' OZ and TEXT are read through iBSStr before being split and combined.
                S_S1_OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                S_S1_TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                ' The REF_ arguments are overwritten by this call for the current OZ, and the
                ' branches below read REF_POS, REF_IND, REF_ST1 and REF_DROZ from it.
                Call KAS113_LSHIFT_REF(S_S1_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                ' The displayed text is the formatted OZ (REF_DROZ), a space, then the row text.
                S_S1_TX_OZ = REF_DROZ & " " & S_S1_TX

                ' A row with a position part becomes a "pos" row. Otherwise, a row with a stage-1
                ' part becomes a heading. Rows with neither are dropped from the tree.
                If REF_POS <> "" Then
                    ' For a String, "= Nothing" is true for both Nothing and "". So a blank index
                    ' gives S0 = REF_POS alone, and index "A" on position "10" gives "10_A".
                    If REF_IND = Nothing Then
                        dtPos.Rows.Add(REF_ST1, REF_POS, S_S1_TX_OZ, S_S1_OZ)
                    Else
                        dtPos.Rows.Add(REF_ST1, REF_POS & "_" & REF_IND, S_S1_TX_OZ, S_S1_OZ)
                    End If
                    S_L_1 = 0
                ElseIf REF_ST1 <> "" Then
                    dtSt1.Rows.Add(REF_ST1, S_S1_TX_OZ, S_S1_OZ)
                    S_L_1 = 0
                End If

            Next

            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            Dim dtPRMKey(0) As DataColumn
            Dim dtFORKey(0) As DataColumn
            Dim CustOrderRel As DataRelation

            ' Relation S1_S0 is created with constraints, so Relations.Add throws if st1 has
            ' duplicate S1 values or a pos row's S1 has no st1 row. Such an OZ structure therefore
            ' lands in the Catch and falls back to the list.
            dtPRMKey(0) = dsKATBAU.Tables("st1").Columns("S1")
            dtFORKey(0) = dsKATBAU.Tables("pos").Columns("S1")

            CustOrderRel = New DataRelation("S1_S0", dtPRMKey, dtFORKey)
            dsKATBAU.Relations.Add(CustOrderRel)

            ' The dataset, with its relations, becomes the data source of OZANZ only after every
            ' table is filled and linked.
            OZANZ.DataSource = dsKATBAU

        Catch ex As Exception
            ' Fills the ASK message buffer: T0 carries the error text, B0 the single OK button,
            ' and every other text and button slot is blank.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            Call ASK()
            ' After the message, the flat list is built in place of the tree.
            Call L_RL_LIST()
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds a three-level tree "st2" → "st1" → "pos". Placeholder stage-1 rows fill a missing
    ''' level so that the constrained relations can be added.
    ''' </summary>
    Private Sub L_RL_TREE2()
        Try
            Dim dsKATBAU = New DataSet
            Dim dtSt2 = New DataTable
            Dim drSt2 As DataRow

            ' Top-level headings; S2 is the parent key of relation S2_S1 and must be unique.
            dtSt2.TableName = "st2"
            dtSt2.Columns.Add("S2", GetType(String))
            dtSt2.Columns.Add("TX", GetType(String))
            dtSt2.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtSt2)

            Dim dtSt1 = New DataTable
            Dim drSt1 As DataRow

            ' Stage-1 rows carry their parent's S2, since a stage-1 number is only matched to
            ' positions together with its stage-2 number.
            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S2", GetType(String))
            dtSt1.Columns.Add("S1", GetType(String))
            dtSt1.Columns.Add("TX", GetType(String))
            dtSt1.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtSt1)

            Dim dtPos = New DataTable
            Dim drPos As DataRow

            dtPos.TableName = "pos"
            dtPos.Columns.Add("S2", GetType(String))
            dtPos.Columns.Add("S1", GetType(String))
            dtPos.Columns.Add("S0", GetType(String))
            dtPos.Columns.Add("TX", GetType(String))
            dtPos.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtPos)

            ' S_L_1 records the last heading level read: 1 after a stage-2 heading, 0 after a
            ' stage-1 heading or a position.
            Dim ProgStep As Integer
            Dim S_L_1 = 0
            Dim S_S1_TX, S_S1_OZ, S_S1_TX_OZ As String

            For i = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    ProgStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ProgStep = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ProgStep = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ProgStep = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ProgStep = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ProgStep = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ProgStep = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ProgStep = i Mod 500
                Else
                    ProgStep = i Mod 1000
                End If

                If ProgStep = 0 And i > 0 Then
                    UPB.PerformStep()
                    Call iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                S_S1_OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                S_S1_TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                Call KAS113_LSHIFT_REF(S_S1_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                S_S1_TX_OZ = REF_DROZ & " " & S_S1_TX

                ' A position that directly follows a stage-2 heading has no stage-1 row yet. A
                ' placeholder st1 row is added with TX "ST2.ST1" and OZ "Fehlstufe". For example,
                ' REF_ST2 "01" and REF_ST1 "02" give S2 "01", S1 "02", TX "01.02". Later positions
                ' under the same pair find that row, because S_L_1 is reset to 0 below.
                If REF_POS <> "" Then
                    If S_L_1 = 1 Then
                        dtSt1.Rows.Add(REF_ST2, REF_ST1, REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If REF_IND = Nothing Then
                        dtPos.Rows.Add(REF_ST2, REF_ST1, REF_POS, S_S1_TX_OZ, S_S1_OZ)
                    Else
                        dtPos.Rows.Add(REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, S_S1_TX_OZ, S_S1_OZ)
                    End If
                    S_L_1 = 0
                ElseIf REF_ST1 <> "" Then
                    ' A real stage-1 heading clears the flag, so no placeholder is made for the
                    ' positions under it.
                    dtSt1.Rows.Add(REF_ST2, REF_ST1, S_S1_TX_OZ, S_S1_OZ)
                    S_L_1 = 0
                ElseIf REF_ST2 <> "" Then
                    dtSt2.Rows.Add(REF_ST2, S_S1_TX_OZ, S_S1_OZ)
                    S_L_1 = 1
                End If

            Next

            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            Dim dtPRMKey(0) As DataColumn
            Dim dtFORKey(0) As DataColumn
            Dim CustOrderRel As DataRelation

            ' Relation S2_S1 joins on S2 alone. Every st1 row needs an st2 row with the same S2,
            ' or Relations.Add throws and the Catch takes over.
            dtPRMKey(0) = dsKATBAU.Tables("st2").Columns("S2")
            dtFORKey(0) = dsKATBAU.Tables("st1").Columns("S2")

            CustOrderRel = New DataRelation("S2_S1", dtPRMKey, dtFORKey)
            dsKATBAU.Relations.Add(CustOrderRel)

            ' Relation S1_S0 uses the pair (S2, S1) because the same S1 can occur under different
            ' S2 headings. The pair must be unique in st1.
            Dim dtKey(1) As DataColumn
            Dim dtChildKey(1) As DataColumn
            dtKey(0) = dsKATBAU.Tables("st1").Columns("S2")
            dtKey(1) = dsKATBAU.Tables("st1").Columns("S1")
            dtChildKey(0) = dsKATBAU.Tables("pos").Columns("S2")
            dtChildKey(1) = dsKATBAU.Tables("pos").Columns("S1")

            Dim myRelation = New DataRelation("S1_S0", dtKey, dtChildKey)
            dsKATBAU.Relations.Add(myRelation)

            OZANZ.DataSource = dsKATBAU

        Catch ex As Exception
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            Call ASK()
            Call L_RL_LIST()
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds a four-level tree "st3" → "st2" → "st1" → "pos". Placeholder rows are made for every
    ''' level skipped directly after a heading.
    ''' </summary>
    Private Sub L_RL_TREE3()
        Try
            Dim dsKATBAU = New DataSet
            Dim dtSt3 = New DataTable
            Dim drSt3 As DataRow

            dtSt3.TableName = "st3"
            dtSt3.Columns.Add("S3", GetType(String))
            dtSt3.Columns.Add("TX", GetType(String))
            dtSt3.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtSt3)

            Dim dtSt2 = New DataTable
            Dim drSt2 As DataRow

            dtSt2.TableName = "st2"
            dtSt2.Columns.Add("S3", GetType(String))
            dtSt2.Columns.Add("S2", GetType(String))
            dtSt2.Columns.Add("TX", GetType(String))
            dtSt2.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtSt2)

            Dim dtSt1 = New DataTable
            Dim drSt1 As DataRow

            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S3", GetType(String))
            dtSt1.Columns.Add("S2", GetType(String))
            dtSt1.Columns.Add("S1", GetType(String))
            dtSt1.Columns.Add("TX", GetType(String))
            dtSt1.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtSt1)

            Dim dtPos = New DataTable
            Dim drPos As DataRow

            dtPos.TableName = "pos"
            dtPos.Columns.Add("S3", GetType(String))
            dtPos.Columns.Add("S2", GetType(String))
            dtPos.Columns.Add("S1", GetType(String))
            dtPos.Columns.Add("S0", GetType(String))
            dtPos.Columns.Add("TX", GetType(String))
            dtPos.Columns.Add("OZ", GetType(String))
            dsKATBAU.Tables.Add(dtPos)

            Dim ProgStep As Integer
            ' S_L_1 is 2 after a stage-3 heading, 1 after a stage-2 heading, and 0 after a stage-1
            ' heading or a position.
            Dim S_L_1 = 0
            Dim S_S1_TX, S_S1_OZ, S_S1_TX_OZ As String

            For i = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    ProgStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ProgStep = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ProgStep = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ProgStep = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ProgStep = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ProgStep = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ProgStep = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ProgStep = i Mod 500
                Else
                    ProgStep = i Mod 1000
                End If

                If ProgStep = 0 And i > 0 Then
                    UPB.PerformStep()
                    Call iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                S_S1_OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                S_S1_TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                Call KAS113_LSHIFT_REF(S_S1_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                S_S1_TX_OZ = REF_DROZ & " " & S_S1_TX

                If REF_POS <> "" Then
                    ' A position right after a stage-3 heading is missing both lower levels, so
                    ' placeholder st2 and st1 rows are added. Their TX is "ST3.ST2" and
                    ' "ST3.ST2.ST1", and their OZ is "Fehlstufe".
                    If S_L_1 = 2 Then
                        dtSt2.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        dtSt1.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' A position right after a stage-2 heading is missing only its stage-1 parent.
                    If S_L_1 = 1 Then
                        dtSt1.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    If REF_IND = Nothing Then
                        dtPos.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS, S_S1_TX_OZ, S_S1_OZ)
                    Else
                        dtPos.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, S_S1_TX_OZ, S_S1_OZ)
                    End If
                    S_L_1 = 0
                ElseIf REF_ST1 <> "" Then
                    ' A stage-1 heading right after a stage-3 heading needs a placeholder stage-2
                    ' row before its own row is added.
                    If S_L_1 = 2 Then
                        dtSt2.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If
                    dtSt1.Rows.Add(REF_ST3, REF_ST2, REF_ST1, S_S1_TX_OZ, S_S1_OZ)
                    S_L_1 = 0
                ElseIf REF_ST2 <> "" Then
                    dtSt2.Rows.Add(REF_ST3, REF_ST2, S_S1_TX_OZ, S_S1_OZ)
                    S_L_1 = 1
                ElseIf REF_ST3 <> "" Then
                    dtSt3.Rows.Add(REF_ST3, S_S1_TX_OZ, S_S1_OZ)
                    S_L_1 = 2
                End If

            Next

            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            Dim dtPRMKey(0) As DataColumn
            Dim dtFORKey(0) As DataColumn
            Dim CustOrderRel As DataRelation

            ' S3_S2 needs unique S3 values in st3 and a matching st3 row for every st2 row.
            dtPRMKey(0) = dsKATBAU.Tables("st3").Columns("S3")
            dtFORKey(0) = dsKATBAU.Tables("st2").Columns("S3")

            CustOrderRel = New DataRelation("S3_S2", dtPRMKey, dtFORKey)
            dsKATBAU.Relations.Add(CustOrderRel)

            ' S2_S1 joins on (S3, S2), so stage-2 numbers only need to be unique within their
            ' stage-3 heading.
            Dim dtKey1(1) As DataColumn
            Dim dtChildKey1(1) As DataColumn
            dtKey1(0) = dsKATBAU.Tables("st2").Columns("S3")
            dtKey1(1) = dsKATBAU.Tables("st2").Columns("S2")
            dtChildKey1(0) = dsKATBAU.Tables("st1").Columns("S3")
            dtChildKey1(1) = dsKATBAU.Tables("st1").Columns("S2")

            Dim myRelation1 = New DataRelation("S2_S1", dtKey1, dtChildKey1)
            dsKATBAU.Relations.Add(myRelation1)

            ' S1_S0 joins on all three stage columns. Any position whose (S3, S2, S1) triple has
            ' no st1 row makes Relations.Add throw, which leads to the list fallback.
            Dim dtKey(2) As DataColumn
            Dim dtChildKey(2) As DataColumn
            dtKey(0) = dsKATBAU.Tables("st1").Columns("S3")
            dtKey(1) = dsKATBAU.Tables("st1").Columns("S2")
            dtKey(2) = dsKATBAU.Tables("st1").Columns("S1")
            dtChildKey(0) = dsKATBAU.Tables("pos").Columns("S3")
            dtChildKey(1) = dsKATBAU.Tables("pos").Columns("S2")
            dtChildKey(2) = dsKATBAU.Tables("pos").Columns("S1")

            Dim myRelation = New DataRelation("S1_S0", dtKey, dtChildKey)
            dsKATBAU.Relations.Add(myRelation)

            ' OZANZ is bound only after all three relations are added, so a failure in any of them
            ' leaves the tree unbound and the list is shown instead.
            OZANZ.DataSource = dsKATBAU

        Catch ex As Exception
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            Call ASK()
            Call L_RL_LIST()
            Exit Sub
        Finally
        End Try
    End Sub
End Class
