' Builds a tree display of the reference project's positions from the rows of dtKABPOS, in one
' variant for OZ structures with four levels and one for five. Each variant creates a fresh
' DataSet with one table per OZ level plus a position table, splits every row's OZ through KAS113
' into the shared REF_ fields, files the row into the table of its deepest filled level, and then
' links the tables with DataRelations on their composite keys before binding the set to ROANZ. The
' relations must be added after all rows exist, because adding them checks the rows already
' present. If any step throws, the variant switches to a list display instead (L_RO_LIST or
' L_OZ_LIST).
Imports System.Type

Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports GL
Imports Infragistics.Shared
Imports Infragistics.Win
Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Interne Prozeduren"

#Region "Anzeige-Reaufbereitung"

    ''' <summary>
    ''' Four-level variant: each OZ level goes into its own table, and each table repeats the keys
    ''' of every level above it, so a node is identified by the full key path down to it.
    ''' </summary>
    Private Sub L_RO_TREE4()

        Try
            '+++ Tabellen zur Ausgabe der Daten aufbereiten
#Region "Tabellen aufbereiten"

            ' The tables are added to the DataSet in order from top level to position, and their
            ' names are later used to look them up when the relations are built.
            Dim s As DataSet = New DataSet
            '+++ Tabelle 4-stufen (TREE)
            Dim st4 As DataTable = New DataTable
            st4.TableName = "st4"
            ' S4 is the key of this level, TX is the text shown in the tree and OZ holds the raw
            ' OZ of the row, or the marker "Fehlstufe" for rows inserted to fill a gap.
            st4.Columns.Add("S4", GetType(String))
            st4.Columns.Add("TX", GetType(String))
            st4.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st4)

            Dim st3 As DataTable = New DataTable
            ' An st3 node is identified by S4 plus S3, so the same S3 value may occur under
            ' different S4 parents.
            st3.TableName = "st3"
            st3.Columns.Add("S4", GetType(String))
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st3)

            Dim st2 As DataTable = New DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S4", GetType(String))
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st2)

            Dim st1 As DataTable = New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S4", GetType(String))
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st1)
            '+++ Tabelle POS (TREE)
            Dim pos As DataTable = New DataTable
            ' S0 holds the position number, with "_" and the index appended when an index is
            ' present, so positions that differ only by index stay distinct.
            pos.TableName = "pos"
            pos.Columns.Add("S4", GetType(String))
            pos.Columns.Add("S3", GetType(String))
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            s.Tables.Add(pos)
#End Region
            '+++ Daten in die einzelnen Ebenen verteilen
