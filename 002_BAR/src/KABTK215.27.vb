' Lets the user pick an entry in the LOANZ grid, by click or key, to load it into TLEIN with the
' RAF cell in edit mode, and loads the device catalog KASGER into the GEANZ grid. Which LOANZ cell
' is read, and whether a row is loaded or only expanded, depends on the logru and lotre flags and
' the lost1 to lost5 lengths. KeineEvents is shared by the LOANZ handlers and makes ClickCell
' ignore exactly one click after a double-click, scroll, expand or collapse. L_GE_TREE is the
' entry point for GEANZ: it either builds a group view through L_GE_GRU or first fills
' dtKASGER_ALL through L_GE_EIN and then shows that flat list or hands the level lengths gest1 to
' gest3 to a tree routine.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL
Imports CYLARIA.ENTW.CL


Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' After the toggle, the flag makes the next ClickCell return at once, so a double-click only
    ''' expands or collapses the row and does not also load it.
    ''' </summary>
    Private Sub LOANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LOANZ.MouseDoubleClick
        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleRowExpansion)
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' One click loads the row's entry into TLEIN, or expands or collapses the row when it cannot
    ''' or should not be loaded; the branches follow the same mode flags as the Enter key in
    ''' LOANZ_KeyDown.
    ''' </summary>
    Private Sub LOANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles LOANZ.ClickCell
        ' The flag is consumed here: it is cleared and this one click is ignored.
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If
        Dim oz As String
        oz = ""
        Try
            ' In logru mode the key comes from TNR. Any exception while reading it, loading it or
            ' activating TLEIN's RAF cell sends the click to the Catch, which expands or collapses
            ' the row instead of loading.
            If logru = True Then
                Try
                    oz = iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim
                    Call L_HOLE_LO(oz)
                    TLEIN.Focus()
                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                Catch ex As Exception
                    ' Clearing KeineEvents after the action undoes the flag that AfterRowCollapsed
                    ' or AfterRowExpanded set, so the user's next click is not swallowed.
                    If LOANZ.ActiveRow.Expanded = True Then
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                        KeineEvents = False
                    Else
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleRowExpansion)
                        KeineEvents = False
                    End If
                End Try
                Exit Sub
            Else
                If lotre = True Then
                    oz = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                    ' Only keys longer than all level lengths together are loaded. For example,
                    ' with lengths 2, 2 and 3 and the rest 0, the limit is 7: "1201" is a tree
                    ' node and is not loaded, while "1201005001" (10 characters) is.
                    If oz.Length > lost1 + lost2 + lost3 + lost4 + lost5 Then
                        Call L_HOLE_LO(oz)
                        TLEIN.Focus()
                        TLEIN.ActiveRow.Cells("RAF").Activated = True
                        TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    End If
                    ' In tree mode the row is expanded or collapsed whether or not it was loaded
                    ' above.
                    If LOANZ.ActiveRow.Expanded = True Then
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                        KeineEvents = False
                    Else
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleRowExpansion)
                        KeineEvents = False
                        Exit Sub
                    End If
                Else
                    oz = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                    Call L_HOLE_LO(oz)
                    TLEIN.Focus()
                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                End If
            End If
        Catch ex As Exception
            ' The error is reported by constructing Fehlermeldung with the current stack trace and
            ' the exception; the instance is not used afterwards.
            Dim myDebug As New StackTrace
            Dim meldung As New Fehlermeldung(myDebug, ex, False)
        End Try
    End Sub

    Private Sub LOANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LOANZ.MouseClick

    End Sub

    Private Sub LOANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles LOANZ.AfterRowRegionScroll
        ' A scroll also arms the flag, so the first cell click after scrolling is ignored.
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' Expanding arms the flag; ClickCell clears it again after its own expand actions.
    ''' </summary>
    Private Sub LOANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles LOANZ.AfterRowExpanded
        KeineEvents = True
    End Sub

    Private Sub LOANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles LOANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' Arrow and page keys are mapped to grid navigation and marked handled so the grid does not
    ''' also apply its default handling. Enter loads the active row like ClickCell does.
    ''' </summary>
    Private Sub LOANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LOANZ.KeyDown
        Dim oz As String

        Select Case e.KeyValue
            Case Keys.Up
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow)
                e.Handled = True
            Case Keys.Down
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case Keys.Right
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleRowExpansion)
                e.Handled = True
            Case Keys.Left
                ' Left collapses an expanded row and otherwise performs ExitGroupByRow.
                If LOANZ.ActiveRow IsNot Nothing AndAlso LOANZ.ActiveRow.Expanded = True Then
                    LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                Else
                    LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitGroupByRow)
                End If
                e.Handled = True
            Case Keys.PageDown
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow)
                e.Handled = True
            Case Keys.PageUp
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow)
                e.Handled = True
            ' Enter differs from ClickCell: it checks for a missing active row, leaves KeineEvents
            ' untouched, and in tree mode does not expand or collapse the row after loading.
            Case Keys.Enter
                If LOANZ.ActiveRow Is Nothing Then Exit Select
                If logru = True Then
                    Try
                        oz = iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim
                        Call L_HOLE_LO(oz)
                        TLEIN.Focus()
                        TLEIN.ActiveRow.Cells("RAF").Activated = True
                        TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    Catch ex As Exception
                        If LOANZ.ActiveRow.Expanded = True Then
                            LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
                        Else
                            LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleRowExpansion)
                        End If
                    End Try
                    Exit Sub
                Else
                    If lotre = True Then
                        oz = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                        If oz.Length > lost1 + lost2 + lost3 + lost4 + lost5 Then
                            Call L_HOLE_LO(oz)
                            TLEIN.Focus()
                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                        End If
                    Else
                        oz = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                        Call L_HOLE_LO(oz)
                        TLEIN.Focus()
                        TLEIN.ActiveRow.Cells("RAF").Activated = True
                        TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    End If
                End If
            ' End and Home are matched but leave Handled False, so the grid handles them itself.
            Case Keys.End
            Case Keys.Home
        End Select
    End Sub

    ''' <summary>
    ''' Chooses the GEANZ view. gegru gives the group view, getre with more than three levels gives
    ''' a message and the flat list, one to three levels go to a tree routine, and without getre
    ''' L_GE_EIN binds the flat list itself.
    ''' </summary>
    Public Sub L_GE_TREE()
        Dim st1 As Integer
        Dim st2 As Integer
        Dim st3 As Integer
        If gegru = True Then
            Call L_GE_GRU()
            Exit Sub
        End If
        ' Without a first-level length there can be no tree, so tree mode is switched off before
        ' the data is read.
        If gest1 = 0 Then getre = False
        ' Fills dtKASGER_ALL; it binds that table to GEANZ only when getre is False, so the tree
        ' routines below receive the unbound table.
        Call L_GE_EIN()
        If getre = True Then
            ' Four or five levels get a message and the flat list here; no tree routine is called for them.
            If gest5 > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die GE Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "b0", "OK")
                PutItemID(ASKText, "b1", "") : PutItemID(ASKText, "b2", "") : PutItemID(ASKText, "b3", "") : PutItemID(ASKText, "b4", "") : PutItemID(ASKText, "b5", "")
                PutItemID(ASKText, "bi", "I")
                DollarStatus = 0
                Call ASK()
                GEANZ.DataSource = dtKASGER_ALL
            ElseIf gest4 > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die GE Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "b0", "OK")
                PutItemID(ASKText, "b1", "") : PutItemID(ASKText, "b2", "") : PutItemID(ASKText, "b3", "") : PutItemID(ASKText, "b4", "") : PutItemID(ASKText, "b5", "")
                PutItemID(ASKText, "bi", "I")
                DollarStatus = 0
                Call ASK()
                GEANZ.DataSource = dtKASGER_ALL
            Else
                ' The deepest nonzero level decides the routine. For example, gest1 = 2, gest2 = 3
                ' and gest3 = 0 lead to L_GE_TREE2(2, 3).
                If gest3 > 0 Then
                    st1 = gest1
                    st2 = gest2
                    st3 = gest3
                    Call L_GE_TREE3(st1, st2, st3)
                Else
                    If gest2 > 0 Then
                        st1 = gest1
                        st2 = gest2
                        Call L_GE_TREE2(st1, st2)
                    Else
                        If gest1 > 0 Then
                            st1 = gest1
                            Call L_GE_TREE1(st1)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a two-table DataSet of device groups and devices linked by group number, and binds it
    ''' to GEANZ. It stops early with GEANZ hidden when there are no groups or no devices, and it
    ''' leaves GEANZ unchanged when the query fails or the link cannot be made.
    ''' </summary>
    Private Sub L_GE_GRU()
        'Einlesen GE nach Gruppe
        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Refresh()
        ' Sets group mode so later calls to L_GE_TREE come back here.
        gegru = True

        Dim gnr As String
        Dim gbz As String
        Dim tnr As String
        Dim tbz As String
        Dim dim_me As String

        Dim ds As New DataSet
        Dim dt_gru As New DataTable     'Tabelle mit allen Gerätegruppen
        dt_gru.TableName = "gru"
        dt_gru.Columns.Add("gnr", GetType(String))
        dt_gru.Columns.Add("bez", GetType(String))
        ds.Tables.Add(dt_gru)
        Dim dt_tl As New DataTable      'Tabelle mit allen Geräten
        dt_tl.TableName = "tl"
        dt_tl.Columns.Add("gnr", GetType(String))
        dt_tl.Columns.Add("tnr", GetType(String))
        dt_tl.Columns.Add("bez", GetType(String))
        dt_tl.Columns.Add("dim", GetType(String))
        ds.Tables.Add(dt_tl)

        'Einlesen Gerätegruppen
        Dim cmdKASGEW As New OdbcCommand
        cmdKASGEW.Parameters.Clear()
        Try
            cmdKASGEW.Connection = cnnPGMKAIBS
            ' Groups are read with TYP "G" for GW_FIRMA. NUMMER > '0' compares text, so a stored
            ' group "0" is excluded and cannot collide with the synthetic "0" row added below.
            cmdKASGEW.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            cmdKASGEW.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmdKASGEW.Parameters.Add("TYP", OdbcType.Char).Value = "G"
            cmdKASGEW.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdKASGEW.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmdKASGEW
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' Without any groups the view cannot be built; the user is told, the device count is
            ' zeroed and GEANZ is hidden.
            If dtKASGEW.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Gerätegruppen vorhanden!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "b0", "OK")
                PutItemID(ASKText, "b1", "") : PutItemID(ASKText, "b2", "") : PutItemID(ASKText, "b3", "") : PutItemID(ASKText, "b4", "") : PutItemID(ASKText, "b5", "")
                PutItemID(ASKText, "bi", "I")
                DollarStatus = 0
                Call ASK()
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If
        Catch ex As Exception
            Dim myDebug As New StackTrace
            Dim meldung As New Fehlermeldung(myDebug, ex, False)
            Exit Sub
        Finally
            If Not cmdKASGEW Is Nothing Then
                cmdKASGEW.Dispose()
            End If
        End Try
        ' The synthetic group "0" is the parent for devices without a group; adding the relation
        ' requires every child key to exist and each parent key to be unique.
        dt_gru.Rows.Add("0", "Ohne Gruppe")
        For i As Integer = 0 To dtKASGEW.Rows.Count - 1
            gnr = iBSStr(dtKASGEW.Rows(i).Item("NUMMER")).Trim
            gbz = iBSStr(dtKASGEW.Rows(i).Item("BEZ1")).Trim
            ' When the number option is checked, the displayed name is prefixed with the number,
            ' e.g. "12 Pumpen".
            If tsm_NR.Checked = True Then
                gbz = gnr & " " & gbz
            End If
            dt_gru.Rows.Add(gnr, gbz)
        Next i

        'Einlesen GE nach Gruppe
        Dim cmdKASGER As New OdbcCommand
        cmdKASGER.Parameters.Clear()
        Try
            cmdKASGER.Connection = cnnPGMKAIBS
            ' Devices come from catalog uk_ge of GE_FIRMA, sorted by group and then by number, so
            ' each group's devices arrive in number order.
            cmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, NUMMER ASC"
            cmdKASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmdKASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            cmdKASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdKASGER.CommandType = CommandType.Text
            daKASGER_ALL.SelectCommand = cmdKASGER
            dtKASGER_ALL = New DataTable
            dtKASGER_ALL.Clear()
            daKASGER_ALL.Fill(dtKASGER_ALL)
            ' No devices means nothing to show: GEANZ is hidden without a message, and
            ' dtKASGER_ALL is left empty for the rest of the form.
            If dtKASGER_ALL.Rows.Count = 0 Then
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If
            ' The device count sizes the progress bar, which advances one step per row and is
            ' closed with "AUS" after the loop.
            gezae = dtKASGER_ALL.Rows.Count
            Call L_PB_ANZ("EIN", gezae)
            For i As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                UPB.PerformStep()
                gnr = iBSStr(dtKASGER_ALL.Rows(i).Item("GRUPPE")).Trim
                tnr = iBSStr(dtKASGER_ALL.Rows(i).Item("NUMMER")).Trim
                tbz = iBSStr(dtKASGER_ALL.Rows(i).Item("BEZ")).Trim
                dim_me = iBSStr(dtKASGER_ALL.Rows(i).Item("ME")).Trim
                If tsm_NR.Checked = True Then
                    tbz = tnr & " " & tbz
                End If
                ' An empty GRUPPE is filed under "0" so it matches the synthetic "Ohne Gruppe"
                ' row.
                If gnr = "" Then
                    dt_tl.Rows.Add("0", tnr, tbz, dim_me)
                Else
                    dt_tl.Rows.Add(gnr, tnr, tbz, dim_me)
                End If
            Next i
            Call L_PB_ANZ("AUS", 0)
        Catch ex As Exception
            Dim myDebug As New StackTrace
            Dim meldung As New Fehlermeldung(myDebug, ex, False)
            Exit Sub
        Finally
            If Not cmdKASGER Is Nothing Then
                cmdKASGER.Dispose()
            End If
        End Try

        'Relation Gruppe - Gerät; schlägt fehl, wenn Gerätegruppen fehlen
        Dim dc1(0) As DataColumn
        Dim dc2(0) As DataColumn
        Dim rel As DataRelation
        dc1(0) = ds.Tables("gru").Columns("gnr")
        dc2(0) = ds.Tables("tl").Columns("gnr")
        ' The relation makes "gru" the parent and "tl" the child on gnr. Duplicate group numbers
        ' would also make the Add below fail, because the parent column must be unique.
        rel = New DataRelation("GNR_TNR", dc1, dc2)
        Try
            ds.Relations.Add(rel)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehlende Gerätegruppe(n) gefunden!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "b0", "OK")
            PutItemID(ASKText, "b1", "") : PutItemID(ASKText, "b2", "") : PutItemID(ASKText, "b3", "") : PutItemID(ASKText, "b4", "") : PutItemID(ASKText, "b5", "")
            PutItemID(ASKText, "bi", "I")
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End Try
        ' Binding the DataSet with its relation lets the grid show each group with its devices
        ' beneath it.
        GEANZ.DataSource = ds
        GEANZ.Show()

    End Sub

    ''' <summary>
    ''' Reads all devices of catalog uk_ge into dtKASGER_ALL and adds display columns to each row in
    ''' place. The table is bound to GEANZ only outside tree mode. An empty catalog gives a message
    ''' and leaves GEANZ hidden with gezae at 0.
    ''' </summary>
    Private Sub L_GE_EIN()
        'Einlesen GE
        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Refresh()

        Dim cmdKASGER As New OdbcCommand
        cmdKASGER.Parameters.Clear()
        Try
            cmdKASGER.Connection = cnnPGMKAIBS
            cmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            cmdKASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmdKASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            cmdKASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdKASGER.CommandType = CommandType.Text
            daKASGER_ALL.SelectCommand = cmdKASGER
            dtKASGER_ALL = New DataTable
            dtKASGER_ALL.Clear()
            daKASGER_ALL.Fill(dtKASGER_ALL)
            If dtKASGER_ALL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Geräte im Katalog '" & uk_ge & "' vorhanden!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "b0", "OK")
                PutItemID(ASKText, "b1", "") : PutItemID(ASKText, "b2", "") : PutItemID(ASKText, "b3", "") : PutItemID(ASKText, "b4", "") : PutItemID(ASKText, "b5", "")
                PutItemID(ASKText, "bi", "I")
                DollarStatus = 0
                Call ASK()
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If
            gezae = dtKASGER_ALL.Rows.Count
            Call L_PB_ANZ("EIN", gezae)
            ' OZ, BZ, EK and AFA_ANZ are added after the fill, so they exist only in this table
            ' and not in the query result.
            dtKASGER_ALL.Columns.Add("OZ", GetType(String))
            dtKASGER_ALL.Columns.Add("BZ", GetType(String))
            dtKASGER_ALL.Columns.Add("EK", GetType(String))
            dtKASGER_ALL.Columns.Add("AFA_ANZ", GetType(String))
            Dim newRow As DataRow
            Dim gzi As Integer
            gzi = 0
            For i As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                UPB.PerformStep()
                newRow = dtKASGER_ALL.Rows(i)
                gzi = dtKASGER_ALL.Rows.Count
                newRow("OZ") = iBSStr(dtKASGER_ALL.Rows(i).Item("NUMMER")).Trim
                newRow("BZ") = iBSStr(dtKASGER_ALL.Rows(i).Item("BEZ")).Trim
                ' ME and KA are overwritten in the query's own columns; KA has to come from the
                ' KASGER result, because it is not added here.
                newRow("ME") = iBSStr(dtKASGER_ALL.Rows(i).Item("ME")).Trim
                newRow("KA") = ""
                newRow("EK") = ""
                ' The depreciation amount is formatted with grouping and two decimals; for
                ' example, 1234567.5 becomes "1,234,567.50" under a culture that groups with
                ' commas and uses a dot for decimals.
                newRow("AFA_ANZ") = iBSDec(dtKASGER_ALL.Rows(i).Item("AFA")).ToString("###,###,##0.00")
            Next i
            Call L_PB_ANZ("AUS", 0)
            ' In tree mode the caller builds the display from the filled table, so the flat list
            ' is not bound here.
            If getre = True Then
                Exit Sub
            End If
            GEANZ.DataSource = dtKASGER_ALL
        Catch ex As Exception
            Dim myDebug As New StackTrace
            Dim meldung As New Fehlermeldung(myDebug, ex, False)
            Exit Sub
        Finally
            If Not cmdKASGER Is Nothing Then
                cmdKASGER.Dispose()
            End If
        End Try

    End Sub

End Class
