' Lists reference projects in the REANZ grid and the KABTL rows of a chosen project and OZ in the
' POANZ grid, from which the user copies one or all of those rows. L_ZEIGE_RLV fills REANZ from
' KABPRO with the current project (PROJEKT_REF) followed by the projects named in PROREF and
' PROZUF. Clicking a REANZ row stores its key in PROJEKT_REF, sets rltre and calls L_RL_TREE.
' L_ZEIGE_RTL fills POANZ with a leading "A" total row plus one row per KABTL entry, and a click
' on POANZ passes the chosen NR values to L_TL_KOPIE. The form-level flags KeineEvents, rltre and
' anz_tl, the connection cnnPGMKAIBS and the company PR_FIRMA are shared across these handlers.
Imports System.Drawing
Imports System.Drawing.Printing

Imports IBS = CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.iBSDatePicker
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the REANZ list with one KABPRO lookup per project number, all on the same command and
    ''' adapter, and binds the finished table to the grid at the end.
    ''' </summary>
    Private Sub L_ZEIGE_RLV()
        ' Unbinds the grid and drops old value lists before the grid is rebound, so no rows from
        ' the previous list survive.
        REANZ.DataSource = Nothing
        REANZ.DisplayLayout.ValueLists.Clear()

        Dim cmdRLV As New OdbcCommand
        Dim dtRLV As New DataTable
        Dim daRLV As New OdbcDataAdapter

        ' ANS and OZ_ are filled with blank or no values here and stay hidden, because
        ' REANZ_InitializeLayout hides every column other than POV and BEZ.
        Dim dtREF As New DataTable
        dtREF.Columns.Add("POV", GetType(String))
        dtREF.Columns.Add("BEZ", GetType(String))
        dtREF.Columns.Add("ANS", GetType(String))
        dtREF.Columns.Add("OZ_", GetType(String))
        ' Binds the still empty table first, so the grid shows an empty list with its layout if
        ' the lookup below finds nothing.
        REANZ.DataSource = dtREF

        Try
            cmdRLV.Parameters.Clear()
            cmdRLV.Connection = cnnPGMKAIBS
            cmdRLV.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ? ORDER BY NUMMER"
            cmdRLV.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdRLV.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_REF
            cmdRLV.CommandType = CommandType.Text
            daRLV.SelectCommand = cmdRLV
            dtRLV = New DataTable
            daRLV.Fill(dtRLV)
            ' If the current project is missing, the method leaves with REANZ bound to the empty
            ' table; the Finally block still disposes the command, but anz_tl is not reset because
            ' the last line is skipped.
            If dtRLV.Rows.Count = 0 Then
                Exit Sub
            End If
            REANZ.DataSource = Nothing
            REANZ.DisplayLayout.ValueLists.Clear()
            Dim zeile As Int32
            zeile = 0
            Dim neuZEILE As DataRow
            Dim rlvZEILE As DataRow
            Try
                zeile = 0
                ' Slot 0 is the current project and slots 1 to 10 map to PROREF(0) to PROREF(9);
                ' for example, zeile = 3 looks up PROREF(2).
                For zeile = 0 To 10
                    If zeile = 0 Then
                        neuZEILE = dtREF.NewRow
                        neuZEILE("POV") = GL.iBSStr(dtRLV.Rows(zeile)("NUMMER")).Trim
                        neuZEILE("BEZ") = GL.iBSStr(dtRLV.Rows(zeile)("KUBEZ1")).Trim
                        neuZEILE("OZ_") = ""
                        dtREF.Rows.Add(neuZEILE)
                    Else
                        ' A blank reference skips only that slot, so filled entries after a gap
                        ' are still listed.
                        If PROREF(zeile - 1) = "" Then
                            Continue For
                        End If
                        ' Each lookup has its own Try, so one failing query is logged through
                        ' Fehlermeldung and the remaining references are still added.
                        Try
                            ' Clearing the parameters is required because the command is reused,
                            ' and extra positional parameters would no longer match the two ?
                            ' markers.
                            cmdRLV.Parameters.Clear()
                            cmdRLV.Connection = cnnPGMKAIBS
                            cmdRLV.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ? ORDER BY NUMMER"
                            cmdRLV.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            cmdRLV.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(zeile - 1)
                            cmdRLV.CommandType = CommandType.Text
                            daRLV.SelectCommand = cmdRLV
                            dtRLV = New DataTable
                            daRLV.Fill(dtRLV)
                            ' Reference numbers not found in KABPRO are left out of the list
                            ' without any message.
                            If dtRLV.Rows.Count > 0 Then
                                rlvZEILE = dtREF.NewRow
                                rlvZEILE("POV") = GL.iBSStr(dtRLV.Rows(0)("NUMMER")).Trim
                                rlvZEILE("BEZ") = GL.iBSStr(dtRLV.Rows(0)("KUBEZ1")).Trim
                                rlvZEILE("OZ_") = ""
                                dtREF.Rows.Add(rlvZEILE)
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace(True)
                            Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)
                        Finally
                        End Try
                    End If
                Next
                Dim zuf As Int32 = 0
                ' PROZUF is scanned from index 0 to at most 100 and stops at the first blank
                ' entry, unlike the PROREF loop, which skips blanks and keeps going.
                For zuf = 0 To 100
                    If PROZUF(zuf) = "" Then Exit For
                    Try
                        cmdRLV.Parameters.Clear()
                        cmdRLV.Connection = cnnPGMKAIBS
                        cmdRLV.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                        cmdRLV.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdRLV.Parameters.Add("NUMMER", OdbcType.Char).Value = PROZUF(zuf)
                        cmdRLV.CommandType = CommandType.Text
                        daRLV.SelectCommand = cmdRLV
                        dtRLV = New DataTable
                        daRLV.Fill(dtRLV)
                        If dtRLV.Rows.Count > 0 Then
                            rlvZEILE = dtREF.NewRow
                            rlvZEILE("POV") = GL.iBSStr(dtRLV.Rows(0)("NUMMER")).Trim
                            rlvZEILE("BEZ") = GL.iBSStr(dtRLV.Rows(0)("KUBEZ1")).Trim
                            rlvZEILE("OZ_") = ""
                            dtREF.Rows.Add(rlvZEILE)
                        End If
                    Catch ex As Exception
                        Dim st As New StackTrace(True)
                        Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)
                    Finally
                    End Try
                Next
                ' REANZ replaces SUANZ on screen, and the table is bound only after all rows have
                ' been added.
                REANZ.Show()
                SUANZ.Hide()

                REANZ.DataSource = dtREF
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)

            Finally
                cmdRLV.Dispose()
            End Try
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)
        Finally
            cmdRLV.Dispose()
        End Try
        ' Cleared only on paths that reach the end of the method, not on the early exit above.
        anz_tl = False
    End Sub
    ''' <summary>
    ''' Handles the standard Windows key codes for arrow and paging keys so that moving through the
    ''' list goes row by row.
    ''' </summary>
    Private Sub REANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles REANZ.KeyDown

        Select Case e.KeyValue
            Case 38
                REANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case 40
                REANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            ' Right arrow behaves like Down and Left arrow like Up, so both pairs move the active
            ' cell vertically.
            Case 39
                REANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            Case 37
                REANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            ' Page Down jumps to the last row visible on the current page.
            Case 34
                REANZ.PerformAction(UltraGridAction.LastRowInPage, False, False)
                e.Handled = True
            ' Enter, End and Home are not marked handled, so the grid's own default handling of
            ' these keys applies.
            Case 13

            Case 35

            Case 36

        End Select
    End Sub
    ''' <summary>
    ''' Opens the chosen reference project: its key goes into PROJEKT_REF, which POANZ_MouseClick
    ''' later reads while rltre is True.
    ''' </summary>
    Private Sub REANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles REANZ.MouseClick
        ' A scroll sets KeineEvents, so the first click after a scroll only clears the flag and is
        ' otherwise ignored.
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If
        If REANZ.ActiveRow Is Nothing Then Exit Sub
        PROJEKT_REF = GL.iBSStr(REANZ.ActiveRow.Cells("POV").Value).Trim
        POANZ.Hide()
        rltre = True
        L_RL_TREE()

    End Sub
    ''' <summary>
    ''' Marks the next mouse click as one to ignore, because scrolling the grid can also raise
    ''' MouseClick.
    ''' </summary>
    Private Sub REANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles REANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' Lays out REANZ as a single-level band with one group, T1, whose header is hidden, showing
    ''' only POV and BEZ.
    ''' </summary>
    Private Sub REANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles REANZ.InitializeLayout
        Try
            Dim band2 As UltraGridBand = e.Layout.Bands(0)
            band2.LevelCount = 1
            band2.GroupHeadersVisible = False
            band2.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            REANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            REANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Dim spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each spalte In band2.Columns

                ' Every column starts disabled; POV and BEZ are then set to NoEdit so they can be
                ' selected but not changed.
                spalte.CellActivation = Activation.Disabled
                spalte.Group = band2.Groups("T1")
                Select Case spalte.Key.ToLower
                    Case "pov"
                        spalte.Header.Caption = "Kennung"
                        spalte.Header.Appearance.TextHAlign = HAlign.Left
                        spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        spalte.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        spalte.Header.Appearance.BackColor = HeaderFarbe
                        spalte.Width = 100
                        spalte.CellActivation = Activation.NoEdit
                        spalte.CellAppearance.TextHAlign = HAlign.Left
                        spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                        spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                        spalte.AllowRowFiltering = DefaultableBoolean.False
                        spalte.Level = 0
                    Case "bez"
                        spalte.Header.Caption = "Referenzprojekt"
                        spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        spalte.Header.Appearance.TextHAlign = HAlign.Left
                        spalte.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        spalte.Header.Appearance.BackColor = HeaderFarbe
                        spalte.Width = 200
                        spalte.CellActivation = Activation.NoEdit
                        spalte.CellAppearance.TextHAlign = HAlign.Left
                        spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                        spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                        spalte.AllowRowFiltering = DefaultableBoolean.False
                        spalte.Level = 0

                    ' Any other column, here ANS and OZ_, is hidden and kept out of the column
                    ' chooser, so the user cannot show it.
                    Case Else
                        spalte.Hidden = True
                        spalte.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next
            ' Places POV first and BEZ second, whatever order the columns have in the bound table.
            Dim VPOS As Int32 = 0
            e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = VPOS
            VPOS = VPOS + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VPOS
            VPOS = VPOS + 1

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)

        End Try
        ' Runs in its own Try, so the active-row colours are still applied if the column setup
        ' above fails.
        Try
            Dim band As UltraGridBand
            For Each band In REANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)
        End Try
        ' Translation runs last, after the captions and tooltips have been set.
        iBSTranslate.iBSTranslateGrid(REANZ)
    End Sub
    ''' <summary>
    ''' Fills POANZ with the KABTL rows of project pr_ref and OZ oz_ref in NR order, preceded by an
    ''' "A" row that holds the cost total; neither argument is changed here.
    ''' </summary>
    Private Sub L_ZEIGE_RTL(ByRef pr_ref As String, ByRef oz_ref As String)
        POANZ.Hide()
        POANZ.DataSource = Nothing
        POANZ.DisplayLayout.ValueLists.Clear()

        Dim cmdRTL As New OdbcCommand
        Dim dtRTL As New DataTable
        Dim daRTL As New OdbcDataAdapter

        Dim dtREF As New DataTable
        dtREF.Columns.Add("POV", GetType(String))
        dtREF.Columns.Add("BEZ", GetType(String))
        dtREF.Columns.Add("ANS", GetType(String))
        dtREF.Columns.Add("OZ_", GetType(String))
        dtREF.Columns.Add("TL_", GetType(Integer))

        POANZ.DataSource = dtREF
        Try
            cmdRTL.Parameters.Clear()
            cmdRTL.Connection = cnnPGMKAIBS
            ' Only these columns are read; later steps use NR, BEZ and KOS.
            cmdRTL.CommandText = "SELECT FIRMA,PROJEKT,OZ,NR,ART,STAMM,BEZ,ME,RAF,FAK,RAL,LEI,STD,KOS FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
            cmdRTL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdRTL.Parameters.Add("PROJEKT", OdbcType.Char).Value = pr_ref
            cmdRTL.Parameters.Add("OZ", OdbcType.Char).Value = oz_ref
            cmdRTL.CommandType = CommandType.Text
            daRTL.SelectCommand = cmdRTL
            dtRTL = New DataTable
            daRTL.Fill(dtRTL)
            ' With no rows or a failed query, the method exits with POANZ hidden and anz_tl
            ' unchanged.
            If dtRTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)
            Exit Sub
        Finally
            cmdRTL.Dispose()
        End Try
        POANZ.DataSource = Nothing
        POANZ.DisplayLayout.ValueLists.Clear()
        ' TLTAB holds only string columns, so NR is stored as text in both POV and TL_, and
        ' POANZ_MouseClick converts TL_ back with CInt.
        Dim TLTAB As New DataTable
        TLTAB.TableName = "TLTAB"
        TLTAB.Clear()
        TLTAB.Columns.Clear()


        TLTAB.Columns.Add("POV", GetType(String))
        TLTAB.Columns.Add("BEZ", GetType(String))
        TLTAB.Columns.Add("ANS", GetType(String))
        TLTAB.Columns.Add("OZ_", GetType(String))
        TLTAB.Columns.Add("TL_", GetType(String))


        Dim neuZEILE As DataRow
        neuZEILE = dtREF.NewRow
        neuZEILE("POV") = "A"
        neuZEILE("BEZ") = "-->Alle TL Kopieren"
        neuZEILE("ANS") = 0
        neuZEILE("OZ_") = oz_ref
        neuZEILE("TL_") = 0
        dtREF.Rows.Add(neuZEILE)
        ' The "A" row always comes first, and its ANS cell stays blank until the total is known
        ' after the loop.
        TLTAB.Rows.Add("A", "-->Alle TL Kopieren", "", oz_ref, "")

        Dim sumplan As Decimal = 0

        Dim zeile As Int32
        Try
            ' One row is added per KABTL entry: POV and TL_ get NR, and ANS gets KOS formatted
            ' with two decimals and group separators.
            For zeile = 0 To dtRTL.Rows.Count - 1
                TLTAB.Rows.Add(GL.iBSInt(dtRTL.Rows(zeile)("NR")), _
                               GL.iBSStr(dtRTL.Rows(zeile)("BEZ")).Trim, _
                               GL.iBSDec(dtRTL.Rows(zeile)("KOS")).ToString("###,###,###,##0.00"), _
                               oz_ref, _
                               GL.iBSInt(dtRTL.Rows(zeile)("NR")))
                ' Adds up the raw KOS values rather than the formatted strings, so rounding in the
                ' display does not affect the total.
                sumplan = sumplan + GL.iBSDec(dtRTL.Rows(zeile)("KOS"))
            Next zeile
            ' Writes the total back into the "A" row; for example, KOS values 1200 and 34.5 give
            ' 1234.5, shown as "1,234.50" under an en-US culture, since the format follows the
            ' current culture.
            For Each datrow As DataRow In TLTAB.Rows
                If datrow("POV") = "A" Then datrow("ANS") = sumplan.ToString("###,###,###,##0.00")
            Next
            ' POANZ becomes visible only after a successful build and replaces SUANZ on screen.
            POANZ.Show()
            SUANZ.Hide()
            POANZ.DataSource = TLTAB
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)

        Finally

        End Try
        anz_tl = False
    End Sub
    ''' <summary>
    ''' Gives POANZ the same arrow and Page Down navigation as REANZ_KeyDown.
    ''' </summary>
    Private Sub POANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles POANZ.KeyDown

        Select Case e.KeyValue
            Case 38
                POANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case 40
                POANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            Case 39
                POANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            Case 37
                POANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 34
                POANZ.PerformAction(UltraGridAction.LastRowInPage, False, False)
                e.Handled = True
            Case 13
                If POANZ.ActiveRow Is Nothing Then Exit Select
                Dim oz_ref As String = GL.iBSStr(POANZ.ActiveRow.Cells("OZ_").Value).Trim

            Case 35

            Case 36

        End Select
    End Sub
    ''' <summary>
    ''' Copies KABTL rows from the reference project into the current one: a normal row copies only
    ''' its own NR, and the "A" row copies every NR of that project and OZ.
    ''' </summary>
    Private Sub POANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles POANZ.MouseClick
        ' Skips the first click after a scroll or sort, in the same way as REANZ_MouseClick.
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If
        If POANZ.ActiveRow Is Nothing Then Exit Sub
        Dim pr_ref As String = ""
        ' If the project was opened through REANZ (rltre True), the source is PROJEKT_REF;
        ' otherwise it is the PRNR of the active RLANZ row.
        If rltre = False Then
            pr_ref = GL.iBSStr(RLANZ.ActiveRow.Cells("PRNR").Value).Trim
        Else
            pr_ref = PROJEKT_REF
        End If

        ' Unlike pr_ref, the OZ value is taken without trimming.
        Dim oz_ref As String = GL.iBSStr(POANZ.ActiveRow.Cells("OZ_").Value)
        Dim ozv_ref As Integer = 0
        ' The "A" row has an empty TL_, which CInt could not convert, so only other rows take the
        ' single-copy path.
        If GL.iBSStr(POANZ.ActiveRow.Cells("POV").Value).Trim <> "A" Then
            ozv_ref = CInt((POANZ.ActiveRow.Cells("TL_").Value))
            ' The single-copy path calls only L_TL_KOPIE and L_AUF_MIT, without L_SPEICHERN_TLEKT
            ' or L_RECHNEN, which the copy-all path calls.
            L_TL_KOPIE(pr_ref, oz_ref, ozv_ref)
            L_AUF_MIT()
        Else
            ' cmdREF_PR is only created and disposed on this path; all querying goes through
            ' cmdTL_TAB.
            Dim cmdTL_TAB As New OdbcCommand
            Dim cmdREF_PR As New OdbcCommand
            Try
                cmdTL_TAB.Parameters.Clear()
                cmdTL_TAB.Connection = cnnPGMKAIBS
                cmdTL_TAB.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
                cmdTL_TAB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdTL_TAB.Parameters.Add("PROJEKT", OdbcType.Char).Value = pr_ref
                cmdTL_TAB.Parameters.Add("OZ", OdbcType.Char).Value = oz_ref
                cmdTL_TAB.CommandType = CommandType.Text
                ' Fills a new table into the form-level dtKABTL_REF through the shared adapter
                ' daKABTL_REF, so other code using dtKABTL_REF sees these rows afterwards.
                daKABTL_REF.SelectCommand = cmdTL_TAB
                dtKABTL_REF.Clear()
                dtKABTL_REF = New DataTable
                daKABTL_REF.Fill(dtKABTL_REF)
                If dtKABTL_REF.Rows.Count > 0 Then
                    ' Each NR is copied and saved at once with L_SPEICHERN_TLEKT before the next
                    ' NR is copied.
                    For z As Int32 = 0 To dtKABTL_REF.Rows.Count - 1
                        ozv_ref = GL.iBSInt(dtKABTL_REF.Rows(z)("NR"))
                        L_TL_KOPIE(pr_ref, oz_ref, ozv_ref)
                        L_SPEICHERN_TLEKT()
                    Next
                End If
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False, Err.GetException.StackTrace)
            Finally
                cmdTL_TAB.Dispose()
                cmdREF_PR.Dispose()
            End Try
            ' Recalculation and refresh run after the Try block, so they happen even if the query
            ' or a copy failed.
            L_RECHNEN()
            L_AUF_MIT()
        End If
    End Sub

    ''' <summary>
    ''' Marks the next POANZ click as one to ignore after the grid has scrolled.
    ''' </summary>
    Private Sub POANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles POANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' Marks the next POANZ click as one to ignore after the user has changed the sort order.
    ''' </summary>
    Private Sub POANZ_AfterSortChange(sender As Object, e As BandEventArgs) Handles POANZ.AfterSortChange
        KeineEvents = True
    End Sub

End Class
