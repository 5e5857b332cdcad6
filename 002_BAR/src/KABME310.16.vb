' Builds and drives the position tree in the grid OZANZ. L_OZ_TREE5 walks dtKABPOS in order and
' sorts each row into level tables (st5 down to pos) by the key parts left in the shared G_ fields
' after KAS113_LSHIFT. It also fills the flat list dtPOS for FIANZ, and only after the loop links
' the level tables with DataRelations so the grid can nest them. The OZANZ key and mouse handlers
' expand rows. Once an active row has a readable OZ value, they store it in OZAktuell, select the
' matching row in BPANZ and call L_ANZ_OZ. Row activation parses OZAktuell into the same G_ fields
' that the tree build uses.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinProgressBar
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_OZ_TREE5()

        'hier: Test für Hierarchieverarbeitung mit DataRealtion
        Try

            ' Each level table repeats the key columns of every level above it, then adds its own
            ' key, TX and OZ. A child finds its parent only by the full key prefix, so pos carries
            ' S5 to S1 plus S0.
            Dim dsST5 As New DataSet
            Dim dtST5 As New DataTable
            dtST5.TableName = "st5" : dtST5.Columns.Add("S5", GetType(String))
            dtST5.Columns.Add("TX", GetType(String))
            dtST5.Columns.Add("OZ", GetType(String))
            dsST5.Tables.Add(dtST5)

            Dim dtST4 As New DataTable
            dtST4.TableName = "st4" : dtST4.Columns.Add("S5", GetType(String))
            dtST4.Columns.Add("S4", GetType(String))
            dtST4.Columns.Add("TX", GetType(String))
            dtST4.Columns.Add("OZ", GetType(String))
            dsST5.Tables.Add(dtST4)

            Dim dtST3 As New DataTable

            dtST3.TableName = "st3" : dtST3.Columns.Add("S5", GetType(String))
            dtST3.Columns.Add("S4", GetType(String))
            dtST3.Columns.Add("S3", GetType(String))
            dtST3.Columns.Add("TX", GetType(String))
            dtST3.Columns.Add("OZ", GetType(String))
            dsST5.Tables.Add(dtST3)

            Dim dtST2 As New DataTable
            dtST2.TableName = "st2" : dtST2.Columns.Add("S5", GetType(String))
            dtST2.Columns.Add("S4", GetType(String))
            dtST2.Columns.Add("S3", GetType(String))
            dtST2.Columns.Add("S2", GetType(String))
            dtST2.Columns.Add("TX", GetType(String))
            dtST2.Columns.Add("OZ", GetType(String))
            dsST5.Tables.Add(dtST2)

            Dim dtST1 As New DataTable
            dtST1.TableName = "st1" : dtST1.Columns.Add("S5", GetType(String))
            dtST1.Columns.Add("S4", GetType(String))
            dtST1.Columns.Add("S3", GetType(String))
            dtST1.Columns.Add("S2", GetType(String))
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            dsST5.Tables.Add(dtST1)

            Dim dtST0 As New DataTable
            dtST0.TableName = "pos" : dtST0.Columns.Add("S5", GetType(String))
            dtST0.Columns.Add("S4", GetType(String))
            dtST0.Columns.Add("S3", GetType(String))
            dtST0.Columns.Add("S2", GetType(String))
            dtST0.Columns.Add("S1", GetType(String))
            dtST0.Columns.Add("S0", GetType(String))
            dtST0.Columns.Add("TX", GetType(String))
            dtST0.Columns.Add("OZ", GetType(String))
            dsST5.Tables.Add(dtST0)

            Dim IntZaehl As Integer
            Dim intWahl As Integer
            Dim intZH As Integer
            ' intZH remembers the depth of the last header row: 4 after an S5 header, 3 after S4,
            ' 2 after S3, 1 after S2, and 0 after S1 or a position. A following row uses it to add
            ' the parent levels that were skipped.
            intZH = 0
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(System.String))
            dtPOS.Columns.Add("OZ_", GetType(System.String))
            dtPOS.Columns.Add("TEX", GetType(System.String))
            dtPOS.Columns.Add("MEN", GetType(System.String))
            dtPOS.Columns.Add("ME_", GetType(System.String))
            dtPOS.Columns.Add("ALL", GetType(System.String))
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            Dim strOZ As String
            Dim strOZT As String
            Dim strOZA As String
            Dim strOZL As String

            For IntZaehl = 0 To dtKABPOS.Rows.Count - 1
                ' The progress bar steps at most about every n rows, with n chosen by the total
                ' count. Example: 300 rows gives Mod 50, so it steps at rows 50, 100, 150, 200 and
                ' 250. Below 50 rows intWahl is always 0, so it steps on every row but the first.
                If dtKABPOS.Rows.Count < 50 Then
                    intWahl = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    intWahl = IntZaehl Mod (10)
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    intWahl = IntZaehl Mod (50)
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    intWahl = IntZaehl Mod (100)
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    intWahl = IntZaehl Mod (200)
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    intWahl = IntZaehl Mod (300)
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    intWahl = IntZaehl Mod (400)
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    intWahl = IntZaehl Mod (500)
                Else
                    intWahl = IntZaehl Mod (1000)
                End If
                If intWahl = 0 And IntZaehl > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & IntZaehl & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                ' strOZ keeps the raw OZ for the OZ column of every tree row. strOZT is the short
                ' text folded onto one line.
                strOZ = iBSStr(dtKABPOS.Rows(IntZaehl).Item("OZ"))
                strOZT = iBSStr(dtKABPOS.Rows(IntZaehl).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                ' From here on the loop reads the G_ values as they stand after this call for
                ' strOZ.
                KAS113.KAS113_LSHIFT(strOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' A failure while building the dtPOS row is swallowed, so that row is missing from
                ' FIANZ but still goes into the tree below.
                Try
                    drPOS = dtPOS.NewRow
                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(IntZaehl).Item("OZ")
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(IntZaehl).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(IntZaehl).Item("LANG")).Trim
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(IntZaehl).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' A zero quantity is blanked. The string compare only matches when the current
                    ' culture writes the decimal separator as a comma.
                    If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(IntZaehl).Item("DIM")).Trim
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception
                End Try
                strOZL = ""
                ' Only position rows get a prefix, and only when POSART is neither "N" nor 1. A
                ' non-empty result from L_LESE_PA is put before the text with " · ".
                If G_POS <> "" Then
                    If iBSStr(dtKABPOS.Rows(IntZaehl).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(IntZaehl).Item("POSART")) = 1 Then
                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(IntZaehl).Item("POSART")).Trim, strOZL)
                        If strOZL <> "" Then strOZT = strOZL & " · " & strOZT
                    End If
                End If
                ' strOZA is the TX text shown for this row in the tree: the G_DROZ form of the
                ' number, then the text.
                strOZA = G_DROZ & " · " & strOZT
                If iBSBool(dtKABPOS.Rows(IntZaehl).Item("KZ_STUFE")) Then
                    strOZT = iBSStr(dtKABPOS.Rows(IntZaehl).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    If iBSStr(dtKABPOS.Rows(IntZaehl).Item("DIM")).Trim = "" Then
                        strOZT = iBSStr(dtKABPOS.Rows(IntZaehl).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        strOZT = "[" & iBSStr(dtKABPOS.Rows(IntZaehl).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(IntZaehl).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    If iBSDec(dtKABPOS.Rows(IntZaehl).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(IntZaehl).Item("PROZENT")) = 0 Then
                            strOZT = "[" & iBSDec(dtKABPOS.Rows(IntZaehl).Item("EP_FAK")).ToString("###,###,##0.00") & " €] · " & strOZT
                        Else
                            strOZT = "[" & iBSDec(dtKABPOS.Rows(IntZaehl).Item("EP_FAK")).ToString("###,###,##0.00") & " €]" & "[" & iBSDec(dtKABPOS.Rows(IntZaehl).Item("PROZENT")).ToString("##0.00") & " %] · " & strOZT
                        End If
                    End If
                End If
                ' A position row closes every level skipped since the last header with a
                ' placeholder row whose OZ is "Fehlstufe". These placeholders give the position a
                ' parent chain, which the relations built after the loop need.
                If G_POS <> "" Then
                    ' Example: an S5 header sets intZH to 4, and a position follows straight after
                    ' it. Placeholder rows then go into st4, st3, st2 and st1 before the position
                    ' goes into pos.
                    If intZH = 4 Then ' Fehlstufe 2 Ebene St3 abschließen
                        dtST4.Rows.Add(G_ST5, G_ST4, G_ST4, "Fehlstufe")
                        dtST3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dtST2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtST1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If intZH = 3 Then ' Fehlstufe 1 Ebene St2 abschließen
                        dtST3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dtST2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtST1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If intZH = 2 Then ' ohne Fehlstufe St2 abschließen
                        dtST2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtST1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If intZH = 1 Then ' ohne Fehlstufe St1 abschließen
                        dtST1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' In VB, = Nothing on a string is also true for "". So S0 is G_POS alone when
                    ' G_IND is empty, and G_POS & "_" & G_IND otherwise.
                    If G_IND = Nothing Then
                        dtST0.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, strOZA, strOZ)
                    Else
                        dtST0.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, strOZA, strOZ)
                    End If
                    intZH = 0
                Else
                    ' Header rows go into the table of the deepest non-empty level, checked from
                    ' S1 upward. The new intZH records that depth for the next row.
                    If G_ST1 <> "" Then ' ohne Fehlstufen 
                        ' An S1 header right after an S3 header first closes the skipped S2 level
                        ' with a placeholder.
                        If intZH = 2 Then
                            dtST2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        End If
                        dtST1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, strOZA, strOZ)
                        intZH = 0
                    ElseIf G_ST2 <> "" Then ' ohne Fehlstufen 
                        If intZH = 3 Then
                            dtST3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        End If
                        dtST2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, strOZA, strOZ)
                        intZH = 1
                    ElseIf G_ST3 <> "" Then ' ohne Fehlstufen 
                        dtST3.Rows.Add(G_ST5, G_ST4, G_ST3, strOZA, strOZ)
                        intZH = 2
                    ElseIf G_ST4 <> "" Then ' ohne Fehlstufen 
                        dtST4.Rows.Add(G_ST5, G_ST4, strOZA, strOZ)
                        intZH = 3
                    ElseIf G_ST5 <> "" Then
                        dtST5.Rows.Add(G_ST5, strOZA, strOZ)
                        intZH = 4
                    ElseIf G_POS = "" And G_IND <> "" Then ' Index?
                        dtST5.Rows.Add(G_IND, G_IND & " " & strOZA, strOZ)
                    End If
                End If
                ' LEPO takes the OZ of the first non-header row, but only if LEPO is still empty.
                ' A value already set before this call is kept.
                If LEPO = "" And Not iBSBool(dtKABPOS.Rows(IntZaehl).Item("KZ_STUFE")) Then LEPO = iBSStr(dtKABPOS.Rows(IntZaehl).Item("OZ"))
            Next
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            ' The relations are added only after all rows exist, so the loop never hits constraint
            ' checks. They chain st5→st4→st3→st2→st1→pos on key prefixes that grow by one column
            ' per level.
            Dim dc1 As DataColumn() = {dsST5.Tables("st5").Columns("S5")}
            Dim dc2 As DataColumn() = {dsST5.Tables("st4").Columns("S5")}

            ' This DataRelation constructor creates constraints by default, so adding it to the
            ' DataSet checks the data already loaded. Duplicate parent keys, or child rows without
            ' a parent, raise an exception here, and control goes to the Catch below.
            Dim drr1 As New DataRelation("S5_S4", dc1, dc2)

            dsST5.Relations.Add(drr1)

            Dim dc3 As DataColumn() = {dsST5.Tables("st4").Columns("S5"), _
                                       dsST5.Tables("st4").Columns("S4")}
            Dim dc4 As DataColumn() = {dsST5.Tables("st3").Columns("S5"), _
                                       dsST5.Tables("st3").Columns("S4")}
            Dim drr2 As New DataRelation("S4_S3", dc3, dc4)
            dsST5.Relations.Add(drr2)

            Dim dc5 As DataColumn() = {dsST5.Tables("st3").Columns("S5"), _
                                       dsST5.Tables("st3").Columns("S4"), _
                                       dsST5.Tables("st3").Columns("S3")}
            Dim dc6 As DataColumn() = {dsST5.Tables("st2").Columns("S5"), _
                                       dsST5.Tables("st2").Columns("S4"), _
                                       dsST5.Tables("st2").Columns("S3")}
            Dim drr3 As New DataRelation("S3_S2", dc5, dc6)
            dsST5.Relations.Add(drr3)

            Dim dc7 As DataColumn() = {dsST5.Tables("st2").Columns("S5"), _
                                       dsST5.Tables("st2").Columns("S4"), _
                                       dsST5.Tables("st2").Columns("S3"), _
                                       dsST5.Tables("st2").Columns("S2")}
            Dim dc8 As DataColumn() = {dsST5.Tables("st1").Columns("S5"), _
                                       dsST5.Tables("st1").Columns("S4"), _
                                       dsST5.Tables("st1").Columns("S3"), _
                                       dsST5.Tables("st1").Columns("S2")}
            Dim drr4 As New DataRelation("S2_S1", dc7, dc8)
            dsST5.Relations.Add(drr4)

            Dim dc9 As DataColumn() = {dsST5.Tables("st1").Columns("S5"), _
                                       dsST5.Tables("st1").Columns("S4"), _
                                       dsST5.Tables("st1").Columns("S3"), _
                                       dsST5.Tables("st1").Columns("S2"), _
                                       dsST5.Tables("st1").Columns("S1")}
            Dim dc10 As DataColumn() = {dsST5.Tables("pos").Columns("S5"), _
                                        dsST5.Tables("pos").Columns("S4"), _
                                        dsST5.Tables("pos").Columns("S3"), _
                                        dsST5.Tables("pos").Columns("S2"), _
                                        dsST5.Tables("pos").Columns("S1")}
            Dim drr5 As New DataRelation("S1_S0", dc9, dc10)
            dsST5.Relations.Add(drr5)
            ' OZANZ gets the whole DataSet and shows the related tables nested. FIANZ gets a
            ' DataView over dtPOS.
            Me.OZANZ.DataSource = dsST5
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

        Catch ex As Exception
            ' Any failure while building the tables or relations falls back to L_OZ_LIST instead
            ' of the tree.
            L_OZ_LIST()
        Finally
        End Try
        ' This sits after the Try, so the progress display is switched off whether the tree was
        ' built or the fallback ran.
        L_PB_ANZ("AUS", 0)
    End Sub
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        Dim zeile As UltraGridRow
        ' Up, Down, PageUp, PageDown, Home and End set e.Handled so the grid does not move a
        ' second time on its own. Right, Left, Enter, F5 and F6 leave the key to the grid as well.
        Select Case e.KeyValue
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case Keys.Right
                OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
            Case Keys.Left
                OZANZ.PerformAction(CType(33, UltraGridAction), False, False)
                ' Left also collapses every row of the grid, child rows included.
                OZANZ.Rows.CollapseAll(True)
            Case Keys.PageDown
                OZANZ.PerformAction(CType(11, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.PageUp
                OZANZ.PerformAction(CType(12, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Enter
                ' Errors from the expand attempt are ignored, such as when there is no active row.
                ' The Nothing check below then ends the case.
                Try
                    If Not OZANZ.ActiveRow.Expanded Then
                        OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
                    End If
                Catch ex As Exception

                End Try

                If OZANZ.ActiveRow Is Nothing Then Exit Select
                ' A row whose OZ cell can't be read only gets expanded or collapsed, like on a
                ' double-click, and nothing is synced to BPANZ.
                Try
                    OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                Catch ex As Exception
                    If OZANZ.ActiveRow.Expanded Then
                        OZANZ.PerformAction(CType(40, UltraGridAction), False, False)
                    Else
                        OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
                    End If
                    Exit Select
                End Try
                ' Every BPANZ row is cleared first, then only the first row whose OZ_ equals
                ' OZAktuell is activated and selected. If none matches, BPANZ ends up with nothing
                ' selected.
                For Each z In BPANZ.Rows
                    z.Activated = False ': 
                    z.Selected = False
                Next
                For Each z In BPANZ.Rows
                    If iBSStr(z.Cells("OZ_").Value) = OZAktuell Then
                        z.Activated = True ': 
                        z.Selected = True
                        Exit For
                    End If
                Next
                ' BlattScharfMachen is set before L_ANZ_OZ is called, the same order that row
                ' activation uses.
                BlattScharfMachen = True
                L_ANZ_OZ()

            Case Keys.Home
                ' Home clicks tsb_EXPAND before running its own grid action.
                tsb_EXPAND.PerformClick()
                OZANZ.PerformAction(CType(31, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.End
                OZANZ.PerformAction(CType(32, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.F5
                ' Focus is moved back to OZANZ before F5 or F6 is passed on as a click on the
                ' button of the same name.
                Me.OZANZ.Focus()
                F5.PerformClick()
            Case Keys.F6
                Me.OZANZ.Focus()
                F6.PerformClick()
        End Select
    End Sub
    Private Sub OZANZ_MouseHover(sender As Object, e As EventArgs) Handles OZANZ.MouseHover
        ' Each mouse hover over the grid runs tsm_OZANZ as if it were clicked.
        tsm_OZANZ.PerformClick()
    End Sub
    Private Sub OZANZ_MouseLeave(sender As Object, e As EventArgs) Handles OZANZ.MouseLeave
    End Sub
    Private Sub OZANZ_AfterColRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ColScrollRegionEventArgs) Handles OZANZ.AfterColRegionScroll
        ' Any column or row scroll of OZANZ sets NichtsMachen.
        NichtsMachen = True
    End Sub
    Private Sub OZANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll
        NichtsMachen = True
    End Sub
    Private Sub OZANZ_AfterRowCollapsed(sender As Object, e As RowEventArgs) Handles OZANZ.AfterRowCollapsed
    End Sub
    Private Sub OZANZ_AfterRowExpanded(sender As Object, e As RowEventArgs) Handles OZANZ.AfterRowExpanded
    End Sub
    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseDoubleClick
        ' With an active row, a double-click runs action 40 when the row is expanded and action 30
        ' when it is not.
        If OZANZ.ActiveRow Is Nothing Then Return
        If OZANZ.ActiveRow.Expanded Then
            OZANZ.PerformAction(CType(40, UltraGridAction), False, False)
        Else
            OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
        End If
    End Sub
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        Dim zeile As UltraGridRow
        ' Nothing happens while StartMerker is set or no row is active.
        If StartMerker Then Return
        If OZANZ.ActiveRow Is Nothing Then Return
        Try
            ' The expand attempt is wrapped so a grid error does not stop the sync below.
            If Not OZANZ.ActiveRow.Expanded Then
                OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
            Else
            End If
        Catch ex As Exception
        End Try

        ' Rows without a readable OZ cell only get the expand attempt and end here.
        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
        Catch ex As Exception
            If OZANZ.ActiveRow.Expanded Then
            Else
                OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
            End If
            Exit Sub
        End Try

        ' The active OZ is parsed again, which overwrites the shared G_ values that L_OZ_TREE5
        ' also uses.
        KAS113.KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ' When no position part is found, the row is a header: it stays expanded but BPANZ and
        ' L_ANZ_OZ are left untouched.
        If G_POS = "" Then Exit Sub
        For Each zeile In BPANZ.Rows
            zeile.Activated = False ': 
            zeile.Selected = False
        Next
        For Each zeile In BPANZ.Rows
            If iBSStr(zeile.Cells("OZ_").Value) = OZAktuell Then
                zeile.Activated = True ': 
                zeile.Selected = True
                Exit For
            End If
        Next
        BlattScharfMachen = True
        L_ANZ_OZ()
        ' Focus goes back to OZANZ after L_ANZ_OZ, so keyboard navigation keeps working in the
        ' tree.
        Me.OZANZ.Focus()
    End Sub
    Private Sub OZANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles OZANZ.AfterRowResize
        ' Resizes while StartMerker is set are not recorded.
        If StartMerker Then Return
        ' The height of the resized row is kept in ozanz_zh and shown in the status bar.
        ozanz_zh = iBSInt(e.Row.Height)
        iBS_SetStatusText(ozanz_zh)
    End Sub


End Class
