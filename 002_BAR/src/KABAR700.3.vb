' Loads the projects of company PR_FIRMA into the PRANZ grid through daKABPRO, either every row or
' only the rows with one status. It then adds a mark flag, a formatted sum and a creation date to
' each row, and replaces status codes with their descriptions from dtKASPST. The grid event
' handlers then work on the shared MARK column: Space, a click on the MARK cell and a sort on MARK
' all change it. L_PR_LIST leaves the row matching PROJEKT_NR active, and L_HOLE_PR searches
' nested child bands for that same number.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports System.Threading.Thread
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' An empty _lost loads every project; any other value loads only the rows whose STATUS equals
    ''' it. The grid is hidden and unbound while loading and is shown again only on success.
    ''' </summary>
    Private Sub L_PR_LIST(ByVal _lost As String)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        Dim cmdDB As New OdbcCommand


        ' ODBC binds the "?" placeholders by position, so the order of the Parameters.Add calls
        ' must match the order of the placeholders in the SQL.
        If _lost = "" Then
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPRO" _
                              & " WHERE FIRMA = ?" _
                              & " AND NUMMER >= ?" _
                              & " ORDER BY NUMMER"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"


        Else
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPRO" _
                              & " WHERE FIRMA = ?" _
                              & " AND STATUS = ?" _
                              & " ORDER BY NUMMER"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = _lost

        End If
        Try

            cmdDB.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdDB
            ' A fresh table is needed on each call, because Columns.Add below would throw if MARK,
            ' ASUMME or ANLAGE already existed from an earlier load.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' Exit Sub inside Try still runs the Finally block, so the cursor and progress display
            ' are reset, but the grid stays hidden and unbound.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Keine Projekte vorhanden")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            ' L_PB_ANZ is called here with "EIN" and the row count, and again in Finally with
            ' "AUS" and 0.
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            HITS = dtKABPRO.Rows.Count
            Dim iStep As Integer = 0


            dtKABPRO.Columns.Add("MARK", GetType(Boolean))
            dtKABPRO.Columns.Add("ASUMME", GetType(String))
            dtKABPRO.Columns.Add("ANLAGE", GetType(DateTime))


            For i = 0 To dtKABPRO.Rows.Count - 1

                ' The progress step interval grows with the row count. For example, 750 rows use i
                ' Mod 100, so the step fires at i = 100, 200 … 700, seven times. Below 50 rows
                ' iStep is always 0, so it fires on every row except the first.
                If dtKABPRO.Rows.Count < 50 Then
                    iStep = 0
                ElseIf dtKABPRO.Rows.Count < 100 Then
                    iStep = i Mod 10
                ElseIf dtKABPRO.Rows.Count < 500 Then
                    iStep = i Mod 50
                ElseIf dtKABPRO.Rows.Count < 1000 Then
                    iStep = i Mod 100
                ElseIf dtKABPRO.Rows.Count < 2000 Then
                    iStep = i Mod 200
                ElseIf dtKABPRO.Rows.Count < 3000 Then
                    iStep = i Mod 300
                ElseIf dtKABPRO.Rows.Count < 4000 Then
                    iStep = i Mod 400
                ElseIf dtKABPRO.Rows.Count < 5000 Then
                    iStep = i Mod 500
                Else
                    iStep = i Mod 1000
                End If
                ' i > 0 keeps the first row from counting as a step.
                If iStep = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Projekte " & "['" & i & "' von" & "'" & dtKABPRO.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                    ' The wait cursor is set again after each refresh during the loop.
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                End If

                Dim udr As DataRow = dtKABPRO.Rows(i)
                Try
                    ' A blank status is left blank. Otherwise dtKASPST is scanned in order and the
                    ' first matching code is replaced by its trimmed description; with no match
                    ' the code stays. Any exception here is swallowed, so the row keeps its
                    ' original status.
                    If iBSStr(dtKABPRO.Rows(i).Item("STATUS")).Trim = "" Then

                    Else
                        For x As Integer = 0 To dtKASPST.Rows.Count - 1
                            If iBSStr(dtKABPRO.Rows(i).Item("STATUS")).Trim = iBSStr(dtKASPST.Rows(x).Item("STATUS")).Trim Then
                                udr.Item("STATUS") = iBSStr(dtKASPST.Rows(x).Item("BEZEICHNUNG")).Trim
                                Exit For
                            Else
                            End If
                        Next

                    End If

                Catch ex As Exception

                End Try

                udr.Item("MARK") = False
                udr.Item("NUMMER") = iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim
                udr.Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ1")).Trim
                ' ASUMME holds the KALKULIERT value as text with group separators and exactly two
                ' decimals, using the current culture's separators. For example, 1234.5 gives
                ' 1,234.50 under a culture that groups with commas.
                udr.Item("ASUMME") = iBSDec(dtKABPRO.Rows(i).Item("KALKULIERT")).ToString("###,###,##0.00")
                Try
                    Try
                        ' Both placeholder dates are compared as text and turned into empty cells.
                        ' Any exception while copying or comparing also leaves ANLAGE as DBNull.
                        udr.Item("ANLAGE") = dtKABPRO.Rows(i).Item("DAT_ANL")
                        If udr.Item("ANLAGE") = "01.01.0001" Then
                            udr.Item("ANLAGE") = DBNull.Value
                        ElseIf udr.Item("ANLAGE") = "01.01.1900" Then
                            udr.Item("ANLAGE") = DBNull.Value
                        End If
                    Catch ex As Exception
                        udr.Item("ANLAGE") = DBNull.Value
                    End Try
                Finally
                End Try
                udr.Item("KALKULATOR") = iBSStr(dtKABPRO.Rows(i).Item("KALKULATOR")).Trim
                udr.Item("KOSTENSTELLE") = iBSInt(dtKABPRO.Rows(i).Item("KOSTENSTELLE"))
                udr.Item("SUBMISSION") = iBSDate(dtKABPRO.Rows(i).Item("SUBMISSION"))


                ' When AutoArchiv is set, each row whose NUMMER appears in dtAUTAR starts out
                ' marked. The scan is linear, so the cost grows with project rows times archive
                ' rows.
                If AutoArchiv = True Then
                    Try
                        For x As Integer = 0 To dtAUTAR.Rows.Count - 1
                            If dtAUTAR.Rows(x).Item("NUMMER") = udr.Item("NUMMER") Then
                                udr.Item("MARK") = True
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try

                End If

            Next

            ' The table is bound only after all added columns are filled, so the grid sees the
            ' final values.
            PRANZ.DataSource = dtKABPRO
            iBS_SetStatusText("Fertig")
            Me.Refresh()
            PRANZ.Show()
            PRANZ.Focus()
        Catch ex As Exception
            ' Errors go to Fehlermeldung and the sub exits, which skips the row selection below;
            ' Finally still disposes the command and resets the cursor.
            Dim ff As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdDB Is Nothing = False Then
                cmdDB.Dispose()
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            L_PB_ANZ("AUS", 0)

        End Try

        ' Only top-level rows are checked. The first row whose NUMMER equals PROJEKT_NR is
        ' activated, selected, marked and expanded. Rows before it are deactivated and rows after
        ' it are left unchanged. NUMMER was trimmed at load, so the comparison needs no Trim.
        For Each udr As UltraGridRow In PRANZ.Rows

            If iBSStr(udr.Cells("NUMMER").Value) = PROJEKT_NR Then
                udr.Activated = True
                udr.Selected = True
                udr.Cells("MARK").Value = True
                PRANZ.PerformAction(UltraGridAction.ExpandRow)
                Exit For
            Else
                udr.Activated = False
                udr.Selected = False
            End If

        Next

        ' Scrolling happens only in the unfiltered mode. The Try covers the case where no row
        ' matched and ActiveRow is Nothing.
        If _lost = "" Then
            Try
                PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
            Catch EX As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Searches depth first through every child band of udr. The first descendant whose trimmed
    ''' NUMMER equals PROJEKT_NR is activated and selected, and True is passed back up through every
    ''' recursion level, which stops the search.
    ''' </summary>
    Private Function L_HOLE_PR(ByRef udr As UltraGridRow) As Boolean

        If udr.HasChild Then
            For Each tb As UltraGridChildBand In udr.ChildBands

                For Each row As UltraGridRow In tb.Rows

                    If iBSStr(row.Cells("NUMMER").Value).Trim = PROJEKT_NR Then
                        row.Activated = True
                        row.Selected = True
                        Return True
                    End If
                    If L_HOLE_PR(row) Then
                        Return True
                    End If
                Next
            Next
        Else
            If iBSStr(udr.Cells("NUMMER").Value).Trim = PROJEKT_NR Then
                udr.Activated = True
                udr.Selected = True
            Else
            End If

        End If
        Return (False)

    End Function

    ''' <summary>
    ''' All key handling is skipped while StartMerker is set. Enter moves to the cell below and
    ''' Space toggles the active row's mark before moving down. Both mark the key as handled, while
    ''' key 35 and other keys keep their default behaviour.
    ''' </summary>
    Private Sub PRANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PRANZ.KeyDown
        If StartMerker Then
            Exit Sub
        End If
        Select Case e.KeyValue

            Case Is = 13
                PRANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            Case Is = 35

            Case Is = 32
                If PRANZ.ActiveRow Is Nothing Then
                    Exit Select
                End If
                ' The comparison is late bound, so an empty MARK value counts as not True and
                ' becomes True.
                If PRANZ.ActiveRow.Cells("MARK").Value = True Then
                    PRANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    PRANZ.ActiveRow.Cells("MARK").Value = True
                End If
                PRANZ.PerformAction(UltraGridAction.BelowCell)
                e.Handled = True
                Exit Select
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' A double click anywhere on the grid toggles the expansion of the active row.
    ''' </summary>
    Private Sub PRANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PRANZ.MouseDoubleClick
        PRANZ.PerformAction(UltraGridAction.ToggleExpandRow)

    End Sub


    ''' <summary>
    ''' Only a click in the MARK column toggles the mark. If there is no active cell, the exception
    ''' ends the handler without changing anything.
    ''' </summary>
    Private Sub PRANZ_Clickcell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRANZ.ClickCell
        Try
            If PRANZ.ActiveCell.Column.Key = "MARK" Then
            Else
                Exit Sub

            End If
        Catch ex As Exception
            Exit Sub
        End Try

        If PRANZ.ActiveRow.Cells("MARK").Value = True Then
            PRANZ.ActiveRow.Cells("MARK").Value = False
        Else
            PRANZ.ActiveRow.Cells("MARK").Value = True
        End If

    End Sub

    ''' <summary>
    ''' Applies only to the top band. When the first sort column requested is MARK, every top-level
    ''' row has its mark inverted. The sort itself is not cancelled, so it still runs on the
    ''' inverted values.
    ''' </summary>
    Private Sub PRANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles PRANZ.BeforeSortChange

        Try

            If e.Band.Index > 0 Then
                Exit Sub
            End If

            Dim _Grid As Infragistics.Win.UltraWinGrid.UltraGrid

            _Grid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
            If e.SortedColumns.Count > 0 Then

                Dim _IDKey As String = ""

                If e.SortedColumns(0).Key.ToUpper = "MARK" Then
                    For Each udr As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
                        If udr.Cells("MARK").Value = True Then
                            udr.Cells("MARK").Value = False
                        Else
                            udr.Cells("MARK").Value = True
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try

    End Sub

End Class
