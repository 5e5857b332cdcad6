' Turns the rows of dtKABPOS into a tree of grouping levels and positions for the grid OZANZ.
' There are two variants, one with three levels and one with four, and both follow the same plan.
' Each OZ is split by KAS113_LSHIFT into the shared G_ fields and the row goes into the table of
' its deepest filled level. Placeholder rows marked "Fehlstufe" fill skipped levels, and relations
' over the level keys link the tables. The first and last position are written to the VON and BIS
' fields, a failure falls back to L_OZ_LIST, and row activation later splits the chosen OZ into
' the _akt fields unless StartMerker is set.
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "VARIABLEN"


#End Region

#Region "LAGEROZLISTE NACH STÜCKLISTEN STRUKTUR"

    ''' <summary>
    ''' Builds the three-level tree from the tables st3, st2, st1 and pos. Each table repeats the
    ''' key columns of every level above it, so a child row can be matched to its parent by those
    ''' keys alone. The BIS fields are set after the Try block, so they are filled whether the tree
    ''' or the fallback was used.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try

            Dim ds_OZLIST As System.Data.DataSet = New DataSet

            Dim dtTree_st3 As New DataTable()
            dtTree_st3.TableName = "st3"
            dtTree_st3.Columns.Add("S3", GetType(String))
            dtTree_st3.Columns.Add("TX", GetType(String))
            dtTree_st3.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st3)

            Dim dtTree_st2 As New DataTable()
            dtTree_st2.TableName = "st2"
            dtTree_st2.Columns.Add("S3", GetType(String))
            dtTree_st2.Columns.Add("S2", GetType(String))
            dtTree_st2.Columns.Add("TX", GetType(String))
            dtTree_st2.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st2)

            Dim dtTree_st1 As New DataTable()
            dtTree_st1.TableName = "st1"
            dtTree_st1.Columns.Add("S3", GetType(String))
            dtTree_st1.Columns.Add("S2", GetType(String))
            dtTree_st1.Columns.Add("S1", GetType(String))
            dtTree_st1.Columns.Add("TX", GetType(String))
            dtTree_st1.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st1)

            Dim dtTree_pos As New DataTable()
            dtTree_pos.TableName = "pos"
            dtTree_pos.Columns.Add("S3", GetType(String))
            dtTree_pos.Columns.Add("S2", GetType(String))
            dtTree_pos.Columns.Add("S1", GetType(String))
            dtTree_pos.Columns.Add("S0", GetType(String))
            dtTree_pos.Columns.Add("TX", GetType(String))
            dtTree_pos.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_pos)


            Dim x As Integer
            Dim i As Integer
            Dim count As Integer

            ' fehlOZ counts how many levels below the last group row are still open. An st3 row
            ' sets it to 2 because st2 and st1 have not been seen yet, an st2 row sets it to 1,
            ' and a position or st1 row clears it.
            Dim fehlOZ As Integer

            fehlOZ = 0     'KEINE FEHLSTUFE =0

            count = dtKABPOS.Rows.Count

            Dim l_oz As String
            Dim l_tx As String
            Dim l_txl As String

            For x = 0 To dtKABPOS.Rows.Count - 1
                ' Every hundredth row (x = 100, 200, ...) reports progress as a 1-based number, so
                ' x = 100 shows 101, and Refresh repaints the form during the long loop.
                i = x Mod 100
                If i = 0 And x > 0 Then
                    iBS_SetStatusText("Einlesen der Positionen ['" & x + 1 & "' von'" & count & "'] aktiv...")
                    Me.Refresh()
                End If

                l_oz = iBSStr(dtKABPOS.Rows(x).Item("OZ"))
                l_tx = iBSStr(dtKABPOS.Rows(x).Item("TEXT"))

                ' The loop then reads the split parts from the G_ fields; G_DROZ is put in front
                ' of the row text to form the TX column.
                KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                l_txl = G_DROZ & " " & l_tx

                'STARTMERKER
                If (G_POS <> "" And POS_VON.Value = "") Then
                    ' The VON fields are filled from the first position row while POS_VON is
                    ' empty; after that the condition fails, so later positions do not move the
                    ' start.
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                'LETZTE GÜLTIGE POSITION
                If G_POS <> "" Then
                    ' letzte_oz is set only on position rows, so after the loop it holds the OZ of
                    ' the last position; with no positions it keeps its earlier value.
                    letzte_oz = iBSStr(dtKABPOS.Rows(x).Item("OZ"))
                    ' Placeholders must be added before the position row, because after an st3 row
                    ' (fehlOZ = 2) no st2 or st1 parent exists yet. Example: an st3 row 01
                    ' followed by a position with ST3 01, ST2 02, ST1 03 adds st2 (01, 02,
                    ' "01.02", "Fehlstufe") and st1 (01, 02, 03, "01.02.03", "Fehlstufe"). The OZ
                    ' column of such rows holds the text Fehlstufe.
                    If fehlOZ = 2 Then
                        dtTree_st2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe") 'Tabelle füllen
                        dtTree_st1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe") 'Tabelle füllen
                    End If

                    If fehlOZ = 1 Then
                        dtTree_st1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe") 'Tabelle füllen
                    End If
                    ' In VB a string equals Nothing both when it is Nothing and when it is empty,
                    ' so an empty index gives the plain position key. Otherwise the key is
                    ' POS_IND, e.g. 0010 and A give 0010_A.
                    If G_IND = Nothing Then
                        dtTree_pos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, l_txl, l_oz) 'Tabelle füllen
                    Else
                        dtTree_pos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, l_txl, l_oz) 'Tabelle füllen
                    End If
                    fehlOZ = 0
                Else
                    'BEREICH 1 GÜLTIG NUR POS NICHT
                    If G_ST1 <> "" Then
                        ' An st1 row under a pending st3 row needs only the st2 placeholder,
                        ' because the st1 row itself fills the lowest level.
                        If fehlOZ = 2 Then
                            dtTree_st2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe") 'Tabelle füllen
                        End If
                        dtTree_st1.Rows.Add(G_ST3, G_ST2, G_ST1, l_txl, l_oz) 'Tabelle füllen
                        fehlOZ = 0
                    Else
                        'BEREICH 2 GÜLTIG NUR POS UND 1 NICHT
                        If G_ST2 <> "" Then
                            ' An st2 row leaves only the st1 level open, so fehlOZ becomes 1 and
                            ' the next position adds the st1 placeholder.
                            dtTree_st2.Rows.Add(G_ST3, G_ST2, l_txl, l_oz) 'Tabelle füllen
                            fehlOZ = 1
                        Else
                            'BEREICH 3 GÜLTIG NUR POS , 1 UND 2 NICHT
                            If G_ST3 <> "" Then
                                dtTree_st3.Rows.Add(G_ST3, l_txl, l_oz) 'Tabelle füllen
                                fehlOZ = 2
                            Else
                                'BEREICH 4 NUR Independent Rows
                                If G_POS = "" And G_IND <> "" Then
                                    ' With no level and no position but an index, the row becomes
                                    ' a top-level st3 row keyed by the index, with the index also
                                    ' in front of its text.
                                    dtTree_st3.Rows.Add(G_IND, G_IND & " " & l_txl, l_oz) 'Tabelle füllen
                                End If
                            End If
                        End If
                    End If
                End If
            Next x

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'BEZIEHUNGEN SCHLIEßEN
            Dim DataColumnS3S2 As DataColumn() = {ds_OZLIST.Tables("st3").Columns("S3")}
            ' Relations are added only after all rows exist. Each DataRelation built with this
            ' constructor also creates a unique key on the parent columns and a foreign key on the
            ' child columns. A duplicate group key or a child without a matching parent therefore
            ' throws here and leads to the Catch fallback. This is why the placeholders are
            ' needed: a position under 01.02.03 requires an st1 row 01.02.03.
            Dim DataColumn2S3S2 As DataColumn() = {ds_OZLIST.Tables("st2").Columns("S3")}
            Dim DataRelationS3S2 As DataRelation = New DataRelation("S3_S2", DataColumnS3S2, DataColumn2S3S2)
            ds_OZLIST.Relations.Add(DataRelationS3S2)

            ' Keys are composite because a level number is only unique within its parent; S2 02
            ' may occur under S3 01 and also under S3 03.
            Dim DataColumnS2S1 As DataColumn() = {ds_OZLIST.Tables("st2").Columns("S3"), ds_OZLIST.Tables("st2").Columns("S2")}
            Dim DataColumn2S2S1 As DataColumn() = {ds_OZLIST.Tables("st1").Columns("S3"), ds_OZLIST.Tables("st1").Columns("S2")}
            Dim DataRelationS2S1 As DataRelation = New DataRelation("S2_S1", DataColumnS2S1, DataColumn2S2S1)
            ds_OZLIST.Relations.Add(DataRelationS2S1)

            Dim DataColumnS1S0 As DataColumn() = {ds_OZLIST.Tables("st1").Columns("S3"), ds_OZLIST.Tables("st1").Columns("S2"), ds_OZLIST.Tables("st1").Columns("S1")}
            Dim DataColumn2S1S0 As DataColumn() = {ds_OZLIST.Tables("pos").Columns("S3"), ds_OZLIST.Tables("pos").Columns("S2"), ds_OZLIST.Tables("pos").Columns("S1")}
            Dim DataRelationS1S0 As DataRelation = New DataRelation("S1_S0", DataColumnS1S0, DataColumn2S1S0)
            ds_OZLIST.Relations.Add(DataRelationS1S0)

            ' Binding the DataSet with its relations lets the grid show the linked tables as
            ' nested levels.
            OZANZ.DataSource = ds_OZLIST


        Catch ex As Exception

            ' Any failure in building or linking the tree falls back to L_OZ_LIST. The partly
            ' filled DataSet is dropped because binding is the last step in the Try block.
            L_OZ_LIST()

        Finally


        End Try

        'LETZTER WERT IN DAS GRIDFORMAT EINSETZEN
        KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ' This runs after both the tree path and the fallback. Re-splitting letzte_oz overwrites
        ' the G_ fields with the last position's parts, and these become the BIS range including
        ' the index.
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub

    ''' <summary>
    ''' Four-level version of L_OZ_TREE3 with an extra table st4 on top. Every lower table carries
    ''' S4 as an extra key column, and fehlOZ can reach 3 when an st4 row leaves st3, st2 and st1
    ''' open.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        Try

            Dim ds_OZLIST As System.Data.DataSet = New DataSet

            Dim dtTree_st4 As New DataTable()
            dtTree_st4.TableName = "st4"
            dtTree_st4.Columns.Add("S4", GetType(String))
            dtTree_st4.Columns.Add("TX", GetType(String))
            dtTree_st4.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st4)

            Dim dtTree_st3 As New DataTable()
            dtTree_st3.TableName = "st3"
            dtTree_st3.Columns.Add("S4", GetType(String))
            dtTree_st3.Columns.Add("S3", GetType(String))
            dtTree_st3.Columns.Add("TX", GetType(String))
            dtTree_st3.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st3)

            Dim dtTree_st2 As New DataTable()
            dtTree_st2.TableName = "st2"
            dtTree_st2.Columns.Add("S4", GetType(String))
            dtTree_st2.Columns.Add("S3", GetType(String))
            dtTree_st2.Columns.Add("S2", GetType(String))
            dtTree_st2.Columns.Add("TX", GetType(String))
            dtTree_st2.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st2)

            Dim dtTree_st1 As New DataTable()
            dtTree_st1.TableName = "st1"
            dtTree_st1.Columns.Add("S4", GetType(String))
            dtTree_st1.Columns.Add("S3", GetType(String))
            dtTree_st1.Columns.Add("S2", GetType(String))
            dtTree_st1.Columns.Add("S1", GetType(String))
            dtTree_st1.Columns.Add("TX", GetType(String))
            dtTree_st1.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_st1)

            Dim dtTree_pos As New DataTable()
            dtTree_pos.TableName = "pos"
            dtTree_pos.Columns.Add("S4", GetType(String))
            dtTree_pos.Columns.Add("S3", GetType(String))
            dtTree_pos.Columns.Add("S2", GetType(String))
            dtTree_pos.Columns.Add("S1", GetType(String))
            dtTree_pos.Columns.Add("S0", GetType(String))
            dtTree_pos.Columns.Add("TX", GetType(String))
            dtTree_pos.Columns.Add("OZ", GetType(String))

            ds_OZLIST.Tables.Add(dtTree_pos)


            Dim x As Integer
            Dim i As Integer
            Dim count As Integer

            Dim fehlOZ As Integer

            fehlOZ = 0     'KEINE FEHLSTUFE =0

            count = dtKABPOS.Rows.Count

            Dim l_oz As String
            Dim l_tx As String
            Dim l_txl As String

            For x = 0 To dtKABPOS.Rows.Count - 1
                i = x Mod 100
                If i = 0 And x > 0 Then
                    iBS_SetStatusText("Einlesen der Positionen ['" & x + 1 & "' von'" & count & "'] aktiv...")
                    Me.Refresh()
                End If

                l_oz = iBSStr(dtKABPOS.Rows(x).Item("OZ"))
                l_tx = iBSStr(dtKABPOS.Rows(x).Item("TEXT"))

                KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                l_txl = G_DROZ & " " & l_tx

                'STARTMERKER
                If (G_POS <> "" And POS_VON.Value = "") Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                'LETZTE GÜLTIGE POSITION
                If G_POS <> "" Then
                    letzte_oz = iBSStr(dtKABPOS.Rows(x).Item("OZ"))
                    ' Each pending count adds placeholders for exactly the open levels: 3 gives
                    ' st3, st2 and st1 rows, 2 gives st2 and st1, and 1 gives st1 only. Each
                    ' placeholder has the dotted key path as text and Fehlstufe as OZ.
                    If fehlOZ = 3 Then
                        dtTree_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe") 'Tabelle füllen
                        dtTree_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe") 'Tabelle füllen
                        dtTree_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe") 'Tabelle füllen
                    End If
                    If fehlOZ = 2 Then
                        dtTree_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe") 'Tabelle füllen
                        dtTree_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe") 'Tabelle füllen
                    End If

                    If fehlOZ = 1 Then
                        dtTree_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe") 'Tabelle füllen
                    End If
                    If G_IND = Nothing Then
                        dtTree_pos.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, l_txl, l_oz) 'Tabelle füllen
                    Else
                        dtTree_pos.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, l_txl, l_oz) 'Tabelle füllen
                    End If
                    fehlOZ = 0
                Else
                    'BEREICH 1 GÜLTIG NUR POS NICHT
                    If G_ST1 <> "" Then
                        If fehlOZ = 3 Then
                            dtTree_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe") 'Tabelle füllen
                            dtTree_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe") 'Tabelle füllen
                        End If
                        If fehlOZ = 2 Then
                            dtTree_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe") 'Tabelle füllen
                        End If
                        dtTree_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, l_txl, l_oz) 'Tabelle füllen
                        fehlOZ = 0
                    Else
                        'BEREICH 2 GÜLTIG NUR POS UND 1 NICHT
                        If G_ST2 <> "" Then
                            ' An st2 row after an st4 row pads st3 only and still leaves st1 open.
                            ' fehlOZ becomes 1, and the next position adds the st1 placeholder.
                            If fehlOZ = 3 Then
                                dtTree_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe") 'Tabelle füllen
                            End If
                            dtTree_st2.Rows.Add(G_ST4, G_ST3, G_ST2, l_txl, l_oz) 'Tabelle füllen
                            fehlOZ = 1
                        Else
                            'BEREICH 3 GÜLTIG NUR POS , 1 UND 2 NICHT
                            If G_ST3 <> "" Then
                                dtTree_st3.Rows.Add(G_ST4, G_ST3, l_txl, l_oz) 'Tabelle füllen
                                fehlOZ = 2
                            Else
                                'BEREICH 4 GÜLTIG NUR POS , 1 , 2 UND 3 NICHT
                                If G_ST4 <> "" Then
                                    ' A row with only the top level filled opens all three lower
                                    ' levels.
                                    dtTree_st4.Rows.Add(G_ST4, l_txl, l_oz) 'Tabelle füllen
                                    fehlOZ = 3
                                Else
                                    'BEREICH 5 NUR Independent Rows
                                    If G_POS = "" And G_IND <> "" Then
                                        ' Here index-only rows sit at the top level st4.
                                        dtTree_st4.Rows.Add(G_IND, G_IND & " " & l_txl, l_oz) 'Tabelle füllen
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next x

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'BEZIEHUNGEN SCHLIEßEN
            Dim DataColumnS4S3 As DataColumn() = {ds_OZLIST.Tables("st4").Columns("S4")}
            ' This is the same relation chain as in L_OZ_TREE3, one level deeper: st4 links to st3
            ' on S4, then on S4+S3, S4+S3+S2 and S4+S3+S2+S1 down to pos. The same constraint
            ' failures lead to the fallback below.
            Dim DataColumnS3S4 As DataColumn() = {ds_OZLIST.Tables("st3").Columns("S4")}
            Dim DataRelationS4S3 As DataRelation = New DataRelation("S4_S3", DataColumnS4S3, DataColumnS3S4)
            ds_OZLIST.Relations.Add(DataRelationS4S3)

            Dim DataColumnS3S2 As DataColumn() = {ds_OZLIST.Tables("st3").Columns("S4"), ds_OZLIST.Tables("st3").Columns("S3")}
            Dim DataColumnS3S2b As DataColumn() = {ds_OZLIST.Tables("st2").Columns("S4"), ds_OZLIST.Tables("st2").Columns("S3")}
            Dim DataRelationS3S2 As DataRelation = New DataRelation("S3_S2", DataColumnS3S2, DataColumnS3S2b)
            ds_OZLIST.Relations.Add(DataRelationS3S2)

            Dim DataColumnS2S1 As DataColumn() = {ds_OZLIST.Tables("st2").Columns("S4"), ds_OZLIST.Tables("st2").Columns("S3"), ds_OZLIST.Tables("st2").Columns("S2")}
            Dim DataColumnS2S1b As DataColumn() = {ds_OZLIST.Tables("st1").Columns("S4"), ds_OZLIST.Tables("st1").Columns("S3"), ds_OZLIST.Tables("st1").Columns("S2")}
            Dim DataRelationS2S1 As DataRelation = New DataRelation("S2_S1", DataColumnS2S1, DataColumnS2S1b)
            ds_OZLIST.Relations.Add(DataRelationS2S1)

            Dim DataColumnS1S0 As DataColumn() = {ds_OZLIST.Tables("st1").Columns("S4"), ds_OZLIST.Tables("st1").Columns("S3"), ds_OZLIST.Tables("st1").Columns("S2"), ds_OZLIST.Tables("st1").Columns("S1")}
            Dim DataColumn2S1S0 As DataColumn() = {ds_OZLIST.Tables("pos").Columns("S4"), ds_OZLIST.Tables("pos").Columns("S3"), ds_OZLIST.Tables("pos").Columns("S2"), ds_OZLIST.Tables("pos").Columns("S1")}
            Dim DataRelationS1S0 As DataRelation = New DataRelation("S1_S0", DataColumnS1S0, DataColumn2S1S0)
            ds_OZLIST.Relations.Add(DataRelationS1S0)

            ' Reached only when all four relations were accepted; the grid then shows up to five
            ' nested levels.
            OZANZ.DataSource = ds_OZLIST

        Catch ex As Exception

            L_OZ_LIST()

        Finally


        End Try

        'LETZTER WERT IN DAS GRIDFORMAT EINSETZEN
        KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ' As in L_OZ_TREE3, the BIS fields take the parts of the last position even when the
        ' fallback ran.
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND


    End Sub


#End Region

#Region "BUTTONS"

    ''' <summary>
    ''' Leaves edit mode on every click in the grid; the two False arguments perform the action as
    ''' if neither Shift nor Ctrl were held.
    ''' </summary>
    Private Sub OZANZ_Click(sender As Object, e As EventArgs) Handles OZANZ.Click
        ' ONE CLICK EDIT
        OZANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)

    End Sub

#End Region
    ''' <summary>
    ''' Keeps the _akt fields in step with the active grid row by splitting that row's OZ. It is
    ''' skipped while StartMerker is set, and for placeholder rows the OZ passed on is the text
    ''' Fehlstufe.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate

        Dim l_oz As String = ""
        'BEIM LADEN IM STARTMERKER AUFRUFEN IST NULL

        'Nach Neu Laden der Leistungsanzeige wird Startmerker auf true gestellt, um Absturz zu vermeiden, wenn LEistung geändert wird über F4
        If StartMerker Then
            Exit Sub
        End If


        ' A grid with no active row ends here, and the _akt fields keep their previous values.
        If OZANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Try
            ' CStr throws on a DBNull cell value, so a row without an OZ leaves the _akt fields
            ' unchanged.
            l_oz = CStr(OZANZ.ActiveRow.Cells("OZ").Value)


        Catch ex As Exception

            Exit Sub

        End Try


        KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


        ' The split also overwrites the shared G_ fields, so they now describe the active row
        ' rather than the last position used for the BIS range.
        st5_akt = G_ST5
        st4_akt = G_ST4
        st3_akt = G_ST3
        st2_akt = G_ST2
        st1_akt = G_ST1
        pos_akt = G_POS
        ind_akt = G_IND

    End Sub

End Class
