' Builds the outline-number (OZ) tree for the grid OZANZ and the flat position list for FIANZ from
' the rows of dtKABPOS. One routine handles two stage levels and the other handles three. Each
' routine walks the rows once and splits every OZ with KAS113_LSHIFT into the shared G_ stage,
' position, index and printable-OZ fields. It builds a display text for the row and files the row
' by the deepest part that is filled. A counter remembers the last stage level seen, so that a
' skipped level gets placeholder rows. DataRelations then link the tables, and any exception makes
' the routine call L_OZ_LIST instead.
Imports iBS
Imports iBS.TAB
Imports iBS.iBSM
Imports iBS.IBSLLB
Imports iBS.DB
Imports GL
Imports Infragistics.Win.UltraWinGrid


Imports Ionic.Zip
Imports System.Net.Mail
Imports System.Net.Mime

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "OZ-Tree aufbauen"
#Region "3-stufig"
    ''' <summary>
    ''' Builds the two-level variant. Tables st2 and st1 key on the stage numbers S2 and S1, and pos
    ''' adds the position number S0. TX holds the display text and OZ the raw outline number.
    ''' </summary>
    Private Sub L_OZ_TREE2()
        Try
            Dim ds As New DataSet

            Dim dtSt2 As New DataTable
            dtSt2.TableName = "st2" : dtSt2.Columns.Add("S2", GetType(String)) : dtSt2.Columns.Add("TX", GetType(String)) : dtSt2.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtSt2)
            Dim dtSt1 As New DataTable
            dtSt1.TableName = "st1" : dtSt1.Columns.Add("S2", GetType(String)) : dtSt1.Columns.Add("S1", GetType(String)) : dtSt1.Columns.Add("TX", GetType(String)) : dtSt1.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtSt1)
            Dim dtPos As New DataTable
            dtPos.TableName = "pos" : dtPos.Columns.Add("S2", GetType(String)) : dtPos.Columns.Add("S1", GetType(String)) : dtPos.Columns.Add("S0", GetType(String)) : dtPos.Columns.Add("TX", GetType(String)) : dtPos.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtPos)
            Dim FSI As Integer
            ' FSA is 1 right after a stage-2 header row. It is 0 after a stage-1 header or a
            ' position, so a position met while FSA is 1 had no stage-1 header of its own.
            Dim FSA As Integer = 0

            dtPOS = New DataTable
            ' Columns of the flat list: DOZ is the printable OZ, OZ_ the raw OZ, TEX the short and
            ' long text, MEN the formatted quantity, ME_ the unit, and ALL joins TEX, MEN and ME_.
            dtPOS.Columns.Add("DOZ", GetType(String)) : dtPOS.Columns.Add("OZ_", GetType(String)) : dtPOS.Columns.Add("TEX", GetType(String)) : dtPOS.Columns.Add("MEN", GetType(String)) : dtPOS.Columns.Add("ME_", GetType(String)) : dtPOS.Columns.Add("ALL", GetType(String))

            MyBase.iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Me.Refresh()

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For imPos As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The progress bar steps every FSI-th row, and the interval grows with the row
                ' count. Under 50 rows FSI stays 0, so every row after the first steps. With 750
                ' rows Mod 100 applies, giving seven steps at rows 100 to 700.
                If dtKABPOS.Rows.Count < 50 Then
                    FSI = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    FSI = imPos Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    FSI = imPos Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    FSI = imPos Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    FSI = imPos Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    FSI = imPos Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    FSI = imPos Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    FSI = imPos Mod 500
                Else
                    FSI = imPos Mod 1000
                End If

                ' Row 0 never steps. Refresh repaints the status text while the loop holds the UI
                ' thread.
                If FSI = 0 And imPos > 0 Then
                    UPB.PerformStep()
                    MyBase.iBS_SetStatusText("Aufbereiten der Positionen ['" & CStr(imPos) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim imPosOZ As String = iBSStr(dtKABPOS.Rows(imPos).Item("OZ"))
                Dim imPosTX As String = iBSStr(dtKABPOS.Rows(imPos).Item("TEXT"))
                ' Line breaks in the short text become spaces so that the tree label stays on one
                ' line.
                imPosTX = imPosTX.Trim.Replace(vbCrLf, " ")

                '++GET
                Try
                    ' Any failure while filling the flat row is swallowed. The row is then missing
                    ' from the flat list only, because Rows.Add comes last, and the tree pass
                    ' below still runs.
                    drPOS = dtPOS.NewRow
                    Call KAS113_LSHIFT(imPosOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(imPos).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(imPos).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(imPos).Item("LANG")).Trim
                    ' The quantity uses three decimals with grouping. The check against "0,000"
                    ' blanks MEN only where the current culture writes zero in that form.
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(imPos).Item("LV_MENGE")).ToString("###,###,##0.000")

                    If drPOS.Item("MEN") = "0,000" Then
                        drPOS.Item("MEN") = ""
                    End If

                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(imPos).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")


                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception
                End Try

                '++ DRUCK_OZ ist nur beim Kopf erlaubt
                If iBSStr(dtKABPOS.Rows(imPos).Item("DRUCK_OZ")).Trim <> "" Then
                    ' A print OZ goes in brackets before the text. For example, DRUCK_OZ "01.A"
                    ' gives "[01.A] text".
                    imPosTX = "[" & iBSStr(dtKABPOS.Rows(imPos).Item("DRUCK_OZ")).Trim & "] " & imPosTX
                End If

                If iBSBool(dtKABPOS.Rows(imPos).Item("KZ_WIEVOR")) Then ' Kz_Wievor: 0 oder leer=Nein,  1=Ja
                    imPosTX = "[EFB]·" & imPosTX
                End If


                ' The OZ is split again outside the Try, so the G_ fields are current even if the
                ' flat-row block failed before its own call.
                Call KAS113_LSHIFT(imPosOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS,
                                    G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim imPosOZST As String

                ' Stage headers have no position part and show only the printable OZ and the text.
                ' Positions get quantity, price and position-type parts joined with middle dots.
                If G_POS = "" Then
                    imPosOZST = G_DROZ & " " & imPosTX
                Else
                    imPosOZST = Nothing
                    Dim imPosL_ME As String
                    If iBSDec(dtKABPOS.Rows(imPos).Item("LV_MENGE")) = 0 Then
                        imPosL_ME = ""
                    Else
                        ' For example, LV_MENGE 12.5 with DIM "m" gives "[12,500 m]" in a
                        ' comma-decimal culture.
                        imPosL_ME = "[" & iBSDec(dtKABPOS.Rows(imPos).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(imPos).Item("DIM")).Trim & "]"
                    End If

                    Dim imPosEP As String
                    ' The target unit price wins over the calculated one. When both are zero, no
                    ' price part is shown.
                    If iBSDec(dtKABPOS.Rows(imPos).Item("EP_ZIEL")) <> 0 Then
                        imPosEP = "[" & iBSDec(dtKABPOS.Rows(imPos).Item("EP_ZIEL")).ToString("###,###,##0.00") & " " & "€]"
                    ElseIf iBSDec(dtKABPOS.Rows(imPos).Item("EP_KAL")) <> 0 Then
                        imPosEP = "[" & iBSDec(dtKABPOS.Rows(imPos).Item("EP_KAL")).ToString("###,###,##0.00") & " " & "€]"
                    Else
                        imPosEP = ""
                    End If

                    ' POSART "N" or 1 gets no label. Any other type is looked up through
                    ' L_LESE_PA, and a non-empty result is placed in front of the quantity part,
                    ' or replaces it when there is no quantity.
                    Dim imPosPA As String = ""
                    '↕↕ L_LESE_PA()
                    If iBSStr(dtKABPOS.Rows(imPos).Item("POSART")).Trim = "N" Or
                       iBSInt(dtKABPOS.Rows(imPos).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(imPos).Item("POSART")).Trim, imPosPA, "")
                        If imPosPA = "" Then
                        Else
                            If imPosL_ME = "" Then
                                imPosL_ME = imPosPA
                            Else
                                imPosL_ME = imPosPA & imPosL_ME
                            End If
                        End If
                    End If
                    '↕↕ L_LESE_PA()

                    If imPosEP <> "" And imPosL_ME <> "" Then
                        ' With printable OZ D, quantity part "[12,500 m]", price "[4,20 €]" and
                        ' text T, the label reads "D · [12,500 m] · [4,20 €] · T".
                        imPosOZST = G_DROZ & " · " & imPosL_ME & " · " & imPosEP & " · " & imPosTX
                    ElseIf imPosEP <> "" Then
                        imPosOZST = G_DROZ & " · " & imPosEP & " · " & imPosTX
                    ElseIf imPosL_ME <> "" Then
                        imPosOZST = G_DROZ & " · " & imPosL_ME & " · " & imPosTX
                    Else
                        imPosOZST = G_DROZ & " · " & imPosTX
                    End If
                End If

                ' Rows are placed by the deepest filled part: a position first, else a stage-1
                ' header, else a stage-2 header. A row with none of these goes into no tree table.
                If G_POS <> "" Then
                    If FSA = 1 Then '++ FEHL_MIT_POS
                        ' A position directly after a stage-2 header fills the missing stage-1
                        ' level with a placeholder row. Its text is the dotted stage number, e.g.
                        ' "03.02", and its OZ column holds "Fehlstufe".
                        dtSt1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If G_IND = vbNullString Then
                        ' An index is appended to the position number with an underscore. For
                        ' example, POS "0010" and IND "A" give "0010_A".
                        dtPos.Rows.Add(G_ST2, G_ST1, G_POS, imPosOZST, imPosOZ)
                    Else
                        dtPos.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, imPosOZST, imPosOZ)
                    End If
                    FSA = 0
                ElseIf G_ST1 <> "" Then
                    dtSt1.Rows.Add(G_ST2, G_ST1, imPosOZST, imPosOZ)
                    FSA = 0
                ElseIf G_ST2 <> "" Then
                    dtSt2.Rows.Add(G_ST2, imPosOZST, imPosOZ)
                    FSA = 1
                End If

                ' OZAktuell takes the OZ of the first non-stage row only while it is still empty,
                ' so a value set before this call is kept.
                If OZAktuell = "" And Not iBSBool(dtKABPOS.Rows(imPos).Item("KZ_STUFE")) Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(imPos).Item("OZ"))
                End If
            Next imPos

            ' The relations tie st1 to st2 on S2, and pos to st1 on S2 and S1. By default each
            ' relation adds a unique constraint on the parent columns and a foreign key on the
            ' child columns. Duplicate stage numbers, or child rows without a parent, therefore
            ' make Add throw, and the Catch below switches to L_OZ_LIST.
            Dim StrDCL2() As DataColumn = {ds.Tables("st2").Columns("S2")}
            Dim StrDCC2() As DataColumn = {ds.Tables("st1").Columns("S2")}
            Dim INREL2 As New DataRelation("S2_S1", StrDCL2, StrDCC2) : ds.Relations.Add(INREL2)

            Dim StrDCL1() As DataColumn = {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim StrDCC1() As DataColumn = {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim INREL1 As New DataRelation("S1_S0", StrDCL1, StrDCC1) : ds.Relations.Add(INREL1)

            ' The grid is bound only after all rows and relations exist, and it receives the whole
            ' DataSet together with its relations.
            OZANZ.DataSource = ds

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS
        Catch
            ' Any error in the build, including a relation rejected by its constraints, falls back
            ' to the plain list.
            L_OZ_LIST()
        Finally
        End Try

        ' Runs after both success and the fallback, clearing the progress text.
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Does the same single pass as L_OZ_TREE2 with a third level, st3, above st2. Each lower table
    ''' therefore carries one more key column.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try
            Dim ds As New DataSet

            Dim dtSt3 As New DataTable
            dtSt3.TableName = "st3" : dtSt3.Columns.Add("S3", GetType(String)) : dtSt3.Columns.Add("TX", GetType(String)) : dtSt3.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtSt3)
            Dim dtSt2 As New DataTable
            dtSt2.TableName = "st2" : dtSt2.Columns.Add("S3", GetType(String)) : dtSt2.Columns.Add("S2", GetType(String)) : dtSt2.Columns.Add("TX", GetType(String)) : dtSt2.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtSt2)
            Dim dtSt1 As New DataTable
            dtSt1.TableName = "st1" : dtSt1.Columns.Add("S3", GetType(String)) : dtSt1.Columns.Add("S2", GetType(String)) : dtSt1.Columns.Add("S1", GetType(String)) : dtSt1.Columns.Add("TX", GetType(String)) : dtSt1.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtSt1)
            Dim dtPos As New DataTable
            dtPos.TableName = "pos" : dtPos.Columns.Add("S3", GetType(String)) : dtPos.Columns.Add("S2", GetType(String)) : dtPos.Columns.Add("S1", GetType(String)) : dtPos.Columns.Add("S0", GetType(String)) : dtPos.Columns.Add("TX", GetType(String)) : dtPos.Columns.Add("OZ", GetType(String)) : ds.Tables.Add(dtPos)
            Dim FSI As Integer
            ' FSA is 2 after a stage-3 header and 1 after a stage-2 header. It is 0 after a
            ' stage-1 header or a position.
            Dim FSA As Integer = 0

            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String)) : dtPOS.Columns.Add("OZ_", GetType(String)) : dtPOS.Columns.Add("TEX", GetType(String)) : dtPOS.Columns.Add("MEN", GetType(String)) : dtPOS.Columns.Add("ME_", GetType(String)) : dtPOS.Columns.Add("ALL", GetType(String))

            MyBase.iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Me.Refresh()

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For imPos As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' Uses the same throttled progress stepping as the two-level routine.
                If dtKABPOS.Rows.Count < 50 Then
                    FSI = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    FSI = imPos Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    FSI = imPos Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    FSI = imPos Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    FSI = imPos Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    FSI = imPos Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    FSI = imPos Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    FSI = imPos Mod 500
                Else
                    FSI = imPos Mod 1000
                End If

                If FSI = 0 And imPos > 0 Then
                    UPB.PerformStep()
                    MyBase.iBS_SetStatusText("Aufbereiten der Positionen ['" & CStr(imPos) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim imPosOZ As String = iBSStr(dtKABPOS.Rows(imPos).Item("OZ"))
                Dim imPosTX As String = iBSStr(dtKABPOS.Rows(imPos).Item("TEXT"))
                imPosTX = imPosTX.Trim.Replace(vbCrLf, " ")

                '++GET
                Try
                    ' As in the two-level routine, a failure here drops only the flat row.
                    drPOS = dtPOS.NewRow
                    Call KAS113_LSHIFT(imPosOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(imPos).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(imPos).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(imPos).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(imPos).Item("LV_MENGE")).ToString("###,###,##0.000")

                    If drPOS.Item("MEN") = "0,000" Then
                        drPOS.Item("MEN") = ""
                    End If

                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(imPos).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")


                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception
                End Try

                '++ DRUCK_OZ ist nur beim Kopf erlaubt
                If iBSStr(dtKABPOS.Rows(imPos).Item("DRUCK_OZ")).Trim <> "" Then
                    imPosTX = "[" & iBSStr(dtKABPOS.Rows(imPos).Item("DRUCK_OZ")).Trim & "] " & imPosTX
                End If

                If iBSBool(dtKABPOS.Rows(imPos).Item("KZ_WIEVOR")) Then ' Kz_Wievor: 0 oder leer=Nein,  1=Ja
                    imPosTX = "[EFB]·" & imPosTX
                End If


                ' The OZ is split again so the G_ fields are valid for the tree part whatever
                ' happened in the Try above.
                Call KAS113_LSHIFT(imPosOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS,
                                    G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim imPosOZST As String = G_DROZ & " " & imPosTX

                If G_POS = "" Then
                    imPosOZST = G_DROZ & " " & imPosTX
                Else
                    imPosOZST = Nothing
                    Dim imPosL_ME As String
                    If iBSDec(dtKABPOS.Rows(imPos).Item("LV_MENGE")) = 0 Then
                        imPosL_ME = ""
                    Else
                        imPosL_ME = "[" & iBSDec(dtKABPOS.Rows(imPos).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(imPos).Item("DIM")).Trim & "]"
                    End If

                    Dim imPosEP As String
                    If iBSDec(dtKABPOS.Rows(imPos).Item("EP_ZIEL")) <> 0 Then
                        imPosEP = "[" & iBSDec(dtKABPOS.Rows(imPos).Item("EP_ZIEL")).ToString("###,###,##0.00") & " " & "€]"
                    ElseIf iBSDec(dtKABPOS.Rows(imPos).Item("EP_KAL")) <> 0 Then
                        imPosEP = "[" & iBSDec(dtKABPOS.Rows(imPos).Item("EP_KAL")).ToString("###,###,##0.00") & " " & "€]"
                    Else
                        imPosEP = ""
                    End If

                    Dim imPosPA As String = ""
                    '↕↕ L_LESE_PA()
                    If iBSStr(dtKABPOS.Rows(imPos).Item("POSART")).Trim = "N" Or
                       iBSInt(dtKABPOS.Rows(imPos).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(imPos).Item("POSART")).Trim, imPosPA, "")
                        If imPosPA = "" Then
                        Else
                            If imPosL_ME = "" Then
                                imPosL_ME = imPosPA
                            Else
                                imPosL_ME = imPosPA & imPosL_ME
                            End If
                        End If
                    End If
                    '↕↕ L_LESE_PA()

                    If imPosEP <> "" And imPosL_ME <> "" Then
                        imPosOZST = G_DROZ & " · " & imPosL_ME & " · " & imPosEP & " · " & imPosTX
                    ElseIf imPosEP <> "" Then
                        imPosOZST = G_DROZ & " · " & imPosEP & " · " & imPosTX
                    ElseIf imPosL_ME <> "" Then
                        imPosOZST = G_DROZ & " · " & imPosL_ME & " · " & imPosTX
                    Else
                        imPosOZST = G_DROZ & " · " & imPosTX
                    End If
                End If

                If G_POS <> "" Then
                    ' A position right after a stage-3 header lacks both lower levels, so
                    ' placeholders for stage 2 and stage 1 are added. After a stage-2 header, only
                    ' the stage-1 placeholder is needed.
                    If FSA = 2 Then '++ FEHL_MIT_POS
                        dtSt2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtSt1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If FSA = 1 Then
                        dtSt1.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If

                    If G_IND = vbNullString Then
                        dtPos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, imPosOZST, imPosOZ)
                    Else
                        dtPos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, imPosOZST, imPosOZ)
                    End If
                    FSA = 0
                ElseIf G_ST1 <> "" Then
                    ' A stage-1 header that follows a stage-3 header directly gets a stage-2
                    ' placeholder first.
                    If FSA = 2 Then
                        dtSt2.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dtSt1.Rows.Add(G_ST3, G_ST2, G_ST1, imPosOZST, imPosOZ)
                    FSA = 0
                ElseIf G_ST2 <> "" Then
                    dtSt2.Rows.Add(G_ST3, G_ST2, imPosOZST, imPosOZ)
                    FSA = 1
                ElseIf G_ST3 <> "" Then
                    ' A stage-3 header sets FSA to 2, so the next lower row knows that both middle
                    ' levels are still open.
                    dtSt3.Rows.Add(G_ST3, imPosOZST, imPosOZ)
                    FSA = 2
                End If

                If OZAktuell = "" And Not iBSBool(dtKABPOS.Rows(imPos).Item("KZ_STUFE")) Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(imPos).Item("OZ"))
                End If
            Next imPos


            ' The three relations chain st3 to st2 on S3, st2 to st1 on S3 and S2, and st1 to pos
            ' on all three stage keys. Because the parent keys are composite, the same S2 value
            ' can appear under different S3 values without breaking the unique constraint.
            Dim StrDCL3() As DataColumn = {ds.Tables("st3").Columns("S3")}
            Dim StrDCC3() As DataColumn = {ds.Tables("st2").Columns("S3")}
            Dim INREL3 As New DataRelation("S3_S2", StrDCL3, StrDCC3) : ds.Relations.Add(INREL3)

            Dim StrDCL2() As DataColumn = {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim StrDCC2() As DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim INREL2 As New DataRelation("S2_S1", StrDCL2, StrDCC2) : ds.Relations.Add(INREL2)

            Dim StrDCL1() As DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim StrDCC1() As DataColumn = {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim INREL1 As New DataRelation("S1_S0", StrDCL1, StrDCC1) : ds.Relations.Add(INREL1)

            ' The grid is bound only after every table and relation is in place.
            OZANZ.DataSource = ds

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS
        Catch
            ' Any exception, including a constraint violation raised when a relation is added,
            ' falls back to L_OZ_LIST.
            L_OZ_LIST()
        Finally
        End Try

        ' The status text is cleared on both the success path and the fallback path.
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#End Region


End Class
