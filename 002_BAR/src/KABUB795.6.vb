' Loads the firm's projects flagged in KZ_SOLL_BEBU into the PRANZ grid and lets the user tick
' them through a MARK column. L_HOLE_PR drives the load and calls L_PR_SK once per project; a
' project whose cost centre or group "A" cost types fail a check gets a message through ASK and is
' dropped from dtKABPRO, which is then bound to the grid. The key, click and sort handlers work
' only on the MARK column that L_HOLE_PR adds, so the grid must be bound first. L_HOLE_SA and
' L_HOLE_BK fill StammdatenArten and dtKABMEK, which nothing in this file reads.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Connections

    'Adapter

    'globale Variablen START

    Private Sub L_HOLE_PR()
        ' The grid is unbound and hidden while loading; the Finally block restores the arrow
        ' cursor.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        Dim LK_KABPRO As New System.Data.Odbc.OdbcCommand
        LK_KABPRO.Parameters.Clear()
        LK_KABPRO.Connection = cnnPGMKAIBS
        LK_KABPRO.CommandText = "SELECT NUMMER,KUBEZ1,KOSTENSTELLE, BAUFUEHRER FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? AND KZ_SOLL_BEBU = ? ORDER BY NUMMER"
        LK_KABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        ' NUMMER > "0" is a character comparison, so project numbers that sort at or below "0"
        ' (such as blank ones) are excluded.
        LK_KABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
        GL.DBZugriff.MacheCmdParameterBool(LK_KABPRO, "KZ_SOLL_BEBU", True)

        Try
            LK_KABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = LK_KABPRO
            ' A new table on each call keeps a reload from appending to earlier rows.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' With no flagged project the form shows the message and closes itself; the Finally
            ' block still runs, so the cursor is reset and L_PB_ANZ("AUS", 0) is called.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine Projekte mit dem Kennzeichen 'Übergabe Bebu' vorhanden [siehe Auftragsdaten]!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If
            ' The progress display is started with the row count, and UPB advances one step per
            ' row in the loop below.
            Call L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            HITS = dtKABPRO.Rows.Count
            Dim FAC As Integer = 0
            Dim ok As Boolean = True
            Dim i As Integer
            ' MARK is added after Fill, so each row holds DBNull there until a kept row is set to
            ' False below.
            dtKABPRO.Columns.Add("MARK", GetType(System.Boolean))
            For i = 0 To dtKABPRO.Rows.Count - 1 Step 1
                UPB.PerformStep()
                Dim headora As Integer = dtKABPRO.Rows.Count
                ' The status line is refreshed every 100th row, e.g. i = 200 of 350 shows "['200'
                ' von'350']"; row 0 is skipped by the i > 0 test.
                FAC = i Mod 100
                If FAC = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen der Projekte ['" & CStr(i) & "' von'" & CStr(headora) & "'] aktiv...")
                    Me.Refresh()
                End If
                ok = True
                ' A project whose KOSTENSTELLE converts to 0 is reported and rejected without
                ' looking at its cost types.
                If iBSInt(dtKABPRO.Rows(i).Item("KOSTENSTELLE")) = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenstelle fehlt im Projekt '" & iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim & "'")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    ok = False
                End If
                ' L_PR_SK runs only for projects with a cost centre and sets ok to False when one
                ' of its cost types fails.
                If ok = True Then Call L_PR_SK(iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim, ok)
                ' Kept rows are unmarked and trimmed; rejected rows are deleted. Rows filled by an
                ' adapter that accepts changes during fill (its default) are Unchanged, so Delete
                ' only marks them Deleted, which keeps Rows.Count and the loop index stable while
                ' the bound grid no longer shows them.
                If ok = True Then
                    With dtKABPRO.Rows(i)
                        .Item("MARK") = False
                        .Item("NUMMER") = iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim
                        .Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ1")).Trim
                        .Item("KOSTENSTELLE") = iBSStr(dtKABPRO.Rows(i).Item("KOSTENSTELLE")).Trim
                        .Item("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(i).Item("BAUFUEHRER")).Trim
                    End With
                Else : dtKABPRO.Rows(i).Delete()
                End If
            Next i

            ' Binding after the loop means the grid sees only the rows that passed both checks.
            PRANZ.DataSource = dtKABPRO
            iBS_SetStatusText("Fertig")
            Me.Refresh()
            PRANZ.Show()
            PRANZ.Focus()
        Catch ex As Exception
            ' On any error the grid stays hidden and unbound, because Show is never reached; the
            ' Finally block still disposes the command and stops the progress display.
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not LK_KABPRO Is Nothing Then LK_KABPRO.Dispose()
            Cursor.Current = Cursors.Arrow
            L_PB_ANZ("AUS", 0)
        End Try
    End Sub

    Private Sub L_HOLE_SA()

        ' Reset first so repeated calls do not add to an earlier result.
        StammdatenArten = ""

        Dim LK_KASSDA As New System.Data.Odbc.OdbcCommand
        Try
            LK_KASSDA.Parameters.Clear()

            LK_KASSDA.Connection = cnnPGMKAIBS

            LK_KASSDA.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND TABELLE = ? ORDER BY NUMMER"

            LK_KASSDA.Parameters.Add("FIRMA", OdbcType.Int).Value = SD_FIRMA
            LK_KASSDA.Parameters.Add("TABELLE", OdbcType.Char).Value = "M"

            LK_KASSDA.CommandType = CommandType.Text
            daKASSDA.SelectCommand = LK_KASSDA

            dtKASSDA = New DataTable

            daKASSDA.Fill(dtKASSDA)

            ' When table "M" has no rows for SD_FIRMA, the result falls back to "M".
            If dtKASSDA.Rows.Count = 0 Then
                StammdatenArten = "M"
                Exit Sub
            End If

            For FACH As Integer = 0 To dtKASSDA.Rows.Count - 1
                ' NUMMER values are joined in NUMMER order without separators, e.g. rows "A", "B",
                ' "K" give "ABK".
                StammdatenArten = StammdatenArten & dtKASSDA.Rows(FACH).Item("NUMMER")
            Next

        Catch ex As Exception
            ' After an error, StammdatenArten keeps whatever was joined so far, possibly nothing.
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not LK_KASSDA Is Nothing Then LK_KASSDA.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads all KABMEK rows of project _pnr under PR_FIRMA, ordered by BLATT, into dtKABMEK; an
    ''' empty table is kept as is without a message.
    ''' </summary>
    Private Sub L_HOLE_BK(ByVal _pnr As String)

        Dim LK_KABMEK As New System.Data.Odbc.OdbcCommand

        Try
            LK_KABMEK.Parameters.Clear()

            LK_KABMEK.Connection = cnnPGMKAIBS

            LK_KABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT"

            LK_KABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            LK_KABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = _pnr

            LK_KABMEK.CommandType = CommandType.Text

            daKABMEK.SelectCommand = LK_KABMEK

            dtKABMEK = New DataTable

            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not LK_KABMEK Is Nothing Then LK_KABMEK.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the group "A" cost types of one project and returns the verdict through _ok; each
    ''' failure is shown to the user before returning.
    ''' </summary>
    Sub L_PR_SK(ByRef _projekt As String, ByRef _ok As Boolean)

        ' The result starts as True, so a project without any group "A" rows passes.
        _ok = True
        Dim LK_KASSDA As New System.Data.Odbc.OdbcCommand
        Try
            LK_KASSDA.Parameters.Clear()

            LK_KASSDA.Connection = cnnPGMKAIBS

            LK_KASSDA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"

            LK_KASSDA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            LK_KASSDA.Parameters.Add("PROJEKT", OdbcType.Char).Value = _projekt
            LK_KASSDA.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"

            LK_KASSDA.CommandType = CommandType.Text

            daKABKOA.SelectCommand = LK_KASSDA

            dtKABKOA = New DataTable

            daKABKOA.Fill(dtKABKOA)

            ' No group "A" cost types means nothing to check; the project is accepted.
            If dtKABKOA.Rows.Count = 0 Then
                'Keine Hauptkostenarten für das Projekt vorhanden
                Exit Sub
            End If

        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' A failed query rejects the project.
            _ok = False
            Exit Sub
        Finally
            If Not LK_KASSDA Is Nothing Then LK_KASSDA.Dispose()
        End Try

        ' Only cost types with a non-zero KOS_FA are checked, and the first failure ends the loop,
        ' so a project gets at most one message here.
        For i As Integer = 0 To dtKABKOA.Rows.Count - 1
            If iBSDec(dtKABKOA.Rows(i).Item("KOS_FA")) <> 0 Then

                ' A cost type fails only when both BEBU_SACH is 0 and KA_SUM is blank; e.g.
                ' BEBU_SACH 0 with KA_SUM "X" passes on to the KABKOE check.
                If iBSInt(dtKABKOA.Rows(i).Item("BEBU_SACH")) = 0 And
                    iBSStr(dtKABKOA.Rows(i).Item("KA_SUM")).Trim = "" Then
                    'error: Das Sachkonto fehlt in der Hauptkostenart x
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Sachkonto fehlt in der Hauptkostenart '" & iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim & "' des Projektes '" & _projekt & "'")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    _ok = False
                    Exit For
                Else

                    Dim LK_KABKOE As New System.Data.Odbc.OdbcCommand
                    Try
                        LK_KABKOE.Parameters.Clear()

                        LK_KABKOE.Connection = cnnPGMKAIBS

                        ' At least one KABKOE row with the same firm, project, group and number
                        ' must exist, or the project is rejected.
                        LK_KABKOE.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"

                        LK_KABKOE.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        LK_KABKOE.Parameters.Add("PROJEKT", OdbcType.Char).Value = _projekt
                        LK_KABKOE.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                        LK_KABKOE.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim

                        LK_KABKOE.CommandType = CommandType.Text

                        daKABKOE.SelectCommand = LK_KABKOE

                        dtKABKOE = New DataTable

                        daKABKOE.Fill(dtKABKOE)

                        If dtKABKOE.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Kein Satz für die erweiterten Sachkonten in der Kostenart '" & iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim & "' des Projektes '" & _projekt & "'")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "F")
                            DollarStatus = 0
                            ASK()
                            _ok = False
                            Exit For
                        End If
                    Catch ex As Exception
                        Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        ' A failed lookup rejects the project and stops checking further cost
                        ' types.
                        _ok = False
                        Exit For
                    Finally
                        If Not LK_KABKOE Is Nothing Then LK_KABKOE.Dispose()
                    End Try
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Nothing is done while StartMerker is True.
    ''' </summary>
    Private Sub PRANZ_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles PRANZ.KeyDown
        'Tastenbelegung
        If StartMerker = True Then Exit Sub
        ' Enter (13) leaves edit mode and is consumed; Space (32) toggles MARK of the active row;
        ' End (35) is matched but left unhandled, so the grid's own handling applies.
        Select Case e.KeyValue
            Case 13
                PRANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, True, True)
                e.Handled = True
            Case 35
            Case 32
                If PRANZ.ActiveRow Is Nothing Then Exit Select
                If PRANZ.ActiveRow.Cells("MARK").Value = True Then
                    PRANZ.ActiveRow.Cells("MARK").Value = False
                Else : PRANZ.ActiveRow.Cells("MARK").Value = True
                End If
                ' Leaving edit mode after the toggle commits the new MARK value to the cell.
                PRANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                e.Handled = True
        End Select
    End Sub

    Private Sub PRANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PRANZ.MouseDoubleClick
        ' A double click puts the active cell into edit mode.
        PRANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub PRANZ_Clickcell(ByVal sender As Object, ByVal e As System.EventArgs) Handles PRANZ.ClickCell
        Try
            ' Without an active cell this line throws, and the catch turns that into a silent
            ' return, so only clicks in MARK cells toggle anything.
            If PRANZ.ActiveCell.Column.Key <> "MARK" Then Exit Sub
        Catch ex As System.Exception
            Exit Sub
        End Try

        ' DBNull or False both lead to True here, so an unset mark becomes ticked.
        If PRANZ.ActiveRow.Cells("MARK").Value = True Then
            PRANZ.ActiveRow.Cells("MARK").Value = False
        Else : PRANZ.ActiveRow.Cells("MARK").Value = True
        End If

    End Sub

    Private Sub PRANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles PRANZ.BeforeSortChange
        Try
            ' Only the top band is handled.
            If e.Band.Index > 0 Then Exit Sub
            Dim grid As UltraWinGrid.UltraGrid = sender

            ' Does an in-grid sort order apply?
            If e.SortedColumns.Count > 0 Then
                Dim strLastSortCol As String = ""
                ' Sorting by the MARK column inverts every row's mark, e.g. 3 of 5 ticked becomes
                ' the other 2; the sort itself is not cancelled.
                If e.SortedColumns.Item(0).Key.ToUpper = "MARK" Then
                    Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

                    ' Apply to all rows - including possible filtered ones
                    Dim ro As UltraWinGrid.RowEnumerator

                    ro = PRANZ.Rows.GetEnumerator()

                    While ro.MoveNext()
                        row = ro.Current
                        If row.Cells("MARK").Value = True Then
                            row.Cells("MARK").Value = False
                        Else : row.Cells("MARK").Value = True
                        End If
                    End While
                End If
            End If

        Catch ex As Exception
            ' Errors are reported and the sort change goes ahead.
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

End Class
