' Wires two Infragistics grids on this form, MAANZ and KAANZ, to the edit controls beside them,
' and loads the KAANZ data over ODBC. Both grids map arrow, page, Home and End keys to grid
' navigation and ignore keys while StartMerker is set. Enter or a cell click copies the active
' row's values into ANR, BEZ, H_ME and H_EP (MAANZ) or into KA (KAANZ), re-marks the matching row,
' calls SUCHEN on the grid's view and moves focus to BEZ. L_HOLE_KA builds dvKASKOA, which the
' KAANZ handlers later pass to SUCHEN. MAANZ_InitializeLayout fixes which MAANZ columns show and
' in what order.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports GL
Imports GL.GLModule

Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Keyboard handler for MAANZ: navigation keys become grid actions and are marked handled so
    ''' the grid's default key processing does not also move the cell.
    ''' </summary>
    Private Sub MAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MAANZ.KeyDown

        ' While StartMerker is true no key is intercepted, so the grid handles keys itself.
        If StartMerker Then Exit Sub

        ' KeyValue is the Windows virtual-key code: 38/40 up/down, 39/37 right/left (tab-order
        ' moves), 34/33 Page Down/Up, 36/35 Home/End, 13 Enter.
        Select Case e.KeyValue

            Case 38
                MAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
                Exit Select
            Case 40
                MAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
                Exit Select

            Case 39
                MAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
                Exit Select

            Case 37
                MAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
                Exit Select

            Case 34
                MAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
                Exit Select


            Case 33
                MAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case 36 'Pos1
                MAANZ.PerformAction(UltraGridAction.FirstColInBand, False, False)
                e.Handled = True
                Exit Select
            Case 35 'Ende

                MAANZ.PerformAction(UltraGridAction.LastColInBand, False, False)

                e.Handled = True
            Case 13
                Try

                    ' Enter takes the active row's number, text, unit and price into the edit
                    ' controls; if no row is active the access throws and the empty Catch skips
                    ' the rest of this block.
                    ANR.Value = iBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
                    BEZ.Value = iBSStr(MAANZ.ActiveRow.Cells("BEZ").Value).Trim
                    H_ME.Value = iBSStr(MAANZ.ActiveRow.Cells("ME_").Value).Trim
                    ' The price is formatted with the current culture's separators; the zero
                    ' placeholders force at least "0.00", so 1234.5 becomes "1,234.50" under an
                    ' English culture and 0 becomes "0.00".
                    H_EP.Value = iBSDec(MAANZ.ActiveRow.Cells("EPN").Value).ToString("###,###,##0.00")

                    ' SUCHEN gets the MAANZ view with an empty string before the row loop below
                    ' runs.
                    SUCHEN(dvKASMAT, "", False)

                    ' Walks the rows in order until one whose MNR equals the trimmed ANR text
                    ' exactly; earlier rows are deactivated and deselected, the hit is activated,
                    ' selected and scrolled into view, and rows after it are left untouched
                    ' because of Exit For.
                    For Each X As UltraGridRow In MAANZ.Rows
                        If iBSStr(X.Cells("MNR").Value) = iBSStr(ANR.Value).Trim Then

                            X.Activated = True
                            X.Selected = True
                            MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                            Exit For
                        Else
                            X.Activated = False
                            X.Selected = False
                        End If

                    Next

                Catch ex As Exception

                End Try

                ' Focus moves to BEZ even when the block above failed.
                BEZ.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Mouse counterpart of Enter in MAANZ_KeyDown, but here SUCHEN runs after the row loop and
    ''' outside the Try, so it is still called when copying the values fails.
    ''' </summary>
    Private Sub MAANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles MAANZ.ClickCell

        ' Without an active row there is nothing to copy, and SUCHEN and the focus change are
        ' skipped too.
        If MAANZ.ActiveRow Is Nothing Then Exit Sub

        Try

            ANR.Value = iBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
            BEZ.Value = iBSStr(MAANZ.ActiveRow.Cells("BEZ").Value).Trim
            H_ME.Value = iBSStr(MAANZ.ActiveRow.Cells("ME_").Value).Trim
            H_EP.Value = iBSDec(MAANZ.ActiveRow.Cells("EPN").Value).ToString("###,###,##0.00")

            For Each X As UltraGridRow In MAANZ.Rows
                If iBSStr(X.Cells("MNR").Value) = iBSStr(ANR.Value).Trim Then

                    X.Activated = True
                    X.Selected = True
                    MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                    Exit For
                Else
                    X.Activated = False
                    X.Selected = False
                End If

            Next

        Catch ex As Exception

        End Try

        ' Runs whether or not the Try block above completed.
        SUCHEN(dvKASMAT, "", False)

        BEZ.Focus()

    End Sub

    ''' <summary>
    ''' Runs when MAANZ binds its data; sets colors, a single column group, the four visible columns
    ''' and their order, then applies a saved layout and translation.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout

        ' With ZEBRA_EIN the shared color routine styles the grid; otherwise dotted cell and row
        ' borders are used, and each visible column later gets the TLANZ colors.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(MAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            MAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dotted
            MAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dotted
            MAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        End If

        Dim band As UltraGridBand

        Try

            ' Only band 0 is configured: one level, one group "T1" with a hidden header, and no
            ' group-by columns, so all columns sit side by side.
            band = e.Layout.Bands(0)

            band.LevelCount = 1
            band.Groups.Clear()
            band.ClearGroupByColumns()
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowNumbers
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' A limit of one selected row matches the handlers, which select only the matching row
            ' and deselect the rows before it.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.OnCellActivation


            MAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            MAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            MAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Clicking a cell enters edit mode and selects its text; every column is set to
            ' AllowEdit in the loop below.
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText

            Dim col As String

            For Each column As UltraGridColumn In band.Columns

                column.CellActivation = Activation.AllowEdit
                column.Group = band.Groups("T1")
                ' Keys are compared lower-case, so "MNR", "mnr" or "Mnr" all match the first case.
                col = column.Key.ToLower

                Select Case col

                    Case "mnr"
                        column.Header.Caption = "Nummer"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = DefaultableBoolean.False
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If


                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 190
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.Level = 0
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If



                    Case "me_"
                        column.Header.Caption = "ME"
                        column.Width = 30
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.Level = 0
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                    Case "epn"
                        column.Header.Caption = "EK €"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If



                    ' Any column outside the four known keys stays bound but is not shown.
                    Case Else
                        column.Hidden = True
                End Select


            Next

            ' Fixes the display order MNR, BEZ, ME_, EPN as positions 0 to 3, independent of the
            ' column order in the data source.
            Dim visiblePosition As Integer = 0

            e.Layout.Bands(0).Columns("MNR").Header.VisiblePosition = visiblePosition
            visiblePosition += 1

            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = visiblePosition
            visiblePosition += 1

            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = visiblePosition
            visiblePosition += 1

            e.Layout.Bands(0).Columns("EPN").Header.VisiblePosition = visiblePosition
            visiblePosition += 1

        Catch ex As Exception

            ' A failure here, such as a data source without one of the four keys, is reported and
            ' ends the handler, so active-row colors, layout loading and translation are skipped.
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub

        End Try

        Try

            ' Unlike the steps above, which touch band 0 only, the active-row colors go to every
            ' band.
            For Each band In MAANZ.DisplayLayout.Bands
                With band.Override

                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                End With

            Next
        Catch ex As Exception

            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub

        End Try


        ' The saved layout is loaded after the defaults above, so its settings are applied over
        ' them; translation then runs on the result.
        If MAANZ.iBSLayoutVerwalten Then MAANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(MAANZ)

    End Sub

    ''' <summary>
    ''' Reads the KASKOA rows for company KA_FIRMA, copies number and text into a new three-column
    ''' table and binds it to KAANZ through a fresh dvKASKOA.
    ''' </summary>
    Private Sub L_HOLE_KA()

        ' Unbinding first means KAANZ shows nothing while the query runs and does not hold the old
        ' view.
        KAANZ.DataSource = Nothing

        Dim cmd As New Odbc.OdbcCommand


        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"

            ' ODBC parameters are positional, so this value fills the single "?" regardless of the
            ' name "FIRMA".
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA

            cmd.CommandType = CommandType.Text

            daKASKOA.SelectCommand = cmd

            ' A new table is filled each call, so rows from an earlier call never remain.
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)

        Catch ex As Exception

            ' A query error is reported but the method continues and builds dtKOA from dtKASKOA.
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)

        Finally

            ' The command is disposed whether or not the query succeeded.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If

        End Try

        Dim nummernkreis As String
        Dim beschreibung As String
        Dim allesinEinem As String
        Dim i As Integer

        ' dtKOA holds only what KAANZ needs: KNR, BEZ and the combined ALL column.
        dtKOA = New DataTable("KOA")

        dtKOA.Columns.Add("KNR", GetType(String))
        dtKOA.Columns.Add("BEZ", GetType(String))
        dtKOA.Columns.Add("ALL", GetType(String))

        For i = 0 To dtKASKOA.Rows.Count - 1
            Dim row As DataRow = dtKASKOA.Rows(i)
            nummernkreis = iBSStr(dtKASKOA.Rows(i).Item("NUMMER")).Trim
            beschreibung = iBSStr(dtKASKOA.Rows(i).Item("KBEZ")).Trim
            ' ALL joins number and text with no separator, so NUMMER "100 " and KBEZ "Kasse" give
            ' "100Kasse"; rows keep the NUMMER order from the query.
            allesinEinem = nummernkreis & beschreibung
            dtKOA.Rows.Add(nummernkreis, beschreibung, allesinEinem)
        Next

        ' An empty RowFilter leaves every dtKOA row visible in KAANZ.
        dvKASKOA = New DataView(dtKOA)
        dvKASKOA.RowFilter = ""
        KAANZ.DataSource = dvKASKOA
        KAANZ.Show()

    End Sub

    ''' <summary>
    ''' Click in KAANZ copies the row's KNR into KA, marks the matching row, calls SUCHEN with
    ''' dvKASKOA and sends focus to BEZ.
    ''' </summary>
    Private Sub KAANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles KAANZ.ClickCell

        If KAANZ.ActiveRow Is Nothing Then Exit Sub

        Try

            KA.Value = iBSStr(KAANZ.ActiveRow.Cells("KNR").Value).Trim

            For Each X As UltraGridRow In KAANZ.Rows
                If iBSStr(X.Cells("KNR").Value) = iBSStr(KA.Value).Trim Then

                    X.Activated = True
                    X.Selected = True
                    KAANZ.ActiveRowScrollRegion.ScrollRowIntoView(KAANZ.ActiveRow)
                    Exit For
                Else
                    X.Activated = False
                    X.Selected = False
                End If

            Next

        Catch ex As Exception

        End Try

        ' Outside the Try, so SUCHEN runs even when copying KNR failed.
        SUCHEN(dvKASKOA, "", False)

        BEZ.Focus()

    End Sub

    ''' <summary>
    ''' Same key mapping and StartMerker rule as MAANZ_KeyDown, applied to KAANZ.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KAANZ.KeyDown

        If StartMerker Then Exit Sub

        Select Case e.KeyValue

            Case 38
                KAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
                Exit Select
            Case 40
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
                Exit Select

            Case 39
                KAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
                Exit Select

            Case 37
                KAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
                Exit Select

            Case 34
                KAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
                Exit Select


            Case 33
                KAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case 36 'Pos1
                KAANZ.PerformAction(UltraGridAction.FirstColInBand, False, False)
                e.Handled = True
                Exit Select
            Case 35 'Ende

                KAANZ.PerformAction(UltraGridAction.LastColInBand, False, False)

                e.Handled = True
            Case 13
                Try

                    ' Enter copies only KNR into KA and calls SUCHEN before re-marking the row; a
                    ' missing active row throws here, so SUCHEN and the loop are skipped but focus
                    ' still moves to BEZ.
                    KA.Value = iBSStr(KAANZ.ActiveRow.Cells("KNR").Value).Trim
                    SUCHEN(dvKASKOA, "", False)

                    For Each X As UltraGridRow In KAANZ.Rows
                        If iBSStr(X.Cells("KNR").Value) = iBSStr(KA.Value).Trim Then

                            X.Activated = True
                            X.Selected = True
                            KAANZ.ActiveRowScrollRegion.ScrollRowIntoView(KAANZ.ActiveRow)
                            Exit For
                        Else
                            X.Activated = False
                            X.Selected = False
                        End If

                    Next

                Catch ex As Exception

                End Try

                BEZ.Focus()
                e.Handled = True

                Exit Select
        End Select

    End Sub

End Class
