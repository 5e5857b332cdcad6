' Fills the position grid OZANZ from dtKABPOS, either as a flat list or as a nested DataSet whose
' depth follows the number of OZ levels. Each method walks dtKABPOS row by row, splits every OZ
' with KAS113.KAS113_LSHIFT and then reads the shared G_ fields that this call leaves behind, so
' that call must come before any read of them. The first position row met while POS_VON is empty
' fills the *_VON range fields. The OZ kept in letzte_oz is split again at the end to fill the
' *_BIS fields. L_OZ_TREE picks the layout, and each tree builder falls back to L_OZ_LIST on any
' exception.
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shows dtKABPOS as a flat list by adding display columns to the same table and binding its
    ''' DefaultView, so the grid shows the source rows with the derived text beside them.
    ''' </summary>
    Private Sub L_OZ_LIST()

        L_OZ_LESEN()

        Dim i As Integer, zmod As Integer = 0
        Cursor.Current = Cursors.WaitCursor

        ' The five display columns are added to dtKABPOS itself, not to a copy, and are filled row
        ' by row below.
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))

        Dim rowcount As Integer
        For i = 0 To dtKABPOS.Rows.Count - 1
            Dim dr As DataRow = dtKABPOS.Rows(i)
            rowcount = dtKABPOS.Rows.Count
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            zmod = i Mod 100

            ' Updates the status every 100 rows, at i = 100, 200 and so on; row 0 is skipped by
            ' the i > 0 test. Refresh lets the text repaint during the loop.
            If zmod = 0 And i > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & rowcount & "'] aktiv...")
                Refresh()
            End If

            ' POS_VON is set to a non-empty G_POS here, so if it starts empty only the first
            ' position row fills the start of the range.
            If G_POS <> "" And POS_VON.Value = "" Then
                ST5_VON.Value = G_ST5
                ST4_VON.Value = G_ST4
                ST3_VON.Value = G_ST3
                ST2_VON.Value = G_ST2
                ST1_VON.Value = G_ST1
                POS_VON.Value = G_POS
            End If

            dr("DROZ") = G_DROZ
            dr("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim

            ' Stage rows get blank quantity, unit and price cells; only other rows update
            ' letzte_oz and show figures.
            If iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) Then
                dr("LVM_") = ""
                dr("DIM_") = ""
                dr("EP__") = ""

            Else
                letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                dr("LVM_") = (iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))).ToString("###,###,##0.000")
                dr("DIM_") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim
                ' EP_ZIEL is shown unless it is zero, in which case EP_KAL is used; for example
                ' EP_ZIEL 0 and EP_KAL 1234.5 give "1,234.500" with group and decimal signs taken
                ' from the current culture.
                If (iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0) Then
                    dr("EP__") = (iBSDec(dtKABPOS.Rows(i)("EP_KAL"))).ToString("###,###,##0.000")
                Else
                    dr("EP__") = (iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))).ToString("###,###,##0.000")
                End If
            End If
        Next i
        ' Clearing P_TRE makes later L_OZ_TREE calls go straight to the list until P_TRE is set
        ' again.
        P_TRE = False

        OZANZ.DataSource = dtKABPOS.DefaultView
        iBS_SetStatusText("Fertig")
        Refresh()
        OZANZ.Focus()

        ' Splits the last remembered OZ so the *_BIS fields end the range at that row's levels,
        ' position and index.
        KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND
        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub L_OZ_TREE()

        ' Without P_TRE the list is shown at once, and L_OZ_LESEN runs only inside L_OZ_LIST.
        If Not P_TRE Then
            L_OZ_LIST()
            Exit Sub
        End If

        L_OZ_LESEN()

        ' The deepest level with a count above zero picks the builder: five levels only get a
        ' notice and the list, four down to one levels get a tree, and none gives the list.
        If G_OZST5 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
            ' L_OZ_LIST calls L_OZ_LESEN again and clears P_TRE.
            L_OZ_LIST()
        ElseIf G_OZST4 > 0 Then
            L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            L_OZ_TREE1()
        Else
            L_OZ_LIST()
        End If

    End Sub

    Private Sub L_OZ_TREE1()

        ' An exception while building the rows or adding the relation drops the partial DataSet
        ' and shows the flat list instead.
        Try
            Dim ds As New DataSet
            Dim dtStufe1 As New DataTable
            ' Table names "st1" and "pos" are looked up again below when the relation is built, so
            ' they must match.
            dtStufe1.TableName = "st1"
            dtStufe1.Columns.Add("S1", GetType(String))
            dtStufe1.Columns.Add("TX", GetType(String))
            dtStufe1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtStufe1)
            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S1", GetType(String))
            dtPos.Columns.Add("S0", GetType(String))
            dtPos.Columns.Add("TX", GetType(String))
            dtPos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPos)
            Dim rowcount As Integer, zmod As Integer
            Dim fehlstufe As Integer = 0
            rowcount = dtKABPOS.Rows.Count
            Dim oz As String, txt As String, anzeige As String
            Dim parentCols() As DataColumn, childCols() As DataColumn
            Dim rel As DataRelation
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                zmod = i Mod 100
                If zmod = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen der Positionen ['" & (i + 1) & "' von'" & rowcount & "'] aktiv...")
                    Refresh()
                End If
                oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                txt = iBSStr(dtKABPOS.Rows(i)("TEXT"))
                KAS113.KAS113_LSHIFT(oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                anzeige = G_DROZ & " " & txt
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If
                If G_POS <> "" Then
                    letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    ' A missing index gives the plain position key; with position 0010 and index A
                    ' the key becomes "0010_A", which keeps indexed variants apart.
                    If G_IND = Nothing Then
                        dtPos.Rows.Add(G_ST1, G_POS, anzeige, oz)
                    Else
                        dtPos.Rows.Add(G_ST1, G_POS & "_" & G_IND, anzeige, oz)
                    End If
                    fehlstufe = 0
                ElseIf G_ST1 <> "" Then
                    dtStufe1.Rows.Add(G_ST1, anzeige, oz)
                    fehlstufe = 0
                ElseIf G_POS = "" And G_IND <> "" Then
                    dtStufe1.Rows.Add(G_IND, G_IND & " " & anzeige, oz)
                End If
            Next
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            parentCols = New DataColumn() {ds.Tables("st1").Columns("S1")}
            childCols = New DataColumn() {ds.Tables("pos").Columns("S1")}
            ' ADO.NET adds a unique constraint on st1.S1 and a foreign key on pos.S1 with this
            ' relation, so a repeated level-1 key or a position without a matching level-1 row
            ' makes Add throw and leads to the list fallback.
            rel = New DataRelation("S1_S0", parentCols, childCols)
            ds.Relations.Add(rel)
            OZANZ.DataSource = ds
        Catch ex As Exception
            L_OZ_LIST()
        Finally

        End Try

        ' Runs after both the tree and the fallback path, so the *_BIS fields are set either way
        ' from letzte_oz.
        KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub

    Private Sub L_OZ_TREE2()

        Try
            Dim ds As New DataSet
            ' Three linked tables: st2 holds level-2 rows, st1 holds level-1 rows keyed by level 2
            ' and level 1, and pos holds positions keyed by level 2, level 1 and position.
            Dim dtStufe2 As New DataTable
            dtStufe2.TableName = "st2"
            dtStufe2.Columns.Add("S2", GetType(String))
            dtStufe2.Columns.Add("TX", GetType(String))
            dtStufe2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtStufe2)
            Dim dtStufe1 As New DataTable
            dtStufe1.TableName = "st1"
            dtStufe1.Columns.Add("S2", GetType(String))
            dtStufe1.Columns.Add("S1", GetType(String))
            dtStufe1.Columns.Add("TX", GetType(String))
            dtStufe1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtStufe1)
            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S2", GetType(String))
            dtPos.Columns.Add("S1", GetType(String))
            dtPos.Columns.Add("S0", GetType(String))
            dtPos.Columns.Add("TX", GetType(String))
            dtPos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPos)
            Dim rowcount As Integer, zmod As Integer
            Dim fehlstufe As Integer = 0
            rowcount = dtKABPOS.Rows.Count
            Dim oz As String, txt As String, anzeige As String
            Dim parentCols2() As DataColumn, childCols2() As DataColumn
            Dim rel2 As DataRelation
            Dim parentCols1() As DataColumn, childCols1() As DataColumn
            Dim rel1 As DataRelation
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                zmod = i Mod 100
                If zmod = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen der Positionen ['" & (i + 1) & "' von'" & rowcount & "'] aktiv...")
                    Refresh()
                End If
                oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                txt = iBSStr(dtKABPOS.Rows(i)("TEXT"))
                KAS113.KAS113_LSHIFT(oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                anzeige = G_DROZ & " " & txt
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If
                If G_POS <> "" Then
                    letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    ' fehlstufe is 1 only right after a level-2 row. A position that follows it
                    ' with no level-1 row between gets a placeholder st1 row whose text is G_ST2 &
                    ' "." & G_ST1 and whose OZ is "Fehlstufe", so the composite relation finds a
                    ' parent. Only the first such position gets one, because fehlstufe is reset
                    ' just below.
                    If fehlstufe = 1 Then
                        dtStufe1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dtPos.Rows.Add(G_ST2, G_ST1, G_POS, anzeige, oz)
                    Else
                        dtPos.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, anzeige, oz)
                    End If
                    fehlstufe = 0
                ElseIf G_ST1 <> "" Then
                    dtStufe1.Rows.Add(G_ST2, G_ST1, anzeige, oz)
                    fehlstufe = 0
                ElseIf G_ST2 <> "" Then
                    dtStufe2.Rows.Add(G_ST2, anzeige, oz)
                    ' Marks that the next row may lack its level-1 parent.
                    fehlstufe = 1
                ElseIf G_POS = "" And G_IND <> "" Then
                    dtStufe2.Rows.Add(G_IND, G_IND & " " & anzeige, oz)
                End If
            Next
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            parentCols2 = New DataColumn() {ds.Tables("st2").Columns("S2")}
            childCols2 = New DataColumn() {ds.Tables("st1").Columns("S2")}
            rel2 = New DataRelation("S2_S1", parentCols2, childCols2)
            ds.Relations.Add(rel2)
            ' The key spans level 2 and level 1, so the same level-1 number under two level-2
            ' parents stays two separate parents; any pos pair missing from st1 makes Add throw
            ' and leads to the list fallback.
            parentCols1 = New DataColumn() {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            childCols1 = New DataColumn() {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            rel1 = New DataRelation("S1_S0", parentCols1, childCols1)
            ds.Relations.Add(rel1)
            OZANZ.DataSource = ds
        Catch ex As Exception
            L_OZ_LIST()
        Finally

        End Try

        ' As in L_OZ_TREE1, the range end is taken from letzte_oz after either the tree or the
        ' fallback.
        KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub

End Class
