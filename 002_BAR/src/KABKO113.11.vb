' Loads the positions of the source project QProjekt for the current firm from KABPOS into the
' QUANZ grid, starting at a given OZ, and adds display columns filled for each row. The grid
' handlers then let the user mark rows by Space, Enter or click. Each mark toggle flips the MARK
' cell, the row's selection and its back colour together. A marking click can call L_ZIEL_PLUS at
' once when tsm_SOFORT is checked. Row height changes in QUANZ are copied to PRANZ and ZIANZ as
' well.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS.KOs.BA
Imports System.Data.SqlClient
Imports GL

Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Local Funktions / Subs"

    ''' <summary>
    ''' Selects every KABPOS row of the firm and project whose OZ is greater than or equal to the
    ''' given OZ, ordered by OZ, so the grid begins at that position and lists all that follow. The
    ''' comparison is on Char values, so the order is by string, not by number.
    ''' </summary>
    Private Sub L_ANZ_QOZ(ByRef OZ As String)

        Cursor.Current = Cursors.WaitCursor

        Dim daCMD As New Odbc.OdbcCommand
        daCMD.Parameters.Clear()
        Dim PB_Teiler As Integer

        Try
            daCMD.Connection = cnnPGMKAIBS
            daCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? ORDER BY OZ"
            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            daCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
            daCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
            daCMD.CommandType = CommandType.Text
            daKABPOS.SelectCommand = daCMD
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no rows, HITS becomes 0 and the sub returns before QUANZ.DataSource is
            ' reassigned, so the grid keeps showing whatever it was bound to before.
            If dtKABPOS.Rows.Count = 0 Then
                HITS = 0
                Exit Sub
            Else
                ANZ_Q.Value = dtKABPOS.Rows.Count
            End If

        Catch ex As Exception
            ' A failed query is reported through GL.Fehlermeldung with the stack trace, and the
            ' sub returns. HITS and the progress bar are left untouched.
            Dim st As New StackTrace(True)
            Dim BMPdel As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not daCMD Is Nothing) Then
                daCMD.Dispose()
            End If
        End Try

        ' HITS is set here only after a successful, non-empty fill, and it is passed to L_PB_ANZ
        ' with "EIN" before the row loop starts stepping UPB.
        HITS = dtKABPOS.Rows.Count
        Call L_PB_ANZ("EIN", HITS)

        ' These columns are not part of the SELECT. They are added after Fill and filled row by
        ' row in the loop below.
        dtKABPOS.Columns.Add("ST5", GetType(System.String))
        dtKABPOS.Columns.Add("ST4", GetType(System.String))
        dtKABPOS.Columns.Add("ST3", GetType(System.String))
        dtKABPOS.Columns.Add("ST2", GetType(System.String))
        dtKABPOS.Columns.Add("ST1", GetType(System.String))
        dtKABPOS.Columns.Add("POS", GetType(System.String))
        dtKABPOS.Columns.Add("IND", GetType(System.String))

        dtKABPOS.Columns.Add("QOZ", GetType(System.String))
        dtKABPOS.Columns.Add("MARK", GetType(System.Boolean))
        dtKABPOS.Columns.Add("DROZ", GetType(System.String))
        dtKABPOS.Columns.Add("KURZ", GetType(System.String))
        dtKABPOS.Columns.Add("LVME", GetType(System.String))
        dtKABPOS.Columns.Add("ME__", GetType(System.String))
        dtKABPOS.Columns.Add("OZ__", GetType(System.String))
        dtKABPOS.Columns.Add("EP__", GetType(System.String))

        PB_Teiler = 0

        ' The progress interval grows with the row count. With 750 rows, z Mod 100 is 0 at z =
        ' 100, 200 … 700, giving seven steps. Under 50 rows the divisor is always 0, so every row
        ' after the first steps. The z > 0 test skips row 0.
        For z As Integer = 0 To dtKABPOS.Rows.Count - 1
            'Statusbalken
            If dtKABPOS.Rows.Count < 50 Then
                PB_Teiler = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                PB_Teiler = z Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                PB_Teiler = z Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                PB_Teiler = z Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                PB_Teiler = z Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                PB_Teiler = z Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                PB_Teiler = z Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                PB_Teiler = z Mod 500
            Else
                PB_Teiler = z Mod 1000
            End If
            If PB_Teiler = 0 And z > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(z) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                Refresh()
            End If

            Dim dr As DataRow = dtKABPOS.Rows(z)

            ' KAS113_LSHIFT is given the row's OZ text. The G_ fields passed to it are the ones
            ' copied into DROZ and ST5 to IND afterwards.
            Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(z)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            dr.Item("MARK") = False
            dr.Item("DROZ") = G_DROZ
            ' dr is the same row object as dtKABPOS.Rows(z), so these writes go directly into the
            ' bound table.
            dr.Item("OZ__") = dtKABPOS.Rows(z)("OZ")

            dr.Item("KURZ") = iBSStr(dtKABPOS.Rows(z)("TEXT")).Trim
            ' Rows with KZ_STUFE set get no quantity, unit or price, and those cells stay empty.
            ' The quantity gets three decimals with grouping, so 1234.5 becomes "1,234.500" under
            ' a culture using those separators. An empty unit shows as a bullet.
            If Not (iBSBool(dtKABPOS.Rows(z)("KZ_STUFE"))) Then
                dr.Item("LVME") = iBSDec(dtKABPOS.Rows(z)("LV_MENGE")).ToString("###,###,##0.000")
                dr.Item("ME__") = iBSStr(dtKABPOS.Rows(z)("DIM")).Trim
                If iBSStr(dr.Item("ME__")).Trim = "" Then dr.Item("ME__") = "•"

                'EP NEUER AUFBAU
                If iBSDec(dtKABPOS.Rows(z)("EP_KAL")) = 0 Then
                    dr.Item("EP__") = iBSDec(dtKABPOS.Rows(z)("EP_ZIEL")).ToString("###,###,##0.00")
                Else
                    dr.Item("EP__") = iBSDec(dtKABPOS.Rows(z)("EP_KAL")).ToString("###,###,##0.00")
                End If
            End If

            dr.Item("ST5") = G_ST5
            dr.Item("ST4") = G_ST4
            dr.Item("ST3") = G_ST3
            dr.Item("ST2") = G_ST2
            dr.Item("ST1") = G_ST1
            dr.Item("POS") = G_POS
            dr.Item("IND") = G_IND
        Next

        ' The grid is bound only after all rows are complete, so it never shows half-filled
        ' display columns.
        QUANZ.DataSource = dtKABPOS.DefaultView

        iBS_SetStatusText("Fertig")
        Refresh()
        Cursor.Current = Cursors.Arrow

        ' "AUS" ends the progress display that was opened with "EIN" above.
        L_PB_ANZ("AUS", 0)

    End Sub

#End Region


    Private Sub QUANZ_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUANZ.GotFocus
        iBS_SetStatusText("Wählen Sie die Position")
        Refresh()
    End Sub

    ''' <summary>
    ''' Arrow, paging, Home and End key codes are empty cases and keep the grid's default behaviour.
    ''' Space (32) and Enter (13) toggle the active row's mark and move one cell down. F6 (117)
    ''' clicks the F6 button and is marked handled so the grid does not also act on it.
    ''' </summary>
    Private Sub QUANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QUANZ.KeyDown

        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 32
                If QUANZ.ActiveRow Is Nothing Then Exit Select
                ' The toggle keeps three things in step: the MARK value, Selected, and the colour.
                ' Unmarked rows go back to POANZ_FARBE_H1, and marked rows turn aqua.
                If QUANZ.ActiveRow.Cells("MARK").Value = True Then
                    QUANZ.ActiveRow.Cells("MARK").Value = False
                    QUANZ.ActiveRow.Selected = False
                    QUANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
                Else
                    QUANZ.ActiveRow.Cells("MARK").Value = True
                    QUANZ.ActiveRow.Selected = True
                    QUANZ.ActiveRow.Appearance.BackColor = Color.Aqua
                End If
                QUANZ.PerformAction(UltraGridAction.BelowCell, False, False)
            Case 13
                If QUANZ.ActiveRow Is Nothing Then Exit Select
                If QUANZ.ActiveRow.Cells("MARK").Value = True Then
                    QUANZ.ActiveRow.Cells("MARK").Value = False
                    QUANZ.ActiveRow.Selected = False
                    QUANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
                Else
                    QUANZ.ActiveRow.Cells("MARK").Value = True
                    QUANZ.ActiveRow.Selected = True
                    QUANZ.ActiveRow.Appearance.BackColor = Color.Aqua
                End If
                QUANZ.PerformAction(UltraGridAction.BelowCell, False, False)
            Case 117
                Me.F6.PerformClick()
                e.Handled = True
            Case 35
            Case 33
            Case 36
        End Select


    End Sub

    Private Sub QUANZ_ClickCell(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles QUANZ.ClickCell

        ' Clicks are ignored while StartMerker is True.
        If StartMerker = True Then Exit Sub
        If QUANZ.ActiveRow Is Nothing Then Exit Sub

        If QUANZ.ActiveRow.Cells("MARK").Value = True Then
            QUANZ.ActiveRow.Cells("MARK").Value = False
            QUANZ.ActiveRow.Selected = False
            QUANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
        Else
            QUANZ.ActiveRow.Cells("MARK").Value = True
            QUANZ.ActiveRow.Selected = True
            QUANZ.ActiveRow.Appearance.BackColor = Color.Aqua
        End If

        ' Only a click that marks a row triggers L_ZIEL_PLUS. Unmarking a row with tsm_SOFORT
        ' checked does nothing further.
        If tsm_SOFORT.Checked = True Then
            If QUANZ.ActiveRow.Cells("MARK").Value = True Then
                Call L_ZIEL_PLUS()
            End If
        End If

    End Sub

    Private Sub QUANZ_AfterRowResize(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles QUANZ.AfterRowResize
        ' The new height becomes the default in all three grids, so their rows stay the same
        ' height.
        zianz_zh = e.Row.Height
        Me.PRANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        Me.QUANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        Me.ZIANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
    End Sub

    Private Sub QUANZ_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUANZ.AfterRowActivate
        If QUANZ.ActiveRow Is Nothing Then Exit Sub
        ' LANG and TEXT are KABPOS columns that arrive through the SELECT *.
        Me.LANG_Q.Text = iBSStr(QUANZ.ActiveRow.Cells("LANG").Value).Trim
        Call iBS_SetStatusText(iBSStr(QUANZ.ActiveRow.Cells("TEXT").Value))
    End Sub

    Private Sub QUANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles QUANZ.BeforeSortChange
        Try
            ' Only a sort on the top band is handled.
            If e.Band.Index > 0 Then Exit Sub
            ' A sort request on MARK inverts the mark, selection and colour of every row. The sort
            ' itself is not cancelled here.
            If e.SortedColumns(0).Key.ToUpper = "MARK" Then
                For Each ROZ As UltraWinGrid.UltraGridRow In QUANZ.Rows
                    If ROZ.Cells("MARK").Value = True Then
                        ROZ.Cells("MARK").Value = False
                        ROZ.Selected = False
                        ROZ.Appearance.BackColor = POANZ_FARBE_H1
                    Else
                        ROZ.Cells("MARK").Value = True
                        ROZ.Selected = True
                        ROZ.Appearance.BackColor = Color.Aqua
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are only reported and not rethrown, so the sort change still goes ahead.
            Dim st As New StackTrace(True)
            Dim BMPds As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

End Class
