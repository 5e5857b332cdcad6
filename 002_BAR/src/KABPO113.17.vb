Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '*** Referenz-Tree für KABPO114
    Private Sub L_RO_TREE5()
        '--------------------------------------
        ' Treeview REF-LIST aufbauen
        ' 5 BAUST
        ' 4 GEWERK
        ' 3 TITEL
        ' 2 LOS
        ' 1 UL-POS
        '--------------------------------------
        Try
            '--------------------------------------
            ' DataSet erzeugen für die Treestruktur
            '--------------------------------------
            Dim DS As New System.Data.DataSet
            '*** ST5 anlegen
            Dim t5 As New System.Data.DataTable
            ' Each level table carries the key columns of every level above it. The relations
            ' below join on exactly these columns, so columns must keep this order when rows are
            ' added by position.
            t5.TableName = "st5"
            t5.Columns.Add("S5", GetType(System.String)) '*** BAUST ID
            t5.Columns.Add("TX", GetType(System.String)) '*** Text
            t5.Columns.Add("OZ", GetType(System.String)) '*** OZ für Statusleiste
            DS.Tables.Add(t5)
            '*** ST4 anlegen
            Dim t4 As New System.Data.DataTable
            t4.TableName = "st4"
            t4.Columns.Add("S5", GetType(System.String))
            t4.Columns.Add("S4", GetType(System.String)) '*** Gewerk
            t4.Columns.Add("TX", GetType(System.String)) '*** Text
            t4.Columns.Add("OZ", GetType(System.String)) '*** OZ für Statusleiste
            DS.Tables.Add(t4)
            '*** ST3 anlegen
            Dim t3 As New System.Data.DataTable
            t3.TableName = "st3"
            t3.Columns.Add("S5", GetType(System.String))
            t3.Columns.Add("S4", GetType(System.String))
            t3.Columns.Add("S3", GetType(System.String)) '*** Titel
            t3.Columns.Add("TX", GetType(System.String)) '*** Text
            t3.Columns.Add("OZ", GetType(System.String)) '*** OZ für Statusleiste
            DS.Tables.Add(t3)
            '*** ST2 anlegen
            Dim t2 As New System.Data.DataTable
            t2.TableName = "st2"
            t2.Columns.Add("S5", GetType(System.String))
            t2.Columns.Add("S4", GetType(System.String))
            t2.Columns.Add("S3", GetType(System.String))
            t2.Columns.Add("S2", GetType(System.String)) '*** Los
            t2.Columns.Add("TX", GetType(System.String)) '*** Text
            t2.Columns.Add("OZ", GetType(System.String)) '*** OZ für Statusleiste
            DS.Tables.Add(t2)
            '*** ST1 anlegen
            Dim t1 As New System.Data.DataTable
            t1.TableName = "st1"
            t1.Columns.Add("S5", GetType(System.String))
            t1.Columns.Add("S4", GetType(System.String))
            t1.Columns.Add("S3", GetType(System.String))
            t1.Columns.Add("S2", GetType(System.String))
            t1.Columns.Add("S1", GetType(System.String)) '*** ST1
            t1.Columns.Add("TX", GetType(System.String)) '*** Text
            t1.Columns.Add("OZ", GetType(System.String)) '*** OZ für Statusleiste
            DS.Tables.Add(t1)
            '*** TP anlegen
            Dim tp As New System.Data.DataTable
            tp.TableName = "pos"
            tp.Columns.Add("S5", GetType(System.String))
            tp.Columns.Add("S4", GetType(System.String))
            tp.Columns.Add("S3", GetType(System.String))
            tp.Columns.Add("S2", GetType(System.String))
            tp.Columns.Add("S1", GetType(System.String))
            tp.Columns.Add("S0", GetType(System.String)) '*** UL-Pos Index_
            tp.Columns.Add("TX", GetType(System.String)) '*** OZ Text
            tp.Columns.Add("OZ", GetType(System.String)) '*** OZ für Statusleiste
            DS.Tables.Add(tp)
            '*** Wert zum Prüfen, welche Stufe zuletzt eingefügt wurde
            ' 0 = Start, ST1 oder Position eingefügt.
            ' 1 = Zuletzt wurde ST2 eingefügt.
            ' 2 = Zuletzt wurde ST3 eingefügt.
            ' 3 = Zuletzt wurde ST4 eingefügt.
            ' 4 = Zuletzt wurde ST5 eingefügt.
            Dim i_Flag, i_SPS As Integer
            Dim n_Z As Integer
            i_Flag = 0
            i_SPS = dtKABPOS_REF.Rows.Count
            Dim s_OZ, s_Text As String

            '*** Lese Ref-Liste und baue als Treestruktur auf
            For i As Integer = 0 To dtKABPOS_REF.Rows.Count - 1
                '*** Statuszeile
                If dtKABPOS_REF.Rows.Count < 100 Then
                    'alle 10 ANZEIGEN
                    n_Z = i Mod 10
                ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                    'alle 50 ANZEIGEN
                    n_Z = i Mod 50
                ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                    'alle 100 ANZEIGEN
                    n_Z = i Mod 100
                ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                    'alle 200 ANZEIGEN
                    n_Z = i Mod 200
                ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                    'alle 300 ANZEIGEN
                    n_Z = i Mod 300
                ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                    'alle 400 ANZEIGEN
                    n_Z = i Mod 400
                ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                    'alle 500 ANZEIGEN
                    n_Z = i Mod 500
                Else
                    'alle 1000 ANZEIGEN
                    n_Z = i Mod 1000
                End If
                ' Status updates get rarer as the list grows, e.g. 1,500 rows update every 200
                ' rows, 7 times in all. Row 0 is skipped because 0 Mod n is 0.
                If n_Z = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen der Referenzpositionen ['" & i & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                    ' The loop runs on the UI thread, so the form is repainted here to show the
                    ' new status text.
                    Me.Refresh()
                End If
                s_OZ = iBSStr(dtKABPOS_REF.Rows(i).Item("OZ"))
                ' Only CRLF pairs are replaced, so the long text stays on one grid line. A lone LF
                ' or CR is kept.
                s_Text = iBSStr(dtKABPOS_REF.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                ' The REF_ fields are read right after this call as the parts of the current OZ.
                Call KAS113_LSHIFT(s_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                'Kein REF_OZPOS gefunden
                If REF_POS = "" Then
                    ' Structure lines join number and text with a plain space. Positions use " · "
                    ' below.
                    s_Text = REF_DROZ & " " & s_Text

                Else '*****************************
                    '*** Wenn POS dann Text anders
                    'Eine LV_Menge
                    Dim s_LVMenge As String
                    s_LVMenge = ""
                    Dim dec_LVMenge As Decimal = iBSDec(dtKABPOS_REF.Rows(i).Item("LV_MENGE"))
                    ' A quantity of zero is shown like a missing one: no bracket at all.
                    If dec_LVMenge = 0 Then
                        s_LVMenge = ""
                    Else
                        ' Group and decimal separators follow the current culture, e.g. 1234.5 m²
                        ' gives "[1,234.500 m²]" with English settings.
                        s_LVMenge = "[" & iBSDec(dtKABPOS_REF.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(i).Item("DIM")).Trim & "]"
                    End If
                    Dim s_EP As String
                    ' The target unit price takes priority. The calculated price is used only when
                    ' the target is zero, and with both zero no price is shown.
                    Dim dec_EP As Decimal = iBSDec(dtKABPOS_REF.Rows(i).Item("EP_ZIEL"))
                    If dec_EP = 0 Then
                        Dim dec_EP_KAL As Decimal = iBSDec(dtKABPOS_REF.Rows(i).Item("EP_KAL"))
                        If dec_EP_KAL = 0 Then
                            s_EP = ""
                        Else
                            s_EP = "[" & iBSDec(dtKABPOS_REF.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                        End If
                    Else
                        s_EP = "[" & dec_EP.ToString("###,###,##0.00") & " €]"
                    End If
                    ' The display order is OZ · quantity · price · long text. Empty parts are left
                    ' out together with their separator.
                    If s_EP <> "" And s_LVMenge <> "" Then
                        s_Text = REF_DROZ & " · " & s_LVMenge & " · " & s_EP & " · " & s_Text 'Langtext anfügen
                    ElseIf s_EP <> "" Then
                        s_Text = REF_DROZ & " · " & s_EP & " · " & s_Text 'Langtext anfügen
                    ElseIf s_LVMenge <> "" Then
                        s_Text = REF_DROZ & " · " & s_LVMenge & " · " & s_Text 'Langtext anfügen
                    Else
                        s_Text = REF_DROZ & " · " & s_Text 'Langtext anfügen
                    End If
                End If
                '*******************************
                'OZ belegt REF_POS
                If REF_POS <> "" Then 'Wenn ST1-5 bei POS sich ändert
                    'ST1-5 auch fehlende einfügen
                    If i_Flag = 4 Then 'Wenn vorher Baust eingefügt wurde, dann müssen 4 Datensätze eingefügt werden
                        'Gewerk
                        t4.Rows.Add(REF_ST5, REF_ST4, REF_ST4, "Fehlstufe")
                        'Titel
                        t3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        'Los
                        t2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        'ST1
                        t1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' Placeholder rows exist only so every position and level finds a parent row
                    ' for the relations below. Only one of these If blocks runs, because i_Flag
                    ' holds one value. Each placeholder gets the dotted path as TX and "Fehlstufe"
                    ' in the OZ column, e.g. ST4 "01", ST3 "02", ST2 "03" gives TX "01.02.03".
                    If i_Flag = 3 Then 'Wenn vorher Gewerk eingefügt wurde, dann müssen 3 Datensätze eingefügt werden
                        'Titel
                        t3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        'Los
                        t2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        'ST1
                        t1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    If i_Flag = 2 Then 'Wenn vorher Titel eingefügt wurde, dann müssen 2 Datensätze eingefügt werden
                        'Los
                        t2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        'ST1
                        t1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    If i_Flag = 1 Then 'Wenn vorher Los eingefügt wurde, dann muss 1 Datensatz eingefügt werden
                        'ST1
                        t1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    'Leistungspositionen REF_POS
                    If REF_IND = Nothing Then
                        ' In VB, comparing a String with Nothing is also true for "", so only a
                        ' non-empty index is appended, e.g. position "0010" with index "A" gives
                        ' S0 "0010_A".
                        tp.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, s_Text, s_OZ)
                    Else
                        tp.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, s_Text, s_OZ)
                    End If
                    'Variable auf 0 flag setzen, da REF_POS vorhanden war
                    i_Flag = 0
                Else
                    ' The deepest non-empty level decides the table, so the checks go from ST1
                    ' upward. Reordering them would file a lot or sub-level line under a higher
                    ' level.
                    If REF_ST1 <> "" Then 'Wenn ST1 sich ändert, neue ST1 einfügen
                        ' Missing levels are filled here: a sub-level directly after a site gets
                        ' a placeholder trade, title and lot, after a trade a title and lot.
                        If i_Flag = 4 Then t4.Rows.Add(REF_ST5, REF_ST4, REF_ST4, "Fehlstufe")
                        If i_Flag >= 3 Then t3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        If i_Flag >= 2 Then 'Wenn vorher Titel eingefügt wurde, fehlendes Los einfügen
                            t2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        End If
                        t1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, s_Text, s_OZ)
                        'Variable auf 0 flag setzen, da REF_ST1 vorhanden war
                        i_Flag = 0
                    Else
                        If REF_ST2 <> "" Then 'Wenn Los sich ändert, neues Los einfügen
                            ' Only a missing title is filled here, when a lot follows a trade
                            ' directly.
                            If i_Flag = 3 Then 'Wenn vorher Gewerk eingefügt wurde, fehlenden Titel einfügen
                                t3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                            End If
                            ' After a lot, i_Flag 1 means only the sub-level is missing if a
                            ' position follows.
                            t2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, s_Text, s_OZ)
                            'Variable auf 1 flag setzen, da REF_ST2 vorhanden war
                            i_Flag = 1
                        Else
                            If REF_ST3 <> "" Then 'Wenn Titel sich ändert, neue Leistung Titel einfügen
                                t3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, s_Text, s_OZ)
                                'Variable auf 2 flag setzen, da REF_Titel vorhanden war
                                i_Flag = 2
                            Else
                                If REF_ST4 <> "" Then 'Wenn REF_ST4 sich ändert, neue Leistung REF_ST4 einfügen
                                    t4.Rows.Add(REF_ST5, REF_ST4, s_Text, s_OZ)
                                    'Variable auf 3 flag setzen, da REF_ST4 vorhanden war
                                    i_Flag = 3
                                Else
                                    If REF_ST5 <> "" Then 'Wenn REF_ST5 sich ändert, neue Leistung REF_ST5 einfügen
                                        t5.Rows.Add(REF_ST5, s_Text, s_OZ)
                                        'Variable auf 4 flag setzen, da REF_ST5 vorhanden war
                                        i_Flag = 4
                                    Else
                                        'Exception wenn POS leer und IND nicht leer,
                                        '>> Indexeinträge werden mit der POS aufgesammelt und können nicht direkt zugeordnet werden !
                                        If REF_POS = "" And REF_IND <> "" Then
                                            '*** Nur Indexeinträge befüllen
                                            s_Text = REF_IND & " " & s_Text
                                            t5.Rows.Add(REF_IND, s_Text, s_OZ)
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            '*** Ende Lesen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()
            '*** Relationen zum DataSet hinzfügen
            '*** StTreeStruktur zuweisen...
            '*** Beziehungen erzeugen
            'S5-S4
            Dim ds_ParentCols5(0) As DataColumn 'Master
            ' Each relation joins on the full path of all higher levels, so the same lot number
            ' under two titles stays in separate branches.
            ds_ParentCols5(0) = DS.Tables("st5").Columns("S5")
            Dim ds_ChildCols5(0) As DataColumn 'Detail
            ds_ChildCols5(0) = DS.Tables("st4").Columns("S5")
            ' DataRelation created this way also adds constraints: the parent key must be unique,
            ' and every child key must match a parent row. A duplicate level row, or a child
            ' without a parent, makes Relations.Add throw, and the catch below then shows a flat
            ' list instead.
            Dim ds_Relation5 As New DataRelation("S5_S4", ds_ParentCols5, ds_ChildCols5)
            DS.Relations.Add(ds_Relation5)
            'S4-S3
            Dim ds_ParentCols4(1) As DataColumn 'Master
            ds_ParentCols4(0) = DS.Tables("st4").Columns("S5")
            ds_ParentCols4(1) = DS.Tables("st4").Columns("S4")
            Dim ds_ChildCols4(1) As DataColumn 'Detail
            ds_ChildCols4(0) = DS.Tables("st3").Columns("S5")
            ds_ChildCols4(1) = DS.Tables("st3").Columns("S4")
            Dim ds_Relation4 As New DataRelation("S4_S3", ds_ParentCols4, ds_ChildCols4)
            DS.Relations.Add(ds_Relation4)
            'S3-S2
            Dim ds_ParentCols3(2) As DataColumn 'Master
            ds_ParentCols3(0) = DS.Tables("st3").Columns("S5")
            ds_ParentCols3(1) = DS.Tables("st3").Columns("S4")
            ds_ParentCols3(2) = DS.Tables("st3").Columns("S3")
            Dim ds_ChildCols3(2) As DataColumn 'Detail
            ds_ChildCols3(0) = DS.Tables("st2").Columns("S5")
            ds_ChildCols3(1) = DS.Tables("st2").Columns("S4")
            ds_ChildCols3(2) = DS.Tables("st2").Columns("S3")
            Dim ds_Relation3 As New DataRelation("S3_S2", ds_ParentCols3, ds_ChildCols3)
            DS.Relations.Add(ds_Relation3)
            'S2-S1
            Dim ds_ParentCols2(3) As DataColumn 'Master
            ds_ParentCols2(0) = DS.Tables("st2").Columns("S5")
            ds_ParentCols2(1) = DS.Tables("st2").Columns("S4")
            ds_ParentCols2(2) = DS.Tables("st2").Columns("S3")
            ds_ParentCols2(3) = DS.Tables("st2").Columns("S2")
            Dim ds_ChildCols2(3) As DataColumn 'Detail
            ds_ChildCols2(0) = DS.Tables("st1").Columns("S5")
            ds_ChildCols2(1) = DS.Tables("st1").Columns("S4")
            ds_ChildCols2(2) = DS.Tables("st1").Columns("S3")
            ds_ChildCols2(3) = DS.Tables("st1").Columns("S2")
            Dim ds_Relation2 As New DataRelation("S2_S1", ds_ParentCols2, ds_ChildCols2)
            DS.Relations.Add(ds_Relation2)
            'S1-S0
            Dim ds_ParentCols1(4) As DataColumn 'Master
            ds_ParentCols1(0) = DS.Tables("st1").Columns("S5")
            ds_ParentCols1(1) = DS.Tables("st1").Columns("S4")
            ds_ParentCols1(2) = DS.Tables("st1").Columns("S3")
            ds_ParentCols1(3) = DS.Tables("st1").Columns("S2")
            ds_ParentCols1(4) = DS.Tables("st1").Columns("S1")
            Dim ds_ChildCols1(4) As DataColumn 'Detail
            ds_ChildCols1(0) = DS.Tables("pos").Columns("S5")
            ds_ChildCols1(1) = DS.Tables("pos").Columns("S4")
            ds_ChildCols1(2) = DS.Tables("pos").Columns("S3")
            ds_ChildCols1(3) = DS.Tables("pos").Columns("S2")
            ds_ChildCols1(4) = DS.Tables("pos").Columns("S1")
            Dim ds_Relation1 As New DataRelation("S1_S0", ds_ParentCols1, ds_ChildCols1)
            DS.Relations.Add(ds_Relation1)
            '-------------------------------------------------------------------------------
            'Eigenschaften aufbauen
            '-------------------------------------------------------------------------------
            With Me.ROANZ
                ' Bound only after all relations exist, so the grid can build its child bands from
                ' them.
                .DataSource = DS
            End With
        Catch exc_ref5 As Exception
            ' Any failure while building, including a relation constraint, ends here. It shows a
            ' warning with one OK button and then builds the flat list with L_RO_LIST.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            Call ASK()
            Call L_RO_LIST()
        Finally
        End Try
    End Sub

    Private Sub ROANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles ROANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.ROANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                ' Marked handled so the grid does not move a second row on the same key.
                e.Handled = True
            Case Keys.Down
                Me.ROANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case Keys.Right
                ' Not marked handled, so the grid still gets the key after the toggle.
                Me.ROANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
            Case Keys.Left
                Me.ROANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                ' True collapses descendants as well, so the whole grid folds up, not just the
                ' active branch.
                Me.ROANZ.Rows.CollapseAll(True)
            Case Keys.Enter
                ' Enter moves focus out of the grid to H_TEXT.
                H_TEXT.Focus()
            Case Keys.Home 'Ganz oberste Ebene anzeigen
                'SELECT ALLE KONTEN auf oberste Ebene ausblenden.
                tsb_EXPAND.PerformClick()
                'FIRST ROW anzeigen
                Me.ROANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
                ' Relies on the click handler of tsb_EXPAND before jumping to the first row.
                e.Handled = True
            Case Keys.End 'Ganz unterste Ebene anzeigen
                'LAST ROW anzeigen
                Me.ROANZ.PerformAction(UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
        End Select
    End Sub

    Private Sub ROANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ROANZ.MouseDoubleClick
        Me.ROANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
    End Sub

    Private Sub ROANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles ROANZ.MouseClick
        ' A click on the row that is already active raises no AfterRowActivate, so the details are
        ' refreshed here as well. A click on a new row therefore calls L_ZEIGE_RL twice.
        Me.ROANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
        Call L_ZEIGE_RL()
    End Sub

    ''' <summary>
    ''' Also fires on keyboard navigation, so the details follow the arrow keys.
    ''' </summary>
    Private Sub ROANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles ROANZ.AfterRowActivate
        Call L_ZEIGE_RL()
    End Sub

End Class
