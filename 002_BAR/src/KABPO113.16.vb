' Builds a nested tree of the reference project's positions from dtKABPOS_REF and binds it to
' ROANZ, in three variants for two, three or four header levels above the positions. Each variant
' creates one DataTable per level in a fresh DataSet and walks the reference rows once. For each
' row, KAS113.KAS113_LSHIFT_REF fills the shared REF_ fields from the OZ, and the row goes into
' the table of the deepest filled level. When a level is skipped, placeholder rows marked
' "Fehlstufe" are inserted so every child has a parent key. After the loop, DataRelations link
' each level to the next by its composite key; if any step throws, a warning may be shown and
' L_RO_LIST builds a flat list instead.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL
Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"

#End Region
#Region "Referenzstruktur auslesen"

    ''' <summary>
    ''' Two-level variant: headers of level 2 (table st2), level 1 (st1) and positions (pos). The
    ''' key columns S2 and S1 are repeated down the tables so the relations added after the loop can
    ''' match children to parents.
    ''' </summary>
    Private Sub L_RO_TREE2()

        Try

            ' Built fresh on every call, so rows from an earlier load never mix in; it is bound to
            ' ROANZ only after every relation has been added.
            Dim dsMITARB As New DataSet

            ' Top level: one row per level-2 header, keyed by S2 alone; TX holds the display text
            ' and OZ the raw OZ.
            Dim dtK21 As New DataTable
            dtK21.TableName = "st2"
            dtK21.Columns.Add("S2", GetType(String))
            dtK21.Columns.Add("TX", GetType(String))
            dtK21.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK21)

            ' Level-1 headers carry their parent's S2 as well, because the same S1 value can occur
            ' under different level-2 headers.
            Dim dtK11 As New DataTable
            dtK11.TableName = "st1"
            dtK11.Columns.Add("S2", GetType(String))
            dtK11.Columns.Add("S1", GetType(String))
            dtK11.Columns.Add("TX", GetType(String))
            dtK11.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK11)

            ' S0 holds the position key, which is the position number plus "_" and the index when
            ' an index is present.
            Dim dtK0 As New DataTable
            dtK0.TableName = "pos"
            dtK0.Columns.Add("S2", GetType(String))
            dtK0.Columns.Add("S1", GetType(String))
            dtK0.Columns.Add("S0", GetType(String))
            dtK0.Columns.Add("TX", GetType(String))
            dtK0.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK0)

            ' Gap marker carried across loop passes: 1 right after a level-2 header, 0 once a
            ' level-1 header or a position has followed. A position seen while it is 1 has no
            ' level-1 parent yet.
            Dim lCount As Integer = 0

            For i = 0 To dtKABPOS_REF.Rows.Count - 1
                Dim iProzent As Integer = 0

                ' Picks the progress interval from the total row count: under 100 rows every 10th
                ' row, under 500 every 50th, up to every 1000th from 5000 rows on. For 250 rows
                ' the status shows at i = 50, 100, 150 and 200.
                If dtKABPOS_REF.Rows.Count < 100 Then
                    iProzent = i Mod 10
                ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                    iProzent = i Mod 50
                ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                    iProzent = i Mod 100
                ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                    iProzent = i Mod 200
                ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                    iProzent = i Mod 300
                ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                    iProzent = i Mod 400
                ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                    iProzent = i Mod 500
                Else
                    iProzent = i Mod 1000
                End If
                ' i > 0 skips the first row, where every modulus is 0; Refresh repaints the form
                ' so the status text appears while the loop still blocks the UI thread.
                If iProzent = 0 And i > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Referenzpositionen ['" & i & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim sOZ As String = iBSStr(dtKABPOS_REF.Rows(i).Item("OZ"))
                ' Line breaks inside the text are replaced by spaces so each tree node shows one
                ' line.
                Dim sTEXT As String = iBSStr(dtKABPOS_REF.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                ' The code reads the REF_ fields after this call as the parts of sOZ; an empty
                ' REF_POS, REF_ST1 or REF_ST2 marks the row as a header of the next higher level.
                Call KAS113.KAS113_LSHIFT_REF(sOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                ' Headers show the formatted OZ and the text; positions get a longer text below.
                Dim sDRTEXT As String = REF_DROZ & " " & sTEXT

                If REF_POS <> "" Then

                    ' Positions also show quantity and unit between the OZ and the text; the
                    ' format uses the current culture's separators and always three decimals, so
                    ' 1234.5 shows as 1,234.500 with English separators and 1.234,500 with German
                    ' ones.
                    sDRTEXT = REF_DROZ & " · [" & iBSDec(dtKABPOS_REF.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(i).Item("DIM")).Trim & "] · " & sTEXT
                    ' A position directly after a level-2 header has no level-1 row to hang under,
                    ' so a placeholder level-1 row is made from the position's own S2 and S1.
                    If lCount = 1 Then

                        ' The placeholder's TX is the dotted key path, for example "01.02" for S2
                        ' "01" and S1 "02", and its OZ column holds "Fehlstufe".
                        dtK11.Rows.Add(REF_ST2, REF_ST1, REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If

                    ' In VB a String compared with = Nothing is also true for "", so an empty
                    ' index gives the bare position key and index "A" on position "5" gives "5_A".
                    If REF_IND = Nothing Then
                        dtK0.Rows.Add(REF_ST2, REF_ST1, REF_POS, sDRTEXT, sOZ)
                    Else
                        dtK0.Rows.Add(REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, sDRTEXT, sOZ)
                    End If

                    ' Reset so that the following positions under the same header do not add
                    ' another placeholder with the same key.
                    lCount = 0

                ElseIf REF_ST1 <> "" Then
                    ' A level-1 header closes the gap, so no placeholder is needed for positions
                    ' that follow it.
                    dtK11.Rows.Add(REF_ST2, REF_ST1, sDRTEXT, sOZ)

                    lCount = 0

                ElseIf REF_ST2 <> "" Then
                    ' Marks that a level-2 header was just read, so a position that follows
                    ' without a level-1 header triggers a placeholder.
                    dtK21.Rows.Add(REF_ST2, sDRTEXT, sOZ)
                    lCount = 1
                End If

            Next

            ' Adding a relation also creates a unique constraint on the parent columns and a
            ' foreign-key constraint on the child columns, and checks the rows already loaded.
            ' Duplicate parent keys or a child without a parent throw here and lead to the list
            ' fallback.
            Dim st2Column() As DataColumn = New DataColumn() {dsMITARB.Tables("st2").Columns("S2")}
            Dim st1Column() As DataColumn = New DataColumn() {dsMITARB.Tables("st1").Columns("S2")}
            ' Create DataRelation.
            Dim SS21 As DataRelation = New DataRelation("S2_S1", st2Column, st1Column)
            dsMITARB.Relations.Add(SS21)

            ' Level 1 is unique only by S2 and S1 together, so this relation uses both columns on
            ' each side.
            Dim st1Column1() As DataColumn = New DataColumn() {dsMITARB.Tables("st1").Columns("S2"), dsMITARB.Tables("st1").Columns("S1")}
            Dim st0Column1() As DataColumn = New DataColumn() {dsMITARB.Tables("pos").Columns("S2"), dsMITARB.Tables("pos").Columns("S1")}
            ' Create DataRelation.
            Dim SS10 As DataRelation = New DataRelation("S1_S0", st1Column1, st0Column1)
            dsMITARB.Relations.Add(SS10)

            ' Reached only when every row and relation was accepted; on an exception this
            ' assignment is skipped.
            ROANZ.DataSource = dsMITARB

        Catch ex As Exception
            ' The warning is shown only when the loaded project is not the reference project
            ' itself; the list fallback below runs in both cases.
            If PROJEKT_NR <> PROJEKT_REF Then
                ASKText = ""
                ' Fills the message slots read by ASK: the text in T0, a single "OK" button in B0,
                ' the remaining text and button slots blank, and BI set to "W".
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
                Call PutItemID(ASKText, "BI", "W")
                ' DollarStatus is set to 0 before ASK is called.
                DollarStatus = 0
                Call ASK()
            End If
            ' Builds the flat list instead of the tree whenever the tree could not be built.
            Call L_RO_LIST()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Three-level variant: st3, st2, st1 and pos, each keyed by the S columns of all levels above
    ''' it. lCount here is 2 after a level-3 header and 1 after a level-2 header.
    ''' </summary>
    Private Sub L_RO_TREE3()
        Try
            Dim dsMITARB As New DataSet

            Dim dtK32 As New DataTable
            dtK32.TableName = "st3"
            dtK32.Columns.Add("S3", GetType(String))
            dtK32.Columns.Add("TX", GetType(String))
            dtK32.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK32)

            Dim dtK22 As New DataTable
            dtK22.TableName = "st2"
            dtK22.Columns.Add("S3", GetType(String))
            dtK22.Columns.Add("S2", GetType(String))
            dtK22.Columns.Add("TX", GetType(String))
            dtK22.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK22)

            Dim dtK12 As New DataTable
            dtK12.TableName = "st1"
            dtK12.Columns.Add("S3", GetType(String))
            dtK12.Columns.Add("S2", GetType(String))
            dtK12.Columns.Add("S1", GetType(String))
            dtK12.Columns.Add("TX", GetType(String))
            dtK12.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK12)

            Dim dtK02 As New DataTable
            dtK02.TableName = "pos"
            dtK02.Columns.Add("S3", GetType(String))
            dtK02.Columns.Add("S2", GetType(String))
            dtK02.Columns.Add("S1", GetType(String))
            dtK02.Columns.Add("S0", GetType(String))
            dtK02.Columns.Add("TX", GetType(String))
            dtK02.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK02)

            ' Holds how many levels are still open below the last header: 2 after level 3, 1 after
            ' level 2, 0 once a level-1 header or a position has been read.
            Dim lCount As Integer = 0

            For i = 0 To dtKABPOS_REF.Rows.Count - 1
                Dim iProzent As Integer = 0

                If dtKABPOS_REF.Rows.Count < 100 Then
                    iProzent = i Mod 10
                ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                    iProzent = i Mod 50
                ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                    iProzent = i Mod 100
                ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                    iProzent = i Mod 200
                ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                    iProzent = i Mod 300
                ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                    iProzent = i Mod 400
                ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                    iProzent = i Mod 500
                Else
                    iProzent = i Mod 1000
                End If
                If iProzent = 0 And i > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Referenzpositionen ['" & i & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim sOZ As String = iBSStr(dtKABPOS_REF.Rows(i).Item("OZ"))
                Dim sTEXT As String = iBSStr(dtKABPOS_REF.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                ' Same splitting as in the two-level variant; REF_ST3 is now also read to find the
                ' top level.
                Call KAS113.KAS113_LSHIFT_REF(sOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim sDRTEXT As String = REF_DROZ & " " & sTEXT

                If REF_POS <> "" Then

                    sDRTEXT = REF_DROZ & " · [" & iBSDec(dtKABPOS_REF.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(i).Item("DIM")).Trim & "] · " & sTEXT
                    ' A position right after a level-3 header is missing both level 2 and level 1,
                    ' so placeholders are added for both, parent first, with dotted key paths such
                    ' as "01.02" and "01.02.03".
                    If lCount = 2 Then

                        dtK22.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        dtK12.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If
                    ' A position right after a level-2 header is missing only level 1.
                    If lCount = 1 Then

                        dtK12.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If

                    If REF_IND = Nothing Then
                        dtK02.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS, sDRTEXT, sOZ)
                    Else
                        dtK02.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, sDRTEXT, sOZ)
                    End If
                    lCount = 0

                ElseIf REF_ST1 <> "" Then
                    ' A level-1 header right after a level-3 header needs a level-2 placeholder so
                    ' its S3 and S2 key has a parent.
                    If lCount = 2 Then

                        dtK22.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")

                    End If

                    dtK12.Rows.Add(REF_ST3, REF_ST2, REF_ST1, sDRTEXT, sOZ)
                    lCount = 0

                ElseIf REF_ST2 <> "" Then
                    ' After a level-2 header only level 1 is missing, so lCount becomes 1.
                    dtK22.Rows.Add(REF_ST3, REF_ST2, sDRTEXT, sOZ)

                    lCount = 1

                ElseIf REF_ST3 <> "" Then
                    ' After a level-3 header both lower header levels are still missing, so lCount
                    ' becomes 2.
                    dtK32.Rows.Add(REF_ST3, sDRTEXT, sOZ)

                    lCount = 2

                End If

            Next

            ' The relations chain the four tables top-down, each on the full key of the parent
            ' level; as in the two-level variant, a missing parent or a duplicate parent key
            ' throws here.
            Dim st3Column() As DataColumn = New DataColumn() {dsMITARB.Tables("st3").Columns("S3")}
            Dim st2Column() As DataColumn = New DataColumn() {dsMITARB.Tables("st2").Columns("S3")}
            ' Create DataRelation.
            Dim SS32 As DataRelation = New DataRelation("S3_S2", st3Column, st2Column)
            dsMITARB.Relations.Add(SS32)

            ' st2 rows are unique only by S3 and S2 together, so both columns are matched.
            Dim st2Column1() As DataColumn = New DataColumn() {dsMITARB.Tables("st2").Columns("S3"), dsMITARB.Tables("st2").Columns("S2")}
            Dim st1Column1() As DataColumn = New DataColumn() {dsMITARB.Tables("st1").Columns("S3"), dsMITARB.Tables("st1").Columns("S2")}
            ' Create DataRelation.
            Dim SS21 As DataRelation = New DataRelation("S2_S1", st2Column1, st1Column1)
            dsMITARB.Relations.Add(SS21)

            ' Create column arrays and pass them to DataRelation.
            Dim st1Column3() As DataColumn = New DataColumn() {dsMITARB.Tables("st1").Columns("S3"), dsMITARB.Tables("st1").Columns("S2"), dsMITARB.Tables("st1").Columns("S1")}
            ' Positions match their level-1 parent on all three header columns.
            Dim st0Column3() As DataColumn = New DataColumn() {dsMITARB.Tables("pos").Columns("S3"), dsMITARB.Tables("pos").Columns("S2"), dsMITARB.Tables("pos").Columns("S1")}
            ' Create DataRelation.
            Dim SS10 As DataRelation = New DataRelation("S1_S0", st1Column3, st0Column3)
            dsMITARB.Relations.Add(SS10)
            ' Bound only after all three relations have been added.
            ROANZ.DataSource = dsMITARB

        Catch ex As Exception
            If PROJEKT_NR <> PROJEKT_REF Then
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
                Call PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                Call ASK()
            End If
            Call L_RO_LIST()
        Finally
        End Try
        ' Clears the progress text after both the tree and the list path.
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Four-level variant: st4, st3, st2, st1 and pos. lCount is 3 after a level-4 header, 2 after
    ''' level 3, 1 after level 2, and 0 after a level-1 header or a position.
    ''' </summary>
    Private Sub L_RO_TREE4()
        Try
            Dim dsMITARB As New DataSet

            Dim dtK42 As New DataTable
            dtK42.TableName = "st4"
            dtK42.Columns.Add("S4", GetType(String))
            dtK42.Columns.Add("TX", GetType(String))
            dtK42.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK42)

            Dim dtK32 As New DataTable
            dtK32.TableName = "st3"
            dtK32.Columns.Add("S4", GetType(String))
            dtK32.Columns.Add("S3", GetType(String))
            dtK32.Columns.Add("TX", GetType(String))
            dtK32.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK32)

            Dim dtK22 As New DataTable
            dtK22.TableName = "st2"
            dtK22.Columns.Add("S4", GetType(String))
            dtK22.Columns.Add("S3", GetType(String))
            dtK22.Columns.Add("S2", GetType(String))
            dtK22.Columns.Add("TX", GetType(String))
            dtK22.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK22)

            Dim dtK12 As New DataTable
            dtK12.TableName = "st1"
            dtK12.Columns.Add("S4", GetType(String))
            dtK12.Columns.Add("S3", GetType(String))
            dtK12.Columns.Add("S2", GetType(String))
            dtK12.Columns.Add("S1", GetType(String))
            dtK12.Columns.Add("TX", GetType(String))
            dtK12.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK12)

            Dim dtK02 As New DataTable
            dtK02.TableName = "pos"
            dtK02.Columns.Add("S4", GetType(String))
            dtK02.Columns.Add("S3", GetType(String))
            dtK02.Columns.Add("S2", GetType(String))
            dtK02.Columns.Add("S1", GetType(String))
            dtK02.Columns.Add("S0", GetType(String))
            dtK02.Columns.Add("TX", GetType(String))
            dtK02.Columns.Add("OZ", GetType(String))
            dsMITARB.Tables.Add(dtK02)

            ' Same gap marker as in the other variants, extended by the value 3 for a level-4
            ' header.
            Dim lCount As Integer = 0

            For i = 0 To dtKABPOS_REF.Rows.Count - 1
                Dim iProzent As Integer = 0

                If dtKABPOS_REF.Rows.Count < 100 Then
                    iProzent = i Mod 10
                ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                    iProzent = i Mod 50
                ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                    iProzent = i Mod 100
                ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                    iProzent = i Mod 200
                ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                    iProzent = i Mod 300
                ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                    iProzent = i Mod 400
                ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                    iProzent = i Mod 500
                Else
                    iProzent = i Mod 1000
                End If
                If iProzent = 0 And i > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Referenzpositionen ['" & i & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim sOZ As String = iBSStr(dtKABPOS_REF.Rows(i).Item("OZ"))
                Dim sTEXT As String = iBSStr(dtKABPOS_REF.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                Call KAS113.KAS113_LSHIFT_REF(sOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim sDRTEXT As String = REF_DROZ & " " & sTEXT

                If REF_POS <> "" Then

                    sDRTEXT = REF_DROZ & " · [" & iBSDec(dtKABPOS_REF.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(i).Item("DIM")).Trim & "] · " & sTEXT

                    ' A position right after a level-4 header gets placeholders for levels 3, 2
                    ' and 1, added parent first so each new key has its parent row in place.
                    If lCount = 3 Then
                        dtK32.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        dtK22.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        dtK12.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    ' Right after a level-3 header only levels 2 and 1 are missing.
                    If lCount = 2 Then
                        dtK22.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        dtK12.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If
                    ' Right after a level-2 header only level 1 is missing.
                    If lCount = 1 Then
                        dtK12.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If

                    If REF_IND = Nothing Then
                        dtK02.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, sDRTEXT, sOZ)
                    Else
                        dtK02.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, sDRTEXT, sOZ)
                    End If

                    lCount = 0

                ElseIf REF_ST1 <> "" Then
                    ' Gaps of one or two levels are filled here. lCount 2 means the last
                    ' header was level 3, and lCount 3 means it was level 4.
                    If lCount = 3 Then
                        dtK32.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        dtK22.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If
                    If lCount = 2 Then
                        dtK22.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")

                    End If

                    dtK12.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, sDRTEXT, sOZ)
                    lCount = 0

                ElseIf REF_ST2 <> "" Then
                    ' A level-2 header right after a level-4 header needs a level-3 placeholder;
                    ' no other gap can occur at this depth.
                    If lCount = 3 Then
                        dtK32.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")


                    End If
                    dtK22.Rows.Add(REF_ST4, REF_ST3, REF_ST2, sDRTEXT, sOZ)

                    lCount = 1

                ElseIf REF_ST3 <> "" Then
                    ' After a level-3 header levels 2 and 1 are still missing, so lCount becomes
                    ' 2.
                    dtK32.Rows.Add(REF_ST4, REF_ST3, sDRTEXT, sOZ)

                    lCount = 2

                ElseIf REF_ST4 <> "" Then
                    ' After a level-4 header all three lower header levels are still missing, so
                    ' lCount becomes 3.
                    dtK42.Rows.Add(REF_ST4, sDRTEXT, sOZ)
                    lCount = 3
                End If

            Next

            ' Four relations link st4 to st3 to st2 to st1 to pos; each uses one more key column
            ' than the one above it, ending with four columns for the positions.
            Dim st4Column() As DataColumn = New DataColumn() {dsMITARB.Tables("st4").Columns("S4")}
            Dim st3Column() As DataColumn = New DataColumn() {dsMITARB.Tables("st3").Columns("S4")}
            ' Create DataRelation.
            Dim SS42 As DataRelation = New DataRelation("S4_S3", st4Column, st3Column)
            dsMITARB.Relations.Add(SS42)


            Dim st3Column1() As DataColumn = New DataColumn() {dsMITARB.Tables("st3").Columns("S4"), dsMITARB.Tables("st3").Columns("S3")}
            Dim st2Column1() As DataColumn = New DataColumn() {dsMITARB.Tables("st2").Columns("S4"), dsMITARB.Tables("st2").Columns("S3")}
            ' Create DataRelation.
            Dim SS32 As DataRelation = New DataRelation("S3_S2", st3Column1, st2Column1)
            dsMITARB.Relations.Add(SS32)

            ' Create column arrays and pass them to DataRelation.
            Dim st2Column2() As DataColumn = New DataColumn() {dsMITARB.Tables("st2").Columns("S4"), dsMITARB.Tables("st2").Columns("S3"), dsMITARB.Tables("st2").Columns("S2")}
            Dim st1Column2() As DataColumn = New DataColumn() {dsMITARB.Tables("st1").Columns("S4"), dsMITARB.Tables("st1").Columns("S3"), dsMITARB.Tables("st1").Columns("S2")}
            ' Create DataRelation.
            Dim SS21 As DataRelation = New DataRelation("S2_S1", st2Column2, st1Column2)
            dsMITARB.Relations.Add(SS21)

            ' Create column arrays and pass them to DataRelation.
            Dim st1Column3() As DataColumn = New DataColumn() {dsMITARB.Tables("st1").Columns("S4"), dsMITARB.Tables("st1").Columns("S3"), dsMITARB.Tables("st1").Columns("S2"), dsMITARB.Tables("st1").Columns("S1")}
            Dim st0Column3() As DataColumn = New DataColumn() {dsMITARB.Tables("pos").Columns("S4"), dsMITARB.Tables("pos").Columns("S3"), dsMITARB.Tables("pos").Columns("S2"), dsMITARB.Tables("pos").Columns("S1")}
            ' Create DataRelation.
            Dim SS10 As DataRelation = New DataRelation("S1_S0", st1Column3, st0Column3)
            dsMITARB.Relations.Add(SS10)
            ' Bound only after all four relations have been added; any exception before this line
            ' leaves the previous data source in place.
            ROANZ.DataSource = dsMITARB

        Catch ex As Exception
            If PROJEKT_NR <> PROJEKT_REF Then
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
                Call PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                Call ASK()
            End If
            ' Builds the flat list whenever the four-level tree could not be built.
            Call L_RO_LIST()
        Finally
        End Try
    End Sub
#End Region

End Class
