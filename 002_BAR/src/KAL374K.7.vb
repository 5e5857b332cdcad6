' Fills the selection grid OZANZ with the rows of dtKABPOS, as a tree of either three or four
' levels, and records which row the user activates. L_OZ_TREE3 and L_OZ_TREE4 split each OZ with
' KAS113_LSHIFT into the shared G_ fields and sort each row into one DataTable per level. Where a
' level is skipped they insert "Fehlstufe" filler rows, then link the tables with DataRelations on
' their key prefixes and bind the DataSet to the grid. If any of this throws, they fall back to
' L_OZ_LIST. Both also set the range-start fields from the first position and the range-end fields
' from the last one. OZANZ_AfterRowActivate splits the activated row's OZ the same way into the
' *_akt fields, and every caller reads the G_ fields right after its own KAS113_LSHIFT call.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.OleDb
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iABO
Imports BAR.GL.GLModule
Imports BAR.BAR_Global

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Prozeduren"

    ''' <summary>
    ''' Builds the three-level tree. Headings of levels 3, 2 and 1 go to tables st3, st2 and st1,
    ''' and positions go to pos. Each table repeats the key columns of all levels above it, so a
    ''' child row is matched to its parent by that key prefix. The filler logic looks at what kind
    ''' of row came before, so its result depends on the order of the rows in dtKABPOS.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        'Auswahlgrid als Baumstruktur mit 3 Hierarchien
        Dim i As Integer
        Dim OZ As String
        Dim TX As String
        Dim OZNeu As String

        Try
            Dim ds As New DataSet

            ' st3 is keyed by S3 alone; each deeper table adds one more key column, ending with S0
            ' in pos.
            Dim tableA As New DataTable
            tableA.TableName = "st3"
            tableA.Columns.Add("S3", GetType(System.String))
            tableA.Columns.Add("TX", GetType(System.String))
            tableA.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableA)

            Dim tableB As New DataTable
            tableB.TableName = "st2"
            tableB.Columns.Add("S3", GetType(System.String))
            tableB.Columns.Add("S2", GetType(System.String))
            tableB.Columns.Add("TX", GetType(System.String))
            tableB.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableB)

            Dim tableC As New DataTable
            tableC.TableName = "st1"
            tableC.Columns.Add("S3", GetType(System.String))
            tableC.Columns.Add("S2", GetType(System.String))
            tableC.Columns.Add("S1", GetType(System.String))
            tableC.Columns.Add("TX", GetType(System.String))
            tableC.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableC)

            Dim tableD As New DataTable
            tableD.TableName = "pos"
            ' S0 holds the position number, with the index appended after an underscore when there
            ' is one.
            tableD.Columns.Add("S3", GetType(System.String))
            tableD.Columns.Add("S2", GetType(System.String))
            tableD.Columns.Add("S1", GetType(System.String))
            tableD.Columns.Add("S0", GetType(System.String))
            tableD.Columns.Add("TX", GetType(System.String))
            tableD.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableD)

            Dim iCase As Integer
            ' StufeStand counts the levels still missing below the last heading: 2 after a level-3
            ' heading, 1 after a level-2 heading, 0 after a level-1 heading or a position.
            ' Index-only rows leave it unchanged.
            Dim StufeStand As Integer = 0 'Softwarefehler mancher Kunden
            ' The progress display is opened with the row count here and closed with "AUS" at the
            ' end of the method. That call sits outside the Try, so it also runs on the fallback
            ' path.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For i = 0 To dtKABPOS.Rows.Count - 1
                ' The step interval grows with the row count, so the bar advances a limited number
                ' of times. For example, 250 rows fall into the under-500 band, so steps come at
                ' rows 50, 100, 150 and 200; 6000 rows step every 1000th row.
                If dtKABPOS.Rows.Count < 100 Then
                    iCase = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    iCase = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    iCase = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    iCase = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    iCase = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    iCase = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    iCase = i Mod 500
                Else
                    iCase = i Mod 1000
                End If
                ' Row 0 is skipped. Me.Refresh repaints the form so the status text shows during
                ' this long loop.
                If iCase = 0 And i > 0 Then
                    ''jetzt die PB-Funktion
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()

                End If
                OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                ' KAS113_LSHIFT writes the parts of OZ into the shared G_ fields. Everything below
                ' in this pass reads those fields, so no other call may overwrite them before the
                ' row is sorted into its table.
                KAS113_LSHIFT(OZ, _
                              G_OZST5, _
                              G_OZST4, _
                              G_OZST3, _
                              G_OZST2, _
                              G_OZST1, _
                              G_OZPOS, _
                              G_OZIND, _
                              G_ST5, _
                              G_ST4, _
                              G_ST3, _
                              G_ST2, _
                              G_ST1, _
                              G_POS, _
                              G_IND, _
                              G_DROZ)
                ' OZNeu is the grid label: the formatted number G_DROZ, a space, then the text of
                ' the row.
                OZNeu = G_DROZ & " " & TX

                ' The first position row seeds the ST*_VON and POS_VON range-start fields. Because
                ' of the check on POS_VON, a non-empty value already there on entry is kept.
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                ' The branches test the deepest part first, so a row is classed by its lowest
                ' filled level: position, then level 1, level 2, level 3, and last an index-only
                ' row.
                If G_POS <> "" Then
                    ' After the loop, LetzteOZ holds the OZ of the last position row, and the
                    ' range end is taken from it.
                    LetzteOZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                    ' A position directly after a level-3 heading has no level-2 or level-1 parent
                    ' row, so filler rows keyed by its own parts are added first. With parts
                    ' 01/02/03, the st2 filler gets TX "01.02" and the st1 filler gets "01.02.03",
                    ' both with the literal "Fehlstufe" in their OZ cell.
                    If StufeStand = 2 Then
                        tableB.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        tableC.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' After a level-2 heading only the level-1 parent is missing. Once StufeStand
                    ' is back to 0, later positions under the same heading need no new filler,
                    ' because their keys match the one already added.
                    If StufeStand = 1 Then
                        tableC.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    ' In VB, comparing a String with Nothing by = is also true for an empty
                    ' string. So a position without an index gets S0 = G_POS; otherwise it gets
                    ' G_POS, an underscore, then G_IND.
                    If G_IND = Nothing Then
                        tableD.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, OZNeu, OZ)
                    Else
                        tableD.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZNeu, OZ)
                    End If
                    StufeStand = 0
                ElseIf G_ST1 <> "" Then
                    ' A level-1 heading that comes right after a level-3 heading gets a level-2
                    ' filler before its own row is added.
                    If StufeStand = 2 Then
                        tableB.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    tableC.Rows.Add(G_ST3, G_ST2, G_ST1, OZNeu, OZ)
                    StufeStand = 0
                ElseIf G_ST2 <> "" Then
                    ' A level-2 heading sets StufeStand to 1, so a position that follows it adds
                    ' only a level-1 filler.
                    tableB.Rows.Add(G_ST3, G_ST2, OZNeu, OZ)
                    StufeStand = 1
                ElseIf G_ST3 <> "" Then
                    tableA.Rows.Add(G_ST3, OZNeu, OZ)
                    StufeStand = 2
                ElseIf G_POS = "" And G_IND <> "" Then
                    ' A row with an index but no position goes to the top table, keyed by G_IND,
                    ' with the index put before its label. StufeStand keeps its value.
                    tableA.Rows.Add(G_IND, G_IND & " " & OZNeu, OZ)
                End If
            Next i

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Create a relation between the two parent-child DataTables. 
            Dim prtColsA As DataColumn() = {ds.Tables("st3").Columns("S3")}
            Dim chldColsB As DataColumn() = {ds.Tables("st2").Columns("S3")}
            Dim relS3_S2 As DataRelation = New DataRelation("S3_S2", prtColsA, chldColsB)
            ds.Relations.Add(relS3_S2)

            ' Each lower relation uses the whole key prefix, so a level-1 row attaches to the
            ' level-2 row with the same S3 and S2, not only the same S2.
            Dim prtColsB As DataColumn() = {ds.Tables("st2").Columns("S3"),
                                            ds.Tables("st2").Columns("S2")}
            Dim chldColsC As DataColumn() = {ds.Tables("st1").Columns("S3"),
                                             ds.Tables("st1").Columns("S2")}
            Dim relS2_S1 As DataRelation = New DataRelation("S2_S1", prtColsB, chldColsC)
            ds.Relations.Add(relS2_S1)

            Dim prtColsC As DataColumn() = {ds.Tables("st1").Columns("S3"),
                                            ds.Tables("st1").Columns("S2"),
                                            ds.Tables("st1").Columns("S1")}
            Dim chldColsD As DataColumn() = {ds.Tables("pos").Columns("S3"),
                                             ds.Tables("pos").Columns("S2"),
                                             ds.Tables("pos").Columns("S1")}
            Dim relS1_S0 As DataRelation = New DataRelation("S1_S0", prtColsC, chldColsD)
            ds.Relations.Add(relS1_S0)

            ' Binding the DataSet gives the grid one band per table, nested along the three
            ' relations.
            OZANZ.DataSource = ds

        Catch exc As Exception
            ' Any failure while filling the tables or adding the relations replaces the tree with
            ' L_OZ_LIST. The range-end code below runs in both cases.
            L_OZ_LIST()
        Finally

        End Try

        ' LetzteOZ is split again to set the *_BIS range-end fields, including IND_BIS. The loop
        ' assigns LetzteOZ only on position rows, so without one it keeps the value it had before
        ' this call.
        KAS113_LSHIFT(LetzteOZ, _
                      G_OZST5, _
                      G_OZST4, _
                      G_OZST3, _
                      G_OZST2, _
                      G_OZST1, _
                      G_OZPOS, _
                      G_OZIND, _
                      G_ST5, _
                      G_ST4, _
                      G_ST3, _
                      G_ST2, _
                      G_ST1, _
                      G_POS, _
                      G_IND, _
                      G_DROZ)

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
    ''' Same procedure as L_OZ_TREE3 with one more level. Headings of levels 4 to 1 go to st4 to st1
    ''' and positions to pos, and each table again repeats all keys above it.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        'Auswahlgrid als Baumstruktur mit 4 Hierarchien
        Dim i As Integer
        Dim OZ As String
        Dim TX As String
        Dim OZNeu As String

        Try
            Dim ds As New DataSet

            Dim tableA As New DataTable
            tableA.TableName = "st4"
            tableA.Columns.Add("S4", GetType(System.String))
            tableA.Columns.Add("TX", GetType(System.String))
            tableA.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableA)

            Dim tableB As New DataTable
            tableB.TableName = "st3"
            tableB.Columns.Add("S4", GetType(System.String))
            tableB.Columns.Add("S3", GetType(System.String))
            tableB.Columns.Add("TX", GetType(System.String))
            tableB.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableB)

            Dim tableC As New DataTable
            tableC.TableName = "st2"
            tableC.Columns.Add("S4", GetType(System.String))
            tableC.Columns.Add("S3", GetType(System.String))
            tableC.Columns.Add("S2", GetType(System.String))
            tableC.Columns.Add("TX", GetType(System.String))
            tableC.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableC)

            Dim tableD As New DataTable
            tableD.TableName = "st1"
            tableD.Columns.Add("S4", GetType(System.String))
            tableD.Columns.Add("S3", GetType(System.String))
            tableD.Columns.Add("S2", GetType(System.String))
            tableD.Columns.Add("S1", GetType(System.String))
            tableD.Columns.Add("TX", GetType(System.String))
            tableD.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableD)

            Dim tableE As New DataTable
            tableE.TableName = "pos"
            tableE.Columns.Add("S4", GetType(System.String))
            tableE.Columns.Add("S3", GetType(System.String))
            tableE.Columns.Add("S2", GetType(System.String))
            tableE.Columns.Add("S1", GetType(System.String))
            tableE.Columns.Add("S0", GetType(System.String))
            tableE.Columns.Add("TX", GetType(System.String))
            tableE.Columns.Add("OZ", GetType(System.String))
            ds.Tables.Add(tableE)

            Dim iCase As Integer
            ' Here StufeStand is 3 after a level-4 heading, 2 after level 3, 1 after level 2 and 0
            ' after a level-1 heading or a position, counting the levels still missing.
            Dim StufeStand As Integer = 0 'Softwarefehler mancher Kunden
            ' Progress handling and the status text work exactly as in L_OZ_TREE3, including the
            ' interval bands.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For i = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 100 Then
                    iCase = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    iCase = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    iCase = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    iCase = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    iCase = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    iCase = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    iCase = i Mod 500
                Else
                    iCase = i Mod 1000
                End If
                If iCase = 0 And i > 0 Then
                    ''jetzt die PB-Funktion
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()

                End If
                OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                KAS113_LSHIFT(OZ, _
                              G_OZST5, _
                              G_OZST4, _
                              G_OZST3, _
                              G_OZST2, _
                              G_OZST1, _
                              G_OZPOS, _
                              G_OZIND, _
                              G_ST5, _
                              G_ST4, _
                              G_ST3, _
                              G_ST2, _
                              G_ST1, _
                              G_POS, _
                              G_IND, _
                              G_DROZ)
                OZNeu = G_DROZ & " " & TX

                ' As in L_OZ_TREE3, only the first position row seeds the range-start fields, and
                ' only while POS_VON is still empty.
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                If G_POS <> "" Then
                    LetzteOZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                    If StufeStand = 3 Then
                        tableB.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        tableC.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        tableD.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' The closer the last heading is to the position, the fewer fillers it needs:
                    ' two after a level-3 heading, one after a level-2 heading.
                    If StufeStand = 2 Then
                        tableC.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        tableD.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If StufeStand = 1 Then
                        tableD.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If G_IND = Nothing Then
                        tableE.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, OZNeu, OZ)
                    Else
                        tableE.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZNeu, OZ)
                    End If
                    StufeStand = 0
                ElseIf G_ST1 <> "" Then
                    ' A level-1 heading directly under a level-3 heading gets a level-2 filler, so
                    ' the S2_S1 relation finds its parent.
                    ' Directly under a level-4 heading it gets level-3 and level-2 fillers.
                    If StufeStand = 3 Then
                        tableB.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        tableC.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    If StufeStand = 2 Then
                        tableC.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    tableD.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, OZNeu, OZ)
                    StufeStand = 0
                ElseIf G_ST2 <> "" Then
                    ' A level-2 heading right after a level-4 heading gets a level-3 filler.
                    ' StufeStand then becomes 1, so a following position adds only the level-1
                    ' filler.
                    If StufeStand = 3 Then
                        tableB.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    tableC.Rows.Add(G_ST4, G_ST3, G_ST2, OZNeu, OZ)
                    StufeStand = 1
                ElseIf G_ST3 <> "" Then
                    tableB.Rows.Add(G_ST4, G_ST3, OZNeu, OZ)
                    StufeStand = 2
                ElseIf G_ST4 <> "" Then
                    tableA.Rows.Add(G_ST4, OZNeu, OZ)
                    StufeStand = 3
                ElseIf G_POS = "" And G_IND <> "" Then
                    ' As in L_OZ_TREE3, index-only rows go to the top table, keyed by G_IND.
                    tableA.Rows.Add(G_IND, G_IND & " " & OZNeu, OZ)
                End If
            Next i

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Create a relation between the two parent-child DataTables. 
            Dim prtColsA As DataColumn() = {ds.Tables("st4").Columns("S4")}
            Dim chldColsB As DataColumn() = {ds.Tables("st3").Columns("S4")}
            Dim relS3_S2 As DataRelation = New DataRelation("S4_S3", prtColsA, chldColsB)
            ds.Relations.Add(relS3_S2)

            Dim prtColsB As DataColumn() = {ds.Tables("st3").Columns("S4"),
                                            ds.Tables("st3").Columns("S3")}
            Dim chldColsC As DataColumn() = {ds.Tables("st2").Columns("S4"),
                                             ds.Tables("st2").Columns("S3")}
            Dim relS2_S1 As DataRelation = New DataRelation("S3_S2", prtColsB, chldColsC)
            ds.Relations.Add(relS2_S1)

            Dim prtColsC As DataColumn() = {ds.Tables("st2").Columns("S4"),
                                            ds.Tables("st2").Columns("S3"),
                                            ds.Tables("st2").Columns("S2")}
            Dim chldColsD As DataColumn() = {ds.Tables("st1").Columns("S4"),
                                             ds.Tables("st1").Columns("S3"),
                                             ds.Tables("st1").Columns("S2")}
            Dim relS1_S0 As DataRelation = New DataRelation("S2_S1", prtColsC, chldColsD)
            ds.Relations.Add(relS1_S0)

            Dim prtColsD As DataColumn() = {ds.Tables("st1").Columns("S4"),
                                            ds.Tables("st1").Columns("S3"),
                                            ds.Tables("st1").Columns("S2"),
                                            ds.Tables("st1").Columns("S1")}
            ' pos links to st1 on four columns. S0 is not part of the key, so many positions can
            ' share one level-1 parent.
            Dim chldColsE As DataColumn() = {ds.Tables("pos").Columns("S4"),
                                             ds.Tables("pos").Columns("S3"),
                                             ds.Tables("pos").Columns("S2"),
                                             ds.Tables("pos").Columns("S1")}
            Dim relS2_S0 As DataRelation = New DataRelation("S1_S0", prtColsD, chldColsE)
            ds.Relations.Add(relS2_S0)

            OZANZ.DataSource = ds

        Catch exc As Exception
            ' A constraint violation or any other exception above replaces the tree with
            ' L_OZ_LIST. The range-end code still runs afterwards.
            L_OZ_LIST()
        Finally

        End Try

        ' The last position's OZ is split once more so the *_BIS fields mark the end of the range.
        KAS113_LSHIFT(LetzteOZ, _
                      G_OZST5, _
                      G_OZST4, _
                      G_OZST3, _
                      G_OZST2, _
                      G_OZST1, _
                      G_OZPOS, _
                      G_OZIND, _
                      G_ST5, _
                      G_ST4, _
                      G_ST3, _
                      G_ST2, _
                      G_ST1, _
                      G_POS, _
                      G_IND, _
                      G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND
        L_PB_ANZ("AUS", 0)
    End Sub

#End Region

#Region "Steuerelemente"


    ''' <summary>
    ''' Stores the parts of the activated row's OZ in the *_akt fields. While StartMerker is True
    ''' the event does nothing, and with no active row it also does nothing.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As System.Object, e As System.EventArgs) Handles OZANZ.AfterRowActivate
        Dim s_OZ As String = ""

        If StartMerker = True Then
            Exit Sub
        Else
            If OZANZ.ActiveRow Is Nothing Then
                Exit Sub
            Else
                Try
                    ' Every table has an OZ column, so this cell exists in every band. The Try
                    ' leaves the handler on any failed read or conversion. Filler rows supply the
                    ' literal "Fehlstufe", which is passed on like any other OZ.
                    s_OZ = OZANZ.ActiveRow.Cells("OZ").Value
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
        End If

        ' The split writes to the same shared G_ fields the tree builders use, so the values are
        ' copied out right away.
        KAS113_LSHIFT(s_OZ, _
                      G_OZST5, _
                      G_OZST4, _
                      G_OZST3, _
                      G_OZST2, _
                      G_OZST1, _
                      G_OZPOS, _
                      G_OZIND, _
                      G_ST5, _
                      G_ST4, _
                      G_ST3, _
                      G_ST2, _
                      G_ST1, _
                      G_POS, _
                      G_IND, _
                      G_DROZ)

        ' These *_akt fields are the only result of the handler. The G_ fields written just above
        ' are overwritten by the next KAS113_LSHIFT call.
        st5_akt = G_ST5
        st4_akt = G_ST4
        st3_akt = G_ST3
        st2_akt = G_ST2
        st1_akt = G_ST1
        pos_akt = G_POS
        ind_akt = G_IND

    End Sub

    Private Sub OZANZ_Click(sender As System.Object, e As System.EventArgs) Handles OZANZ.Click
        ' Any click on the grid ends cell edit mode. The two False arguments send the action with
        ' no Shift or Ctrl state.
        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
    End Sub
#End Region

End Class
