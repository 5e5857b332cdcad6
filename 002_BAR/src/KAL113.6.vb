' Builds a five-level outline tree of the dtKABPOS positions for the OZANZ grid and handles the
' grid's activation, click and key events. L_OZ_TREE4 splits each OZ with KAS113_LSHIFT into the
' shared G_ fields, files the row into the table of its deepest filled level, links the tables by
' their key columns, and on any failure falls back to L_OZ_LIST. It then splits the last position
' OZ again to fill the ST*_BIS, POS_BIS and IND_BIS upper limits. Row activation copies the active
' row's split OZ into the *_akt fields, while clicks and Space toggle the MARK cell; StartMerker
' and P_TRE suppress these handlers.
Imports IBSWindowsControls2
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports GL.GLModule
Imports Infragistics.Win

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_OZ_TREE4()

        Try
            Dim lst_ozdaten As New DataSet

            ' st4 is the root table; each lower table carries the key columns of every level above
            ' it plus its own, so st1 keys on S4 to S1 and pos adds S0, which is what lets the
            ' DataRelations below nest them.
            Dim lst_pos As New DataTable

            lst_pos.TableName = "st4"

            lst_pos.Columns.Add("S4", GetType(String))
            lst_pos.Columns.Add("TX", GetType(String))
            lst_pos.Columns.Add("OZ", GetType(String))
            lst_ozdaten.Tables.Add(lst_pos)

            Dim lst_st3 As New DataTable
            lst_st3.TableName = "st3"

            lst_st3.Columns.Add("S4", GetType(String))
            lst_st3.Columns.Add("S3", GetType(String))
            lst_st3.Columns.Add("TX", GetType(String))
            lst_st3.Columns.Add("OZ", GetType(String))
            lst_ozdaten.Tables.Add(lst_st3)

            Dim lst_st2 As New DataTable
            lst_st2.TableName = "st2"

            lst_st2.Columns.Add("S4", GetType(String))
            lst_st2.Columns.Add("S3", GetType(String))
            lst_st2.Columns.Add("S2", GetType(String))
            lst_st2.Columns.Add("TX", GetType(String))
            lst_st2.Columns.Add("OZ", GetType(String))
            lst_ozdaten.Tables.Add(lst_st2)

            Dim lst_st1 As New DataTable
            lst_st1.TableName = "st1"

            lst_st1.Columns.Add("S4", GetType(String))
            lst_st1.Columns.Add("S3", GetType(String))
            lst_st1.Columns.Add("S2", GetType(String))
            lst_st1.Columns.Add("S1", GetType(String))
            lst_st1.Columns.Add("TX", GetType(String))
            lst_st1.Columns.Add("OZ", GetType(String))
            lst_ozdaten.Tables.Add(lst_st1)

            Dim lst_pos1 As New DataTable
            lst_pos1.TableName = "pos"

            lst_pos1.Columns.Add("S4", GetType(String))
            lst_pos1.Columns.Add("S3", GetType(String))
            lst_pos1.Columns.Add("S2", GetType(String))
            lst_pos1.Columns.Add("S1", GetType(String))
            lst_pos1.Columns.Add("S0", GetType(String))
            lst_pos1.Columns.Add("TX", GetType(String))
            lst_pos1.Columns.Add("OZ", GetType(String))
            lst_ozdaten.Tables.Add(lst_pos1)


            Dim ds As Integer
            Dim modulo As Integer
            Dim lst_text As String
            Dim lst_oz As String
            Dim lst_fehler As String

            ' F records the level of the last heading row so a following deeper row can insert
            ' missing levels: 3 after an ST4 heading, 2 after ST3, 1 after ST2, 0 after ST1 or a
            ' position.
            Dim F As Integer = 0

            For ds = 0 To dtKABPOS.Rows.Count - 1

                ' The progress interval grows with the row count: below 50 rows every row after
                ' the first steps the bar, 50 to 99 every 10th, up to every 1000th from 5000 rows;
                ' with 300 rows the bar steps at rows 50, 100, 150, 200 and 250.
                If dtKABPOS.Rows.Count < 50 Then
                    modulo = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    modulo = ds Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    modulo = ds Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    modulo = ds Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    modulo = ds Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    modulo = ds Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    modulo = ds Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    modulo = ds Mod 500
                Else
                    modulo = ds Mod 1000
                End If

                ' ds > 0 keeps row 0 from stepping the bar, since 0 Mod n is always 0.
                If modulo = 0 And ds > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & ds & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                lst_oz = iBSStr(dtKABPOS.Rows(ds).Item("OZ"))
                lst_text = iBSStr(dtKABPOS.Rows(ds).Item("TEXT"))


                ' KAS113_LSHIFT writes its results into the shared G_ fields; the branches below
                ' test G_POS first and then ST1 up to ST4, so the deepest filled level decides the
                ' table.
                KAS113_LSHIFT(lst_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2,
                              G_OZST1, G_OZPOS, G_OZIND,
                              G_ST5, G_ST4, G_ST3, G_ST2,
                              G_ST1, G_POS, G_IND, G_DROZ)
                ' The display text is the formatted OZ from G_DROZ followed by the row text.
                lst_fehler = G_DROZ & " " & lst_text

                If G_POS <> "" Then
                    ' letzte_oz keeps the OZ of the last position row, used after the loop for the
                    ' upper limits.
                    letzte_oz = iBSStr(dtKABPOS.Rows(ds).Item("OZ"))
                    ' A position right after a heading gets placeholder rows with OZ Fehlstufe for
                    ' each level in between; after an ST4 heading (F = 3) it adds st3, st2 and st1
                    ' rows whose TX is the dotted key path, so the relations find a parent for it.
                    If F = 3 Then
                        lst_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        lst_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        lst_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If F = 2 Then
                        lst_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        lst_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If F = 1 Then
                        lst_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' With an index, S0 joins position and index with an underscore, so position
                    ' 10 with index A gives 10_A.
                    If G_IND = "" Then
                        lst_pos1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, lst_fehler, lst_oz)
                    Else
                        lst_pos1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, lst_fehler, lst_oz)
                    End If

                    F = 0
                ElseIf G_ST1 <> "" Then
                    ' An ST1 heading right after an ST3 or ST4 heading gets placeholder parents.
                    If F = 3 Then
                        lst_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    If F = 2 Or F = 3 Then
                        lst_st2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    lst_st1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, lst_fehler, lst_oz)
                    F = 0
                ElseIf G_ST2 <> "" Then
                    ' An ST2 heading needs a placeholder ST3 only when it directly follows an ST4
                    ' heading.
                    If F = 3 Then
                        lst_st3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    lst_st2.Rows.Add(G_ST4, G_ST3, G_ST2, lst_fehler, lst_oz)
                    F = 1
                ElseIf G_ST3 <> "" Then
                    lst_st3.Rows.Add(G_ST4, G_ST3, lst_fehler, lst_oz)
                    F = 2
                ElseIf G_ST4 <> "" Then
                    lst_pos.Rows.Add(G_ST4, lst_fehler, lst_oz)
                    F = 3
                ElseIf G_POS = "" And G_IND <> "" Then
                    lst_pos.Rows.Add(G_IND, G_IND & " " & lst_fehler, lst_oz)
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            Dim ParentColumn_st4, ParentColumn_st3 As DataColumn
            ParentColumn_st4 = lst_ozdaten.Tables("st4").Columns("S4")
            ParentColumn_st3 = lst_ozdaten.Tables("st3").Columns("S4")

            ' Each relation links a parent's full key to the matching leading columns of the
            ' child. Built this way it also adds constraints, so a child key without a parent row,
            ' or a repeated parent key, makes Relations.Add throw and the Catch switches to
            ' L_OZ_LIST.
            Dim Relation1 As DataRelation = New DataRelation("S4_S3", ParentColumn_st4, ParentColumn_st3)
            lst_ozdaten.Relations.Add(Relation1)

            Dim ParentColumn_st3a(1) As DataColumn
            ParentColumn_st3a(0) = lst_ozdaten.Tables("st3").Columns("S4")
            ParentColumn_st3a(1) = lst_ozdaten.Tables("st3").Columns("S3")
            Dim ParentColumn_st2(1) As DataColumn
            ParentColumn_st2(0) = lst_ozdaten.Tables("st2").Columns("S4")
            ParentColumn_st2(1) = lst_ozdaten.Tables("st2").Columns("S3")
            Dim Relation2 As DataRelation = New DataRelation("S3_S2", ParentColumn_st3a, ParentColumn_st2)
            lst_ozdaten.Relations.Add(Relation2)

            Dim ParentColumn_st2a(2) As DataColumn
            ParentColumn_st2a(0) = lst_ozdaten.Tables("st2").Columns("S4")
            ParentColumn_st2a(1) = lst_ozdaten.Tables("st2").Columns("S3")
            ParentColumn_st2a(2) = lst_ozdaten.Tables("st2").Columns("S2")
            Dim ParentColumn_st1(2) As DataColumn
            ParentColumn_st1(0) = lst_ozdaten.Tables("st1").Columns("S4")
            ParentColumn_st1(1) = lst_ozdaten.Tables("st1").Columns("S3")
            ParentColumn_st1(2) = lst_ozdaten.Tables("st1").Columns("S2")
            Dim Relation3 As DataRelation = New DataRelation("S2_S1", ParentColumn_st2a, ParentColumn_st1)
            lst_ozdaten.Relations.Add(Relation3)

            Dim ParentColumn_st1a(3) As DataColumn
            ParentColumn_st1a(0) = lst_ozdaten.Tables("st1").Columns("S4")
            ParentColumn_st1a(1) = lst_ozdaten.Tables("st1").Columns("S3")
            ParentColumn_st1a(2) = lst_ozdaten.Tables("st1").Columns("S2")
            ParentColumn_st1a(3) = lst_ozdaten.Tables("st1").Columns("S1")
            Dim ParentColumn_pos1(3) As DataColumn
            ParentColumn_pos1(0) = lst_ozdaten.Tables("pos").Columns("S4")
            ParentColumn_pos1(1) = lst_ozdaten.Tables("pos").Columns("S3")
            ParentColumn_pos1(2) = lst_ozdaten.Tables("pos").Columns("S2")
            ParentColumn_pos1(3) = lst_ozdaten.Tables("pos").Columns("S1")
            Dim Relation4 As DataRelation = New DataRelation("S1_S0", ParentColumn_st1a, ParentColumn_pos1)
            lst_ozdaten.Relations.Add(Relation4)


            ' Bound to the DataSet, the grid shows st4 as the root band with the related tables
            ' nested beneath it.
            OZANZ.DataSource = lst_ozdaten

        Catch ex As Exception
            ' Any exception, including a failed relation, replaces the tree with L_OZ_LIST; the
            ' limit fields below are still set.
            L_OZ_LIST()
        Finally

        End Try

        ' Runs in both outcomes of the Try, so the G_ fields end up describing letzte_oz rather
        ' than the last row read.
        KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2,
                              G_OZST1, G_OZPOS, G_OZIND,
                              G_ST5, G_ST4, G_ST3, G_ST2,
                              G_ST1, G_POS, G_IND, G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        ' Without a position, the upper limit becomes as many 9s as G_OZPOS, so 3 gives 999, and
        ' any value outside 1 to 7 gives eight 9s.
        If G_POS = "" Then
            If G_OZPOS = 1 Then
                G_POS = "9"
            ElseIf G_OZPOS = 2 Then
                G_POS = "99"
            ElseIf G_OZPOS = 3 Then
                G_POS = "999"
            ElseIf G_OZPOS = 4 Then
                G_POS = "9999"
            ElseIf G_OZPOS = 5 Then
                G_POS = "99999"
            ElseIf G_OZPOS = 6 Then
                G_POS = "999999"
            ElseIf G_OZPOS = 7 Then
                G_POS = "9999999"
            Else
                G_POS = "99999999"
            End If
        End If
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

    End Sub
    Private Sub OZANZ_Click(sender As Object, e As EventArgs) Handles OZANZ.Click
        ' A click on the grid toggles the selection of the active row.
        OZANZ.PerformAction(UltraGridAction.ToggleRowSel)
    End Sub
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        Dim lst_oz As String = ""
        ' While StartMerker is True, activating rows leaves the *_akt fields unchanged.
        If StartMerker = True Then
            Exit Sub
        End If
        If OZANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' Reading the OZ cell can fail, for instance when its value cannot convert to String; the
        ' handler then leaves the *_akt fields as they were.
        Try
            lst_oz = OZANZ.ActiveRow.Cells("OZ").Value
        Catch ex As Exception
            Exit Sub
        End Try

        ' Placeholder rows pass Fehlstufe as the OZ here.
        KAS113_LSHIFT(lst_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2,
                          G_OZST1, G_OZPOS, G_OZIND,
                          G_ST5, G_ST4, G_ST3, G_ST2,
                          G_ST1, G_POS, G_IND, G_DROZ)
        ' The *_akt fields keep the levels of the active row, copied out of the shared G_ fields
        ' before another split overwrites them.
        st5_akt = G_ST5
        st4_akt = G_ST4
        st3_akt = G_ST3
        st2_akt = G_ST2
        st1_akt = G_ST1
        pos_akt = G_POS
        ind_akt = G_IND

    End Sub

    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        ' While P_TRE is True, Enter and Space get no special handling here.
        If P_TRE = True Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.Enter
                OZANZ.PerformAction(UltraGridAction.BelowRow)
                ' Setting Handled stops the grid from also processing the key after the move to
                ' the next row.
                e.Handled = True

            Case Keys.Space
                If OZANZ.ActiveRow Is Nothing Then Exit Select
                ' Space flips MARK and moves down, so pressing it repeatedly marks consecutive
                ' rows.
                If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    OZANZ.ActiveRow.Cells("MARK").Value = True
                End If
                OZANZ.PerformAction(UltraGridAction.BelowRow)
                e.Handled = True
        End Select
    End Sub
    Private Sub OZANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles OZANZ.ClickCell
        If P_TRE = True Then
            Exit Sub
        End If
        ' Clicking a cell flips MARK and sets the row's selection to match; any failure, such as
        ' no active row, is ignored.
        Try
            If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                OZANZ.ActiveRow.Cells("MARK").Value = False
                OZANZ.ActiveRow.Selected = False
            Else
                OZANZ.ActiveRow.Cells("MARK").Value = True
                OZANZ.ActiveRow.Selected = True
            End If

        Catch ex As Exception
        End Try

    End Sub


End Class
