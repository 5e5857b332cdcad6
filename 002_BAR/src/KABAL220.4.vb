' Builds a nested grid source from the position rows in dtKABPOS, with one, two or three stage
' levels above the positions. Each method walks dtKABPOS once, splits each row's OZ with
' KAS113_LSHIFT into stage, position and index parts in the shared G_ variables, and files the row
' under the deepest level that is filled. Placeholder rows close gaps where a position or lower
' stage directly follows a higher stage, so detail rows find a master. DataRelations on the stage
' key columns then link the tables, the DataSet is bound to OZANZ, and any exception falls back to
' L_OZ_LIST. Progress is shown through UPB and the status text, and OZAktuell is set from the
' first non-stage row when it is still empty.
Imports GL
Partial Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TreeView mit 1 Ebene, 3 Ebenen und keine Stufen"

    ''' <summary>
    ''' Single-level variant: stage rows go to st1, keyed by S1. Positions go to pos, keyed by S1
    ''' plus S0. The relation S1_S0 nests each position under its stage.
    ''' </summary>
    Private Sub L_OZ_TREE1()
        Try
            ' Each call builds a fresh DataSet, so nothing from an earlier binding is carried into
            ' the new grid source.
            Dim dsOZ As DataSet = New DataSet

            'Tabelle1 ST1
            Dim dt_1 As DataTable = New DataTable()
            ' The table and column names here are looked up again by name when the relations are
            ' built, so a rename has to be made in both places.
            dt_1.TableName = "st1"
            dt_1.Columns.Add("S1", GetType(System.String))
            dt_1.Columns.Add("TX", GetType(System.String))
            dt_1.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_1)

            'Tabelle2 POS
            Dim dt_2 As DataTable = New DataTable()
            dt_2.TableName = "pos"
            dt_2.Columns.Add("S1", GetType(System.String))
            dt_2.Columns.Add("S0", GetType(System.String))
            dt_2.Columns.Add("TX", GetType(System.String))
            dt_2.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_2)

            Dim LOOP_PB As Integer
            Dim LOOP_ST1 As Integer = 0
            Dim POS_TEXT As String
            Dim POS_INFO As String
            Dim POS_MENGE As String
            Dim POS_PREIS As String

            iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Refresh()
            ' L_PB_ANZ is called with "EIN" and the row count before the loop starts advancing UPB
            ' with PerformStep.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For ZEILE As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The step interval grows with the row count, which bounds how often the bar and
                ' status text repaint. For 750 rows the interval is 100, so steps fall on rows 100
                ' through 700, seven in all. Below 50 rows LOOP_PB stays 0, so every row after the
                ' first steps.
                If dtKABPOS.Rows.Count < 50 Then
                    LOOP_PB = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    LOOP_PB = ZEILE Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    LOOP_PB = ZEILE Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    LOOP_PB = ZEILE Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    LOOP_PB = ZEILE Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    LOOP_PB = ZEILE Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    LOOP_PB = ZEILE Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    LOOP_PB = ZEILE Mod 500
                Else
                    LOOP_PB = ZEILE Mod 1000
                End If

                ' Row 0 never steps. Refresh repaints the form so the updated status text shows
                ' while the loop is still running.
                If LOOP_PB = 0 And ZEILE > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Aufbereiten der Positionen ['" & ZEILE & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                ' OZ is kept unchanged and stored in the OZ column, which ties each grid row back
                ' to its source row.
                Dim POS_OZ As String = iBSStr(dtKABPOS.Rows(ZEILE)("OZ"))
                ' Line breaks in the text become spaces so the entry fits on one grid line. A
                ' non-empty DRUCK_OZ is placed in square brackets in front of the text.
                POS_TEXT = iBSStr(dtKABPOS.Rows(ZEILE)("TEXT")).Trim.Replace(vbNewLine, " ")
                If iBSStr(dtKABPOS.Rows(ZEILE)("DRUCK_OZ")).Trim <> "" Then
                    POS_TEXT = "[" & iBSStr(dtKABPOS.Rows(ZEILE)("DRUCK_OZ")).Trim & "] " & POS_TEXT
                End If
                ' After this call the G_ variables are read as the parts of the current OZ. An
                ' empty G_POS marks a stage row, G_ST1 is the stage key, G_IND is an index suffix,
                ' and G_DROZ is the number shown in front of the text.
                KAS113_LSHIFT(POS_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Stage rows show only the printed number and the text, separated by a space.
                ' Positions get the dot-separated form with quantity and price built below.
                If G_POS = "" Then
                    POS_INFO = G_DROZ & " " & POS_TEXT
                Else
                    POS_INFO = Nothing
                    ' A zero LV_MENGE shows no quantity. Otherwise the quantity is shown with
                    ' three decimals and group separators, followed by the trimmed DIM unit; for
                    ' example, 1234.5 with m gives [1,234.500 m] under an English culture.
                    If iBSDec(dtKABPOS.Rows(ZEILE)("LV_MENGE")) = 0 Then
                        POS_MENGE = ""
                    Else
                        POS_MENGE = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(ZEILE)("DIM")).Trim & "]"
                    End If
                    ' EP_ZIEL takes precedence over EP_KAL, and a zero value counts as no price.
                    ' When both are zero, the price part is left out.
                    If iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")) <> 0 Then
                        POS_PREIS = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")) <> 0 Then
                        POS_PREIS = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        POS_PREIS = ""
                    End If

                    ' Missing parts are dropped together with their separator. For example, a
                    ' position with a price but no quantity shows number · price · text.
                    If POS_PREIS <> "" And POS_MENGE <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_MENGE & " · " & POS_PREIS & " · " & POS_TEXT
                    ElseIf POS_PREIS <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_PREIS & " · " & POS_TEXT
                    ElseIf POS_MENGE <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_MENGE & " · " & POS_TEXT
                    Else
                        POS_INFO = G_DROZ & " · " & POS_TEXT
                    End If
                End If


                ' S0 holds the position key, which becomes G_POS_G_IND when an index is present.
                If G_POS <> "" Then
                    ' In Visual Basic a string compared with Nothing is also equal when it is
                    ' empty, so both an empty and an unset G_IND give the plain position key.
                    If G_IND = Nothing Then
                        dt_2.Rows.Add(G_ST1, G_POS, POS_INFO, POS_OZ)
                    Else
                        dt_2.Rows.Add(G_ST1, G_POS & "_" & G_IND, POS_INFO, POS_OZ)
                    End If
                    LOOP_ST1 = 0
                Else
                    ' Stage rows with an empty G_ST1 are not added to any table and do not appear
                    ' in the grid.
                    If G_ST1 <> "" Then
                        dt_1.Rows.Add(G_ST1, POS_INFO, POS_OZ)
                        LOOP_ST1 = 0
                    End If
                End If

                'CurrentNode setzen, wenn OZ übergeben
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(ZEILE)("KZ_STUFE")) = False Then
                    ' The value is only taken when OZAktuell was empty, so a preset OZ is kept.
                    ' Otherwise the first row with KZ_STUFE false becomes current.
                    OZAktuell = iBSStr(dtKABPOS.Rows(ZEILE)("OZ"))
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()


            'Beziehung zwischen Tabellen festlegen
            Dim colMaster1 As DataColumn() = New DataColumn() {dsOZ.Tables("st1").Columns("S1")}
            ' pos rows become children of the st1 row with the same S1. Adding the relation also
            ' creates a unique constraint on st1.S1 and a foreign-key constraint on pos.S1. A
            ' duplicate stage key, or a position with a non-empty S1 and no matching stage row,
            ' therefore throws here and ends in the Catch.
            Dim colDetail1 As DataColumn() = New DataColumn() {dsOZ.Tables("pos").Columns("S1")}
            Dim relatST1_POS As DataRelation = New DataRelation("S1_S0", colMaster1, colDetail1)
            dsOZ.Relations.Add(relatST1_POS)

            'und GRID binden
            OZANZ.Show()
            ' Once the DataSet and its relations are bound, OZANZ can show the nested levels; Show
            ' makes the grid visible first.
            OZANZ.DataSource = dsOZ

        Catch ex As Exception
            ' Any failure while filling, relating or binding, including the constraint errors
            ' above, switches to the flat list view instead.
            L_OZ_LIST()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Two-level variant: st2 rows are keyed by S2, st1 rows by S2 and S1, and pos rows by S2, S1
    ''' and S0, linked through S2_S1 and S1_S0.
    ''' </summary>
    Private Sub L_OZ_TREE2()
        Try
            Dim dsOZ As DataSet = New DataSet

            'Tabelle1 ST2
            Dim dt_1 As DataTable = New DataTable()
            dt_1.TableName = "st2"
            dt_1.Columns.Add("S2", GetType(System.String))
            dt_1.Columns.Add("TX", GetType(System.String))
            dt_1.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_1)

            'Tabelle2 ST1
            Dim dt_2 As DataTable = New DataTable()
            dt_2.TableName = "st1"
            dt_2.Columns.Add("S2", GetType(System.String))
            dt_2.Columns.Add("S1", GetType(System.String))
            dt_2.Columns.Add("TX", GetType(System.String))
            dt_2.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_2)

            'Tabelle3 POS
            Dim dt_3 As DataTable = New DataTable()
            dt_3.TableName = "pos"
            dt_3.Columns.Add("S2", GetType(System.String))
            dt_3.Columns.Add("S1", GetType(System.String))
            dt_3.Columns.Add("S0", GetType(System.String))
            dt_3.Columns.Add("TX", GetType(System.String))
            dt_3.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_3)

            Dim LOOP_PB As Integer
            ' LOOP_FS is 1 right after an st2 stage row and 0 after an st1 stage row or a
            ' position. It tells the loop whether the next position still lacks an st1 parent.
            Dim LOOP_FS As Integer = 0
            Dim POS_TEXT As String
            Dim POS_INFO As String
            Dim POS_MENGE As String
            Dim POS_PREIS As String

            iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For ZEILE As Integer = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 50 Then
                    LOOP_PB = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    LOOP_PB = ZEILE Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    LOOP_PB = ZEILE Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    LOOP_PB = ZEILE Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    LOOP_PB = ZEILE Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    LOOP_PB = ZEILE Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    LOOP_PB = ZEILE Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    LOOP_PB = ZEILE Mod 500
                Else
                    LOOP_PB = ZEILE Mod 1000
                End If

                If LOOP_PB = 0 And ZEILE > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Aufbereiten der Positionen ['" & ZEILE & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                Dim POS_OZ As String = iBSStr(dtKABPOS.Rows(ZEILE)("OZ"))
                POS_TEXT = iBSStr(dtKABPOS.Rows(ZEILE)("TEXT")).Trim.Replace(vbNewLine, " ")
                If iBSStr(dtKABPOS.Rows(ZEILE)("DRUCK_OZ")).Trim <> "" Then
                    POS_TEXT = "[" & iBSStr(dtKABPOS.Rows(ZEILE)("DRUCK_OZ")).Trim & "] " & POS_TEXT
                End If
                ' The same split as in the single-level variant; here G_ST2 additionally selects
                ' the top stage.
                KAS113_LSHIFT(POS_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                If G_POS = "" Then
                    POS_INFO = G_DROZ & " " & POS_TEXT
                Else
                    POS_INFO = Nothing
                    If iBSDec(dtKABPOS.Rows(ZEILE)("LV_MENGE")) = 0 Then
                        POS_MENGE = ""
                    Else
                        POS_MENGE = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(ZEILE)("DIM")).Trim & "]"
                    End If
                    If iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")) <> 0 Then
                        POS_PREIS = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")) <> 0 Then
                        POS_PREIS = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        POS_PREIS = ""
                    End If

                    If POS_PREIS <> "" And POS_MENGE <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_MENGE & " · " & POS_PREIS & " · " & POS_TEXT
                    ElseIf POS_PREIS <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_PREIS & " · " & POS_TEXT
                    ElseIf POS_MENGE <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_MENGE & " · " & POS_TEXT
                    Else
                        POS_INFO = G_DROZ & " · " & POS_TEXT
                    End If
                End If


                If G_POS <> "" Then
                    ' A position that directly follows an st2 stage has no st1 row yet. A
                    ' placeholder st1 row is therefore added, with text G_ST2.G_ST1 and Fehlstufe
                    ' in the OZ column, so the position gets a master. Only the first such
                    ' position adds it, because LOOP_FS is reset to 0 below.
                    If LOOP_FS = 1 Then
                        dt_2.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dt_3.Rows.Add(G_ST2, G_ST1, G_POS, POS_INFO, POS_OZ)
                    Else
                        dt_3.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, POS_INFO, POS_OZ)
                    End If
                    LOOP_FS = 0
                Else
                    ' An st1 stage row clears LOOP_FS because the positions that follow now have
                    ' their parent row.
                    If G_ST1 <> "" Then
                        dt_2.Rows.Add(G_ST2, G_ST1, POS_INFO, POS_OZ)
                        LOOP_FS = 0
                    Else
                        ' A row with only G_ST2 filled is a top stage. A row with neither stage
                        ' part filled is dropped and leaves LOOP_FS unchanged.
                        If G_ST2 <> "" Then
                            dt_1.Rows.Add(G_ST2, POS_INFO, POS_OZ)
                            LOOP_FS = 1
                        End If
                    End If
                End If

                'CurrentNode setzen, wenn OZ übergeben
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(ZEILE)("KZ_STUFE")) = False Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(ZEILE)("OZ"))
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            'Beziehung zwischen Tabellen festlegen
            Dim colMaster1 As DataColumn() = New DataColumn() {dsOZ.Tables("st2").Columns("S2")}
            ' S2_S1 nests st1 under st2 by S2 alone. The relation below matches on both S2 and S1,
            ' so equal S1 values under different S2 stages stay apart.
            Dim colDetail1 As DataColumn() = New DataColumn() {dsOZ.Tables("st1").Columns("S2")}
            Dim relatS2_S1 As DataRelation = New DataRelation("S2_S1", colMaster1, colDetail1)
            dsOZ.Relations.Add(relatS2_S1)

            Dim colMaster2 As DataColumn() = New DataColumn() {dsOZ.Tables("st1").Columns("S2"), dsOZ.Tables("st1").Columns("S1")}
            Dim colDetail2 As DataColumn() = New DataColumn() {dsOZ.Tables("pos").Columns("S2"), dsOZ.Tables("pos").Columns("S1")}
            Dim relatST1_POS As DataRelation = New DataRelation("S1_S0", colMaster2, colDetail2)
            dsOZ.Relations.Add(relatST1_POS)

            'und GRID binden
            OZANZ.Show()
            OZANZ.DataSource = dsOZ

        Catch ex As Exception
            ' The same flat-list fallback as in the single-level variant, which is also reached
            ' through constraint errors from the two relations.
            L_OZ_LIST()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Three-level variant: the st3, st2, st1 and pos tables are keyed by growing prefixes of S3,
    ''' S2, S1 and S0, with one relation between each pair of adjacent levels.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try
            Dim dsOZ As DataSet = New DataSet

            'Tabelle1 ST3
            Dim dt_1 As DataTable = New DataTable()
            dt_1.TableName = "st3"
            dt_1.Columns.Add("S3", GetType(System.String))
            dt_1.Columns.Add("TX", GetType(System.String))
            dt_1.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_1)

            'Tabelle2 ST2
            Dim dt_2 As DataTable = New DataTable()
            dt_2.TableName = "st2"
            dt_2.Columns.Add("S3", GetType(System.String))
            dt_2.Columns.Add("S2", GetType(System.String))
            dt_2.Columns.Add("TX", GetType(System.String))
            dt_2.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_2)

            'Tabelle3 ST1
            Dim dt_3 As DataTable = New DataTable()
            dt_3.TableName = "st1"
            dt_3.Columns.Add("S3", GetType(System.String))
            dt_3.Columns.Add("S2", GetType(System.String))
            dt_3.Columns.Add("S1", GetType(System.String))
            dt_3.Columns.Add("TX", GetType(System.String))
            dt_3.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_3)

            'Tabelle4 POS
            Dim dt_4 As DataTable = New DataTable()
            dt_4.TableName = "pos"
            dt_4.Columns.Add("S3", GetType(System.String))
            dt_4.Columns.Add("S2", GetType(System.String))
            dt_4.Columns.Add("S1", GetType(System.String))
            dt_4.Columns.Add("S0", GetType(System.String))
            dt_4.Columns.Add("TX", GetType(System.String))
            dt_4.Columns.Add("OZ", GetType(System.String))
            dsOZ.Tables.Add(dt_4)

            Dim LOOP_PB As Integer
            ' LOOP_FS is 2 after an st3 row, 1 after an st2 row, and 0 after an st1 row or a
            ' position. It counts how many stage levels below the last stage are still missing.
            Dim LOOP_FS As Integer = 0
            Dim POS_TEXT As String
            Dim POS_INFO As String
            Dim POS_MENGE As String
            Dim POS_PREIS As String

            iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For ZEILE As Integer = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 50 Then
                    LOOP_PB = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    LOOP_PB = ZEILE Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    LOOP_PB = ZEILE Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    LOOP_PB = ZEILE Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    LOOP_PB = ZEILE Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    LOOP_PB = ZEILE Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    LOOP_PB = ZEILE Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    LOOP_PB = ZEILE Mod 500
                Else
                    LOOP_PB = ZEILE Mod 1000
                End If

                If LOOP_PB = 0 And ZEILE > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Aufbereiten der Positionen ['" & ZEILE & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                Dim POS_OZ As String = iBSStr(dtKABPOS.Rows(ZEILE)("OZ"))
                POS_TEXT = iBSStr(dtKABPOS.Rows(ZEILE)("TEXT")).Trim.Replace(vbNewLine, " ")
                If iBSStr(dtKABPOS.Rows(ZEILE)("DRUCK_OZ")).Trim <> "" Then
                    POS_TEXT = "[" & iBSStr(dtKABPOS.Rows(ZEILE)("DRUCK_OZ")).Trim & "] " & POS_TEXT
                End If
                KAS113_LSHIFT(POS_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Default text. For stage rows the If below sets the same value, and for positions
                ' it is overwritten.
                POS_INFO = G_DROZ & " " & POS_TEXT
                If G_POS = "" Then
                    POS_INFO = G_DROZ & " " & POS_TEXT
                Else
                    POS_INFO = Nothing
                    If iBSDec(dtKABPOS.Rows(ZEILE)("LV_MENGE")) = 0 Then
                        POS_MENGE = ""
                    Else
                        POS_MENGE = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(ZEILE)("DIM")).Trim & "]"
                    End If
                    If iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")) <> 0 Then
                        POS_PREIS = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")) <> 0 Then
                        POS_PREIS = "[" & iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        POS_PREIS = ""
                    End If

                    If POS_PREIS <> "" And POS_MENGE <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_MENGE & " · " & POS_PREIS & " · " & POS_TEXT
                    ElseIf POS_PREIS <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_PREIS & " · " & POS_TEXT
                    ElseIf POS_MENGE <> "" Then
                        POS_INFO = G_DROZ & " · " & POS_MENGE & " · " & POS_TEXT
                    Else
                        POS_INFO = G_DROZ & " · " & POS_TEXT
                    End If
                End If


                If G_POS <> "" Then
                    ' Example: an st3 row followed directly by a position leaves LOOP_FS at 2, so
                    ' placeholder rows for st2 and for st1 are added before the position. After an
                    ' st2 row, only the st1 placeholder is needed.
                    If LOOP_FS = 2 Then
                        dt_2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt_3.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If LOOP_FS = 1 Then
                        dt_3.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dt_4.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, POS_INFO, POS_OZ)
                    Else
                        dt_4.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, POS_INFO, POS_OZ)
                    End If
                    LOOP_FS = 0
                Else
                    If G_ST1 <> "" Then
                        ' An st1 stage that directly follows an st3 stage first gets a placeholder
                        ' st2 row, so that the S2_S1 relation finds a master for it.
                        If LOOP_FS = 2 Then
                            dt_2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        End If
                        dt_3.Rows.Add(G_ST3, G_ST2, G_ST1, POS_INFO, POS_OZ)
                        LOOP_FS = 0
                    Else
                        ' An st2 row has its st3 parent either already present or not needed, so
                        ' no placeholder is added here. It sets LOOP_FS to 1 so that a following
                        ' position gets an st1 placeholder.
                        If G_ST2 <> "" Then
                            dt_2.Rows.Add(G_ST3, G_ST2, POS_INFO, POS_OZ)
                            LOOP_FS = 1
                        Else
                            ' Only rows with G_ST3 filled become top stages. A row with no stage
                            ' part at all is dropped and leaves LOOP_FS unchanged.
                            If G_ST3 <> "" Then
                                dt_1.Rows.Add(G_ST3, POS_INFO, POS_OZ)
                                LOOP_FS = 2
                            End If
                        End If
                    End If
                End If

                'CurrentNode setzen, wenn OZ übergeben
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(ZEILE)("KZ_STUFE")) = False Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(ZEILE)("OZ"))
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            'Beziehung zwischen Tabellen festlegen
            Dim colMaster1 As DataColumn() = New DataColumn() {dsOZ.Tables("st3").Columns("S3")}
            Dim colDetail1 As DataColumn() = New DataColumn() {dsOZ.Tables("st2").Columns("S3")}
            Dim relatS3_S2 As DataRelation = New DataRelation("S3_S2", colMaster1, colDetail1)
            dsOZ.Relations.Add(relatS3_S2)

            ' Each lower relation matches on every higher key as well, so a child nests only under
            ' the master with the same full key prefix.
            Dim colMaster2 As DataColumn() = New DataColumn() {dsOZ.Tables("st2").Columns("S3"), dsOZ.Tables("st2").Columns("S2")}
            Dim colDetail2 As DataColumn() = New DataColumn() {dsOZ.Tables("st1").Columns("S3"), dsOZ.Tables("st1").Columns("S2")}
            Dim relatS2_S1 As DataRelation = New DataRelation("S2_S1", colMaster2, colDetail2)
            dsOZ.Relations.Add(relatS2_S1)

            ' The position relation uses all three stage columns. A pos row therefore needs an st1
            ' row, real or placeholder, with the same S3, S2 and S1.
            Dim colMaster3 As DataColumn() = New DataColumn() {dsOZ.Tables("st1").Columns("S3"), dsOZ.Tables("st1").Columns("S2"), dsOZ.Tables("st1").Columns("S1")}
            Dim colDetail3 As DataColumn() = New DataColumn() {dsOZ.Tables("pos").Columns("S3"), dsOZ.Tables("pos").Columns("S2"), dsOZ.Tables("pos").Columns("S1")}
            Dim relatST1_POS As DataRelation = New DataRelation("S1_S0", colMaster3, colDetail3)
            dsOZ.Relations.Add(relatST1_POS)

            'und GRID binden
            OZANZ.Show()
            OZANZ.DataSource = dsOZ

        Catch ex As Exception
            ' Constraint errors from any of the three relations, such as a repeated stage key, end
            ' here and fall back to the flat list.
            L_OZ_LIST()
        Finally
        End Try

    End Sub

#End Region

End Class
