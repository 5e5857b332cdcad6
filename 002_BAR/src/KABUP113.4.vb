' Shows the positions of dtKABPOS in the OZANZ grid, either as a flat list or as a tree of
' DataTables linked by DataRelations. L_OZ_TREE is the entry point for tree mode. It reads the
' data and picks a builder by the deepest stage in use in G_OZST1 to G_OZST5. It falls back to
' L_OZ_LIST for five stages, for no stages, or when the one- or two-stage builder throws. The list
' and the one- and two-stage builders split each OZ through KAS113_LSHIFT, which leaves its parts
' in the shared G_ fields, and store in LEPO the OZ of the first row whose KZ_STUFE is False.
' After OZANZ is bound, its rows are passed to L_HOLE_OZ until one returns True.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the positions through L_OZ_LESEN, fills four display columns on each row and binds the
    ''' default view to OZANZ. It leaves P_TREE False, so a later L_OZ_TREE call comes straight back
    ''' here until P_TREE is set again.
    ''' </summary>
    Private Sub L_OZ_LIST()

        '*---------------------------------------------------------------------------------------
        '* Funktion    : L_OZ_LIST()                                                           -
        '*                                                                                     -
        '* Kurzbeschr. : Anzeige der OZ's als Liste                                            -
        '*                                                                                     -
        '*---------------------------------------------------------------------------------------

        L_OZ_LESEN()

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The display columns are added to dtKABPOS itself, so each row carries its formatted OZ,
        ' trimmed text, quantity and unit beside the source fields.
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("LVME", GetType(String))
        dtKABPOS.Columns.Add("ME__", GetType(String))

        LEPO = ""
        Dim PB As Integer = 0

        ' The loop runs to HITS - 1 and indexes dtKABPOS.Rows directly, so HITS must not exceed
        ' the row count left by L_OZ_LESEN.
        For i As Integer = 0 To HITS - 1

            '* Perform the ProgressBar

            If dtKABPOS.Rows.Count < 100 Then
                ' The step interval grows with the table size. With 750 rows the bar steps every
                ' 100 rows, at i = 100, 200 … 700, which is seven steps. Under 100 rows it steps
                ' every 10.
                PB = i Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                PB = i Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                PB = i Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                PB = i Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                PB = i Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                PB = i Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                PB = i Mod 500
            Else
                PB = i Mod 1000
            End If

            ' The i > 0 test keeps row 0, where every modulus is 0, from counting as a step.
            ' Refresh repaints the form while the long loop runs.
            If PB = 0 And i > 0 Then

                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()

            End If

            Dim row As DataRow = dtKABPOS.Rows(i)
            ' KAS113_LSHIFT takes the raw OZ and the G_OZ settings and leaves the split parts in
            ' G_ST5 to G_IND and the display form in G_DROZ. Only G_DROZ is used here.
            Call KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            row("DROZ") = G_DROZ
            row("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
            ' Stage rows (KZ_STUFE True) get no quantity or unit, so their LVME and ME__ stay
            ' empty. The format gives three decimals with group separators, so 1234.5 becomes
            ' 1,234.500 in a culture that groups with commas.
            If iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = False Then
                row("LVME") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                row("ME__") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim
            End If

            ' The first non-stage OZ is kept, and later rows leave LEPO unchanged once it is set.
            If LEPO = "" And iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = False Then
                LEPO = iBSStr(dtKABPOS.Rows(i)("OZ"))
            End If

        Next

        ' Marks the display as list mode for the next L_OZ_TREE call.
        P_TREE = False

        '* Sort by Umsatz
        If P_SORT = "UMSATZ" Then
            ' The view is sorted by GP_KAL, largest first. Without UMSATZ the view keeps whatever
            ' sort it already has.
            dtKABPOS.DefaultView.Sort = "GP_KAL DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        Else
            OZANZ.DataSource = dtKABPOS.DefaultView
        End If

        iBS_SetStatusText("Fertig")
        Refresh()

        ' Each top-level grid row is offered to L_HOLE_OZ in order, and the rest are skipped after
        ' the first True.
        For Each row As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(row) = True Then
                Exit For
            End If
        Next

        ' Clearing P_SORT means the UMSATZ request applies to this call only, though the
        ' DefaultView sort string itself stays set.
        P_SORT = ""
        OZANZ.Focus()
        Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Shows the positions as a tree when P_TREE is set, choosing the builder from the stage depth
    ''' seen after L_OZ_LESEN. It then applies the expand button state, finds LEPO if no builder set
    ''' it, and selects a row through L_HOLE_OZ.
    ''' </summary>
    Private Sub L_OZ_TREE()

        '*---------------------------------------------------------------------------------------
        '* Funktion    : L_OZ_TREE()
        '*                                                                                     -
        '* Kurzbeschr. : Anzeige der OZ's als Baum                                              -
        '*                                                                                     -
        '*---------------------------------------------------------------------------------------

        If P_TREE = False Then
            L_OZ_LIST()
            Exit Sub
        End If

        L_OZ_LESEN()

        ' With no hits, no builder runs and the expand and selection steps below are skipped as
        ' well.
        If HITS = 0 Then Exit Sub

        ' The checks go from the deepest stage down, so the builder matches the deepest stage in
        ' use. Five stages have no builder and are shown as a list after a message.
        If G_OZST5 > 0 Then
            ' The ASK dialog is described by keys in ASKText: text lines T0 to T5, buttons B0 to
            ' B5 and BI are all written, with the unused ones left empty. DollarStatus is reset
            ' before ASK is called.
            ASKText = ""
            '* Es werden 6 Textzeilen unterstützt
            PutItemID(ASKText, "T0", "Die OZ Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '* Es werden 6 Buttons + Standardbutton Icon unterstützt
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
        ElseIf G_OZST4 > 0 Then
            L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            L_OZ_TREE1()
        Else
            L_OZ_LIST()
        End If

        ' This is reached after a builder has fallen back to L_OZ_LIST as well, in which case the
        ' progress bar is switched off a second time.
        L_PB_ANZ("AUS", 0)

        ' When the expand button is checked, every band is opened and the button shows the up
        ' image.
        If tsb_EXPAND.CheckState = CheckState.Checked Then
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.Image = My.Resources.up_16
            Refresh()
        End If

        ' When nichts_machen is set, the LEPO search and the row selection are skipped.
        If nichts_machen = True Then Exit Sub

        If LEPO = vbNullString Then

            ' Only rows 0 to 10 are scanned. The Try swallows the index error on a shorter table,
            ' so LEPO can stay empty.
            For i As Integer = 0 To 10
                Try
                    If iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = False Then
                        LEPO = iBSStr(dtKABPOS.Rows(i)("OZ"))
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next

        End If

        If nichts_machen = False Then

            ' This is the same selection pass as in L_OZ_LIST, run here over the rows of whichever
            ' grid layout was bound.
            For Each row As UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(row) = True Then
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds a two-level DataSet with stage headers in st1 and positions in pos, linked by S1, and
    ''' binds it to OZANZ. Any exception ends in a warning and the flat list.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        '*---------------------------------------------------------------------------------------
        '* Funktion    : L_OZ_TREE1()
        '*                                                                                     -
        '* Kurzbeschr. : Anzeige der OZ's als Baum mit 1 Stufe                                 -
        '*                                                                                     -
        '*---------------------------------------------------------------------------------------

        Try

            ' Each table of dsAUX carries its parent key column (S1), and pos also carries its own
            ' key S0. TX holds the display text and OZ the raw OZ.
            Dim dsAUX As New DataSet
            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            dsAUX.Tables.Add(dtST1)

            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            dsAUX.Tables.Add(dtPOS)

            Dim PB As Integer      'Für die Statusanzeigen

            Dim KZ As Integer = 0

            LEPO = ""
            '* Positionen
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                '* Perform the ProgressBar

                If dtKABPOS.Rows.Count < 100 Then
                    PB = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB = i Mod 500
                Else
                    PB = i Mod 1000
                End If

                If PB = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                ' The display text is the G_DROZ form of the OZ, a space, and the trimmed TEXT.
                Dim P_OZ As String = iBSStr(dtKABPOS.Rows(i)("OZ"))
                Dim tmp As String = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
                Call KAS113_LSHIFT(P_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim P_TEXT As String = G_DROZ & " " & tmp

                ' A row with a position part goes to pos, with S0 set to G_POS, or to G_POS_G_IND
                ' when there is an index. A row with only a stage part becomes an st1 header. Rows
                ' with neither part are not shown.
                If G_POS <> "" Then
                    If G_IND = vbNullString Then
                        dtPOS.Rows.Add(G_ST1, G_POS, P_TEXT, P_OZ)
                    Else
                        dtPOS.Rows.Add(G_ST1, G_POS & "_" & G_IND, P_TEXT, P_OZ)
                    End If
                    KZ = 0
                Else
                    If G_ST1 <> "" Then
                        dtST1.Rows.Add(G_ST1, P_TEXT, P_OZ)
                        KZ = 0
                    End If
                End If

                If LEPO = "" And iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(i)("OZ"))
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            '* DataRelations-Objekt und Spaltenobjekte deklarieren
            Dim CoS1st1 As DataColumn = dsAUX.Tables("st1").Columns("S1")
            Dim CoS1pos As DataColumn = dsAUX.Tables("pos").Columns("S1")

            '* Relation zwischen Haupt- und Unterdaten herstellen
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", CoS1st1, CoS1pos)
            ' Adding the relation also puts a unique constraint on st1.S1 and a foreign key on
            ' pos.S1. A repeated stage number, or a position whose S1 has no header, therefore
            ' throws here and lands in the Catch.
            dsAUX.Relations.Add(S1_S0)
            ' The bound DataSet makes the grid show st1 rows with their pos rows nested through
            ' S1_S0.
            OZANZ.DataSource = dsAUX

        Catch

            ' On any error the flat list is built instead, after a warning. Control then returns
            ' to L_OZ_TREE, which runs its closing steps over the list.
            ASKText = ""
            '* Es werden 6 Textzeilen unterstützt
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '* Es werden 6 Buttons + Standardbutton Icon unterstützt
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            L_OZ_LIST()

            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Builds a three-level DataSet: stage-2 headers in st2, stage-1 headers in st1 and positions
    ''' in pos. It adds placeholder stage-1 rows where a position follows a stage-2 header directly,
    ''' then binds the result to OZANZ.
    ''' </summary>
    Private Sub L_OZ_TREE2()

        '*---------------------------------------------------------------------------------------
        '* Funktion    : L_OZ_TREE2()
        '*                                                                                     -
        '* Kurzbeschr. : Anzeige der OZ's als Baum mit 2 Stufe                                 -
        '*                                                                                     -
        '*---------------------------------------------------------------------------------------

        Try

            ' Each child table repeats every parent key column, so st1 rows carry S2, and pos rows
            ' carry S2 and S1 for the composite relation.
            Dim dsAUX As New DataSet

            Dim dtST2 As New DataTable
            dtST2.TableName = "st2"
            dtST2.Columns.Add("S2", GetType(String))
            dtST2.Columns.Add("TX", GetType(String))
            dtST2.Columns.Add("OZ", GetType(String))
            dsAUX.Tables.Add(dtST2)

            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S2", GetType(String))
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            dsAUX.Tables.Add(dtST1)

            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S2", GetType(String))
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            dsAUX.Tables.Add(dtPOS)

            Dim PB As Integer      'Für die Statusanzeigen

            Dim KZ As Integer = 0

            LEPO = ""
            '* Positionen

            Dim L_OZ As String
            Dim L_TEXT As String
            Dim L_TEXT_FEHLERSTUFE As String

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                '* Perform the ProgressBar

                If dtKABPOS.Rows.Count < 100 Then
                    PB = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB = i Mod 500
                Else
                    PB = i Mod 1000
                End If

                If PB = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                L_OZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
                L_TEXT = iBSStr(dtKABPOS.Rows(i)("TEXT"))
                Call KAS113_LSHIFT(L_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' Unlike the one-stage builder, TEXT is not trimmed before it is joined to G_DROZ.
                L_TEXT_FEHLERSTUFE = G_DROZ & " " & L_TEXT

                If G_POS <> "" Then
                    ' KZ is 1 only right after an st2 header. A position that comes then has no
                    ' stage-1 header, so a placeholder st1 row is added to give the relation a
                    ' parent. Its TX is G_ST2.G_ST1 and its OZ is Fehlstufe, so S2 01 and S1 02
                    ' give TX 01.02.
                    If KZ = 1 Then
                        dtST1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = vbNullString Then
                        dtPOS.Rows.Add(G_ST2, G_ST1, G_POS, L_TEXT_FEHLERSTUFE, L_OZ)
                    Else
                        dtPOS.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, L_TEXT_FEHLERSTUFE, L_OZ)
                    End If
                    ' After a position or a stage-1 header, a later position needs no placeholder
                    ' unless a new stage-2 header comes first.
                    KZ = 0
                Else
                    If G_ST1 <> "" Then
                        dtST1.Rows.Add(G_ST2, G_ST1, L_TEXT_FEHLERSTUFE, L_OZ)
                        KZ = 0
                    Else
                        If G_ST2 <> "" Then
                            dtST2.Rows.Add(G_ST2, L_TEXT_FEHLERSTUFE, L_OZ)
                            ' Setting KZ to 1 lets the next row tell whether its stage-2 header is
                            ' followed by a stage-1 header.
                            KZ = 1
                        End If
                    End If
                End If

                ' Like the other builders this keeps the OZ of the first item, not the last.
                If LEPO = "" And iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(i)("OZ"))
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            '* DataRelations-Objekt und Spaltenobjekte deklarieren
            Dim CoS2st2 As DataColumn = dsAUX.Tables("st2").Columns("S2")
            ' S2_S1 makes st2.S2 unique and requires every st1 row, placeholders included, to name
            ' an existing stage-2 header.
            Dim CoS2st1 As DataColumn = dsAUX.Tables("st1").Columns("S2")

            '* Relation zwischen Haupt- und Unterdaten herstellen
            Dim S2_S1 As DataRelation = New DataRelation("S2_S1", CoS2st2, CoS2st1)
            dsAUX.Relations.Add(S2_S1)

            ' The key is the pair (S2, S1), so a stage-1 number only has to be unique within its
            ' stage 2. A pos row must match both values, or adding the relation throws.
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", New DataColumn() {dsAUX.Tables("st1").Columns("S2"), dsAUX.Tables("st1").Columns("S1")},
                                                                  New DataColumn() {dsAUX.Tables("pos").Columns("S2"), dsAUX.Tables("pos").Columns("S1")})
            dsAUX.Relations.Add(S1_S0)

            OZANZ.DataSource = dsAUX

        Catch
            ' As in the one-stage builder, a failure shows the warning, rebuilds the flat list and
            ' returns to L_OZ_TREE.
            ASKText = ""
            '* Es werden 6 Textzeilen unterstützt
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '* Es werden 6 Buttons + Standardbutton Icon unterstützt
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            L_OZ_LIST()

            Exit Sub
        End Try

    End Sub

End Class
