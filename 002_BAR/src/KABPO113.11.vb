' Turns the rows of dtKABPOS into two views of a project's OZ positions: a five-level tree for
' OZANZ (group tables st4, st3, st2 and st1 plus a position table, linked by DataRelations) and a
' flat list in dtPOS shown in FIANZ. Each OZ is split by KAS113_LSHIFT into the shared
' G_ST4…G_ST1, G_POS, G_IND and G_DROZ fields, and the deepest non-empty part decides which table
' gets the row. Placeholder rows fill levels the input skips, so every child row has a parent key.
' If building or linking the tree throws, the user is asked whether to edit the OZ mask, and
' otherwise L_OZ_LIST is used instead.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds the tree, the flat list, the HT and position counters and LEPO from scratch on each
    ''' call; it needs dtKABPOS loaded and reads the G_ fields right after each KAS113_LSHIFT call,
    ''' so those calls must stay in row order.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        ' Any exception not caught by the inner per-row Try, including a relation that cannot be
        ' created, ends in the Catch below and switches to the list view.
        Try
            '---------------------------------------------------------------------------------
            '       Baumstruktur aufbauen
            '---------------------------------------------------------------------------------
            Dim DS_x As New DataSet
            '      Tabelle "st4" .. Gruppenstufe 4
            Dim dt_st4 As New DataTable
            ' Each level table repeats the key columns of all levels above it; the relations at
            ' the end join on these composite keys, so the column order here must match the order
            ' of values in the Rows.Add calls.
            dt_st4.TableName = "st4"
            dt_st4.Columns.Add("S4", GetType(String))
            dt_st4.Columns.Add("TX", GetType(String))
            dt_st4.Columns.Add("OZ", GetType(String))
            DS_x.Tables.Add(dt_st4)
            '      Tabelle "st3" .. Gruppenstufe 3
            Dim dt_st3 As New DataTable
            dt_st3.TableName = "st3"
            dt_st3.Columns.Add("S4", GetType(String))
            dt_st3.Columns.Add("S3", GetType(String))
            dt_st3.Columns.Add("TX", GetType(String))
            dt_st3.Columns.Add("OZ", GetType(String))
            DS_x.Tables.Add(dt_st3)
            '      Tabelle "st2" .. Gruppenstufe 2
            Dim dt_st2 As New DataTable
            dt_st2.TableName = "st2"
            dt_st2.Columns.Add("S4", GetType(String))
            dt_st2.Columns.Add("S3", GetType(String))
            dt_st2.Columns.Add("S2", GetType(String))
            dt_st2.Columns.Add("TX", GetType(String))
            dt_st2.Columns.Add("OZ", GetType(String))
            DS_x.Tables.Add(dt_st2)
            '      Tabelle "st1" .. Gruppenstufe 1
            Dim dt_st1 As New DataTable
            dt_st1.TableName = "st1"
            dt_st1.Columns.Add("S4", GetType(String))
            dt_st1.Columns.Add("S3", GetType(String))
            dt_st1.Columns.Add("S2", GetType(String))
            dt_st1.Columns.Add("S1", GetType(String))
            dt_st1.Columns.Add("TX", GetType(String))
            dt_st1.Columns.Add("OZ", GetType(String))
            DS_x.Tables.Add(dt_st1)
            '      Tabelle "POS" .. Positionen
            Dim dt_POS As New DataTable
            dt_POS.TableName = "pos"
            dt_POS.Columns.Add("S4", GetType(String))
            dt_POS.Columns.Add("S3", GetType(String))
            dt_POS.Columns.Add("S2", GetType(String))
            dt_POS.Columns.Add("S1", GetType(String))
            dt_POS.Columns.Add("S0", GetType(String))
            dt_POS.Columns.Add("TX", GetType(String))
            dt_POS.Columns.Add("OZ", GetType(String))
            DS_x.Tables.Add(dt_POS)
            '-------------------------------------------------------------------------------------
            '      Positionen zuweisen
            Dim CNT As Integer
            ' LASTRU counts the group levels still missing below the last group row added: 3 after
            ' an st4 row, 2 after st3, 1 after st2, and 0 after st1 or a position.
            Dim LASTRU As Integer = 0
            Dim CNTR As Integer
            CNT = dtKABPOS.Rows.Count
            ' LEPO receives the OZ of the first row whose KZ_STUFE is false.
            LEPO = ""
            Dim CNTST2, CNTST3 As Integer
            Dim L_OZ As String
            Dim L_TX As String
            Dim TMP_TX_AL As String
            Dim L_TX_AL As String
            Dim L_TX_ME As String
            Dim L_TX_ALL As String

            ' CNTST3 counts positions whose index is "HT" and CNTST2 all other positions; group
            ' rows are not counted.
            CNTST2 = 0
            CNTST3 = 0

            ' dtPOS is a fresh flat list with one row per input row, independent of the tree
            ' tables.
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))
            '---------------------------------------------------------------------------------------------

            ' Baumstrukur erstellen
            For X As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The progress interval grows with the row count, so the bar steps a similar
                ' number of times. With 250 rows the step is 50, so it advances at X = 50, 100,
                ' 150 and 200.
                If dtKABPOS.Rows.Count < 100 Then
                    CNTR = X Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    CNTR = X Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    CNTR = X Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    CNTR = X Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    CNTR = X Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    CNTR = X Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    CNTR = X Mod 500
                Else
                    CNTR = X Mod 1000
                End If
                ' X > 0 skips the step at the first row, where X Mod n is also 0.
                If CNTR = 0 And X > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(X) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Refresh()
                End If
                L_OZ = iBSStr(dtKABPOS.Rows(X)("OZ"))
                ' Line breaks are replaced by spaces so the tree label stays on one line.
                L_TX = iBSStr(dtKABPOS.Rows(X)("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                ' Fills the shared G_ fields from L_OZ; every test below reads those fields for
                ' the current row only.
                Call KAS113_LSHIFT(L_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                '======================================================================
                Try
                    ' A row that fails here is just left out of dtPOS; the tree for that row is
                    ' still built.
                    drPOS = dtPOS.NewRow
                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(X)("OZ")
                    ' Chr(13) separates the short text from the long text within the one cell.
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(X)("TEXT")).Trim & Chr(13) & iBSStr(dtKABPOS.Rows(X)("LANG")).Trim
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(X)("LV_MENGE")).ToString("###,###,##0.000")
                    ' A zero quantity formats as "0,000" in a comma-decimal culture and is blanked
                    ' so the list shows no quantity.
                    If drPOS("MEN") = "0,000" Then
                        drPOS("MEN") = ""
                    End If
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(X)("DIM")).Trim
                    ' ALL holds text, quantity and unit joined without separators as one string.
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try
                '======================================================================
                If G_POS = "" Then
                    ' Group rows get only their OZ and text; the bracketed quantity and price
                    ' parts are built for positions alone.
                    L_TX_ALL = G_DROZ & " " & L_TX
                Else
                    If G_IND = "HT" Then
                        CNTST3 = CNTST3 + 1
                    Else
                        CNTST2 = CNTST2 + 1
                    End If
                    L_TX_ALL = Nothing
                    ' Position labels join present parts with " · ". For example, LV_MENGE 12.5,
                    ' DIM "m", EP_ZIEL 0 and EP_KAL 8.4 give "DROZ · [12,500 m] · [8,40 €] · text"
                    ' in a comma-decimal culture.
                    If iBSDec(dtKABPOS.Rows(X)("LV_MENGE")) = 0 Then
                        L_TX_ME = ""
                    Else
                        L_TX_ME = "[" & iBSDec(dtKABPOS.Rows(X)("LV_MENGE")).ToString("###,###,##0.000") & " " &
                                        iBSStr(dtKABPOS.Rows(X)("DIM")).Trim & "]"
                    End If
                    ' EP_ZIEL wins over EP_KAL; only when both are zero is the price part omitted.
                    If iBSDec(dtKABPOS.Rows(X)("EP_ZIEL")) <> 0 Then
                        L_TX_AL = "[" & iBSDec(dtKABPOS.Rows(X)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(X)("EP_KAL")) <> 0 Then
                        L_TX_AL = "[" & iBSDec(dtKABPOS.Rows(X)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        L_TX_AL = ""
                    End If
                    TMP_TX_AL = ""
                    ' POSART "N" or 1 adds nothing; any other value looks up a text through
                    ' L_LESE_PA and, when one is found, puts it in brackets ahead of the quantity
                    ' part.
                    If iBSStr(dtKABPOS.Rows(X)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(X)("POSART")) = 1 Then
                    Else
                        ' Langtext
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(X)("POSART")).Trim, TMP_TX_AL)
                        If TMP_TX_AL = "" Then
                        Else
                            If L_TX_ME = "" Then
                                L_TX_ME = "[" & TMP_TX_AL & "]"
                            Else
                                L_TX_ME = "[" & TMP_TX_AL & "]" & L_TX_ME
                            End If
                        End If
                    End If
                    If L_TX_AL <> "" And L_TX_ME <> "" Then
                        L_TX_ALL = G_DROZ & " · " & L_TX_ME & " · " & L_TX_AL & " · " & L_TX
                    Else
                        If L_TX_AL <> "" Then
                            L_TX_ALL = G_DROZ & " · " & L_TX_AL & " · " & L_TX
                        ElseIf L_TX_ME <> "" Then
                            L_TX_ALL = G_DROZ & " · " & L_TX_ME & " · " & L_TX
                        Else
                            L_TX_ALL = G_DROZ & " · " & L_TX
                        End If
                    End If
                End If
                ' zuweisen der Strukturen/Positon
                If G_POS <> "" Then
                    ' When a position follows a higher group with no group rows in between,
                    ' "Fehlstufe" rows are added for each skipped level, keyed by this position's
                    ' own level values, so that the relations created later find a parent for it.
                    If LASTRU = 3 Then
                        ' In these placeholder rows the TX column holds the dotted key, for
                        ' example "01.02", and the OZ column holds "Fehlstufe".
                        dt_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If LASTRU = 2 Then
                        dt_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If LASTRU = 1 Then
                        dt_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' A position with an index gets the key POS_IND, so an indexed and a plain
                    ' position with the same number stay separate rows.
                    If G_IND = Nothing Then
                        dt_POS.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, L_TX_ALL, L_OZ)
                    Else
                        dt_POS.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, L_TX_ALL, L_OZ)
                    End If
                    LASTRU = 0
                ElseIf G_ST1 <> "" Then
                    ' An st1 row that follows an st4 or st3 row without the levels between gets
                    ' placeholder rows for st3 and st2, or for st2 alone.
                    If LASTRU = 3 Then
                        dt_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    If LASTRU = 2 Then
                        dt_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dt_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, L_TX_ALL, L_OZ)
                    LASTRU = 0
                ElseIf G_ST2 <> "" Then
                    If LASTRU = 3 Then
                        dt_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    ' Setting LASTRU to 1 here, and to 2 and 3 below, means the next position or
                    ' lower group fills only the levels still missing beneath this one.
                    dt_st2.Rows.Add(G_ST4, G_ST3, G_ST2, L_TX_ALL, L_OZ)
                    LASTRU = 1
                ElseIf G_ST3 <> "" Then
                    dt_st3.Rows.Add(G_ST4, G_ST3, L_TX_ALL, L_OZ)
                    LASTRU = 2
                ElseIf G_ST4 <> "" Then
                    dt_st4.Rows.Add(G_ST4, L_TX_ALL, L_OZ)
                    LASTRU = 3
                ElseIf G_POS = "" And G_IND <> "" Then
                    ' A row with only an index and no group or position part becomes a top-level
                    ' node keyed by the index itself; LASTRU is left unchanged.
                    dt_st4.Rows.Add(G_IND, G_IND & " " & L_TX_ALL, L_OZ)
                End If

                If LEPO = "" And iBSBool(dtKABPOS.Rows(X)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(X)("OZ"))
                End If
            Next
            ' The counters are written once, after the loop, not per row.
            ANZ_OZ.Value = CNTST2.ToString("####0")
            ANZ_HT.Value = CNTST3.ToString("####0")
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()
            ' Adding a relation with default settings puts a unique constraint on the parent
            ' columns and a foreign-key constraint on the child columns. A duplicate group key, or
            ' a child with no matching parent, makes Relations.Add throw, and control moves to the
            ' Catch below.
            Dim rel_st As DataRelation
            Dim myD1, myD2 As DataColumn()
            ' Level 4 to level 3 joins on S4 alone; each deeper relation adds one more key column.
            myD1 = New DataColumn() {DS_x.Tables("st4").Columns("S4")}
            myD2 = New DataColumn() {DS_x.Tables("st3").Columns("S4")}
            rel_st = New DataRelation("S4_S3", myD1, myD2)
            DS_x.Relations.Add(rel_st)

            Dim myD11, myD12 As DataColumn()
            myD11 = New DataColumn() {DS_x.Tables("st3").Columns("S4"), DS_x.Tables("st3").Columns("S3")}
            myD12 = New DataColumn() {DS_x.Tables("st2").Columns("S4"), DS_x.Tables("st2").Columns("S3")}
            rel_st = New DataRelation("S3_S2", myD11, myD12)
            DS_x.Relations.Add(rel_st)

            Dim myD21, myD22 As DataColumn()
            myD21 = New DataColumn() {DS_x.Tables("st2").Columns("S4"), DS_x.Tables("st2").Columns("S3"), DS_x.Tables("st2").Columns("S2")}
            myD22 = New DataColumn() {DS_x.Tables("st1").Columns("S4"), DS_x.Tables("st1").Columns("S3"), DS_x.Tables("st1").Columns("S2")}
            rel_st = New DataRelation("S2_S1", myD21, myD22)
            DS_x.Relations.Add(rel_st)

            Dim myD31, myD32 As DataColumn()
            myD31 = New DataColumn() {DS_x.Tables("st1").Columns("S4"), DS_x.Tables("st1").Columns("S3"), DS_x.Tables("st1").Columns("S2"), DS_x.Tables("st1").Columns("S1")}
            myD32 = New DataColumn() {DS_x.Tables("pos").Columns("S4"), DS_x.Tables("pos").Columns("S3"), DS_x.Tables("pos").Columns("S2"), DS_x.Tables("pos").Columns("S1")}
            rel_st = New DataRelation("S1_S0", myD31, myD32)
            DS_x.Relations.Add(rel_st)

            ' The grid walks the relations from st4 down to the positions, and DS_OZANZ keeps the
            ' same DataSet for later use.
            OZANZ.DataSource = DS_x
            DS_OZANZ = DS_x

            ' The list is bound through a DataView so that it can be filtered or sorted without
            ' changing dtPOS.
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

            ' For the reference project, ROANZ shows the same DataSet, and dtKABPOS_REF points to
            ' the same table object as dtKABPOS.
            If PROJEKT_NR = PROJEKT_REF Then
                dtKABPOS_REF = dtKABPOS
                ROANZ.DataSource = DS_x
            End If
        Catch ex As Exception
            ' The dialog text is built as keyed items: T0 to T5 are text lines, B0 to B5 are
            ' button captions with empty ones left blank, and BI is set to "W".
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft [OZ Maske='" & OZMaske & "']! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "(Eventuell ist die Option 'Hinweistextpositionen überlesen' gesetzt?)")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "Ggf. Funktion 'Stufenprüfung' aufrufen.")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OZ Maske bearbeiten")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ' DollarStatus is cleared before ASK so that a value left from an earlier dialog
            ' cannot choose the branch below.
            DollarStatus = 0

            ASK()

            If DollarStatus = 2 Then '  OZMaske drücken
                tsm_KABOZ111.PerformClick()
            Else
                ' Without the mask editor, the tree flag is turned off and the flat list is built
                ' by L_OZ_LIST instead.
                P_TREE = False
                L_OZ_LIST()
            End If
        Finally
        End Try
    End Sub
End Class
