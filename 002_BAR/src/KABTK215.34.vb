' Turns the reference project's position rows in dtKABPOS_REF into a nested DataSet of level
' tables plus a position table, and binds it to the RLANZ grid. There are variants for two, three
' and four levels. Each variant walks the rows in stored order, splits every OZ through
' KAS113_LSHIFT_REF and files the row under its deepest filled level part. It then links the
' tables with DataRelations keyed on those parts. If any step throws, a message is shown through
' ASKText and ASK, and L_RL_LIST builds a flat list instead; the event handlers at the end drive
' row navigation and expansion in RLANZ.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTreeView
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.UltraChart.Core
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Footer
Imports Infragistics.Win.UltraWinGrid.RowLayout
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs / Funktionen"


    ''' <summary>
    ''' Two-level variant with tables st2 (S2), st1 (S2, S1) and pos (S2, S1, S0), each carrying
    ''' display text TX and the original OZ. Every table repeats the keys of all levels above it,
    ''' because an S1 value is only unique within its S2, so the relations join on the whole key
    ''' prefix.
    ''' </summary>
    Private Sub L_RL_TREE2()

        Try

            ' ST tells the next position whether its st1 level is still open: 1 right after an st2
            ' header, 0 after an st1 or position row.
            Dim ST As Integer

            Dim ST_DATA As New DataSet


            Dim ST2_DATA As New DataTable
            ' The table names st2, st1 and pos are looked up by name again when the relations are
            ' built, so they must stay in step with those lookups.
            ST2_DATA.TableName = "st2"
            ST2_DATA.Columns.Add("S2", GetType(String))
            ST2_DATA.Columns.Add("TX", GetType(String))
            ST2_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST2_DATA)


            Dim ST1_DATA As New DataTable
            ST1_DATA.TableName = "st1"
            ST1_DATA.Columns.Add("S2", GetType(String))
            ST1_DATA.Columns.Add("S1", GetType(String))
            ST1_DATA.Columns.Add("TX", GetType(String))
            ST1_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST1_DATA)


            Dim ITEM_DATA As New DataTable
            ITEM_DATA.TableName = "pos"
            ITEM_DATA.Columns.Add("S2", GetType(String))
            ITEM_DATA.Columns.Add("S1", GetType(String))
            ITEM_DATA.Columns.Add("S0", GetType(String))
            ITEM_DATA.Columns.Add("TX", GetType(String))
            ITEM_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ITEM_DATA)

            ST = 0


            ' Rows are handled strictly in table order; the placeholder logic relies on each
            ' header row coming directly before its own children.
            For ROW As Integer = 0 To dtKABPOS_REF.Rows.Count - 1 Step 1

                Dim REF_OZ As String
                REF_OZ = iBSStr(dtKABPOS_REF.Rows(ROW)("OZ"))

                Dim REF_POSTEXT As String
                ' Only CR+LF pairs (vbNewLine) are replaced by spaces; a lone CR or LF stays in
                ' the text.
                REF_POSTEXT = iBSStr(dtKABPOS_REF.Rows(ROW)("TEXT")).Trim.Replace(vbNewLine, " ")

                ' Rows not flagged by KZ_STUFE get a price prefix: EP_KAL, or EP_ZIEL marked FP
                ' when EP_KAL is 0. For EP_KAL 0 and EP_ZIEL 1234.5 the text starts with
                ' [FP1,234.50 €], and for EP_KAL 12 with [12.00 €]; separators follow the current
                ' culture.
                If iBSBool(dtKABPOS_REF.Rows(ROW)("KZ_STUFE")) = False Then
                    If iBSDec(dtKABPOS_REF.Rows(ROW)("EP_KAL")) = 0 Then
                        REF_POSTEXT = "[FP" & iBSDec(dtKABPOS_REF.Rows(ROW)("EP_ZIEL")).ToString("###,###,##0.00") & " €] " & REF_POSTEXT
                    Else
                        REF_POSTEXT = "[" & iBSDec(dtKABPOS_REF.Rows(ROW)("EP_KAL")).ToString("###,###,##0.00") & " €] " & REF_POSTEXT
                    End If

                End If


                ' The level parts read below (REF_ST1 to REF_ST5, REF_POS, REF_IND) and REF_DROZ
                ' are used as they stand after this call for the current OZ. This variant looks
                ' only at REF_ST2, REF_ST1 and the position parts.
                Call KAS113_LSHIFT_REF(REF_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim REF_DROZ_TEXT As String
                ' This combined string becomes TX of whichever table the row lands in.
                REF_DROZ_TEXT = REF_DROZ & " " & REF_POSTEXT

                ' The checks run from the deepest part upwards, so a row goes to the table of its
                ' deepest non-empty part. A row with none of the checked parts filled adds nothing
                ' and leaves ST unchanged.
                If REF_POS <> "" Then


                    ' A position directly after an st2 header has no st1 parent. A placeholder st1
                    ' row (TX "S2.S1", OZ "Fehlstufe") gives it one, since otherwise adding
                    ' relation S1_S0 would throw. ST is reset below, so only the first such
                    ' position adds the placeholder.
                    If ST = 1 Then
                        ST1_DATA.Rows.Add(REF_ST2, REF_ST1, REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    ' In VB a String compared with Nothing is also equal when it is empty, so an
                    ' empty index gives a plain S0 key. Otherwise the index is appended, e.g. POS
                    ' 0010 with IND A gives 0010_A.
                    If REF_IND = Nothing Then
                        ITEM_DATA.Rows.Add(REF_ST2, REF_ST1, REF_POS, REF_DROZ_TEXT, REF_OZ)
                    Else
                        ITEM_DATA.Rows.Add(REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, REF_DROZ_TEXT, REF_OZ)
                    End If


                    ST = 0
                    Continue For
                End If

                ' An st1 row needs no placeholder here, because its st2 parent can only be a real
                ' st2 row.
                If REF_ST1 <> "" Then
                    ST1_DATA.Rows.Add(REF_ST2, REF_ST1, REF_DROZ_TEXT, REF_OZ)
                    ST = 0
                    Continue For
                End If

                ' An st2 header sets ST to 1 so that a following position knows its st1 level is
                ' missing.
                If REF_ST2 <> "" Then
                    ST2_DATA.Rows.Add(REF_ST2, REF_DROZ_TEXT, REF_OZ)
                    ST = 1
                    Continue For
                End If


            Next

            ' Relations are added only after all rows exist. Adding one creates a unique
            ' constraint on the parent key and a foreign key constraint on the child key, so a
            ' duplicate parent key or an orphan child throws here and leads to the list fallback.
            Dim PrimaryKeyColumn As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st2").Columns("S2")}

            Dim ForeignKeyColumn As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st1").Columns("S2")}

            Dim parentRelation1 As DataRelation = New DataRelation("S2_S1", PrimaryKeyColumn, ForeignKeyColumn)

            ST_DATA.Relations.Add(parentRelation1)

            Dim PrimaryKeyColumn2 As DataColumn() = New DataColumn() {
               ST_DATA.Tables("st1").Columns("S2"),
               ST_DATA.Tables("st1").Columns("S1")}

            Dim ForeignKeyColumn2 As DataColumn() = New DataColumn() {
                ST_DATA.Tables("pos").Columns("S2"),
                ST_DATA.Tables("pos").Columns("S1")}

            Dim parentRelation2 As DataRelation = New DataRelation("S1_S0", PrimaryKeyColumn2, ForeignKeyColumn2)

            ST_DATA.Relations.Add(parentRelation2)

            ' DataSource is set only after every relation was added, so after a failure the grid
            ' keeps whatever it showed before until L_RL_LIST replaces it.
            RLANZ.DataSource = ST_DATA
        Catch ex As Exception
            ' Any exception from the building above ends here. The prompt text is rebuilt slot by
            ' slot: T0 holds the message that the OZ structure is faulty and a list will be made,
            ' B0 the single button caption OK, and the other text and button slots stay empty.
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

            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0

            Call ASK()
            ' The message is shown first; the flat list is built only afterwards.
            Call L_RL_LIST()
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Three-level variant: tables st3, st2, st1 and pos, keyed as in the two-level one with S3 in
    ''' front of every key. ST is 2 after an st3 header, 1 after an st2 header and 0 after an st1 or
    ''' position row, i.e. the number of levels still missing below the last header.
    ''' </summary>
    Private Sub L_RL_TREE3()

        Try

            Dim ST As Integer


            Dim ST_DATA As New DataSet


            Dim ST3_DATA As New DataTable
            ST3_DATA.TableName = "st3"
            ST3_DATA.Columns.Add("S3", GetType(String))
            ST3_DATA.Columns.Add("TX", GetType(String))
            ST3_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST3_DATA)

            Dim ST2_DATA As New DataTable
            ST2_DATA.TableName = "st2"
            ST2_DATA.Columns.Add("S3", GetType(String))
            ST2_DATA.Columns.Add("S2", GetType(String))
            ST2_DATA.Columns.Add("TX", GetType(String))
            ST2_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST2_DATA)

            Dim ST1_DATA As New DataTable
            ST1_DATA.TableName = "st1"
            ST1_DATA.Columns.Add("S3", GetType(String))
            ST1_DATA.Columns.Add("S2", GetType(String))
            ST1_DATA.Columns.Add("S1", GetType(String))
            ST1_DATA.Columns.Add("TX", GetType(String))
            ST1_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST1_DATA)

            Dim ITEM_DATA As New DataTable
            ITEM_DATA.TableName = "pos"
            ITEM_DATA.Columns.Add("S3", GetType(String))
            ITEM_DATA.Columns.Add("S2", GetType(String))
            ITEM_DATA.Columns.Add("S1", GetType(String))
            ITEM_DATA.Columns.Add("S0", GetType(String))
            ITEM_DATA.Columns.Add("TX", GetType(String))
            ITEM_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ITEM_DATA)

            ST = 0

            For ROW As Integer = 0 To dtKABPOS_REF.Rows.Count - 1 Step 1

                Dim REF_OZ As String
                REF_OZ = iBSStr(dtKABPOS_REF.Rows(ROW)("OZ"))

                Dim REF_POSTEXT As String
                REF_POSTEXT = iBSStr(dtKABPOS_REF.Rows(ROW)("TEXT")).Trim.Replace(vbNewLine, " ")

                If iBSBool(dtKABPOS_REF.Rows(ROW)("KZ_STUFE")) = False Then
                    If iBSDec(dtKABPOS_REF.Rows(ROW)("EP_KAL")) = 0 Then
                        REF_POSTEXT = "[FP" & iBSDec(dtKABPOS_REF.Rows(ROW)("EP_ZIEL")).ToString("###,###,##0.00") & " €] " & REF_POSTEXT
                    Else
                        REF_POSTEXT = "[" & iBSDec(dtKABPOS_REF.Rows(ROW)("EP_KAL")).ToString("###,###,##0.00") & " €] " & REF_POSTEXT
                    End If

                End If


                Call KAS113_LSHIFT_REF(REF_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim REF_DROZ_TEXT As String
                REF_DROZ_TEXT = REF_DROZ & " " & REF_POSTEXT

                If REF_POS <> "" Then

                    ' After an st3 header a position lacks both st2 and st1 parents, so two
                    ' placeholders are added. For parts 01, 02, 03 the st2 row gets TX 01.02 and
                    ' the st1 row TX 01.02.03, both with OZ Fehlstufe.
                    If ST = 2 Then
                        ST2_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        ST1_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If ST = 1 Then
                        ST1_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If REF_IND = Nothing Then
                        ITEM_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_DROZ_TEXT, REF_OZ)
                    Else
                        ITEM_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, REF_DROZ_TEXT, REF_OZ)
                    End If


                    ST = 0
                    Continue For
                End If

                If REF_ST1 <> "" Then

                    ' An st1 row right after an st3 header needs only the st2 placeholder; the st1
                    ' row itself is real.
                    If ST = 2 Then
                        ST2_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If

                    ST1_DATA.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_DROZ_TEXT, REF_OZ)
                    ST = 0
                    Continue For
                End If

                If REF_ST2 <> "" Then
                    ST2_DATA.Rows.Add(REF_ST3, REF_ST2, REF_DROZ_TEXT, REF_OZ)
                    ST = 1
                    Continue For
                End If

                ' A top-level header sets ST to 2 because both lower levels are still to come.
                If REF_ST3 <> "" Then
                    ST3_DATA.Rows.Add(REF_ST3, REF_DROZ_TEXT, REF_OZ)
                    ST = 2
                    Continue For
                End If


            Next

            Dim PrimaryKeyColumn As DataColumn() = New DataColumn() {
               ST_DATA.Tables("st3").Columns("S3")}

            Dim ForeignKeyColumn As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st2").Columns("S3")}

            Dim parentRelation1 As DataRelation = New DataRelation("S3_S2", PrimaryKeyColumn, ForeignKeyColumn)

            ST_DATA.Relations.Add(parentRelation1)

            Dim PrimaryKeyColumn2 As DataColumn() = New DataColumn() {
               ST_DATA.Tables("st2").Columns("S3"),
               ST_DATA.Tables("st2").Columns("S2")}

            Dim ForeignKeyColumn2 As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st1").Columns("S3"),
                ST_DATA.Tables("st1").Columns("S2")}

            Dim parentRelation2 As DataRelation = New DataRelation("S2_S1", PrimaryKeyColumn2, ForeignKeyColumn2)

            ST_DATA.Relations.Add(parentRelation2)

            ' The st1-to-pos relation joins on all three level parts.
            Dim PrimaryKeyColumn3 As DataColumn() = New DataColumn() {
               ST_DATA.Tables("st1").Columns("S3"),
               ST_DATA.Tables("st1").Columns("S2"),
               ST_DATA.Tables("st1").Columns("S1")}

            Dim ForeignKeyColumn3 As DataColumn() = New DataColumn() {
                ST_DATA.Tables("pos").Columns("S3"),
                ST_DATA.Tables("pos").Columns("S2"),
                ST_DATA.Tables("pos").Columns("S1")}

            Dim parentRelation3 As DataRelation = New DataRelation("S1_S0", PrimaryKeyColumn3, ForeignKeyColumn3)

            ST_DATA.Relations.Add(parentRelation3)
            RLANZ.DataSource = ST_DATA

        Catch ex As Exception
            ' Same fallback as in the two-level variant: message first, then the flat list.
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

            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0

            Call ASK()
            Call L_RL_LIST()
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Four-level variant: st4 down to pos with S4 in front of every key. ST runs from 3 after an
    ''' st4 header down to 0.
    ''' </summary>
    Private Sub L_RL_TREE4()


        Try

            Dim ST As Integer


            Dim ST_DATA As New DataSet


            Dim ST4_DATA As New DataTable
            ST4_DATA.TableName = "st4"
            ST4_DATA.Columns.Add("S4", GetType(String))
            ST4_DATA.Columns.Add("TX", GetType(String))
            ST4_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST4_DATA)

            Dim ST3_DATA As New DataTable
            ST3_DATA.TableName = "st3"
            ST3_DATA.Columns.Add("S4", GetType(String))
            ST3_DATA.Columns.Add("S3", GetType(String))
            ST3_DATA.Columns.Add("TX", GetType(String))
            ST3_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST3_DATA)

            Dim ST2_DATA As New DataTable
            ST2_DATA.TableName = "st2"
            ST2_DATA.Columns.Add("S4", GetType(String))
            ST2_DATA.Columns.Add("S3", GetType(String))
            ST2_DATA.Columns.Add("S2", GetType(String))
            ST2_DATA.Columns.Add("TX", GetType(String))
            ST2_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST2_DATA)

            Dim ST1_DATA As New DataTable
            ST1_DATA.TableName = "st1"
            ST1_DATA.Columns.Add("S4", GetType(String))
            ST1_DATA.Columns.Add("S3", GetType(String))
            ST1_DATA.Columns.Add("S2", GetType(String))
            ST1_DATA.Columns.Add("S1", GetType(String))
            ST1_DATA.Columns.Add("TX", GetType(String))
            ST1_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ST1_DATA)

            Dim ITEM_DATA As New DataTable
            ITEM_DATA.TableName = "pos"
            ITEM_DATA.Columns.Add("S4", GetType(String))
            ITEM_DATA.Columns.Add("S3", GetType(String))
            ITEM_DATA.Columns.Add("S2", GetType(String))
            ITEM_DATA.Columns.Add("S1", GetType(String))
            ITEM_DATA.Columns.Add("S0", GetType(String))
            ITEM_DATA.Columns.Add("TX", GetType(String))
            ITEM_DATA.Columns.Add("OZ", GetType(String))
            ST_DATA.Tables.Add(ITEM_DATA)

            ST = 0

            For ROW As Integer = 0 To dtKABPOS_REF.Rows.Count - 1 Step 1

                Dim REF_OZ As String
                REF_OZ = iBSStr(dtKABPOS_REF.Rows(ROW)("OZ"))

                Dim REF_POSTEXT As String
                REF_POSTEXT = iBSStr(dtKABPOS_REF.Rows(ROW)("TEXT")).Trim.Replace(vbNewLine, " ")

                If iBSBool(dtKABPOS_REF.Rows(ROW)("KZ_STUFE")) = False Then
                    If iBSDec(dtKABPOS_REF.Rows(ROW)("EP_KAL")) = 0 Then
                        REF_POSTEXT = "[FP" & iBSDec(dtKABPOS_REF.Rows(ROW)("EP_ZIEL")).ToString("###,###,##0.00") & " €] " & REF_POSTEXT
                    Else
                        REF_POSTEXT = "[" & iBSDec(dtKABPOS_REF.Rows(ROW)("EP_KAL")).ToString("###,###,##0.00") & " €] " & REF_POSTEXT
                    End If

                End If

                Call KAS113_LSHIFT_REF(REF_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim REF_DROZ_TEXT As String
                REF_DROZ_TEXT = REF_DROZ & " " & REF_POSTEXT

                If REF_POS <> "" Then

                    ' The three ST cases exclude each other, and each adds placeholders for
                    ' exactly the levels between the last header and the position, highest first.
                    ' Trace: st4 row 01 sets ST to 3; a following position with parts 01, 02, 03,
                    ' 04 then adds st3 01.02, st2 01.02.03 and st1 01.02.03.04.
                    If ST = 3 Then
                        ST3_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        ST2_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        ST1_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If

                    If ST = 2 Then
                        ST2_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        ST1_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If ST = 1 Then
                        ST1_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If

                    If REF_IND = Nothing Then
                        ITEM_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_DROZ_TEXT, REF_OZ)
                    Else
                        ITEM_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, REF_DROZ_TEXT, REF_OZ)
                    End If


                    ST = 0
                    Continue For
                End If

                If REF_ST1 <> "" Then

                    ' An st1 row can miss st3 and st2 (ST 3) or only st2 (ST 2); with ST 1 its st2
                    ' parent already exists.
                    If ST = 3 Then
                        ST3_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        ST2_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If

                    If ST = 2 Then
                        ST2_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If

                    ST1_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_DROZ_TEXT, REF_OZ)
                    ST = 0
                    Continue For
                End If

                If REF_ST2 <> "" Then

                    ' An st2 row after an st4 header needs only the st3 placeholder. ST then
                    ' becomes 1 because its own st1 level is still open.
                    If ST = 3 Then
                        ST3_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                    End If

                    ST2_DATA.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_DROZ_TEXT, REF_OZ)
                    ST = 1
                    Continue For
                End If

                If REF_ST3 <> "" Then
                    ST3_DATA.Rows.Add(REF_ST4, REF_ST3, REF_DROZ_TEXT, REF_OZ)
                    ST = 2
                    Continue For
                End If


                ' The root header sets ST to 3: all three levels below it are still to come.
                If REF_ST4 <> "" Then
                    ST4_DATA.Rows.Add(REF_ST4, REF_DROZ_TEXT, REF_OZ)
                    ST = 3
                    Continue For
                End If


            Next

            Dim PrimaryKeyColumn As DataColumn() = New DataColumn() {
              ST_DATA.Tables("st4").Columns("S4")}

            Dim ForeignKeyColumn As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st3").Columns("S4")}

            Dim parentRelation1 As DataRelation = New DataRelation("S4_S3", PrimaryKeyColumn, ForeignKeyColumn)

            ST_DATA.Relations.Add(parentRelation1)

            Dim PrimaryKeyColumn2 As DataColumn() = New DataColumn() {
               ST_DATA.Tables("st3").Columns("S4"),
               ST_DATA.Tables("st3").Columns("S3")}

            Dim ForeignKeyColumn2 As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st2").Columns("S4"),
                ST_DATA.Tables("st2").Columns("S3")}

            Dim parentRelation2 As DataRelation = New DataRelation("S3_S2", PrimaryKeyColumn2, ForeignKeyColumn2)

            ST_DATA.Relations.Add(parentRelation2)

            Dim PrimaryKeyColumn3 As DataColumn() = New DataColumn() {
               ST_DATA.Tables("st2").Columns("S4"),
               ST_DATA.Tables("st2").Columns("S3"),
               ST_DATA.Tables("st2").Columns("S2")}

            Dim ForeignKeyColumn3 As DataColumn() = New DataColumn() {
                ST_DATA.Tables("st1").Columns("S4"),
                ST_DATA.Tables("st1").Columns("S3"),
                ST_DATA.Tables("st1").Columns("S2")}

            Dim parentRelation3 As DataRelation = New DataRelation("S2_S1", PrimaryKeyColumn3, ForeignKeyColumn3)

            ST_DATA.Relations.Add(parentRelation3)

            ' Each relation joins on the full key prefix of its parent, so the last one uses four
            ' columns.
            Dim PrimaryKeyColumn4 As DataColumn() = New DataColumn() {
             ST_DATA.Tables("st1").Columns("S4"),
             ST_DATA.Tables("st1").Columns("S3"),
             ST_DATA.Tables("st1").Columns("S2"),
             ST_DATA.Tables("st1").Columns("S1")}

            Dim ForeignKeyColumn4 As DataColumn() = New DataColumn() {
             ST_DATA.Tables("pos").Columns("S4"),
             ST_DATA.Tables("pos").Columns("S3"),
             ST_DATA.Tables("pos").Columns("S2"),
             ST_DATA.Tables("pos").Columns("S1")}

            Dim parentRelation4 As DataRelation = New DataRelation("S1_S0", PrimaryKeyColumn4, ForeignKeyColumn4)

            ST_DATA.Relations.Add(parentRelation4)

            RLANZ.DataSource = ST_DATA

        Catch ex As Exception
            ' Same fallback as in the other variants.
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

            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0

            Call ASK()
            Call L_RL_LIST()
        Finally


        End Try

    End Sub

#End Region

#Region "RL Ereignisse"
    ''' <summary>
    ''' Maps arrow and page keys to grid actions and marks them handled. Enter only moves focus to
    ''' POANZ and is not marked handled. End and Home fall into empty cases, so the grid's default
    ''' handling applies to them.
    ''' </summary>
    Private Sub RLANZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RLANZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                ' The two Boolean arguments of PerformAction are the Shift and Ctrl states; Up
                ' passes False for both while Down passes True for both.
                RLANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down
                RLANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case Keys.Right
                ' Right and Left open and close the child band of the active row, i.e. the next
                ' level of the tree.
                RLANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                e.Handled = True
            Case Keys.Left
                RLANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                e.Handled = True
            Case Keys.PageDown
                RLANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                RLANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Enter
                POANZ.Focus()
            Case Keys.End
            Case Keys.Home

        End Select

    End Sub

    ''' <summary>
    ''' ExpandRow works on the grid's active row, so a double click expands whichever row is active
    ''' at that moment. A position row has no child band to open.
    ''' </summary>
    Private Sub RLANZ_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RLANZ.MouseDoubleClick


        RLANZ.PerformAction(UltraGridAction.ExpandRow, False, False)

    End Sub
#End Region


End Class