#Region "Datensätze aufbereiten"
            ' Records which table received the previous row: 3 after st4, 2 after st3, 1 after
            ' st2, and 0 after st1 or a position. A later row uses it to tell which intermediate
            ' levels were skipped.
            Dim lastTyp As Integer = 0
            Dim ProgressBy As Integer
            Dim REC_OZ As String
            Dim REC_TX As String
            Dim REC_DAT As String
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' Picks the progress interval from the total row count. For example, with 750 rows
                ' i Mod 100 is zero at 100, 200 … 700, giving 7 steps; below 50 rows ProgressBy is
                ' always 0, so every row after the first steps.
                If dtKABPOS.Rows.Count < 50 Then
                    ProgressBy = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ProgressBy = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ProgressBy = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ProgressBy = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ProgressBy = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ProgressBy = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ProgressBy = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ProgressBy = i Mod 500
                Else
                    ProgressBy = i Mod 1000
                End If

                ' Row 0 never steps, even though 0 Mod n is 0, so the first refresh comes after
                ' work has actually been done.
                If ProgressBy = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' iBSStr is applied to every column read here, so the text handling below works on
                ' strings rather than raw cell values.
                REC_OZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
                REC_TX = iBSStr(dtKABPOS.Rows(i)("TEXT"))

                ' Erzeugen OZ-String für Ausgabe
                KAS113.KAS113_LSHIFT_REF(REC_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                ' String erzetugen
                If REF_POS = "" Then
                    ' From here on, the branches read the REF_ fields as the KAS113 call above
                    ' left them for this OZ. A row with no position part is a heading and shows
                    ' only the display OZ and its text.
                    REC_DAT = REF_DROZ & " " & REC_TX
                Else
                    Dim ziel_menge As String
                    Dim ziel_epreis As String
                    ' Quantity is formatted with three decimals and group separators, followed by
                    ' the trimmed unit. For example, 1234.5 in m gives "[1,234.500 m]", with
                    ' separators following the current culture.
                    ziel_menge = "[" & iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i)("DIM")).Trim & "]"
                    ' The calculated unit price EP_KAL is preferred; only when it is zero is the
                    ' target price EP_ZIEL shown instead.
                    If iBSDec(dtKABPOS.Rows(i)("EP_KAL")) = 0 Then
                        ziel_epreis = "[" & iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,###0.00") & " €]"
                    Else
                        ziel_epreis = "[" & iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,###0.00") & " €]"
                    End If
                    ' For example, display OZ "01.02.0010" with quantity 12.5 m and price 8 gives
                    ' "01.02.0010 [12.500 m][8.00 €] text", with no space between the two bracket
                    ' groups.
                    REC_DAT = REF_DROZ & " " & ziel_menge & ziel_epreis & " " & REC_TX
                End If


                ' Ablegen in den Datatables
                If REF_POS <> "" Then
                    ' The following checks insert placeholder rows for each level skipped between
                    ' the last heading and this position. Without them, the position's S1 key path
                    ' would have no parent row and adding the relations would fail.
                    If lastTyp = 3 Then
                        ' A placeholder's TX shows the dotted key path, and its OZ column carries
                        ' the literal "Fehlstufe". Its keys are taken from the current position's
                        ' REF_ST values, so the position finds it as its parent.
                        st3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If lastTyp = 2 Then
                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If lastTyp = 1 Then
                        st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    ' In Visual Basic, comparing a String with = Nothing is also true for "", so
                    ' both a missing and an empty index give the bare position number.
                    If REF_IND = Nothing Then
                        pos.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REC_DAT, REC_OZ)
                    Else
                        pos.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, REC_DAT, REC_OZ)
                    End If

                    ' After a position, the next position under the same headings needs no
                    ' placeholders, so the gap state is cleared.
                    lastTyp = 0

                ElseIf REF_ST1 <> "" Then

                    ' An st1 heading that directly follows an st3 heading needs an st2 placeholder
                    ' as its parent. Only that case is filled here.
                    If lastTyp = 2 Then
                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If
                    ' A real heading row stores the composed display text in TX and its own OZ,
                    ' instead of the placeholder values.
                    st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REC_DAT, REC_OZ)
                    lastTyp = 0

                ElseIf REF_ST2 <> "" Then

                    ' An st2 heading that directly follows an st4 heading gets an st3 placeholder
                    ' so that its S4+S3 key has a parent.
                    If lastTyp = 3 Then
                        st3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                    End If
                    st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REC_DAT, REC_OZ)
                    ' Setting lastTyp to 1 means a position arriving next still lacks its st1
                    ' level and will get an st1 placeholder.
                    lastTyp = 1

                ElseIf REF_ST3 <> "" Then
                    ' An st3 heading's parent is the st4 row with the same S4, so no placeholder
                    ' is ever needed here.
                    st3.Rows.Add(REF_ST4, REF_ST3, REC_DAT, REC_OZ)
                    lastTyp = 2

                ElseIf REF_ST4 <> "" Then
                    ' Top-level heading. A row for which none of the OZ parts is set falls through
                    ' every branch and is not added to any table.
                    st4.Rows.Add(REF_ST4, REC_DAT, REC_OZ)
                    lastTyp = 3

                End If
            Next
#End Region
            '+++ Beziehung der Tabellen festlegen (Relation)
