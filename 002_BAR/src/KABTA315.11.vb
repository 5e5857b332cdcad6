' Both methods read the rows of dtKABPOS into a DataSet of level tables linked by DataRelations
' and bind it to OZANZ. L_OZ_TREE2 uses two levels above the position and L_OZ_TREE3 uses three.
' Each row's OZ is split by KAS113_LSHIFT into the shared G_ fields. Which of those fields are
' filled decides the table that receives the row, and G_DROZ plus a built text becomes its label.
' When a level is skipped, placeholder "Fehlstufe" parent rows are inserted so that the relations
' still find a parent. Progress is reported through UPB at intervals scaled to the row count, and
' any exception switches to L_OZ_LIST instead.
Imports GL

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Positionendaten eines Kalkulationsblattes in ein TreeView einlesen ([Stufe#])
    Private Sub L_OZ_TREE2()
        ' Everything runs inside this Try, including adding the relations. Those are created with
        ' constraints, so a duplicate parent key or a child row without a matching parent throws
        ' here and the flat list is shown instead of a partial tree.
        Try
            'DataSet erzeugen
            Dim dsOZ As New DataSet
            'Datatable st2 erzeugen
            Dim dtOZst2 As New DataTable
            ' st2 holds the top level; its S2 value must be unique because it becomes the parent
            ' key of relation S2_S1.
            dtOZst2.TableName = "st2"
            dtOZst2.Columns.Add("S2", GetType(String))
            dtOZst2.Columns.Add("TX", GetType(String))
            dtOZst2.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZst2)
            'Datatable st1 erzeugen
            Dim dtOZst1 As New DataTable
            ' st1 repeats its parent's S2 next to its own S1, so the pair (S2, S1) can act as the
            ' composite key for the position relation.
            dtOZst1.TableName = "st1"
            dtOZst1.Columns.Add("S2", GetType(String))
            dtOZst1.Columns.Add("S1", GetType(String))
            dtOZst1.Columns.Add("TX", GetType(String))
            dtOZst1.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZst1)
            'Datatable pos erzeugen
            Dim dtOZpos As New DataTable
            ' pos carries the full parent path S2/S1, and S0 holds the position number with any
            ' index suffix.
            dtOZpos.TableName = "pos"
            dtOZpos.Columns.Add("S2", GetType(String))
            dtOZpos.Columns.Add("S1", GetType(String))
            dtOZpos.Columns.Add("S0", GetType(String))
            dtOZpos.Columns.Add("TX", GetType(String))
            dtOZpos.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZpos)
            'Kalkulationsblatt einlesen
            Dim lngCalc As Integer
            Dim intStep As Integer
            ' Holds 1 right after a level-2 row and is reset to 0 by any level-1 or position row.
            ' It records whether the next position lacks its level-1 parent.
            Dim intStufeGap As Integer = 0 'Stufe 1 wurde übersprungen
            For lngCalc = 0 To dtKABPOS.Rows.Count - 1
                ' The progress interval grows with the sheet size. For 250 rows, Mod 50 steps the
                ' bar at rows 50, 100, 150 and 200. Below 50 rows intStep stays 0, so every row
                ' after the first steps the bar.
                If dtKABPOS.Rows.Count < 50 Then
                    intStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    intStep = lngCalc Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    intStep = lngCalc Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    intStep = lngCalc Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    intStep = lngCalc Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    intStep = lngCalc Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    intStep = lngCalc Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    intStep = lngCalc Mod 500
                Else
                    intStep = lngCalc Mod 1000
                End If
                ' lngCalc > 0 keeps row 0, where every Mod result is 0, from stepping the bar.
                ' Refresh repaints the form during the long loop.
                If intStep = 0 And lngCalc > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & lngCalc & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                'OZ einlesen
                Dim strOZ As String = iBSStr(dtKABPOS.Rows(lngCalc).Item("OZ"))
                'Langtext bilden
                Dim strTX As String
                ' Level rows are labelled with their text only. Line breaks are replaced by spaces
                ' so the label stays on one line.
                If iBSBool(dtKABPOS.Rows(lngCalc).Item("KZ_STUFE")) = True Then
                    strTX = iBSStr(dtKABPOS.Rows(lngCalc).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    ' For position rows, a non-blank DIM value is put in front of the text in
                    ' brackets.
                    If iBSStr(dtKABPOS.Rows(lngCalc).Item("DIM")).Trim = "" Then
                        strTX = iBSStr(dtKABPOS.Rows(lngCalc).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        strTX = "[" & iBSStr(dtKABPOS.Rows(lngCalc).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(lngCalc).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    ' The price prefix is added only for a non-zero EP_FAK, with the percentage
                    ' appended when PROZENT is non-zero. For EP_FAK 1234.5 and PROZENT 7 under a
                    ' German culture, the label is "[1.234,50 €][7,00 %] · [DIM] · TEXT".
                    ' Separators follow the current culture.
                    If iBSDec(dtKABPOS.Rows(lngCalc).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(lngCalc).Item("PROZENT")) = 0 Then
                            strTX = "[" & iBSDec(dtKABPOS.Rows(lngCalc).Item("EP_FAK")).ToString("###,###,##0.00") & " €] · " & strTX
                        Else
                            strTX = "[" & iBSDec(dtKABPOS.Rows(lngCalc).Item("EP_FAK")).ToString("###,###,##0.00") & " €][" & iBSDec(dtKABPOS.Rows(lngCalc).Item("PROZENT")).ToString("##0.00") & " %] · " & strTX
                        End If
                    End If
                End If
                'OZ-Positionsfeld zerlegen
                KAS113_LSHIFT(strOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' The final label is the display OZ from G_DROZ followed by the text built above.
                Dim strOZ_TX As String = G_DROZ & " · " & strTX
                'DataTables aufbauen...
                If G_POS <> "" Then
                    'Fehlstufe
                    If intStufeGap = 1 Then
                        ' A position that directly follows a level-2 row gets a placeholder st1
                        ' row built from its own S2/S1. The TX column holds "S2.S1" and the OZ
                        ' column holds "Fehlstufe". Without it, relation S1_S0 would find no
                        ' parent for the position.
                        dtOZst1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' In VB an empty string also equals Nothing, so a blank index gives the plain
                    ' position number.
                    If G_IND = Nothing Then
                        dtOZpos.Rows.Add(G_ST2, G_ST1, G_POS, strOZ_TX, strOZ)
                    Else
                        ' A non-empty index is joined with an underscore, so position 0010 with
                        ' index A becomes "0010_A" in S0.
                        dtOZpos.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, strOZ_TX, strOZ)
                    End If
                    ' Resetting here limits the placeholder to the first position after the gap.
                    ' Later positions reuse the st1 row it created.
                    intStufeGap = 0
                ElseIf G_ST1 <> "" Then
                    ' A level-1 row closes any gap. A row in which none of POS, ST1 or ST2 is set
                    ' falls through every branch and is not shown.
                    dtOZst1.Rows.Add(G_ST2, G_ST1, strOZ_TX, strOZ)
                    intStufeGap = 0
                ElseIf G_ST2 <> "" Then
                    dtOZst2.Rows.Add(G_ST2, strOZ_TX, strOZ)
                    intStufeGap = 1
                End If
            Next
            'Tabellenspalten der Positionen aufbauen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            'Relationen erzeugen
            Dim dcr1(0) As DataColumn
            ' Relation S2_S1 links st2.S2 to st1.S2.
            dcr1(0) = dsOZ.Tables("st2").Columns("S2")
            Dim dcr2(0) As DataColumn
            dcr2(0) = dsOZ.Tables("st1").Columns("S2")
            Dim drS2S1 As New DataRelation("S2_S1", dcr1, dcr2)
            dsOZ.Relations.Add(drS2S1)
            ' The position relation needs both S2 and S1, because S1 values repeat under different
            ' S2 parents.
            Dim dcr3(1) As DataColumn
            dcr3(0) = dsOZ.Tables("st1").Columns("S2")
            dcr3(1) = dsOZ.Tables("st1").Columns("S1")
            Dim dcr4(1) As DataColumn
            dcr4(0) = dsOZ.Tables("pos").Columns("S2")
            dcr4(1) = dsOZ.Tables("pos").Columns("S1")
            Dim drS1S0 As New DataRelation("S1_S0", dcr3, dcr4)
            dsOZ.Relations.Add(drS1S0)
            ' Binding happens only after all rows and relations exist. If an earlier step throws,
            ' OZANZ is never given this DataSet.
            OZANZ.DataSource = dsOZ
        Catch ex As Exception
            'Bei Fehler (z.B. keine Stufen vorhanden) Flachliste schreiben
            L_OZ_LIST()
        Finally

        End Try
    End Sub

    ' Positionendaten eines Kalkulationsblattes in ein TreeView einlesen ([Stufe#]) Haupt/Gew/UG
    Private Sub L_OZ_TREE3()
        ' The three-level variant works the same way as L_OZ_TREE2, with S3 above S2. Every table
        ' carries the full key path down from S3.
        Try
            'DataSet erzeugen
            Dim dsOZ As New DataSet
            'Datatable st3 erzeugen
            Dim dtOZst3 As New DataTable
            dtOZst3.TableName = "st3"
            dtOZst3.Columns.Add("S3", GetType(String))
            dtOZst3.Columns.Add("TX", GetType(String))
            dtOZst3.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZst3)
            'Datatable st2 erzeugen
            Dim dtOZst2 As New DataTable
            dtOZst2.TableName = "st2"
            dtOZst2.Columns.Add("S3", GetType(String))
            dtOZst2.Columns.Add("S2", GetType(String))
            dtOZst2.Columns.Add("TX", GetType(String))
            dtOZst2.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZst2)
            'Datatable st1 erzeugen
            Dim dtOZst1 As New DataTable
            dtOZst1.TableName = "st1"
            dtOZst1.Columns.Add("S3", GetType(String))
            dtOZst1.Columns.Add("S2", GetType(String))
            dtOZst1.Columns.Add("S1", GetType(String))
            dtOZst1.Columns.Add("TX", GetType(String))
            dtOZst1.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZst1)
            'Datatable pos erzeugen
            Dim dtOZpos As New DataTable
            dtOZpos.TableName = "pos"
            dtOZpos.Columns.Add("S3", GetType(String))
            dtOZpos.Columns.Add("S2", GetType(String))
            dtOZpos.Columns.Add("S1", GetType(String))
            dtOZpos.Columns.Add("S0", GetType(String))
            dtOZpos.Columns.Add("TX", GetType(String))
            dtOZpos.Columns.Add("OZ", GetType(String))
            dsOZ.Tables.Add(dtOZpos)
            'Kalkulationsblatt einlesen
            Dim lngCalc As Integer
            Dim intStep As Integer
            ' Set to 2 after a level-3 row and to 1 after a level-2 row. It tells how many parent
            ' levels the next lower row is missing.
            Dim intStufeGap As Integer = 0 'Stufe 1 wurde übersprungen
            For lngCalc = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 50 Then
                    intStep = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    intStep = lngCalc Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    intStep = lngCalc Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    intStep = lngCalc Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    intStep = lngCalc Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    intStep = lngCalc Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    intStep = lngCalc Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    intStep = lngCalc Mod 500
                Else
                    intStep = lngCalc Mod 1000
                End If
                If intStep = 0 And lngCalc > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & lngCalc & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                'OZ einlesen
                Dim strOZ As String = iBSStr(dtKABPOS.Rows(lngCalc).Item("OZ"))
                'Langtext bilden
                Dim strTX As String
                If iBSBool(dtKABPOS.Rows(lngCalc).Item("KZ_STUFE")) = True Then
                    strTX = iBSStr(dtKABPOS.Rows(lngCalc).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    If iBSStr(dtKABPOS.Rows(lngCalc).Item("DIM")).Trim = "" Then
                        strTX = iBSStr(dtKABPOS.Rows(lngCalc).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        strTX = "[" & iBSStr(dtKABPOS.Rows(lngCalc).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(lngCalc).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    If iBSDec(dtKABPOS.Rows(lngCalc).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(lngCalc).Item("PROZENT")) = 0 Then
                            strTX = "[" & iBSDec(dtKABPOS.Rows(lngCalc).Item("EP_FAK")).ToString("###,###,##0.00") & " €] · " & strTX
                        Else
                            strTX = "[" & iBSDec(dtKABPOS.Rows(lngCalc).Item("EP_FAK")).ToString("###,###,##0.00") & " €][" & iBSDec(dtKABPOS.Rows(lngCalc).Item("PROZENT")).ToString("##0.00") & " %] · " & strTX
                        End If
                    End If
                End If
                'OZ-Positionsfeld zerlegen
                KAS113_LSHIFT(strOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim strOZ_TX As String = G_DROZ & " · " & strTX
                'DataTables aufbauen...
                If G_POS <> "" Then
                    'Fehlstufe
                    If intStufeGap = 2 Then
                        dtOZst2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtOZst1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' After a level-2 row only the st1 parent is missing. The two checks cannot
                    ' both be true, because intStufeGap has a single value.
                    If intStufeGap = 1 Then
                        dtOZst1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dtOZpos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, strOZ_TX, strOZ)
                    Else
                        dtOZpos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, strOZ_TX, strOZ)
                    End If
                    intStufeGap = 0
                ElseIf G_ST1 <> "" Then
                    ' A level-1 row directly under a level-3 row needs a placeholder st2 parent so
                    ' that relation S2_S1 holds.
                    If intStufeGap = 2 Then
                        dtOZst2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dtOZst1.Rows.Add(G_ST3, G_ST2, G_ST1, strOZ_TX, strOZ)
                    intStufeGap = 0
                ElseIf G_ST2 <> "" Then
                    dtOZst2.Rows.Add(G_ST3, G_ST2, strOZ_TX, strOZ)
                    ' A level-2 row only sets the gap to 1, because its own st3 parent already
                    ' exists when it follows the level-3 row.
                    intStufeGap = 1
                ElseIf G_ST3 <> "" Then
                    dtOZst3.Rows.Add(G_ST3, strOZ_TX, strOZ)
                    ' A new top-level row starts a fresh gap of 2 until a lower level arrives.
                    intStufeGap = 2
                End If
            Next
            'Tabellenspalten der Positionen aufbauen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            'Relationen erzeugen
            Dim dcr1(0) As DataColumn
            ' Relation S3_S2 links on S3 alone. Relations S2_S1 and S1_S0 below use two and three
            ' key columns, so each level is matched by its full path.
            dcr1(0) = dsOZ.Tables("st3").Columns("S3")
            Dim dcr2(0) As DataColumn
            dcr2(0) = dsOZ.Tables("st2").Columns("S3")
            Dim drS3S2 As New DataRelation("S3_S2", dcr1, dcr2)
            dsOZ.Relations.Add(drS3S2)
            Dim dcr3(1) As DataColumn
            dcr3(0) = dsOZ.Tables("st2").Columns("S3")
            dcr3(1) = dsOZ.Tables("st2").Columns("S2")
            Dim dcr4(1) As DataColumn
            dcr4(0) = dsOZ.Tables("st1").Columns("S3")
            dcr4(1) = dsOZ.Tables("st1").Columns("S2")
            Dim drS2S1 As New DataRelation("S2_S1", dcr3, dcr4)
            dsOZ.Relations.Add(drS2S1)
            ' Three columns are needed because S1 is unique only within one S3/S2 combination.
            Dim dcr5(2) As DataColumn
            dcr5(0) = dsOZ.Tables("st1").Columns("S3")
            dcr5(1) = dsOZ.Tables("st1").Columns("S2")
            dcr5(2) = dsOZ.Tables("st1").Columns("S1")
            Dim dcr6(2) As DataColumn
            dcr6(0) = dsOZ.Tables("pos").Columns("S3")
            dcr6(1) = dsOZ.Tables("pos").Columns("S2")
            dcr6(2) = dsOZ.Tables("pos").Columns("S1")
            Dim drS1S0 As New DataRelation("S1_S0", dcr5, dcr6)
            dsOZ.Relations.Add(drS1S0)
            ' Only a complete DataSet with all three relations reaches OZANZ. Any earlier
            ' exception shows L_OZ_LIST instead.
            OZANZ.DataSource = dsOZ
        Catch ex As Exception
            'Bei Fehler (z.B. keine Stufen vorhanden) Flachliste schreiben
            L_OZ_LIST()
        Finally

        End Try
    End Sub

End Class
