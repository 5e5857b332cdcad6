' Sets up two grids on the KABAD111 form. ZBANZ_InitializeLayout gives ZBANZ a fixed nine-column
' view, either in zebra colours or with solid borders. After that it applies any saved user layout
' and then translates the grid. L_HOLE_KS loads the rows of BBKSTK for the current AppVar.FIRMA
' into dtBBKSTK and adds the display columns KNR, BEZ and ALL. It then binds the data to KSANZ
' through dvBBKSTK. The KSANZ key and click handlers do nothing while StartMerker is True, and a
' click copies the KNR of the active row into KOSTENSTELLE.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub ZBANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) _
        Handles ZBANZ.InitializeLayout
        ' ZEBRA_EIN chooses between two looks: alternating row colours set by iBSuGrid_InitFarben,
        ' or plain solid cell and row borders with text centred vertically; the per-column colours
        ' further down only apply in the non-zebra case.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(ZBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            ZBANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            ZBANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            ZBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' All visible columns go into the single group "T1" on one level, with group headers
            ' hidden, so the grid shows one flat header row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' MaxSelectedRows = 1 keeps selection to a single row.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.OnCellActivate
            ZBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ZBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim c As UltraGridColumn

            ' Every column is made editable and put in group T1. The Select Case then compares the
            ' lower-cased key, so only the nine named columns get a caption, width and alignment;
            ' any other column is hidden and left out of the column chooser.
            For Each c In e.Layout.Bands(0).Columns
                c.CellActivation = Activation.AllowEdit
                c.Group = e.Layout.Bands(0).Groups("T1")
                Select Case c.Key.ToLower
                    Case "zb"

                        c.Header.Caption = "Nr"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "bez"
                        c.Header.Caption = "Bezeichnung"
                        c.Width = 200
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "zutext"
                        c.Header.Caption = "Zusatztext"
                        c.Width = 200
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0

                    ' The three day/percent pairs (TAGE1/PROZ1 to TAGE3/PROZ3) are set up the same
                    ' way: centred headers captioned "1", "2", "3" or "%", right-aligned values,
                    ' and a width of 50.
                    Case "tage1"
                        c.Header.Caption = "1"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "proz1"
                        c.Header.Caption = "%"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "tage2"
                        c.Header.Caption = "2"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0

                    Case "proz2"
                        c.Header.Caption = "%"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0

                    Case "tage3"
                        c.Header.Caption = "3"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0

                    Case "proz3"
                        c.Header.Caption = "%"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0


                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            ' sp counts up from 0, so ZB gets visible position 0, BEZ 1, ZUTEXT 2, and so on up to
            ' PROZ3 at 8. If any of these keys is missing from the band, Columns.Item throws, the
            ' Catch reports the error and leaves the method, and the active-row colours, the saved
            ' layout and the translation are all skipped.
            Dim sp As Integer = 0
            e.Layout.Bands(0).Columns.Item("ZB").Header.VisiblePosition = sp : sp += 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = sp : sp += 1
            e.Layout.Bands(0).Columns.Item("ZUTEXT").Header.VisiblePosition = sp : sp += 1

            e.Layout.Bands(0).Columns.Item("TAGE1").Header.VisiblePosition = sp : sp += 1
            e.Layout.Bands(0).Columns.Item("PROZ1").Header.VisiblePosition = sp : sp += 1

            e.Layout.Bands(0).Columns.Item("TAGE2").Header.VisiblePosition = sp : sp += 1
            e.Layout.Bands(0).Columns.Item("PROZ2").Header.VisiblePosition = sp : sp += 1

            e.Layout.Bands(0).Columns.Item("TAGE3").Header.VisiblePosition = sp : sp += 1
            e.Layout.Bands(0).Columns.Item("PROZ3").Header.VisiblePosition = sp : sp += 1

        Catch ex As Exception
            ' Fehlermeldung receives the current stack trace together with the exception; the
            ' object itself is not used afterwards.
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' Active-row colours are set for every band, but only in zebra mode; in the other mode the
        ' column colours set above stay in effect.
        If ZEBRA_EIN = True Then
            Try
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each band In ZBANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If
        ' The saved layout is loaded after the defaults above, so a stored user layout takes
        ' precedence over them. Translation runs last and works on the final grid.
        If ZBANZ.iBSLayoutVerwalten = True Then ZBANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(ZBANZ)
    End Sub
    ''' <summary>
    ''' Runs the query first, then adds the three display columns to the filled table and fills them
    ''' row by row under a progress bar, and finally binds KSANZ to a new DataView. KSANZ is emptied
    ''' and hidden at the start and stays hidden when the company has no cost centres.
    ''' </summary>
    Private Sub L_HOLE_KS()
        Me.iBS_SetStatusText("Einlesen Kostenstellen...")
        ' Refresh repaints the form so the status text is visible before the query blocks the UI
        ' thread.
        Me.Refresh()

        Cursor.Current = Cursors.WaitCursor

        KSANZ.DataSource = Nothing
        KSANZ.Hide()
        Dim cmdPGMDBIBS As OdbcCommand

        cmdPGMDBIBS = New OdbcCommand

        cmdPGMDBIBS.Parameters.Clear()
        cmdPGMDBIBS.Connection = cnnPGMDBIBS

        Try
            cmdPGMDBIBS.Connection = cnnPGMDBIBS
            ' The ODBC placeholder "?" is positional, so the single FIRMA parameter added next is
            ' bound to it.
            cmdPGMDBIBS.CommandText = "SELECT * FROM BBKSTK WHERE FIRMA = ? ORDER BY KST"
            cmdPGMDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            cmdPGMDBIBS.CommandType = CommandType.Text
            daBBKSTK.SelectCommand = cmdPGMDBIBS

            ' A new DataTable is created on every call, so rows from an earlier load are not kept.
            dtBBKSTK = New DataTable
            dtBBKSTK.Clear()

            daBBKSTK.Fill(dtBBKSTK)
            If dtBBKSTK.Rows.Count = 0 Then
                KSANZ.Hide()
                Exit Sub
            End If


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The Finally disposes the command on every path, including the early exit for an
            ' empty result and the error exit.
            If cmdPGMDBIBS IsNot Nothing Then cmdPGMDBIBS.Dispose()
        End Try

        ' KNR, BEZ and ALL are added after Fill, so they are extra columns next to the BBKSTK
        ' columns. DataColumnCollection.Add rejects names that already exist, so these names must
        ' not already be columns of the fetched table.
        dtBBKSTK.Columns.Add("KNR", GetType(String))
        dtBBKSTK.Columns.Add("BEZ", GetType(String))
        dtBBKSTK.Columns.Add("ALL", GetType(String))

        ' L_PB_ANZ("EIN", n) is given the row count, and PerformStep then advances UPB once per
        ' row. The Finally calls L_PB_ANZ("AUS", 0) whether or not the loop fails.
        L_PB_ANZ("EIN", dtBBKSTK.Rows.Count)
        Try

            Dim LoopCount As Integer
            Dim row As DataRow
            For LoopCount = 0 To dtBBKSTK.Rows.Count - 1
                UPB.PerformStep()
                row = dtBBKSTK.Rows(LoopCount)
                ' KNR is a String column, so the value from iBSInt is stored as text. For example,
                ' KST 42 becomes "42". BEZ holds TEXT3 with surrounding spaces trimmed.
                row("KNR") = GLModule.iBSInt(dtBBKSTK.Rows(LoopCount)("KST"))
                row("BEZ") = GLModule.iBSStr(dtBBKSTK.Rows(LoopCount)("TEXT3")).Trim
                ' ALL joins KNR with the TEXT3 column read straight from the row, not with the
                ' trimmed BEZ.
                row("ALL") = row("KNR") & row("TEXT3")

            Next

            ' Binding goes through the view dvBBKSTK rather than the table, so a later change to
            ' its RowFilter narrows what KSANZ shows without reloading the data.
            dvBBKSTK = New DataView(dtBBKSTK)
            dvBBKSTK.RowFilter = ""
            KSANZ.DataSource = dvBBKSTK

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            L_PB_ANZ("AUS", 0)
        End Try
        ' The default cursor is restored only on this path, after a successful bind.
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub KSANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KSANZ.KeyDown
        ' While StartMerker is True, keys go to the grid's default handling.
        If StartMerker = True Then Exit Sub
        ' Arrow, page, Home and End keys are turned into cell-navigation actions and marked
        ' handled, so the grid's own key handling does not run for them as well. Left and Right
        ' move by tab order, which wraps across rows.
        Select Case e.KeyValue
            Case Keys.Up
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInGrid, False, False)
                e.Handled = True
            Case Keys.End
                KSANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInGrid, False, False)
                e.Handled = True
            ' Delete has an empty branch, and VB cases do not fall through, so Delete is left
            ' unhandled and reaches the grid. Return is marked handled and so is swallowed.
            Case Keys.Delete
            Case Keys.Return
                e.Handled = True
        End Select
    End Sub
    Private Sub KSANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles KSANZ.ClickCell
        If StartMerker = True Then Exit Sub
        ' ActiveRow can be Nothing, for example after a click on a header or an empty grid area,
        ' so the method exits before reading any cell.
        If KSANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            ' The text in KNR is assigned to KOSTENSTELLE.Value; if reading or assigning it
            ' throws, KOSTENSTELLE is set to 0 instead.
            KOSTENSTELLE.Value = KSANZ.ActiveRow.Cells("KNR").Value
        Catch ex As Exception
            KOSTENSTELLE.Value = 0
        End Try
    End Sub


End Class
