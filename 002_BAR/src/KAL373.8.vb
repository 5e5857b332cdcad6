' Fills the position grid OZANZ either as a flat list or as a tree of one or two heading levels,
' built from the rows in dtKABPOS. L_OZ_TREE is the entry point: it falls back to L_OZ_LIST when
' P_TRE is False, when a fifth level is present, or when no level count is set, and otherwise
' picks a tree builder from the deepest nonzero count in G_OZST4..G_OZST1. L_OZ_LIST, L_OZ_TREE1
' and L_OZ_TREE2 each split every OZ through KAS113.KAS113_LSHIFT into the shared G_ fields, step
' the progress bar UPB and the status text, and copy the first position's parts into the _VON
' fields and the last position's parts into the _BIS fields. The tree builders bind a DataSet
' whose DataRelations nest positions under their headings, and switch to the flat list if building
' or binding throws.
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Flat-list view: five display columns are added to dtKABPOS and filled row by row, then the
    ''' grid is bound to the table's default view. The raw OZ, TEXT, LV_MENGE, DIM and price columns
    ''' are only read, never changed.
    ''' </summary>
    Private Sub L_OZ_LIST()
        ' dtKABPOS is read only after this call, and the loop expects it to carry the OZ, TEXT,
        ' KZ_STUFE, LV_MENGE, DIM, EP_ZIEL and EP_KAL columns.
        L_OZ_LESEN()

        Cursor.Current = Cursors.WaitCursor

        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))

        Dim A0 As Integer = 0
        ' The If chain below sets how many rows pass per progress step. For example, 250 rows use
        ' i Mod 50 and step at i = 50, 100, 150 and 200, while 6000 rows step every 1000 rows. Row
        ' 0 never steps because of the i > 0 test.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        For i As Integer = 0 To dtKABPOS.Rows.Count - 1

            If dtKABPOS.Rows.Count < 100 Then A0 = i Mod 10 _
  Else If dtKABPOS.Rows.Count < 500 Then A0 = i Mod 50 _
  Else If dtKABPOS.Rows.Count < 1000 Then A0 = i Mod 100 _
  Else If dtKABPOS.Rows.Count < 2000 Then A0 = i Mod 200 _
  Else If dtKABPOS.Rows.Count < 3000 Then A0 = i Mod 300 _
  Else If dtKABPOS.Rows.Count < 4000 Then A0 = i Mod 400 _
  Else If dtKABPOS.Rows.Count < 5000 Then A0 = i Mod 500 _
  Else A0 = i Mod 1000

            If A0 = 0 And i > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                Refresh()
            End If

            Dim row As DataRow = dtKABPOS.Rows(i)
            Dim rowscount = dtKABPOS.Rows.Count
            ' The code right after this call reads G_ST5..G_ST1, G_POS, G_IND and G_DROZ as the
            ' parts of this row's OZ. G_DROZ becomes the row's display OZ.
            KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(i)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                           G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Only the first row with a position part fills the _VON fields, because POS_VON stays
            ' non-empty afterwards. Heading rows before it do not count.
            If G_POS <> "" And POS_VON.Value = "" Then
                ST5_VON.Value = G_ST5
                ST4_VON.Value = G_ST4
                ST3_VON.Value = G_ST3
                ST2_VON.Value = G_ST2
                ST1_VON.Value = G_ST1
                POS_VON.Value = G_POS
            End If

            row("DROZ") = G_DROZ
            row("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
            ' Rows flagged by KZ_STUFE show no quantity, unit or price and leave letzte_oz
            ' unchanged, so letzte_oz ends up holding the last non-flagged row.
            If iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) Then
                row("LVM_") = ""
                row("DIM_") = ""
                row("EP__") = ""
            Else
                letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                row("LVM_") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                row("DIM_") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim
                ' EP_ZIEL is shown unless it is zero, in which case EP_KAL is used. For example,
                ' EP_ZIEL 0 and EP_KAL 1234.5 display as 1,234.500, with the separators following
                ' the current culture.
                If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                    row("EP__") = iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,##0.000")
                Else
                    row("EP__") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,##0.000")
                End If

            End If
        Next
        ' With P_TRE cleared, a later L_OZ_TREE call goes straight back to this list until
        ' something sets it again.
        P_TRE = False
        OZANZ.DataSource = dtKABPOS.DefaultView
        iBS_SetStatusText("Fertig")
        Refresh()
        OZANZ.Focus()
        ' The last position's OZ is split again to fill the _BIS fields. If no position row was
        ' seen, letzte_oz keeps whatever value it held before.
        KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

    End Sub
    Private Sub L_OZ_TREE()
        If P_TRE = False Then
            L_OZ_LIST()
            Exit Sub
        End If

        ' The tree builders use dtKABPOS as it stands after this call, while the L_OZ_LIST
        ' fallbacks call L_OZ_LESEN once more.
        L_OZ_LESEN()

        ' When a fifth level is present, no tree is built. ASKText is reset and filled by key with
        ' only T0 (the message that a list will be made), B0 (OK) and BI non-empty, DollarStatus
        ' is cleared, ASK runs, and then the flat list follows.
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
            L_OZ_LIST()
            Exit Sub
        End If

        ' The deepest level with a nonzero count picks the builder. For example, G_OZST4 = 0,
        ' G_OZST3 = 0 and G_OZST2 = 2 run L_OZ_TREE2, and no level at all gives the flat list.
        If G_OZST4 > 0 Then L_OZ_TREE4() _
      Else If G_OZST3 > 0 Then L_OZ_TREE3() _
      Else If G_OZST2 > 0 Then L_OZ_TREE2() _
      Else If G_OZST1 > 0 Then L_OZ_TREE1() _
      Else L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' One-level tree: headings go into table st1, keyed by S1, and positions go into pos, carrying
    ''' their parent S1 plus their own key S0. The relation on S1 lets the grid nest positions under
    ''' their heading.
    ''' </summary>
    Private Sub L_OZ_TREE1()
        Try
            Dim dsTREE As New DataSet

            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            dsTREE.Tables.Add(dtST1)

            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            dsTREE.Tables.Add(dtPOS)

            Dim A0 As Integer
            Dim STUFE As Integer = 0
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            ' Uses the same progress stepping as L_OZ_LIST.
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then A0 = i Mod 10 _
    Else If dtKABPOS.Rows.Count < 500 Then A0 = i Mod 50 _
    Else If dtKABPOS.Rows.Count < 1000 Then A0 = i Mod 100 _
    Else If dtKABPOS.Rows.Count < 2000 Then A0 = i Mod 200 _
    Else If dtKABPOS.Rows.Count < 3000 Then A0 = i Mod 300 _
    Else If dtKABPOS.Rows.Count < 4000 Then A0 = i Mod 400 _
    Else If dtKABPOS.Rows.Count < 5000 Then A0 = i Mod 500 _
    Else A0 = i Mod 1000

                If A0 = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Refresh()
                End If

                Dim sOZ As String = iBSStr(dtKABPOS.Rows(i)("OZ"))
                Dim sTXT As String = iBSStr(dtKABPOS.Rows(i)("TEXT"))
                KAS113.KAS113_LSHIFT(sOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                               G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' Tree rows show the display OZ followed by the text, both in the single TX
                ' column.
                Dim sTEXT As String = G_DROZ & " " & sTXT
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If
                ' The parsed parts decide the row kind. Any position part makes a pos row;
                ' otherwise a level-1 part makes a heading; otherwise a bare index makes a heading
                ' keyed by that index. Rows matching none of these are dropped.
                If G_POS <> "" Then
                    letzte_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    If G_IND = Nothing Then
                        dtPOS.Rows.Add(G_ST1, G_POS, sTEXT, sOZ)
                    Else
                        ' An indexed position gets S0 = position & "_" & index, so position 0010
                        ' with index a becomes 0010_a.
                        dtPOS.Rows.Add(G_ST1, G_POS & "_" & G_IND, sTEXT, sOZ)
                    End If
                    STUFE = 0
                ElseIf G_ST1 <> "" Then
                    dtST1.Rows.Add(G_ST1, sTEXT, sOZ)
                    STUFE = 0
                ElseIf G_POS = "" And G_IND <> "" Then
                    dtST1.Rows.Add(G_IND, G_IND & " " & sTEXT, sOZ)
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'S1 und S0 verbinden
            Dim parentColumnsS1() As DataColumn = {dsTREE.Tables("st1").Columns("S1")}
            Dim childColumnsS1() As DataColumn = {dsTREE.Tables("pos").Columns("S1")}
            ' Adding the relation makes ADO.NET create a unique constraint on st1.S1 and a foreign
            ' key on pos.S1. A repeated heading key, or a position whose S1 has no heading row,
            ' therefore throws here and lands in the Catch.
            Dim S1_TO_S0 As New DataRelation("S1_S0", parentColumnsS1, childColumnsS1)
            dsTREE.Relations.Add(S1_TO_S0)

            OZANZ.DataSource = dsTREE
        Catch ex As Exception
            ' Any exception while building or binding switches to the flat list, and the _BIS code
            ' below still runs afterwards.
            L_OZ_LIST()
        Finally
        End Try

        ' Runs on both paths and fills the _BIS fields from letzte_oz, which only position rows
        ' set.
        KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                           G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Two-level tree: st2 holds level-2 headings, st1 holds level-1 headings tagged with their S2,
    ''' and pos holds positions tagged with S2 and S1. Two relations give the grid a three-band
    ''' hierarchy.
    ''' </summary>
    Private Sub L_OZ_TREE2()
        Try
            Dim dsTREE As New DataSet

            Dim dtST2 As New DataTable
            dtST2.TableName = "st2"
            dtST2.Columns.Add("S2", GetType(String))
            dtST2.Columns.Add("TX", GetType(String))
            dtST2.Columns.Add("OZ", GetType(String))
            dsTREE.Tables.Add(dtST2)

            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S2", GetType(String))
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            dsTREE.Tables.Add(dtST1)

            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S2", GetType(String))
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            dsTREE.Tables.Add(dtPOS)

            Dim A0 As Integer
            ' STUFE becomes 1 after a level-2 heading and returns to 0 after a level-1 heading or
            ' a position, marking that a level-1 heading may still be missing.
            Dim STUFE As Integer = 0
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then A0 = i Mod 10 _
      Else If dtKABPOS.Rows.Count < 500 Then A0 = i Mod 50 _
      Else If dtKABPOS.Rows.Count < 1000 Then A0 = i Mod 100 _
      Else If dtKABPOS.Rows.Count < 2000 Then A0 = i Mod 200 _
      Else If dtKABPOS.Rows.Count < 3000 Then A0 = i Mod 300 _
      Else If dtKABPOS.Rows.Count < 4000 Then A0 = i Mod 400 _
      Else If dtKABPOS.Rows.Count < 5000 Then A0 = i Mod 500 _
      Else A0 = i Mod 1000

                If A0 = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Refresh()
                End If
                Dim sOZ As String = iBSStr(dtKABPOS.Rows(i)("OZ"))
                Dim sTXT As String = iBSStr(dtKABPOS.Rows(i)("TEXT"))
                KAS113.KAS113_LSHIFT(sOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                               G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim sTEXT As String = G_DROZ & " " & sTXT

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
                    ' A position that follows a level-2 heading with no level-1 heading in between
                    ' gets a placeholder st1 row, with TX built as S2.S1 and OZ set to
                    ' "Fehlstufe". For example, S2 01 and S1 03 give TX 01.03. Without this row
                    ' the S1_S0 relation would find no parent. Only the first such position adds
                    ' one, since STUFE then returns to 0.
                    If STUFE = 1 Then dtST1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    If G_IND = Nothing Then
                        dtPOS.Rows.Add(G_ST2, G_ST1, G_POS, sTEXT, sOZ)
                    Else
                        dtPOS.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, sTEXT, sOZ)
                    End If
                    STUFE = 0
                ElseIf G_ST1 <> "" Then
                    dtST1.Rows.Add(G_ST2, G_ST1, sTEXT, sOZ)
                    STUFE = 0
                ElseIf G_ST2 <> "" Then
                    dtST2.Rows.Add(G_ST2, sTEXT, sOZ)
                    STUFE = 1
                ElseIf G_POS = "" And G_IND <> "" Then
                    ' A row with only an index part becomes a level-2 heading keyed by that index,
                    ' with the index put in front of its text.
                    dtST2.Rows.Add(G_IND, G_IND & " " & sTEXT, sOZ)
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'S2 und S1 verbinden
            Dim parentColumnsS2() As DataColumn = {dsTREE.Tables("st2").Columns("S2")}
            Dim childColumnsS2() As DataColumn = {dsTREE.Tables("st1").Columns("S2")}
            ' This relation makes st2.S2 unique and requires every st1.S2 value to exist in st2; a
            ' violation throws into the Catch.
            Dim S2_TO_S1 As New DataRelation("S2_S1", parentColumnsS2, childColumnsS2)
            dsTREE.Relations.Add(S2_TO_S1)
            'S1 und S0 verbinden
            Dim parentColumnsS1() As DataColumn = {dsTREE.Tables("st1").Columns("S2"), dsTREE.Tables("st1").Columns("S1")}
            ' The level-1 key is the pair S2 and S1, so equal S1 values under different level-2
            ' headings stay apart. A duplicate pair in st1, or a position without a matching pair,
            ' throws into the Catch.
            Dim childColumnsS1() As DataColumn = {dsTREE.Tables("pos").Columns("S2"), dsTREE.Tables("pos").Columns("S1")}
            Dim S1_TO_S0 As New DataRelation("S1_S0", parentColumnsS1, childColumnsS1)
            dsTREE.Relations.Add(S1_TO_S0)

            OZANZ.DataSource = dsTREE
        Catch ex As Exception
            ' A failure at any step above switches to the flat list instead.
            L_OZ_LIST()
        Finally
        End Try

        ' Fills the _BIS fields from the last position row on both paths, the same way L_OZ_TREE1
        ' does.
        KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                           G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND
        L_PB_ANZ("AUS", 0)
    End Sub

End Class
