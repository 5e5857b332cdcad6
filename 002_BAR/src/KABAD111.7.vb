' Drives two lookup grids on the KABAD111 form: FSANZ lists accounts (KTO, BEZ) and BAANZ lists
' the company's banks from the FIBANK table. Picking a row copies its number into whichever input
' field AKT_FELD currently names. L_HOLE_BA loads the bank rows for PR_FIRMA over the shared ODBC
' connection and binds them to BAANZ, which raises BAANZ's InitializeLayout to hide all but the
' number and name columns. Both grids share one keyboard scheme, both ignore keys while
' StartMerker is True, and both apply a saved user layout after their defaults. L_PB_ANZ shows or
' hides the progress bar UPB.
Imports GL.GLModule
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Turns the arrow, page and Home/End keys (key codes 38, 40, 39, 37, 34, 33, 36, 35) into grid
    ''' navigation and marks each one handled so the grid does not also run its own handling. Left
    ''' and right move in tab order rather than plain cell steps. Enter is swallowed and copies
    ''' nothing, unlike the bank grid, where Enter takes over the row.
    ''' </summary>
    Private Sub FSANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles FSANZ.KeyDown
        ' While StartMerker is True, keys reach the grid's default handling untouched.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case 38 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveCell, False, False) : e.Handled = True
            Case 40 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell, False, False) : e.Handled = True
            Case 39 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False) : e.Handled = True
            Case 37 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, False, False) : e.Handled = True
            Case 34 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownCell, False, False) : e.Handled = True
            Case 33 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpCell, False, False) : e.Handled = True
            Case 36 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False) : e.Handled = True
            Case 35 : FSANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid, False, False) : e.Handled = True
            ' Enter is consumed so the grid does not act on it; SACHKONTO and SK_AB are not filled
            ' from here.
            Case 13 : e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Copies the active row's KTO value into the editor named by AKT_FELD. For any other AKT_FELD
    ''' the click only moves the active row. Focus stays in the grid.
    ''' </summary>
    Private Sub FSANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles FSANZ.ClickCell

        If StartMerker = True Then Exit Sub
        If FSANZ.ActiveRow Is Nothing Then Exit Sub

        ' Any exception from the cell lookup or the assignment is dropped without a message.
        Try
            If AKT_FELD = "SACHKONTO" Then
                SACHKONTO.Value = FSANZ.ActiveRow.Cells("KTO").Value
            ElseIf AKT_FELD = "SK_AB" Then
                SK_AB.Value = FSANZ.ActiveRow.Cells("KTO").Value
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the account grid each time its layout initializes: colours, one group with a hidden
    ''' header holding every column, and only KTO and BEZ left visible. An exception in the setup
    ''' block is reported through GL.Fehlermeldung and ends the handler, so active-row colours, the
    ''' saved layout and translation are then skipped.
    ''' </summary>
    Private Sub FSANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles FSANZ.InitializeLayout
        '----------------------------Gitter konfigurieren----------------------
        Try

            ' In zebra mode the colours come from BAR_Subs.iBSuGrid_InitFarben with the V3/H3
            ' pair, while the bank grid uses V2/H2. Otherwise solid cell and row borders and
            ' vertically centred text are set here, and per-column colours follow in the loop
            ' below.
            If ZEBRA_EIN Then
                BAR_Subs.iBSuGrid_InitFarben(FSANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                FSANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                FSANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                FSANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If

            ' Only band 0 is configured. All its columns go on one level in the single group T1,
            ' whose header is hidden so that only column headers show.
            With e.Layout.Bands(0)
                .LevelCount = 1
                'Alle Gruppen löschen
                .Groups.Clear()
                'Alle Gruppenheader unsichtbar ( unter die Spaltenüberschriften )
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                ' CellSelect makes a click select the cell rather than enter edit mode, even
                ' though the columns are set to AllowEdit below.
                e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.CellSelect

                '-------------------------
                FSANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                FSANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                FSANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                '-------------------------
                FSANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                FSANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                For Each cols As UltraWinGrid.UltraGridColumn In .Columns
                    cols.CellActivation = UltraWinGrid.Activation.AllowEdit
                    cols.Group = .Groups("T1")
                    ' Keys are compared in lower case, so any casing of kto or bez matches. Every
                    ' other column is hidden and kept out of the column chooser, so the
                    ' row-selector header button cannot bring it back.
                    Select Case cols.Key.ToLower
                        Case "kto"
                            cols.Header.Caption = "Konto"
                            cols.Width = 50
                            cols.Header.Appearance.TextHAlign = HAlign.Left
                            cols.CellAppearance.TextHAlign = HAlign.Left
                            cols.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN = False Then
                                cols.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cols.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            cols.AllowRowFiltering = Infragistics.win.DefaultableBoolean.False
                            cols.Level = 0
                        Case "bez"
                            cols.Header.Caption = "Sachkonten"
                            cols.Width = 200
                            cols.Header.Appearance.TextHAlign = HAlign.Left
                            cols.CellAppearance.TextHAlign = HAlign.Left
                            cols.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN = False Then
                                cols.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cols.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            cols.AllowRowFiltering = Infragistics.win.DefaultableBoolean.False
                            cols.Level = 0
                        Case Else
                            cols.Hidden = True
                            cols.ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
                ' Fixes the order KTO then BEZ (positions 0 and 1). If either column is absent
                ' from the data source, the lookup throws and the catch ends setup early.
                Dim i As Integer = 0
                e.Layout.Bands(0).Columns("KTO").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i : i = i + 1
            End With

        Catch ex As Exception
            ' Reported with the third argument False, whereas load errors in L_HOLE_BA pass True.
            Dim MyStackTrace As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Return
        End Try
        '------------------------------------------------------
        If ZEBRA_EIN Then

            Try
                ' Active-row colours are set on every band's Override, not only band 0, and only
                ' in zebra mode; otherwise the default active-row look stays.
                For Each band As UltraWinGrid.UltraGridBand In FSANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                Dim myFehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
                Return
            End Try
        End If
        ' The saved layout is loaded only after all defaults are set, so whatever it stores
        ' overrides the values above.
        If FSANZ.iBSLayoutVerwalten = True Then
            FSANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, so it works on the captions set above (Konto, Sachkonten).
        GL.iBSTranslate.iBSTranslateGrid(FSANZ)
    End Sub
        ''' <summary>
        ''' Reloads the bank list for company PR_FIRMA into dtFIBANK and binds it to BAANZ. The grid
        ''' is unbound first, so on an empty result or a failed query BAANZ stays empty rather than
        ''' showing earlier rows.
        ''' </summary>
        Private Sub L_HOLE_BA()

        BAANZ.DataSource = Nothing
        Using CmDIBK As New OdbcCommand
            Try
                CmDIBK.Parameters.Clear()
                CmDIBK.Connection = cnnPGMDBIBS
                ' The ? placeholder is positional in ODBC, so the name FIRMA is only a label. Rows
                ' arrive sorted by BANKNR, which is the grid's order before any user sort.
                CmDIBK.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? ORDER BY BANKNR"
                CmDIBK.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                CmDIBK.CommandType = CommandType.Text
                daFIBANK.SelectCommand = CmDIBK
                ' A fresh DataTable on each call keeps earlier rows from mixing into the new
                ' result. When no rows match, dtFIBANK holds the empty table but is not bound,
                ' because the check below ends the method first.
                dtFIBANK = New DataTable
                daFIBANK.Fill(dtFIBANK)
                If dtFIBANK.Rows.Count = 0 Then Exit Sub
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                ' Query errors are reported with True and end the method without binding.
                Dim myFehler As New GL.Fehlermeldung(MyStackTrace, ex, True, "")
                Exit Sub
            Finally
                If CmDIBK IsNot Nothing Then CmDIBK.Dispose()
            End Try

        End Using

        Try
            ' Binding raises BAANZ_InitializeLayout, which hides every column except BANKNR and
            ' BEZ1.
            BAANZ.DataSource = dtFIBANK
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(MyStackTrace, ex, True, "")

        End Try

    End Sub
    ''' <summary>
    ''' Uses the same navigation keys as the account grid. Enter passes the active row's BANKNR
    ''' through iBSInt into BANR, BANR2 or BANR3, according to AKT_FELD, and moves focus to that
    ''' field. With no active row or another AKT_FELD, Enter does nothing. Unlike the navigation
    ''' keys, Enter is not marked handled here.
    ''' </summary>
    Private Sub BAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BAANZ.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue

            Case 38 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveCell, False, False) : e.Handled = True
            Case 40 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell, False, False) : e.Handled = True
            Case 39 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False) : e.Handled = True
            Case 37 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, False, False) : e.Handled = True
            Case 34 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownCell, False, False) : e.Handled = True
            Case 33 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpCell, False, False) : e.Handled = True
            Case 36 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False) : e.Handled = True
            Case 35 : BAANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid, False, False) : e.Handled = True
            Case 13
                ' Exit Select only leaves the Select block; the handler ends right after it
                ' anyway.
                If BAANZ.ActiveRow Is Nothing Then Exit Select
                If AKT_FELD = "BANR" Then
                    BANR.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
                    BANR.Focus()
                ElseIf AKT_FELD = "BANR2" Then
                    BANR2.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
                    BANR2.Focus()
                ElseIf AKT_FELD = "BANR3" Then
                    BANR3.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
                    BANR3.Focus()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Mouse counterpart of the Enter case: the same three-way copy of BANKNR, but focus stays on
    ''' the grid. It runs on any mouse click inside the control and uses whichever row is active at
    ''' that moment.
    ''' </summary>
    Private Sub BAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles BAANZ.MouseClick
        If BAANZ.ActiveRow Is Nothing Then Exit Sub
        If AKT_FELD = "BANR" Then
            BANR.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
        ElseIf AKT_FELD = "BANR2" Then
            BANR2.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
        ElseIf AKT_FELD = "BANR3" Then
            BANR3.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the account grid's setup for bank rows, showing only BANKNR as Nr and BEZ1 as
    ''' Bezeichnung. The colour block here runs before the Try, so its errors are not reported by
    ''' this handler's catch. Unlike FSANZ, no CellClickAction or selection overlay is set, so the
    ''' grid's defaults apply to clicks.
    ''' </summary>
    Private Sub BAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BAANZ.InitializeLayout
        '----------------------------Gitter konfigurieren----------------------
        If ZEBRA_EIN Then
            ' The zebra colours use the V2/H2 pair here.
            BAR_Subs.iBSuGrid_InitFarben(BAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            BAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                'Alle Gruppen löschen
                .Groups.Clear()
                'Alle Gruppenheader unsichtbar ( unter die Spaltenüberschriften )
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

                '-------------------------
                BAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Keys are matched in lower case. Columns other than banknr and bez1 are hidden
                ' and kept out of the column chooser.
                For Each cols As UltraWinGrid.UltraGridColumn In .Columns
                    cols.CellActivation = UltraWinGrid.Activation.AllowEdit
                    cols.Group = .Groups("T1")
                    Select Case cols.Key.ToLower
                        Case "banknr"
                            cols.Header.Caption = "Nr"
                            cols.Width = 50
                            cols.Header.Appearance.TextHAlign = HAlign.Left
                            cols.CellAppearance.TextHAlign = HAlign.Left
                            cols.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN = False Then
                                cols.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cols.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            cols.AllowRowFiltering = Infragistics.win.DefaultableBoolean.False
                            cols.Level = 0
                        Case "bez1"
                            cols.Header.Caption = "Bezeichnung"
                            cols.Width = 200
                            cols.Header.Appearance.TextHAlign = HAlign.Left
                            cols.CellAppearance.TextHAlign = HAlign.Left
                            cols.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN = False Then
                                cols.CellAppearance.ForeColor = OZANZ_FARBE_V
                                cols.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            cols.AllowRowFiltering = Infragistics.win.DefaultableBoolean.False
                            cols.Level = 0
                        Case Else
                            cols.Hidden = True
                            cols.ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
                Dim i As Integer = 0
                ' Puts Nr first and Bezeichnung second. A missing BANKNR or BEZ1 column throws
                ' into the catch, which skips active-row colours, the saved layout and
                ' translation.
                e.Layout.Bands(0).Columns("BANKNR").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = i : i = i + 1


            End With

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Return
        End Try
        '------------------------------------------------------
        If ZEBRA_EIN Then

            Try
                For Each band As UltraWinGrid.UltraGridBand In BAANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                Next
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                Dim myFehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
                Return
            End Try
        End If
        ' As for FSANZ, the saved layout comes after the defaults and translation comes last.
        If BAANZ.iBSLayoutVerwalten = True Then
            BAANZ.iBSLayoutLaden()

        End If
        GL.iBSTranslate.iBSTranslateGrid(BAANZ)
    End Sub
    ''' <summary>
    ''' ART = "AUS" hides the bar. Any other string resets it and shows it at 200 pixels wide, with
    ''' Maximum V_MAX and Step 1. For example, any ART other than AUS with V_MAX = 120 shows an
    ''' empty bar that needs 120 steps of 1 to fill, and a later call with AUS hides it, ignoring
    ''' V_MAX.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            ' Value is reset to 0 before Maximum changes, so a V_MAX smaller than the previous
            ' run's value never leaves Value above the new Maximum.
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 200
            UPB.Maximum = V_MAX
            ' When UPB_WiN is True the themed fill stays. Otherwise the theme is made transparent
            ' so the UPB_FARBE_V and UPB_FARBE_H colours show.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1
        End If
    End Sub

End Class
