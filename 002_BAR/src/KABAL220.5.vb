' Builds a four-level outline of the rows in dtKABPOS and binds it to OZANZ. Each row's OZ is
' split by KAS113_LSHIFT into level values that are read back from the shared G_ globals, and the
' row goes into the table of the deepest filled level: st4, st3, st2, st1 or pos. Placeholder
' "Fehlstufe" rows stand in for levels the data skips. Relations on composite keys then link each
' table to the one above it. If any step throws, L_OZ_LIST is called instead.
Option Explicit On
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GlobalNumberFunctionsVB
Imports CIONumberFunctionsVB
Imports BAR.BAR_Global
Imports BAR.KAS113
Imports BAR.AP_Global
Imports BAR.KAM301
Imports BAR.GL

Partial Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_OZ_TREE4()
        Try
            '---Treeview 4 stufig
            Dim ds As New DataSet
            '***Stufe 4
            Dim dt4 As New DataTable
            ' Each table carries the keys of all its ancestors plus its own key, so that a child
            ' can be matched to exactly one parent row by the relations built after the loop.
            dt4.TableName = "st4"
            dt4.Columns.Add("S4", GetType(System.String))
            dt4.Columns.Add("TX", GetType(System.String))
            dt4.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dt4)
            '***Stufe 3
            Dim dt3 As New DataTable
            dt3.TableName = "st3"
            dt3.Columns.Add("S4", GetType(System.String))
            dt3.Columns.Add("S3", GetType(System.String))
            dt3.Columns.Add("TX", GetType(System.String))
            dt3.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dt3)
            '***Stufe 2
            Dim dt2 As New DataTable
            dt2.TableName = "st2"
            dt2.Columns.Add("S4", GetType(System.String))
            dt2.Columns.Add("S3", GetType(System.String))
            dt2.Columns.Add("S2", GetType(System.String))
            dt2.Columns.Add("TX", GetType(System.String))
            dt2.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dt2)
            '***Stufe 1
            Dim dt1 As New DataTable
            dt1.TableName = "st1"
            dt1.Columns.Add("S4", GetType(System.String))
            dt1.Columns.Add("S3", GetType(System.String))
            dt1.Columns.Add("S2", GetType(System.String))
            dt1.Columns.Add("S1", GetType(System.String))
            dt1.Columns.Add("TX", GetType(System.String))
            dt1.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dt1)
            '***Positionen
            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S4", GetType(System.String))
            dtPos.Columns.Add("S3", GetType(System.String))
            dtPos.Columns.Add("S2", GetType(System.String))
            dtPos.Columns.Add("S1", GetType(System.String))
            dtPos.Columns.Add("S0", GetType(System.String))
            dtPos.Columns.Add("TX", GetType(System.String))
            dtPos.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(dtPos)

            'Datenaufbereitung
            Dim i As Integer
            ' ii records the last header level added: 3 after a Stufe 4, 2 after a Stufe 3, 1
            ' after a Stufe 2, and 0 after a Stufe 1 or a position, meaning no level is missing.
            Dim ii As Integer = 0
            Dim SUMAZ As Integer
            iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Me.Refresh()
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i = 0 To dtKABPOS.Rows.Count - 1

                ' The progress interval grows with the row count. For example, with 750 rows SUMAZ
                ' is i Mod 100, so the bar steps at i = 100, 200 … 700, seven times. Below 50 rows
                ' SUMAZ is always 0, so the bar steps on every row after the first.
                If dtKABPOS.Rows.Count < 50 Then
                    SUMAZ = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    SUMAZ = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    SUMAZ = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    SUMAZ = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    SUMAZ = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    SUMAZ = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    SUMAZ = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    SUMAZ = i Mod 500
                Else
                    SUMAZ = i Mod 1000
                End If

                If SUMAZ = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Aufbereiten der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim OZ As String = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                ' Line breaks are flattened so the label fits on one line. A non-empty DRUCK_OZ is
                ' put in brackets in front of the text.
                Dim TX As String = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                If Not iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim = "" Then
                    TX = "[" & iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim & "] " & TX
                End If
                ' After this call the code reads only the G_ globals, so the level keys and G_DROZ
                ' used below always belong to the current row.
                KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim OZTX As String = G_DROZ & " " & TX

                If G_POS = "" Then
                    OZTX = G_DROZ & " " & TX
                Else
                    OZTX = Nothing
                    '*************
                    Dim LVMenge As String
                    Dim EPMENGE As String
                    ' The quantity is formatted with three decimals plus the unit, for example
                    ' 12.5 with DIM "m" gives "[12.500 m]". The grouping and decimal separators
                    ' follow the current culture, and a zero quantity is left out.
                    If iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")) = 0 Then
                        LVMenge = ""
                    Else
                        LVMenge = "[" & iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim & "]"
                    End If


                    ' EP_ZIEL takes precedence over EP_KAL. If both are zero, no price appears in
                    ' the label.
                    If Not iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")) = 0 Then
                        EPMENGE = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf Not iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")) = 0 Then
                        EPMENGE = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        EPMENGE = ""
                    End If

                    ' Empty parts are dropped, so the label never contains two " · " separators in
                    ' a row.
                    If Not EPMENGE = "" And Not LVMenge = "" Then
                        OZTX = G_DROZ & " · " & LVMenge & " · " & EPMENGE & " · " & TX
                    ElseIf Not EPMENGE = "" Then
                        OZTX = G_DROZ & " · " & EPMENGE & " · " & TX
                    ElseIf Not LVMenge = "" Then
                        OZTX = G_DROZ & " · " & LVMenge & " · " & TX
                    Else
                        OZTX = G_DROZ & " · " & TX
                    End If
                    '*********

                End If

                ' A position that follows a header directly creates placeholders for every level
                ' between that header and the position. Each placeholder takes its keys from the
                ' current row, and its TX holds the dotted key path. Without them, adding the
                ' relations below would find child rows that have no parent.
                If G_POS <> "" Then
                    If ii = 3 Then
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ii = 2 Then
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ii = 1 Then
                        dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    ' In VB, a string compared with = Nothing is also true when it is empty. A
                    ' position with an index gets the key G_POS & "_" & G_IND, for example
                    ' "0010_A", so several indexes of one position stay separate rows.
                    If G_IND = Nothing Then
                        dtPos.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, OZTX, OZ)
                    Else
                        dtPos.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZTX, OZ)
                    End If
                    ' Resetting ii after a position means that following positions under the same
                    ' Stufe 1 add no further placeholders.
                    ii = 0

                ElseIf G_ST1 <> "" Then
                    ' A Stufe 1 directly after a Stufe 3 header still needs a Stufe 2 parent.
                    ' Directly after a Stufe 4 header it needs Stufe 3 and Stufe 2 parents.
                    If ii = 3 Then
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    If ii = 2 Then
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, OZTX, OZ)
                    ii = 0
                ElseIf G_ST2 <> "" Then
                    If ii = 3 Then
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    ' Setting ii to 1 after a Stufe 2 lets a position that follows directly create
                    ' its missing Stufe 1 placeholder.
                    dt2.Rows.Add(G_ST4, G_ST3, G_ST2, OZTX, OZ)
                    ii = 1
                ElseIf G_ST3 <> "" Then
                    ' Setting ii to 2 after a Stufe 3 means a Stufe 1 or position that follows
                    ' directly still gets a Stufe 2 placeholder.
                    dt3.Rows.Add(G_ST4, G_ST3, OZTX, OZ)
                    ii = 2
                ElseIf G_ST4 <> "" Then
                    ' Setting ii to 3 after a Stufe 4 means any deeper row that follows directly
                    ' fills in every level below this header.
                    dt4.Rows.Add(G_ST4, OZTX, OZ)
                    ii = 3
                End If

                ' Only the OZ of the first row not flagged as a level header is stored, and only
                ' while OZAktuell is still empty.
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = False Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                End If
            Next

            'Relation zwischen Stufen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()
            '***Relation zwischen Stufen
            'Ober- und Unterstufe bestimmen
            Dim Ober(0) As DataColumn
            Ober(0) = ds.Tables("st4").Columns("S4")
            Dim Unter(0) As DataColumn
            Unter(0) = ds.Tables("st3").Columns("S4")
            ' When a relation is added with constraints, the parent key must be unique and every
            ' child key must have a parent. Duplicate keys or a missing placeholder throw here,
            ' which leads to the flat list in the Catch block.
            Dim Rel1 As New DataRelation("S4_S3", Ober, Unter)
            ds.Relations.Add(Rel1)
            '-------------------------------
            'Ober- und Unterstufe bestimmen
            Dim Ober2(1) As DataColumn
            Ober2(0) = ds.Tables("st3").Columns("S4")
            Ober2(1) = ds.Tables("st3").Columns("S3")
            Dim Unter2(1) As DataColumn
            Unter2(0) = ds.Tables("st2").Columns("S4")
            Unter2(1) = ds.Tables("st2").Columns("S3")
            ' From this level down, keys are composite, so equal S3 values under different S4
            ' values stay apart.
            Dim Rel2 As New DataRelation("S3_S2", Ober2, Unter2)
            ds.Relations.Add(Rel2)
            '-------------------------------
            'Ober- und Unterstufe bestimmen
            Dim Ober3(2) As DataColumn
            Ober3(0) = ds.Tables("st2").Columns("S4")
            Ober3(1) = ds.Tables("st2").Columns("S3")
            Ober3(2) = ds.Tables("st2").Columns("S2")
            Dim Unter3(2) As DataColumn
            Unter3(0) = ds.Tables("st1").Columns("S4")
            Unter3(1) = ds.Tables("st1").Columns("S3")
            Unter3(2) = ds.Tables("st1").Columns("S2")

            Dim Rel3 As New DataRelation("S2_S1", Ober3, Unter3)
            ds.Relations.Add(Rel3)
            '-------------------------------
            Dim Ober4(3) As DataColumn
            Ober4(0) = ds.Tables("st1").Columns("S4")
            Ober4(1) = ds.Tables("st1").Columns("S3")
            Ober4(2) = ds.Tables("st1").Columns("S2")
            Ober4(3) = ds.Tables("st1").Columns("S1")
            Dim Unter4(3) As DataColumn
            Unter4(0) = ds.Tables("pos").Columns("S4")
            Unter4(1) = ds.Tables("pos").Columns("S3")
            Unter4(2) = ds.Tables("pos").Columns("S2")
            Unter4(3) = ds.Tables("pos").Columns("S1")

            ' Positions hang under Stufe 1 through all four ancestor keys. S0 itself is not part
            ' of the relation.
            Dim Rel4 As New DataRelation("S1_S0", Ober4, Unter4)
            ds.Relations.Add(Rel4)
            '-------------------------------


            OZANZ.Show()
            ' The whole DataSet is bound rather than one table, so the relations decide how the
            ' rows nest.
            OZANZ.DataSource = ds

            Exit Sub
        Catch ex As Exception
            ' Any failure, whether it comes from building the rows or from validating the
            ' relations, falls back to L_OZ_LIST.
            L_OZ_LIST()
        Finally
        End Try
    End Sub
End Class
