' Builds two displays of the positions in dtKABPOS: a five-level outline tree in a DataSet bound
' to OZANZ, and a flat list in dtPOS bound to FIANZ through the dvPOS view. Each row's OZ string
' is split by KAS113.KAS113_LSHIFT into the shared G_ level fields, and those fields decide which
' tree table receives the row. A running level counter compares each row with the last header row
' seen, so that placeholder parents can be added where levels were skipped. If building or
' relating the tables throws, control falls back to L_OZ_LIST, and the progress bar is switched
' off afterwards on both paths.
Imports GL.GLModule
Imports GL
Imports MTI.MTIModule
Imports MTI
Imports PRGP.PRGPModule
#If CBS = 0 Then
Imports ADS.ADSModule
#End If
Imports ADS
Imports combit
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The view over dtPOS that feeds FIANZ, kept in a form field so that it outlives L_OZ_TREE4.
    ''' </summary>
    Dim dvPOS As DataView

    ''' <summary>
    ''' Fills both displays in one pass over dtKABPOS, then links the five tree tables through
    ''' DataRelations whose key columns grow by one level at each step.
    ''' </summary>
    Private Sub L_OZ_TREE4()

        Try

            Dim dsOZST As DataSet
            Dim dtST4 As DataTable
            Dim dtST3 As DataTable
            Dim dtST2 As DataTable
            Dim dtST1 As DataTable
            Dim dtST0 As DataTable
            Dim ebene As Integer
            Dim ANZ As Integer

            ' Each tree table repeats the keys of every level above it (st3 has S4 and S3, and so
            ' on), so a child row can match its parent on all of them; TX holds the shown text and
            ' OZ the raw ordinal number.
            dsOZST = New DataSet
            dtST4 = New DataTable
            dtST4.TableName = "st4"
            dtST4.Columns.Add("S4", GetType(String))
            dtST4.Columns.Add("TX", GetType(String))
            dtST4.Columns.Add("OZ", GetType(String))
            dsOZST.Tables.Add(dtST4)

            dtST3 = New DataTable
            dtST3.TableName = "st3"
            dtST3.Columns.Add("S4", GetType(String))
            dtST3.Columns.Add("S3", GetType(String))
            dtST3.Columns.Add("TX", GetType(String))
            dtST3.Columns.Add("OZ", GetType(String))
            dsOZST.Tables.Add(dtST3)

            dtST2 = New DataTable
            dtST2.TableName = "st2"
            dtST2.Columns.Add("S4", GetType(String))
            dtST2.Columns.Add("S3", GetType(String))
            dtST2.Columns.Add("S2", GetType(String))
            dtST2.Columns.Add("TX", GetType(String))
            dtST2.Columns.Add("OZ", GetType(String))
            dsOZST.Tables.Add(dtST2)

            dtST1 = New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S4", GetType(String))
            dtST1.Columns.Add("S3", GetType(String))
            dtST1.Columns.Add("S2", GetType(String))
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            dsOZST.Tables.Add(dtST1)

            dtST0 = New DataTable
            dtST0.TableName = "pos"
            dtST0.Columns.Add("S4", GetType(String))
            dtST0.Columns.Add("S3", GetType(String))
            dtST0.Columns.Add("S2", GetType(String))
            dtST0.Columns.Add("S1", GetType(String))
            dtST0.Columns.Add("S0", GetType(String))
            dtST0.Columns.Add("TX", GetType(String))
            dtST0.Columns.Add("OZ", GetType(String))
            dsOZST.Tables.Add(dtST0)

            'AUFBAU Tabelle dtPOS
            ebene = 0
            ' The flat list keeps the printable ordinal number, the raw OZ, the text, the
            ' formatted quantity, the unit, and all three joined in ALL.
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String)) '1
            dtPOS.Columns.Add("OZ_", GetType(String)) '2
            dtPOS.Columns.Add("TEX", GetType(String)) '3
            dtPOS.Columns.Add("MEN", GetType(String)) '4
            dtPOS.Columns.Add("ME_", GetType(String)) '5
            dtPOS.Columns.Add("ALL", GetType(String)) '6
            'AUFBAU Tabelle dtPOS

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' The progress bar steps once every ANZ-th row, and the interval widens with the row
            ' count: with 250 rows, z Mod 50 steps at z = 50, 100, 150 and 200; with fewer than 50
            ' rows ANZ stays 0, so every row after the first steps.
            For z As Integer = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    ANZ = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ANZ = z Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ANZ = z Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ANZ = z Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ANZ = z Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ANZ = z Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ANZ = z Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ANZ = z Mod 500
                Else
                    ANZ = z Mod 1000
                End If

                If ANZ = 0 And z > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText($"Einlesen der Positionen ['{z}' von'{dtKABPOS.Rows.Count}'] aktiv...")
                    Me.Refresh()
                End If

                Dim tmp As String = iBSStr(dtKABPOS.Rows(z)("OZ"))
                Dim TXT As String

                ' A row that throws while being written is left out of the flat list, but the code
                ' below still places it in the tree.
                Try
                    drPOS = dtPOS.NewRow
                    KAS113.KAS113_LSHIFT(tmp, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(z)("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(z)("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(z)("LANG")).Trim
                    ' The zero check compares with "0,000", so it clears zero quantities only
                    ' where the current culture uses a comma as decimal separator.
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(z)("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(z)("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try

                ' Header rows (KZ_STUFE) show only their text. Positions get prefixes instead: a
                ' unit of m2, a text of Wall, EP_FAK 12.5 and PROZENT 0 give "[12,50 €] · [m2] ·
                ' Wall" under a comma-decimal culture.
                If iBSBool(dtKABPOS.Rows(z)("KZ_STUFE")) Then
                    TXT = iBSStr(dtKABPOS.Rows(z)("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    If iBSStr(dtKABPOS.Rows(z)("DIM")).Trim = "" Then
                        TXT = iBSStr(dtKABPOS.Rows(z)("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        TXT = "[" & iBSStr(dtKABPOS.Rows(z)("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(z)("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    If iBSDec(dtKABPOS.Rows(z)("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(z)("PROZENT")) = 0 Then
                            TXT = "[" & iBSDec(dtKABPOS.Rows(z)("EP_FAK")).ToString("###,###,##0.00") & " €] · " & TXT
                        Else
                            TXT = "[" & iBSDec(dtKABPOS.Rows(z)("EP_FAK")).ToString("###,###,##0.00") & " €][" & iBSDec(dtKABPOS.Rows(z)("PROZENT")).ToString("##0.00") & " %] · " & TXT
                        End If
                    End If
                End If

                ' Refills the G_ fields from tmp, because the level tests below read G_POS, G_ST1
                ' to G_ST4, G_IND and G_DROZ.
                KAS113.KAS113_LSHIFT(tmp, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim TX5 As String = ""

                ' Only positions whose POSART is neither "N" nor 1 have a type text looked up; an
                ' empty TX5 adds no prefix.
                If G_POS <> "" Then
                    If iBSStr(dtKABPOS.Rows(z)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(z)("POSART")) = 1 Then
                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(z)("POSART")).Trim, TX5)
                        If TX5 <> "" Then TXT = TX5 & " · " & TXT
                    End If
                End If

                Dim tmp1 As String = G_DROZ & " · " & TXT

                ' ebene counts the levels still open below the last header: 3 after an st4 row, 2
                ' after st3, 1 after st2, 0 after st1 or a position. A position that follows such
                ' a header gets "Fehlstufe" rows for each missing level, with the dotted key path
                ' as TX, so that the relations below find a parent for it.
                If G_POS <> "" Then

                    If ebene = 3 Then
                        dtST3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dtST2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtST1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If ebene = 2 Then
                        dtST2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtST1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If ebene = 1 Then
                        dtST1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    ' A position with an empty index is keyed by G_POS alone; one with an index
                    ' becomes G_POS & "_" & G_IND, so that its key differs from the unindexed
                    ' position.
                    If G_IND = Nothing Then
                        dtST0.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, tmp1, tmp)
                    Else
                        dtST0.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, tmp1, tmp)
                    End If

                    ebene = 0
                ElseIf G_ST1 <> "" Then

                    ' The missing levels above are filled here with Fehlstufe rows.
                    If ebene = 3 Then dtST3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    ' Only the levels between the last header and this st1 row are filled in; with
                    ' ebene 1 the st2 parent already exists, so nothing is added.
                    If ebene >= 2 Then dtST2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    dtST1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, tmp1, tmp)
                    ebene = 0
                ElseIf G_ST2 <> "" Then
                    If ebene = 3 Then dtST3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    dtST2.Rows.Add(G_ST4, G_ST3, G_ST2, tmp1, tmp)
                    ebene = 1
                ElseIf G_ST3 <> "" Then
                    dtST3.Rows.Add(G_ST4, G_ST3, tmp1, tmp)
                    ebene = 2
                ElseIf G_ST4 <> "" Then
                    dtST4.Rows.Add(G_ST4, tmp1, tmp)
                    ebene = 3
                End If

                ' LEPO is set only once, from the first position row, and only while it is still
                ' empty.
                If LEPO = "" And G_POS <> "" Then LEPO = iBSStr(dtKABPOS.Rows(z)("OZ"))
            Next

            iBS_SetStatusText("Positionen 00 aktiv...")

            Dim rel1(0) As DataColumn
            Dim rel2(0) As DataColumn
            rel1(0) = dsOZST.Tables("st4").Columns("S4")
            rel2(0) = dsOZST.Tables("st3").Columns("S4")
            ' These DataRelation constructors also create constraints: the parent keys must be
            ' unique and every child needs a matching parent. If the rows break that,
            ' Relations.Add throws, and the outer Catch switches to L_OZ_LIST.
            Dim relV1 As New System.Data.DataRelation("S4_S3", rel1, rel2)
            dsOZST.Relations.Add(relV1)

            Dim rel3(1) As DataColumn
            Dim rel4(1) As DataColumn
            rel3(0) = dsOZST.Tables("st3").Columns("S4")
            rel3(1) = dsOZST.Tables("st3").Columns("S3")
            rel4(0) = dsOZST.Tables("st2").Columns("S4")
            rel4(1) = dsOZST.Tables("st2").Columns("S3")
            Dim relV2 As New System.Data.DataRelation("S3_S2", rel3, rel4)
            dsOZST.Relations.Add(relV2)

            Dim rel5(2) As DataColumn
            Dim rel6(2) As DataColumn
            rel5(0) = dsOZST.Tables("st2").Columns("S4")
            rel5(1) = dsOZST.Tables("st2").Columns("S3")
            rel5(2) = dsOZST.Tables("st2").Columns("S2")
            rel6(0) = dsOZST.Tables("st1").Columns("S4")
            rel6(1) = dsOZST.Tables("st1").Columns("S3")
            rel6(2) = dsOZST.Tables("st1").Columns("S2")
            Dim relV3 As New System.Data.DataRelation("S2_S1", rel5, rel6)
            dsOZST.Relations.Add(relV3)

            Dim rel7(3) As DataColumn
            Dim rel8(3) As DataColumn
            rel7(0) = dsOZST.Tables("st1").Columns("S4")
            rel7(1) = dsOZST.Tables("st1").Columns("S3")
            rel7(2) = dsOZST.Tables("st1").Columns("S2")
            rel7(3) = dsOZST.Tables("st1").Columns("S1")
            rel8(0) = dsOZST.Tables("pos").Columns("S4")
            rel8(1) = dsOZST.Tables("pos").Columns("S3")
            rel8(2) = dsOZST.Tables("pos").Columns("S2")
            rel8(3) = dsOZST.Tables("pos").Columns("S1")
            Dim relV4 As New System.Data.DataRelation("S1_S0", rel7, rel8)
            dsOZST.Relations.Add(relV4)

            ' The tree control gets the whole DataSet, so it can follow the four relations from
            ' st4 down to pos.
            OZANZ.DataSource = dsOZST

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

        Catch
            ' Any failure while building the tree falls back to L_OZ_LIST in place of the tree
            ' display.
            L_OZ_LIST()
        Finally


        End Try

        ' Placed after the Try block, so the progress bar is switched off whether the tree was
        ' built or L_OZ_LIST was used.
        L_PB_ANZ("AUS", 0)

    End Sub

End Class