#Region "Datensätze zuordnen"
            '+++ Chefe festlegen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            ' Each relation joins a level to the next deeper one on all key columns the two tables
            ' share, starting with the single column S4.
            Dim rel4_3Parent(0) As DataColumn
            rel4_3Parent(0) = s.Tables("st4").Columns("S4")

            Dim rel4_3Child(0) As DataColumn
            rel4_3Child(0) = s.Tables("st3").Columns("S4")

            Dim rel4_3 As DataRelation
            ' A DataRelation created this way also adds a unique constraint on the parent columns
            ' and a foreign key constraint on the child. Adding it therefore throws if a parent
            ' key is duplicated or a child key path has no parent, which sends control to the
            ' Catch block.
            rel4_3 = New DataRelation("S4_S3", rel4_3Parent, rel4_3Child)
            s.Relations.Add(rel4_3)

            ' From st3 downward, the key has two columns, S4 and S3, matching how st3 rows are
            ' identified.
            Dim rel3_2Parent(1) As DataColumn
            rel3_2Parent(0) = s.Tables("st3").Columns("S4")
            rel3_2Parent(1) = s.Tables("st3").Columns("S3")

            Dim rel3_2Child(1) As DataColumn
            rel3_2Child(0) = s.Tables("st2").Columns("S4")
            rel3_2Child(1) = s.Tables("st2").Columns("S3")

            Dim rel3_2 As DataRelation
            rel3_2 = New DataRelation("S3_S2", rel3_2Parent, rel3_2Child)
            s.Relations.Add(rel3_2)

            Dim rel2_1Parent(2) As DataColumn
            rel2_1Parent(0) = s.Tables("st2").Columns("S4")
            rel2_1Parent(1) = s.Tables("st2").Columns("S3")
            rel2_1Parent(2) = s.Tables("st2").Columns("S2")

            Dim rel2_1Child(2) As DataColumn
            rel2_1Child(0) = s.Tables("st1").Columns("S4")
            rel2_1Child(1) = s.Tables("st1").Columns("S3")
            rel2_1Child(2) = s.Tables("st1").Columns("S2")

            Dim rel2_1 As DataRelation
            rel2_1 = New DataRelation("S2_S1", rel2_1Parent, rel2_1Child)
            s.Relations.Add(rel2_1)

            ' Positions hang under st1 by the four columns S4, S3, S2 and S1. S0 is not part of
            ' the relation and only distinguishes sibling positions.
            Dim rel1_0Parent(3) As DataColumn
            rel1_0Parent(0) = s.Tables("st1").Columns("S4")
            rel1_0Parent(1) = s.Tables("st1").Columns("S3")
            rel1_0Parent(2) = s.Tables("st1").Columns("S2")
            rel1_0Parent(3) = s.Tables("st1").Columns("S1")

            Dim rel1_0Child(3) As DataColumn
            rel1_0Child(0) = s.Tables("pos").Columns("S4")
            rel1_0Child(1) = s.Tables("pos").Columns("S3")
            rel1_0Child(2) = s.Tables("pos").Columns("S2")
            rel1_0Child(3) = s.Tables("pos").Columns("S1")

            Dim rel1_0 As DataRelation
            rel1_0 = New DataRelation("S1_S0", rel1_0Parent, rel1_0Child)
            s.Relations.Add(rel1_0)

            ' The grid is bound only after every table and relation is complete. Its hierarchy
            ' follows the relations of the DataSet.
            ROANZ.DataSource = s

#End Region

        Catch ex As Exception
            ' ASKText is cleared and then every text slot T0–T5 and button slot B0–B5 is set
            ' explicitly, leaving only the message in T0 and a single "OK" button, with "BI" set
            ' to "F".
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            ' DollarStatus is reset before the dialog call.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' After the message, the data is shown as a flat list instead of the failed tree, as
            ' the message text announces.
            Call L_RO_LIST()
        Finally
        End Try

    End Sub

#End Region

