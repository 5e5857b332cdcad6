' Builds the hierarchical DataSet that the OZANZ grid shows for the rows of dtKABPOS, and handles
' that grid's focus, key, scroll and click events. Each of the four tree builders walks every
' source row, splits its OZ with KAS113.KAS113_LSHIFT into the shared G_ fields, picks a target
' table from which split parts are set, then adds DataRelations between the tables and binds the
' DataSet to OZANZ as the last step. The first builder nests positions under stage 1; the others
' nest two, three or four stage levels, with keys that widen by one column per level. Any
' exception in a builder, including a constraint violation raised while a relation is added, ends
' in a message dialog assembled in ASKText and shown by ASK. A click reads the active row's OZ,
' splits it again into the same G_ fields, toggles stage rows open or closed and passes the OZ to
' L_ANZ_QOZ, while ScrollenAktiv, set after a scroll, makes the next click only clear the flag.
Imports CYLARIA.ENTW
Imports GL

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Aufbereitung der Kabel-OZ Positionen als Baum bei einer OffenenS-Stufen-Strruktur
    ''' - wandelt die Positionen in die Über-Stufen um
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_OZ_TREE1_xxx()

        ' Table setup, the row loop, the relation and the binding all sit in one Try, so an
        ' exception at any step skips the DataSource assignment and shows the error dialog
        ' instead.
        Try

            ' ds1 gets two string-typed tables: st1 with one row per stage-1 entry keyed by S1,
            ' and pos with one row per position that carries its stage-1 key in S1 and its own key
            ' in S0.
            Dim ds1 As New DataSet
            '''' Schlüsselfeld hier Stufe 1
            Dim dt_st1 As New DataTable
            dt_st1.TableName = "st1"
            dt_st1.Columns.Add("S1", Type.GetType("System.String"))
            dt_st1.Columns.Add("TX", Type.GetType("System.String"))
            dt_st1.Columns.Add("OZ", Type.GetType("System.String"))
            ds1.Tables.Add(dt_st1)
            '''' Schlüsselfeld hier Position
            Dim dt_pos As New DataTable
            dt_pos.TableName = "pos"
            dt_pos.Columns.Add("S1", Type.GetType("System.String"))
            dt_pos.Columns.Add("S0", Type.GetType("System.String"))
            dt_pos.Columns.Add("TX", Type.GetType("System.String"))
            dt_pos.Columns.Add("OZ", Type.GetType("System.String"))
            ds1.Tables.Add(dt_pos)

            Dim Zaelcnt As Integer = 0          ' Merker aus welcher Ebene die Position bereitet wird - 0 Pos., 1 Stufe 1
            Dim Poscnt, PosZaehler As Integer
            ' PosZaehler is only used as the total in the status text.
            PosZaehler = dtKABPOS.Rows.Count

            For Poscnt = 0 To dtKABPOS.Rows.Count - 1

                Me.UPB.PerformStep()

                ' The status text refreshes on every 100th row: at Poscnt 100 it shows row 101 of
                ' PosZaehler. Poscnt 0 is excluded by the second test, so a source with 100 rows
                ' or fewer never updates the text inside the loop.
                Dim PosRest As Integer = Poscnt Mod 100

                '''' statusprogress
                If PosRest = 0 And Poscnt > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Quellpositionen ['" & Poscnt + 1 & "' von'" & PosZaehler & "'] aktiv...")
                    ' Refresh repaints the form at once; this loop runs without returning to the
                    ' message loop, so the new text would otherwise not appear until the method
                    ' ends.
                    Me.Refresh()
                End If

                ' The OZ is stored unchanged in the OZ column of whichever table receives the row;
                ' it is the value the click handler later reads back from the grid.
                Dim l_oz As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("OZ"))
                Dim l_txt As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("TEXT"))
                '''' OZ zerlegen
                KAS113.KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                '''' Einlesen BAB ohne Menge
                Dim TmpTX0 As String
                ' The split results are not local to this method; they keep the values of the last
                ' KAS113 call. Both branches here give TmpTX0 the same value: G_DROZ, a space,
                ' then the row text.
                If G_POS = "" Then
                    TmpTX0 = G_DROZ & " " & l_txt
                Else

                    '''' Übernahme der Position in Formatierung
                    TmpTX0 = Nothing
                    Dim TmpTX1 As String = "[" & iBSDec(dtKABPOS.Rows(Poscnt).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(Poscnt).Item("DIM")).Trim & "]"
                    Dim TmpTX2 As String
                    If iBSDec(dtKABPOS.Rows(Poscnt).Item("EP_ZIEL")) = 0 Then
                        TmpTX2 = "[" & iBSDec(dtKABPOS.Rows(Poscnt).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        TmpTX2 = "[" & iBSDec(dtKABPOS.Rows(Poscnt).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    End If

                    '''' Übernahme der Stufenbezeichnung
                    TmpTX0 = G_DROZ & " " & l_txt

                End If
                '''' Schreiben Stufen in Tabelle
                If G_POS <> "" Then

                    '''' schreiben in TB-Position
                    If G_IND = Nothing Then

                        ' Branch order matters: a row with a position part always goes to pos,
                        ' even when G_ST1 is also set. Comparing a String to Nothing with = is
                        ' true for an empty string in VB, so rows with an empty or missing index
                        ' both get G_POS alone as S0.
                        dt_pos.Rows.Add(G_ST1, G_POS, TmpTX0, l_oz)

                    Else

                        ' An indexed position joins position and index with an underscore, e.g.
                        ' position 10 with index A gives S0 10_A, so each index variant becomes
                        ' its own pos row.
                        dt_pos.Rows.Add(G_ST1, G_POS & "_" & G_IND, TmpTX0, l_oz)

                    End If

                    Zaelcnt = 0

                ElseIf G_ST1 <> "" Then
                    '''' schreiben in Tabelle Stufe 1
                    dt_st1.Rows.Add(G_ST1, TmpTX0, l_oz)

                    ' A row with neither position nor stage 1 but with an index reaches the next
                    ' branch, which keys an st1 row by G_IND and puts the index in front of TX;
                    ' rows with none of the three are not added to any table.
                    Zaelcnt = 0

                ElseIf G_POS = "" And G_IND <> "" Then

                    '''' schreiben in Tabelle Stufe 1
                    dt_st1.Rows.Add(G_IND, G_IND & " " & TmpTX0, l_oz)

                End If

            Next

            ' All rows are read at this point; the status text changes before the relation is
            ' added, which is the step where the constraint checks run.
            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            ' Parent key is st1.S1 and child key pos.S1, so each pos row nests under the st1 row
            ' with the same S1 text under the relation name S1_S0.
            Dim dc_st1() As System.Data.DataColumn = {ds1.Tables("st1").Columns("S1")}
            Dim dc_pos() As System.Data.DataColumn = {ds1.Tables("pos").Columns("S1")}

            ' Relations.Add also creates a unique constraint on st1.S1 and a foreign key on
            ' pos.S1. A repeated stage-1 key, or a position whose non-null S1 has no st1 row,
            ' therefore throws here. In this method the exception reaches the Catch, which reports a
            ' faulty OZ structure, and the grid keeps its earlier DataSource.
            Dim re_s1 As New System.Data.DataRelation("S1_S0", dc_st1, dc_pos)
            ds1.Relations.Add(re_s1)

            ' Binding is the last step, so the grid receives either the complete hierarchy or,
            ' when anything above throws, nothing new.
            OZANZ.DataSource = ds1

        Catch ex As Exception

            '''' Fehlermeldung wenn die OZ Struktur oder Anzahl Stufenstellen nicht stimmt
            ASKText = ""
            ' ASKText is emptied first and then filled key by key: T0 carries the message, T1 to
            ' T5 and B1 to B5 are set empty, B0 holds the single OK button and BI is F.
            ' DollarStatus is set to 0 before ASK shows the dialog.
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft!")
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
            ASK()

        End Try

    End Sub
    ''' <summary>
    ''' Aufbereitung der Kabel-OZ Positionen als Baum bei einer NICHT OffenenS-Stufen-Strruktur
    ''' - wandelt die Positionen in die Über-Stufen um
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_OZ_TREE2_xxx()

        ' Same flow as the stage-1 builder but without a position table: st2 is the parent, st1
        ' the child, and the two are linked by the stage-2 text.
        Try

            ' st1 here carries S2 as the link to its parent and S1 as its own key; every column is
            ' a string.
            Dim ds2 As New DataSet
            '''' Schlüsselfeld hier Stufe 2
            Dim dt_st2 As New DataTable
            dt_st2.TableName = "st2"
            dt_st2.Columns.Add("S2", Type.GetType("System.String"))
            dt_st2.Columns.Add("TX", Type.GetType("System.String"))
            dt_st2.Columns.Add("OZ", Type.GetType("System.String"))
            ds2.Tables.Add(dt_st2)
            '''' Schlüsselfeld hier Stufe 1 
            Dim dt_st1 As New DataTable
            dt_st1.TableName = "st1"
            dt_st1.Columns.Add("S2", Type.GetType("System.String"))
            dt_st1.Columns.Add("S1", Type.GetType("System.String"))
            dt_st1.Columns.Add("TX", Type.GetType("System.String"))
            dt_st1.Columns.Add("OZ", Type.GetType("System.String"))
            ds2.Tables.Add(dt_st1)

            Dim Zaelcnt As Integer = 0          ' Merker aus welcher Ebene die Position bereitet wird - 0 Pos., 1 Stufe 1
            Dim Poscnt, PosZaehler As Integer
            PosZaehler = dtKABPOS.Rows.Count

            For Poscnt = 0 To dtKABPOS.Rows.Count - 1

                ' The status updates every 10th row, e.g. at Poscnt 10, 20 and 30 it shows 11, 21
                ' and 31; this loop does not step UPB.
                Dim PosRest As Integer = Poscnt Mod 10
                '''' statusprogress
                If PosRest = 0 And Poscnt > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Quellpositionen ['" & Poscnt + 1 & "' von'" & PosZaehler & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim l_oz As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("OZ"))
                Dim l_txt As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("TEXT"))
                '''' OZ zerlegen
                KAS113.KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                '''' Einlesen BAB ohne Menge
                Dim TmpTX0 As String
                '''' Übernahme der Stufenbezeichnung
                TmpTX0 = G_DROZ & " " & l_txt

                '''' Schreiben Stufen in Baum

                If G_ST1 <> "" Then

                    ' Any row with a non-empty G_ST1 lands in st1, whether or not G_POS is set;
                    ' rows with neither stage 1 nor stage 2 are not added.
                    dt_st1.Rows.Add(G_ST2, G_ST1, TmpTX0, l_oz)

                ElseIf G_ST2 <> "" Then

                    '''' schreiben in Tabelle Stufe 2

                    dt_st2.Rows.Add(G_ST2, TmpTX0, l_oz)

                End If

            Next

            Me.iBS_SetStatusText("Stufen aufbereiten aktiv...")
            Me.Refresh()

            '''' Relaistion auf projekt aufbauen
            Dim dc_st2() As System.Data.DataColumn = {ds2.Tables("st2").Columns("S2")}
            ' Relation S2_S1 puts a unique constraint on st2.S2 and a foreign key on st1.S2, so a
            ' repeated stage-2 key, or a stage-1 row whose S2 has no st2 row, makes Relations.Add
            ' throw.
            Dim dc_st1() As System.Data.DataColumn = {ds2.Tables("st1").Columns("S2")}

            Dim re_s2 As New System.Data.DataRelation("S2_S1", dc_st2, dc_st1)
            ds2.Relations.Add(re_s2)

            ' P_TRE becomes True only after the relation is added; when Relations.Add throws, this
            ' line is skipped and P_TRE keeps its earlier value.
            P_TRE = True

            ' Binding comes after P_TRE, so a failure anywhere above leaves the grid's DataSource
            ' as it was.
            OZANZ.DataSource = ds2


        Catch ex As Exception

            '''' Fehlermeldung wenn die OZ Struktur oder Anzahl Stufenstellen nicht stimmt
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

        End Try

    End Sub
    ''' <summary>
    ''' Aufbereitung der Kabel-OZ Positionen als Baum bei einer NICHT OffenenS-Stufen-Strruktur
    ''' - wandelt die Positionen in die Über-Stufen um
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_OZ_TREE3_xxx()

        ' Three stage tables nest st3, st2 and st1; each child table repeats every higher stage
        ' key so the relations below can match on them.
        Try

            Dim ds3 As New DataSet
            '''' Schlüsselfeld hier Stufe 3
            Dim dt_st3 As New DataTable
            dt_st3.TableName = "st3"
            dt_st3.Columns.Add("S3", Type.GetType("System.String"))
            dt_st3.Columns.Add("TX", Type.GetType("System.String"))
            dt_st3.Columns.Add("OZ", Type.GetType("System.String"))
            ds3.Tables.Add(dt_st3)

            '''' Schlüsselfeld hier Stufe 2
            Dim dt_st2 As New DataTable
            dt_st2.TableName = "st2"
            dt_st2.Columns.Add("S3", Type.GetType("System.String"))
            dt_st2.Columns.Add("S2", Type.GetType("System.String"))
            dt_st2.Columns.Add("TX", Type.GetType("System.String"))
            dt_st2.Columns.Add("OZ", Type.GetType("System.String"))
            ds3.Tables.Add(dt_st2)

            '''' Schlüsselfeld hier Stufe 1 
            Dim dt_st1 As New DataTable
            dt_st1.TableName = "st1"
            dt_st1.Columns.Add("S3", Type.GetType("System.String"))
            dt_st1.Columns.Add("S2", Type.GetType("System.String"))
            dt_st1.Columns.Add("S1", Type.GetType("System.String"))
            dt_st1.Columns.Add("TX", Type.GetType("System.String"))
            dt_st1.Columns.Add("OZ", Type.GetType("System.String"))
            ds3.Tables.Add(dt_st1)

            Dim Zaelcnt As Integer = 0          ' Merker aus welcher Ebene die Position bereitet wird - 0 Pos., 1 Stufe 1
            Dim Poscnt, PosZaehler As Integer
            PosZaehler = dtKABPOS.Rows.Count

            For Poscnt = 0 To dtKABPOS.Rows.Count - 1

                Me.UPB.PerformStep()

                ' The status text is updated every 10th row as in the other builders, here worded
                ' as reading source stages.
                Dim PosRest As Integer = Poscnt Mod 10
                '''' statusprogress
                If PosRest = 0 And Poscnt > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Quellstufen ['" & Poscnt + 1 & "' von'" & PosZaehler & "'] aktiv...")
                    Me.Refresh()
                End If

                ' Rows are filed by their deepest non-empty stage: stage 1 is tested first, then
                ' 2, then 3, and a row with none of them is skipped. A stage-1 row stores G_ST3
                ' and G_ST2 as well, which lets it match its st2 parent on both keys.
                Dim l_oz As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("OZ"))
                Dim l_txt As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("TEXT"))
                '''' OZ zerlegen
                KAS113.KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                '''' Einlesen BAB ohne Menge
                Dim TmpTX0 As String
                '''' Übernahme der Stufenbezeichnung
                TmpTX0 = G_DROZ & " " & l_txt

                '''' Schreiben Stufen in Tabelle


                If G_ST1 <> "" Then

                    '''' lediglich alle Stufen einlesen
                    dt_st1.Rows.Add(G_ST3, G_ST2, G_ST1, TmpTX0, l_oz)

                ElseIf G_ST2 <> "" Then

                    '''' schreiben in Tabelle Stufe 2
                    dt_st2.Rows.Add(G_ST3, G_ST2, TmpTX0, l_oz)
                    Zaelcnt = 1

                ElseIf G_ST3 <> "" Then

                    '''' schreiben in Tabelle Stufe 3
                    dt_st3.Rows.Add(G_ST3, TmpTX0, l_oz)
                    Zaelcnt = 2

                End If

            Next

            Me.iBS_SetStatusText("Stufen aufbereiten aktiv...")
            Me.Refresh()

            '''' Relaistion auf projekt aufbauen
            Dim dc_st3() As System.Data.DataColumn = {ds3.Tables("st3").Columns("S3")}
            Dim dc_st2() As System.Data.DataColumn = {ds3.Tables("st2").Columns("S3")}

            ' S3_S2 requires st3.S3 to be unique and each st2 row's S3 to appear in st3.
            Dim re_s3 As New System.Data.DataRelation("S3_S2", dc_st3, dc_st2)
            ds3.Relations.Add(re_s3)


            '''' Relaistion auf projekt aufbauen
            Dim dc_s32() As System.Data.DataColumn = {ds3.Tables("st2").Columns("S3"), ds3.Tables("st2").Columns("S2")}
            Dim dc_s21() As System.Data.DataColumn = {ds3.Tables("st1").Columns("S3"), ds3.Tables("st1").Columns("S2")}

            ' S2_S1 uses the pair S3 and S2 as its key, so uniqueness holds per pair: st2 rows (1,
            ' 2) and (2, 2) may coexist, and an st1 row with S3 1 and S2 2 nests under (1, 2)
            ' only. A repeated pair, or an st1 pair without an st2 match, throws.
            Dim re_s21 As New System.Data.DataRelation("S2_S1", dc_s32, dc_s21)
            ds3.Relations.Add(re_s21)

            ' Reached only when both relations were added without a constraint violation.
            OZANZ.DataSource = ds3

        Catch ex As Exception
            '''' Fehlermeldung wenn die OZ Struktur oder Anzahl Stufenstellen nicht stimmt
            ASKText = ""
            ' The Catch also covers exceptions thrown inside the row loop, so a row whose split
            ' throws shows the same message as a constraint violation.
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft!")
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
            ASK()

        End Try

    End Sub
    ''' <summary>
    ''' Aufbereitung der Kabel-OZ Positionen als Baum bei einer NICHT OffenenS-Stufen-Strruktur
    ''' - wandelt die Positionen in die Über-Stufen um
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_OZ_TREE4_xxx()

        ' Four stage tables st4 to st1, each child repeating every higher stage key, linked by one
        ' relation per adjacent pair of levels.
        Try

            Dim ds4 As New DataSet
            '''' Schlüsselfeld hier Stufe 4
            Dim dt_st4 As New DataTable
            dt_st4.TableName = "st4"
            dt_st4.Columns.Add("S4", Type.GetType("System.String"))
            dt_st4.Columns.Add("TX", Type.GetType("System.String"))
            dt_st4.Columns.Add("OZ", Type.GetType("System.String"))
            ds4.Tables.Add(dt_st4)

            '''' Schlüsselfeld hier Stufe 3
            Dim dt_st3 As New DataTable
            dt_st3.TableName = "st3"
            dt_st3.Columns.Add("S4", Type.GetType("System.String"))
            dt_st3.Columns.Add("S3", Type.GetType("System.String"))
            dt_st3.Columns.Add("TX", Type.GetType("System.String"))
            dt_st3.Columns.Add("OZ", Type.GetType("System.String"))
            ds4.Tables.Add(dt_st3)


            '''' Schlüsselfeld hier Stufe 2
            Dim dt_st2 As New DataTable
            dt_st2.TableName = "st2"
            dt_st2.Columns.Add("S4", Type.GetType("System.String"))
            dt_st2.Columns.Add("S3", Type.GetType("System.String"))
            dt_st2.Columns.Add("S2", Type.GetType("System.String"))
            dt_st2.Columns.Add("TX", Type.GetType("System.String"))
            dt_st2.Columns.Add("OZ", Type.GetType("System.String"))
            ds4.Tables.Add(dt_st2)

            '''' Schlüsselfeld hier Stufe 1 
            Dim dt_st1 As New DataTable
            dt_st1.TableName = "st1"
            dt_st1.Columns.Add("S4", Type.GetType("System.String"))
            dt_st1.Columns.Add("S3", Type.GetType("System.String"))
            dt_st1.Columns.Add("S2", Type.GetType("System.String"))
            dt_st1.Columns.Add("S1", Type.GetType("System.String"))
            dt_st1.Columns.Add("TX", Type.GetType("System.String"))
            dt_st1.Columns.Add("OZ", Type.GetType("System.String"))
            ds4.Tables.Add(dt_st1)

            Dim Zaelcnt As Integer = 0          ' Merker aus welcher Ebene die Position bereitet wird - 0 Pos., 1 Stufe 1
            Dim Poscnt, PosZaehler As Integer
            PosZaehler = dtKABPOS.Rows.Count

            For Poscnt = 0 To dtKABPOS.Rows.Count - 1

                Me.UPB.PerformStep()

                Dim PosRest As Integer = Poscnt Mod 10
                '''' statusprogress
                If PosRest = 0 And Poscnt > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Quellpositionen ['" & Poscnt + 1 & "' von'" & PosZaehler & "'] aktiv...")
                    Me.Refresh()
                End If

                ' Branches test stage 1 first, then 2, 3 and 4, so each row is filed under its
                ' deepest non-empty stage and carries every higher key; a row with no stage set is
                ' not added.
                Dim l_oz As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("OZ"))
                Dim l_txt As String = iBSStr(dtKABPOS.Rows(Poscnt).Item("TEXT"))
                '''' OZ zerlegen
                KAS113.KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                '''' Einlesen BAB ohne Menge
                Dim TmpTX0 As String
                '''' Übernahme der Stufenbezeichnung
                TmpTX0 = G_DROZ & " " & l_txt

                '''' Schreiben Stufen in Tabelle

                If G_ST1 <> "" Then

                    '''' lediglich alle Stufen einlesen
                    dt_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, TmpTX0, l_oz)

                ElseIf G_ST2 <> "" Then

                    ' When Zaelcnt is 3, a stage-3 row is inserted ahead of the stage-2 row, keyed
                    ' by G_ST4 and G_ST3, with TX holding the two keys joined by a dot, e.g. 1.2,
                    ' and OZ holding the word Fehlstufe.
                    If Zaelcnt = 3 Then
                        dt_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If

                    '''' schreiben in Tabelle Stufe 2
                    dt_st2.Rows.Add(G_ST4, G_ST3, G_ST2, TmpTX0, l_oz)

                ElseIf G_ST3 <> "" Then

                    '''' schreiben in Tabelle Stufe 3
                    dt_st3.Rows.Add(G_ST4, G_ST3, TmpTX0, l_oz)

                ElseIf G_ST4 <> "" Then

                    '''' schreiben in Tabelle Stufe 4
                    dt_st4.Rows.Add(G_ST4, TmpTX0, l_oz)

                End If

            Next

            Me.iBS_SetStatusText("Stufen aufbereiten aktiv...")
            Me.Refresh()

            '''' Relaistion auf projekt aufbauen
            Dim dc_st4() As System.Data.DataColumn = {ds4.Tables("st4").Columns("S4")}
            Dim dc_st3() As System.Data.DataColumn = {ds4.Tables("st3").Columns("S4")}

            ' S4_S3 makes st4.S4 unique and requires each st3.S4 to appear in st4.
            Dim re_s4 As New System.Data.DataRelation("S4_S3", dc_st4, dc_st3)
            ds4.Relations.Add(re_s4)


            '''' Relaistion auf projekt aufbauen
            Dim dc_s43() As System.Data.DataColumn = {ds4.Tables("st3").Columns("S4"), ds4.Tables("st3").Columns("S3")}
            Dim dc_s32() As System.Data.DataColumn = {ds4.Tables("st2").Columns("S4"), ds4.Tables("st2").Columns("S3")}

            ' S3_S2 keys on (S4, S3) and S2_S1 on (S4, S3, S2); each adds a unique constraint on
            ' the parent tuple and a foreign key on the child tuple, checked against the rows
            ' already loaded, so the first violation throws and the later relations and the
            ' binding are skipped.
            Dim re_s43 As New System.Data.DataRelation("S3_S2", dc_s43, dc_s32)
            ds4.Relations.Add(re_s43)

            '''' Relaistion auf projekt aufbauen
            Dim dc_s432() As System.Data.DataColumn = {ds4.Tables("st2").Columns("S4"), ds4.Tables("st2").Columns("S3"), ds4.Tables("st2").Columns("S2")}
            Dim dc_s321() As System.Data.DataColumn = {ds4.Tables("st1").Columns("S4"), ds4.Tables("st1").Columns("S3"), ds4.Tables("st1").Columns("S2")}

            Dim re_s432 As New System.Data.DataRelation("S2_S1", dc_s432, dc_s321)
            ds4.Relations.Add(re_s432)

            OZANZ.DataSource = ds4

        Catch ex As Exception

            '''' Fehlermeldung wenn die OZ Struktur oder Anzahl Stufenstellen nicht stimmt
            ASKText = ""
            ' Same dialog as the first and third builders: message in T0, a single OK button in B0
            ' and BI set to F.
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft!")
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
            ASK()

        End Try

    End Sub

    ''' <summary>
    ''' Entering the grid replaces the status text with a prompt to choose a position; Refresh
    ''' paints it right away.
    ''' </summary>
    Private Sub OZANZ_GotFocus(sender As Object, e As System.EventArgs) Handles OZANZ.GotFocus
        Me.iBS_SetStatusText("Wählen Sie die Position")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Prüfung des gedrückten Key jeden Tastendruck
    ''' </summary>
    ''' <param name="sender">wer sendet das Aufruf</param>
    ''' <param name="e">Waserwurde gedrückt?</param>
    ''' <remarks></remarks>
    Private Sub OZANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        ' KeyValue is compared with raw key codes, 13 for Enter and 32 for Space; any other key is
        ' left unhandled and reaches the grid's normal key processing.
        Select Case e.KeyValue

            Case 13

                ' Enter performs grid action 1, and Handled stops the key from being processed
                ' further.
                Me.OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                e.Handled = True

            Case 32

                ' Space with no active row leaves the Select without setting Handled.
                If Me.OZANZ.ActiveRow Is Nothing Then Exit Select

                ' MARK is flipped: a True value becomes False, any other value becomes True, and
                ' then action 1 runs as for Enter.
                If Me.OZANZ.ActiveRow.Cells("MARK").Value = True Then

                    Me.OZANZ.ActiveRow.Cells("MARK").Value = False

                Else

                    Me.OZANZ.ActiveRow.Cells("MARK").Value = True

                End If

                Me.OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                e.Handled = True

            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Klick auf eine Zeile führt zur Übernahme in der FormaufrufKopfdaten
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OZANZ_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick

        '' 1. Schritt - Zeile anwählen
        Me.OZANZ.PerformAction(CType(30, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)

    End Sub
    ''' <summary>
    ''' Any scroll of a row region sets ScrollenAktiv; the next OZANZ_MouseClick clears it and
    ''' returns, so the click that follows a scroll neither toggles a row nor updates the text
    ''' display.
    ''' </summary>
    Private Sub OZANZ_AfterRowRegionScroll(sender As System.Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll

        ScrollenAktiv = True

    End Sub

    ''' <summary>
    ''' Klick auf eine Zeile führt zur Übernahme in der FormaufrufKopfdaten
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OZANZ_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseClick

        ' The scroll flag is tested before the active-row test, so it is cleared even when no row
        ' is active.
        If ScrollenAktiv = True Then

            ScrollenAktiv = False
            Exit Sub

        End If

        If OZANZ.ActiveRow Is Nothing Then

            Exit Sub

        End If

        ' A disabled grid leaves OZAktuell and the displayed OZ unchanged.
        If OZANZ.Enabled = False Then Exit Sub

        Try

            ' OZAktuell keeps the active row's OZ for the L_ANZ_QOZ call at the end; the split
            ' uses KAS113_LSHIFT_REF, not the LSHIFT call of the builders, and writes into the
            ' same G_ fields.
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)

            '''' OZ zerlegen
            KAS113.KAS113_LSHIFT_REF(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Only rows whose split has no position part toggle; a click on a position row goes
            ' straight to the text display. Action 40 is used on an expanded row, 30 on a
            ' collapsed one.
            If G_POS = "" Then

                '''' Toggle-Darstellung
                If (OZANZ.ActiveRow.Expanded = True) Then
                    Me.OZANZ.PerformAction(CType(40, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                Else
                    Me.OZANZ.PerformAction(CType(30, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                End If

            End If

        Catch ex As Exception

            '''' Toggle-Darstellung
            If (OZANZ.ActiveRow.Expanded = True) Then
                ' If reading the cell or splitting throws, the row is toggled without the position
                ' test, so the click still opens or closes it.
                Me.OZANZ.PerformAction(CType(40, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
            Else
                Me.OZANZ.PerformAction(CType(30, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
            End If

        End Try

        ' Runs for every click that passed the three guards, whether the row was toggled, was a
        ' position row or hit the Catch.
        L_ANZ_QOZ(OZAktuell) ' OZ für Texteditor neu anzeigen

    End Sub

End Class
