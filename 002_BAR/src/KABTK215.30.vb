' Reacts to clicks and keys in the GEANZ grid by reading a key from the active row, loading it
' through L_HOLE_GE and moving the cursor into the TLEIN or EKTTL grid, and fills the TLANZ grid
' from the KASTL table. The flags gegru and getre choose which cell holds the key and whether it
' is loaded. KeineEvents, set by double-click, scroll, expand and collapse, makes ClickCell skip
' the click that follows such an action. L_TL_TREE is the loading entry: with tlgru it builds a
' grouped view in L_TL_GRU, otherwise L_TL_EIN reads all KASTL rows into dtKASTL_ALL and the level
' widths tlst1 to tlst5 choose between the flat list and a level tree. Errors are reported by
' constructing GL.Fehlermeldung with the current stack trace and the exception.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Leaving edit mode and raising KeineEvents makes ClickCell skip the click that comes with the
    ''' double-click, so the row is not loaded a second time.
    ''' </summary>
    Private Sub GEANZ_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GEANZ.MouseDoubleClick
        GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
        KeineEvents = True
    End Sub

    Private Sub GEANZ_ClickCell(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GEANZ.ClickCell
        ' One-shot guard: the flag is cleared here, so only the first ClickCell after a
        ' double-click, scroll, expand or collapse is ignored.
        If KeineEvents Then
            KeineEvents = False
            Exit Sub
        End If
        Dim tschl As String = ""
        Try
            ' In grouped mode the key comes from TNR. If reading it, loading it or moving into
            ' TLEIN throws, the row is collapsed when expanded, otherwise edit mode is left, and
            ' no error is reported.
            If gegru Then
                Try
                    tschl = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_HOLE_GE(tschl)
                    TLEIN.Focus()
                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(24)
                Catch ex As Exception
                    If GEANZ.ActiveRow.Expanded Then
                        GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                    Else
                        GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                    End If
                End Try
                Exit Sub
            End If
            If getre Then
                tschl = GL.iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                ' Only keys longer than the summed level widths are loaded. With widths 2, 2, 3,
                ' 0, 0 the sum is 7, so a 7-character key such as "0102003" only collapses or
                ' leaves edit mode, while an 11-character key is loaded.
                If tschl.Length > gest1 + gest2 + gest3 + gest4 + gest5 Then
                    L_HOLE_GE(tschl)
                    TLEIN.Focus()
                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(24)
                End If
                ' This collapse or exit also runs after a successful load, unlike the grouped
                ' branch, which returns right after moving into TLEIN.
                If GEANZ.ActiveRow.Expanded Then
                    GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                Else
                    GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                End If
                Exit Sub
            End If
            ' In neither grouped nor tree mode, the OZ key is loaded without a length test.
            tschl = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
            L_HOLE_GE(tschl)
            TLEIN.Focus()
            TLEIN.ActiveRow.Cells("RAF").Activated = True
            TLEIN.PerformAction(24)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex)
        Finally
        End Try
    End Sub

    Private Sub GEANZ_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GEANZ.MouseClick
    End Sub

    ''' <summary>
    ''' Scrolling, expanding and collapsing also arm KeineEvents, so the next cell click only clears
    ''' the flag.
    ''' </summary>
    Private Sub GEANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles GEANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub

    Private Sub GEANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowExpanded
        KeineEvents = True
    End Sub

    Private Sub GEANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub

    Private Sub GEANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GEANZ.KeyDown
        Dim tschl As String = ""
        ' Each navigation key runs a grid action and is marked handled, so the grid's own handling
        ' of that key does not run as well.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                GEANZ.PerformAction(2)
                e.Handled = True
            Case Windows.Forms.Keys.Down
                GEANZ.PerformAction(1, True, True)
                e.Handled = True
            Case Windows.Forms.Keys.Right
                GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                e.Handled = True
            Case Windows.Forms.Keys.Left
                ' Left collapses an expanded row; on a collapsed row it runs action 33 instead.
                If GEANZ.ActiveRow.Expanded Then
                    GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                Else
                    GEANZ.PerformAction(33)
                End If
                e.Handled = True
            Case Windows.Forms.Keys.PageDown
                GEANZ.PerformAction(11)
                e.Handled = True
            Case Windows.Forms.Keys.PageUp
                GEANZ.PerformAction(12)
                e.Handled = True
            ' Return repeats the three ClickCell branches. With ErfassungsArt "E" the cursor goes
            ' to the BEZ cell of EKTTL instead of the RAF cell of TLEIN, and EKTTL is not focused
            ' first.
            Case Windows.Forms.Keys.Return
                If gegru Then
                    Try
                        tschl = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_HOLE_GE(tschl)
                        If ErfassungsArt = "E" Then
                            EKTTL.ActiveRow.Cells("BEZ").Activated = True
                            EKTTL.PerformAction(24)
                        Else
                            TLEIN.Focus()
                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(24)
                        End If
                    Catch ex As Exception
                        If GEANZ.ActiveRow.Expanded Then
                            GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                        Else
                            GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                        End If
                    End Try
                ElseIf getre Then
                    ' Same rule as in ClickCell: the key must be longer than gest1 to gest5
                    ' combined before anything is loaded.
                    tschl = GL.iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                    If tschl.Length > gest1 + gest2 + gest3 + gest4 + gest5 Then
                        L_HOLE_GE(tschl)
                        If ErfassungsArt = "E" Then
                            EKTTL.ActiveRow.Cells("BEZ").Activated = True
                            EKTTL.PerformAction(24)
                        Else
                            TLEIN.Focus()
                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(24)
                        End If
                    End If
                Else
                    tschl = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                    L_HOLE_GE(tschl)
                    If ErfassungsArt = "E" Then
                        EKTTL.ActiveRow.Cells("BEZ").Activated = True
                        EKTTL.PerformAction(24)
                    Else
                        TLEIN.Focus()
                        TLEIN.ActiveRow.Cells("RAF").Activated = True
                        TLEIN.PerformAction(24)
                    End If
                End If
            ' End and Home match but do nothing and leave Handled false, so the grid applies its
            ' own handling.
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Home
        End Select

    End Sub

    ''' <summary>
    ''' With tlgru set, the grouped view replaces the rest. Otherwise L_TL_EIN always runs first,
    ''' because it fills dtKASTL_ALL, which both the list and the tree branches use.
    ''' </summary>
    Public Sub L_TL_TREE()
        If tlgru Then
            Call L_TL_GRU()
            Exit Sub
        End If
        ' A zero first-level width turns tree mode off, so L_TL_EIN binds the flat list itself.
        If tlst1 = 0 Then
            tltre = False
        End If
        L_TL_EIN()
        ' In list mode L_TL_EIN has already bound dtKASTL_ALL, so nothing is left to do here.
        If Not tltre Then
            Exit Sub
        End If
        ' Levels are tested from the deepest down, so the deepest non-zero width decides the
        ' branch. Four or five levels show a notice and bind the flat list.
        If tlst5 > 0 Then               '***** 5. Stufe TL
            ' ASKText is rebuilt from empty. T0 carries the message and B0 the only caption, every
            ' other T and B slot is cleared, and DollarStatus is reset before BAR_Subs.ASK is
            ' called.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die TL Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' The flat table loaded by L_TL_EIN is bound instead of a tree.
            TLANZ.DataSource = dtKASTL_ALL
        ElseIf tlst4 > 0 Then               '***** 4. Stufe TL
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die TL Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            TLANZ.DataSource = dtKASTL_ALL
        ElseIf tlst3 > 0 Then           '***** 3. Stufe TL
            ' Three or fewer levels pass their widths to a tree builder.
            L_TL_TREE3(tlst1, tlst2, tlst3)
        ElseIf tlst2 > 0 Then               '***** 2. Stufe TL
            Call L_TL_TREE2(tlst1, tlst2)
        ElseIf tlst1 > 0 Then               '***** 1. Stufe TL
            Call L_TL_TREE1(tlst1)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds a DataSet with a group table and a position table linked on GNR, so TLANZ shows
    ''' positions nested under their group.
    ''' </summary>
    Private Sub L_TL_GRU()
        Dim tsgr, tstl As String
        Dim datensatz As DataSet
        Dim tabelle1, tabelle2 As DataTable
        Dim TNR, BEZ, [DIM], STD, KOS As String

        ' The status text and Refresh repaint the form before the queries run.
        iBS_SetStatusText("Einlesen Stamm-Teilleistungen aktiv...")
        Refresh()
        tlgru = True

        datensatz = New DataSet
        tabelle1 = New DataTable
        tabelle1.TableName = "GRU"
        tabelle1.Columns.Add("GNR", GetType(String))
        tabelle1.Columns.Add("BEZ", GetType(String))
        datensatz.Tables.Add(tabelle1)
        tabelle2 = New DataTable
        tabelle2.TableName = "TL"
        tabelle2.Columns.Add("GNR", GetType(String))
        tabelle2.Columns.Add("TNR", GetType(String))
        tabelle2.Columns.Add("BEZ", GetType(String))
        tabelle2.Columns.Add("DIM", GetType(String))
        'NEU:04072007
        tabelle2.Columns.Add("STD", GetType(String))
        tabelle2.Columns.Add("KOS", GetType(String))
        datensatz.Tables.Add(tabelle2)

        ' Groups are read for GW_FIRMA with type "S". The NUMMER parameter is Char, so NUMMER >
        ' "0" is a character comparison.
        Dim daClear1 As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
        daClear1.Parameters.Clear()
        Try
            daClear1.Connection = cnnPGMKAIBS
            daClear1.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            daClear1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GW_FIRMA
            daClear1.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "S"
            daClear1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            daClear1.CommandType = CommandType.Text
            daKASGEW.SelectCommand = daClear1
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' With no groups the user gets a notice, the counter is zeroed, the grid is hidden and
            ' no positions are read.
            If dtKASGEW.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Keine TL Gruppen vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                tlzae = 0
                TLANZ.Hide()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex)
            ' On a query failure the method returns before any binding, so TLANZ keeps its
            ' previous data source.
            Exit Sub
        Finally
            If Not daClear1 Is Nothing Then
                daClear1.Dispose()
            End If
        End Try

        ' The synthetic group "0" holds positions without a GRUPPE value. It is added before the
        ' KASGEW groups, so it comes first, and the query's NUMMER > "0" keeps a KASGEW row from
        ' also being "0".
        tabelle1.Rows.Add("0", "Ohne Gruppe")
        For i = 0 To dtKASGEW.Rows.Count - 1
            tsgr = iBSStr(dtKASGEW.Rows(i)("NUMMER")).Trim
            tstl = iBSStr(dtKASGEW.Rows(i)("BEZ1")).Trim
            ' The label is the number, a space and BEZ1; NUMMER "12" with BEZ1 "Abc" gives "12
            ' Abc".
            tstl = String.Concat(tsgr, " ", tstl)
            tabelle1.Rows.Add(tsgr, tstl)
        Next

        Dim daClear As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
        daClear.Parameters.Clear()
        Try
            daClear.Connection = cnnPGMKAIBS
            daClear.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER ASC"
            ' Positions use TL_FIRMA and catalog uk_tl, and TL_FIRMA can differ from the firm the
            ' groups were read for.
            daClear.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            daClear.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
            daClear.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            daClear.CommandType = CommandType.Text
            daKASTL_ALL.SelectCommand = daClear
            dtKASTL_ALL = New DataTable
            dtKASTL_ALL.Clear()
            daKASTL_ALL.Fill(dtKASTL_ALL)

            ' An empty catalog hides the grid without a notice, unlike the empty-group case.
            If dtKASTL_ALL.Rows.Count = 0 Then
                tlzae = 0
                TLANZ.Hide()
                Exit Sub
            Else
                tlzae = dtKASTL_ALL.Rows.Count
                L_PB_ANZ("EIN", tlzae)
            End If

            Dim abc As Integer = 0
            For j = 0 To dtKASTL_ALL.Rows.Count - 1
                UPB.PerformStep()
                ' The status text is refreshed every 100 rows (j = 100, 200, …), while the
                ' progress bar steps on every row.
                abc = j Mod 100
                If abc = 0 And j > 0 Then
                    iBS_SetStatusText("Einlesen Stamm-TL ['" & j & "' von'" & tlzae & "'] aktiv...")
                    Refresh()
                End If
                tsgr = iBSStr(dtKASTL_ALL.Rows(j)("GRUPPE")).Trim
                TNR = iBSStr(dtKASTL_ALL.Rows(j)("NUMMER")).Trim
                BEZ = iBSStr(dtKASTL_ALL.Rows(j)("BEZ")).Trim
                [DIM] = iBSStr(dtKASTL_ALL.Rows(j)("ME")).Trim
                'NEU:04072007
                STD = iBSDec(dtKASTL_ALL.Rows(j)("STD")).ToString("###,###,##0.00")
                ' Amounts are formatted with grouping and two decimals. The formatted zero text is
                ' replaced by an empty string, so the grid shows a blank cell.
                If STD = "0,00" Then
                    STD = ""
                End If
                KOS = iBSDec(dtKASTL_ALL.Rows(j)("KOS")).ToString("###,###,##0.00")
                If KOS = "0,00" Then
                    KOS = ""
                End If
                ' An empty GRUPPE is mapped to the synthetic group "0", so every row has a parent.
                If tsgr = "" Then
                    tabelle2.Rows.Add("0", TNR, BEZ, [DIM], STD, KOS)
                Else
                    tabelle2.Rows.Add(tsgr, TNR, BEZ, [DIM], STD, KOS)
                End If
            Next
            L_PB_ANZ("AUS")
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not daClear Is Nothing Then
                daClear.Dispose()
            End If
        End Try

        ' The relation creates constraints by default: group numbers must be unique and every TL
        ' GNR must exist in GRU, or Relations.Add throws, and this runs outside any Try. The
        ' lowercase table names resolve because DataSet table lookup ignores case when the names
        ' are unique.
        Dim parentColumn As DataColumn() = {datensatz.Tables("gru").Columns("GNR")}
        Dim childColumn As DataColumn() = {datensatz.Tables("tl").Columns("GNR")}
        Dim catRelation As DataRelation
        catRelation = New DataRelation("GNR_TNR", parentColumn, childColumn)
        datensatz.Relations.Add(catRelation)
        ' The DataSet is bound before Show, so the grid appears with both levels in place.
        TLANZ.DataSource = datensatz
        TLANZ.Show()

    End Sub

    ''' <summary>
    ''' Reads every position of catalog uk_tl into a new dtKASTL_ALL and adds the display columns
    ''' OZ, BZ and EK. It binds TLANZ only when tltre is off.
    ''' </summary>
    Private Sub L_TL_EIN()
        iBS_SetStatusText("Einlesen Stamm-Teilleistungen aktiv...")
        Refresh()

        Dim daClear As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
        daClear.Parameters.Clear()
        Try
            daClear.Connection = cnnPGMKAIBS
            daClear.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            daClear.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            daClear.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
            daClear.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            daClear.CommandType = CommandType.Text
            daKASTL_ALL.SelectCommand = daClear
            ' A new table on each call keeps the Columns.Add calls below from running into columns
            ' added by an earlier load.
            dtKASTL_ALL = New DataTable
            dtKASTL_ALL.Clear()
            daKASTL_ALL.Fill(dtKASTL_ALL)
            ' On an empty catalog the message names the catalog and TLANZ is shown unbound. The
            ' caller is not told, so L_TL_TREE goes on with the empty table when tltre is set.
            If dtKASTL_ALL.Rows.Count = 0 Then
                'Kein Stamm vorhanden
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                tlzae = 0
                TLANZ.Show()
                TLANZ.DataSource = Nothing
                Exit Sub
            Else
                tlzae = dtKASTL_ALL.Rows.Count
                L_PB_ANZ("EIN", tlzae)
            End If
            ' OZ and BZ copy the trimmed NUMMER and BEZ, and ME is trimmed in place. EK is KOS
            ' formatted, and it is blanked by testing the decimal value, not the formatted text.
            dtKASTL_ALL.Columns.Add("OZ", GetType(System.String))
            dtKASTL_ALL.Columns.Add("BZ", GetType(System.String))
            dtKASTL_ALL.Columns.Add("EK", GetType(System.String))
            Dim abc As Integer = 0
            For j = 0 To dtKASTL_ALL.Rows.Count - 1
                UPB.PerformStep()
                With dtKASTL_ALL.Rows(j)
                    Dim tmp As Integer = dtKASTL_ALL.Rows.Count
                    .Item("OZ") = iBSStr(dtKASTL_ALL.Rows(j).Item("NUMMER")).Trim
                    .Item("BZ") = iBSStr(dtKASTL_ALL.Rows(j).Item("BEZ")).Trim
                    .Item("ME") = iBSStr(dtKASTL_ALL.Rows(j).Item("ME")).Trim

                    .Item("EK") = iBSDec(dtKASTL_ALL.Rows(j).Item("KOS")).ToString("###,###,##0.00")
                    If iBSDec(dtKASTL_ALL.Rows(j).Item("KOS")) = 0 Then
                        .Item("EK") = ""
                    End If

                End With

            Next
            L_PB_ANZ("AUS")
            ' In tree mode the binding is left to L_TL_TREE and the tree builders it calls.
            If tltre Then Exit Sub
            TLANZ.DataSource = dtKASTL_ALL
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not daClear Is Nothing Then
                daClear.Dispose()
            End If
        End Try
    End Sub

End Class