#Region "Anzeige-Reaufbereitung"

    ''' <summary>
    ''' Five-level variant of the same process. It uses KAS113_LSHIFT for the split, adds an st5 top
    ''' table, formats the text with "·" separators, and falls back to the OZ list without showing
    ''' any message.
    ''' </summary>
    Private Sub L_RO_TREE5()

        Try
            '+++ Tabellen zur Ausgabe der Daten aufbereiten
#Region "Tabellen aufbereiten"

            ' Every table repeats the S5 key, so each relation below has one more key column than
            ' in the four-level variant.
            Dim s As DataSet = New DataSet
            '+++ Tabelle 5-stufen (TREE)
            Dim st5 As DataTable = New DataTable
            st5.TableName = "st5"
            st5.Columns.Add("S5", GetType(String))
            st5.Columns.Add("TX", GetType(String))
            st5.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st5)

            Dim st4 As DataTable = New DataTable
            st4.TableName = "st4"
            st4.Columns.Add("S5", GetType(String))
            st4.Columns.Add("S4", GetType(String))
            st4.Columns.Add("TX", GetType(String))
            st4.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st4)

            Dim st3 As DataTable = New DataTable
            st3.TableName = "st3"
            st3.Columns.Add("S5", GetType(String))
            st3.Columns.Add("S4", GetType(String))
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st3)

            Dim st2 As DataTable = New DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S5", GetType(String))
            st2.Columns.Add("S4", GetType(String))
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st2)

            Dim st1 As DataTable = New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S5", GetType(String))
            st1.Columns.Add("S4", GetType(String))
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            s.Tables.Add(st1)
            '+++ Tabelle POS (TREE)
            Dim pos As DataTable = New DataTable
            ' The position table carries all five heading keys plus S0, the position number with
            ' an optional "_" index suffix.
            pos.TableName = "pos"
            pos.Columns.Add("S5", GetType(String))
            pos.Columns.Add("S4", GetType(String))
            pos.Columns.Add("S3", GetType(String))
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            s.Tables.Add(pos)
#End Region
            '+++ Daten in die einzelnen Ebenen verteilen
#Region "Datensätze aufbereiten"
            ' Here lastTyp runs from 4 after an st5 row down to 0 after an st1 row or a position,
            ' one step higher than in the four-level variant.
            Dim lastTyp As Integer = 0
            Dim ProgressBy As Integer
            Dim REC_OZ As String
            Dim REC_TX As String
            Dim REC_DAT As String
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' Same count-dependent interval as in the four-level variant, used for the status
                ' text and the extra progress step.
                If dtKABPOS.Rows.Count < 50 Then
                    ProgressBy = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ProgressBy = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ProgressBy = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ProgressBy = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ProgressBy = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ProgressBy = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ProgressBy = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ProgressBy = i Mod 500
                Else
                    ProgressBy = i Mod 1000
                End If

                If ProgressBy = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' This step runs for every row, so on interval rows the bar advances twice.
                UPB.PerformStep()
                REC_OZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
                ' The text is trimmed and CRLF line breaks become spaces so each entry stays on a
                ' single line in the tree.
                REC_TX = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim.Replace(vbCrLf, " ")

                ' Erzeugen OZ-String für Ausgabe
                KAS113.KAS113_LSHIFT(REC_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                ' String erzetugen
                If REF_POS = "" Then
                    ' Headings show only the display OZ and the text, without the "·" separators
                    ' used for positions.
                    REC_DAT = REF_DROZ & " " & REC_TX
                Else
                    Dim ziel_menge As String
                    Dim ziel_epreis As String
                    ' A zero quantity is left out entirely instead of being shown as "[0.000 …]".
                    If iBSDec(dtKABPOS.Rows(i)("LV_MENGE")) = 0 Then
                        ziel_menge = ""
                    Else
                        ziel_menge = "[" & iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i)("DIM")).Trim & "]"
                    End If
                    ' As in the four-level variant, EP_KAL wins unless it is zero, and then
                    ' EP_ZIEL is shown.
                    If iBSDec(dtKABPOS.Rows(i)("EP_KAL")) = 0 Then
                        ziel_epreis = "[" & iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,###0.00") & " €]"
                    Else
                        ziel_epreis = "[" & iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,###0.00") & " €]"
                    End If
                    ' Parts are joined with " · ". For example, "01.02.0010", [12.500 m], [8.00 €]
                    ' and the text give "01.02.0010 · [12.500 m] · [8.00 €] · text", and with a
                    ' zero quantity the middle part drops out.
                    If ziel_epreis <> "" And ziel_menge <> "" Then
                        REC_DAT = REF_DROZ & " " & "·" & " " & ziel_menge & " " & "·" & " " & ziel_epreis & " " & "·" & " " & REC_TX
                    Else
                        If ziel_epreis <> "" Then
                            REC_DAT = REF_DROZ & " " & "·" & " " & ziel_epreis & " " & "·" & " " & REC_TX
                        ElseIf ziel_menge <> "" Then
                            REC_DAT = REF_DROZ & " " & "·" & " " & ziel_menge & " " & "·" & " " & REC_TX
                        Else
                            REC_DAT = REF_DROZ & " " & "·" & " " & REC_TX
                        End If
                    End If
                End If

                ' Ablegen in den Datatables
                If REF_POS <> "" Then
                    ' A position directly under a top-level st5 heading gets placeholders for st4,
                    ' st3, st2 and st1. Each placeholder's TX shows the dotted path from level 4
                    ' downward, without S5.
                    If lastTyp = 4 Then
                        st4.Rows.Add(REF_ST5, REF_ST4, REF_ST4, "Fehlstufe")
                        st3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")    ' NEU
                        st2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' After an st4 heading, placeholders for st3, st2 and st1 are added, since all
                    ' three levels are missing.
                    If lastTyp = 3 Then
                        st3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")    ' NEU
                        st2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If lastTyp = 2 Then
                        st2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If lastTyp = 1 Then
                        st1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    ' As above, a missing or empty index yields the bare position number in S0.
                    If REF_IND = Nothing Then
                        pos.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REC_DAT, REC_OZ)
                    Else
                        pos.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, REC_DAT, REC_OZ)
                    End If

                    lastTyp = 0

                ElseIf REF_ST1 <> "" Then

                    ' Only the case of an st1 heading right after an st3 heading gets an st2
                    ' placeholder.
                    If lastTyp = 2 Then
                        st2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If
                    st1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REC_DAT, REC_OZ)
                    lastTyp = 0

                ElseIf REF_ST2 <> "" Then

                    ' An st2 heading directly after an st4 heading gets an st3 placeholder for its
                    ' S5+S4+S3 parent key.
                    If lastTyp = 3 Then
                        st3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")    ' NEU
                    End If
                    st2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REC_DAT, REC_OZ)
                    lastTyp = 1

                ElseIf REF_ST3 <> "" Then
                    st3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REC_DAT, REC_OZ)
                    lastTyp = 2

                ElseIf REF_ST4 <> "" Then
                    st4.Rows.Add(REF_ST5, REF_ST4, REC_DAT, REC_OZ)
                    lastTyp = 3

                ElseIf REF_ST5 <> "" Then
                    ' With lastTyp set to 4, a position that follows immediately will get
                    ' placeholders for all four lower levels.
                    st5.Rows.Add(REF_ST5, REC_DAT, REC_OZ)
                    lastTyp = 4
                ElseIf REF_POS = "" And REF_IND <> "" Then
                    st5.Rows.Add(REF_IND, REF_IND & " " & REC_DAT, REC_OZ)
                End If

            Next
#End Region
            '+++ Beziehung der Tabellen festlegen (Relation)
#Region "Datensätze zuordnen"
            '+++ Chefe festlegen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            ' The relations chain st5 → st4 → st3 → st2 → st1 → pos, each on the full key path
            ' shared by the two tables.
            Dim rel5_4Parent(0) As DataColumn
            rel5_4Parent(0) = s.Tables("st5").Columns("S5")

            Dim rel5_4Child(0) As DataColumn
            rel5_4Child(0) = s.Tables("st4").Columns("S5")

            Dim rel5_4 As DataRelation
            rel5_4 = New DataRelation("S5_S4", rel5_4Parent, rel5_4Child)
            s.Relations.Add(rel5_4)

            Dim rel4_3Parent(1) As DataColumn
            rel4_3Parent(0) = s.Tables("st4").Columns("S5")
            rel4_3Parent(1) = s.Tables("st4").Columns("S4")

            Dim rel4_3Child(1) As DataColumn
            rel4_3Child(0) = s.Tables("st3").Columns("S5")
            rel4_3Child(1) = s.Tables("st3").Columns("S4")

            Dim rel4_3 As DataRelation
            rel4_3 = New DataRelation("S4_S3", rel4_3Parent, rel4_3Child)
            s.Relations.Add(rel4_3)

            Dim rel3_2Parent(2) As DataColumn
            rel3_2Parent(0) = s.Tables("st3").Columns("S5")
            rel3_2Parent(1) = s.Tables("st3").Columns("S4")
            rel3_2Parent(2) = s.Tables("st3").Columns("S3")

            Dim rel3_2Child(2) As DataColumn
            rel3_2Child(0) = s.Tables("st2").Columns("S5")
            rel3_2Child(1) = s.Tables("st2").Columns("S4")
            rel3_2Child(2) = s.Tables("st2").Columns("S3")

            Dim rel3_2 As DataRelation
            rel3_2 = New DataRelation("S3_S2", rel3_2Parent, rel3_2Child)
            s.Relations.Add(rel3_2)

            Dim rel2_1Parent(3) As DataColumn
            rel2_1Parent(0) = s.Tables("st2").Columns("S5")
            rel2_1Parent(1) = s.Tables("st2").Columns("S4")
            rel2_1Parent(2) = s.Tables("st2").Columns("S3")
            rel2_1Parent(3) = s.Tables("st2").Columns("S2")

            Dim rel2_1Child(3) As DataColumn
            rel2_1Child(0) = s.Tables("st1").Columns("S5")
            rel2_1Child(1) = s.Tables("st1").Columns("S4")
            rel2_1Child(2) = s.Tables("st1").Columns("S3")
            rel2_1Child(3) = s.Tables("st1").Columns("S2")

            Dim rel2_1 As DataRelation
            rel2_1 = New DataRelation("S2_S1", rel2_1Parent, rel2_1Child)
            s.Relations.Add(rel2_1)

            ' Positions are linked to st1 by all five heading keys. The same constraint checks
            ' apply, so a duplicate or orphan key path throws here.
            Dim rel1_0Parent(4) As DataColumn
            rel1_0Parent(0) = s.Tables("st1").Columns("S5")
            rel1_0Parent(1) = s.Tables("st1").Columns("S4")
            rel1_0Parent(2) = s.Tables("st1").Columns("S3")
            rel1_0Parent(3) = s.Tables("st1").Columns("S2")
            rel1_0Parent(4) = s.Tables("st1").Columns("S1")

            Dim rel1_0Child(4) As DataColumn
            rel1_0Child(0) = s.Tables("pos").Columns("S5")
            rel1_0Child(1) = s.Tables("pos").Columns("S4")
            rel1_0Child(2) = s.Tables("pos").Columns("S3")
            rel1_0Child(3) = s.Tables("pos").Columns("S2")
            rel1_0Child(4) = s.Tables("pos").Columns("S1")

            Dim rel1_0 As DataRelation
            rel1_0 = New DataRelation("S1_S0", rel1_0Parent, rel1_0Child)
            s.Relations.Add(rel1_0)

            ' The DataSet is bound only once it is complete with all relations.
            ROANZ.DataSource = s

#End Region

        Catch ex As Exception
            ' Any failure while building the tree, including a constraint violation from a
            ' relation, silently switches to the OZ list display.
            Call L_OZ_LIST()
        Finally
        End Try

    End Sub

#End Region

#End Region

End Class
