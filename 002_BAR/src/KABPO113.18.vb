' Styles the ROANZ grid each time its layout is initialized, in one of two views chosen by rltre.
' With rltre True the grid is treated as a hierarchy. Band 0, plus a number of child bands set by
' the first of REF_OZST5 down to REF_OZST1 that is above zero, are made read-only and show only
' their tx column, with no column headers. With any other rltre value, band 0 becomes a flat list
' that shows only DROZ and KURZ under the captions Position and Kurztext. Any exception goes to
' Fehlermeldung and ends the handler early, so iBSTranslate.iBSTranslateGrid runs on ROANZ only
' after the styling finishes without error.
Imports GL
Imports CBM
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Report
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Windows.Forms
Imports Infragistics.Documents.Report.Text
Imports combit.ListLabel27

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on every InitializeLayout of ROANZ. Child bands are fetched by fixed index, so if the
    ''' grid has fewer bands than the chosen REF_OZST level needs, the lookup throws, the catch
    ''' handles it and the method ends.
    ''' </summary>
    Private Sub ROANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ROANZ.InitializeLayout
        ' ug is set only in the tree branch. The position branch works through e.Layout instead.
        Dim ug As iBSuGrid = Nothing
        ' bBand and bBand0 to bBand4 are reused references, and their digits do not follow the
        ' band index. For example, bBand1 holds Bands(4) under REF_OZST5 but Bands(1) under
        ' REF_OZST3.
        Dim bBand0 As UltraGridBand
        Dim bBand As UltraGridBand
        Dim oColM As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim bBand1 As UltraGridBand
        Dim bBand2 As UltraGridBand
        Dim bBand3 As UltraGridBand
        Dim bBand4 As UltraGridBand

        ' Only rltre = True selects the tree view. Every other value falls to the position view in
        ' the Else branch.
        If rltre = True Then
            MyBase.iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            ' Refresh repaints the form so the new status text can show before the layout work
            ' starts.
            Me.Refresh()

            Try
                ' CType throws InvalidCastException if sender is not an iBSuGrid. The outer catch
                ' then reports it and ends the method.
                ug = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                bBand0 = ug.DisplayLayout.Bands(0)
                bBand0.ColHeadersVisible = False
                ' Band 0 takes its text colour from OZANZ_FARBE_V and its background from
                ' OZANZ_FARBE_H. The same pair is applied to the tx cells of every band styled
                ' below.
                bBand0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                bBand0.Layout.Appearance.BackColor = OZANZ_FARBE_H
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' With ExtendLastColumn the last visible column is widened to fill the grid.
                ' Because every band keeps only tx visible, tx takes the spare width.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                ' These Silver borders are assigned again further down. The OZANZ_FARBE_H values
                ' set later are the ones that take effect, because the last assignment to a
                ' property wins.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' Together with CellActivation NoEdit on every column, clicking a cell selects its
                ' whole row and no cell can be edited.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                ' HeaderStyle is assigned again a few lines below, and Standard is the value that
                ' remains.
                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' Always draws an expansion indicator on every row, whether or not that row has
                ' child rows.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Always
                e.Layout.GroupByBox.Hidden = True
                ' Transparent is overwritten on the next line, so rows end up with OZANZ_FARBE_H
                ' borders that match the cell borders.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                ' BorderStyle is set twice in a row, and Solid is the value that remains.
                e.Layout.BorderStyle = UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 1 'nur eine Zeile > addrid kann nicht multiselektiert werden!
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.NextCell
                ' Hot-tracking colours are set through ROANZ.DisplayLayout rather than e.Layout.
                ' The position branch repeats the same two lines.
                ROANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ROANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Keys are lowered before matching, so a column keyed TX or Tx is kept visible
                ' just like tx. Every other column in band 0 is hidden.
                For Each oCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In bBand0.Columns
                    oCol.CellActivation = Activation.NoEdit
                    Select Case oCol.Key.ToLower
                        Case "tx"
                            ' The caption is cleared even though band 0 headers are already hidden
                            ' above. It would only show if ColHeadersVisible were switched back
                            ' on.
                            oCol.Header.Caption = ""
                            oCol.CellAppearance.TextHAlign = HAlign.Left
                            oCol.Header.Appearance.TextHAlign = HAlign.Left
                            oCol.Header.Appearance.BackColor = HeaderFarbe
                            oCol.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oCol.CellAppearance.BackColor = OZANZ_FARBE_H
                            oCol.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            oCol.Hidden = True
                    End Select
                Next
                'Bänder initialisieren
                If REF_OZST5 > 0 Then
                    ' The levels are tested from REF_OZST5 down, and the first one above zero
                    ' wins. For example, REF_OZST5 = 0 and REF_OZST4 = 3 takes the next branch and
                    ' styles Bands(1) to Bands(4), leaving any Bands(5) at its defaults.
                    bBand = ug.DisplayLayout.Bands(1)
                    bBand.ColHeadersVisible = False
                    For Each oColM In bBand.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                                ' Only this five-level branch turns off CellMultiLine on the child
                                ' tx columns. The shorter branches leave that setting as it is.
                                oColM.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    ' Second child level. It gets the same tx-only, read-only treatment as band 1.
                    bBand2 = ug.DisplayLayout.Bands(2)
                    bBand2.ColHeadersVisible = False
                    For Each oColM In bBand2.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                                oColM.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    ' Third child level, styled the same way.
                    bBand3 = ug.DisplayLayout.Bands(3)
                    bBand3.ColHeadersVisible = False
                    For Each oColM In bBand3.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                                oColM.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    ' Here bBand1 refers to Bands(4), not band 1.
                    bBand1 = ug.DisplayLayout.Bands(4)
                    bBand1.ColHeadersVisible = False
                    For Each oColM In bBand1.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                                oColM.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    ' Fifth child level, the deepest one this handler touches. It is reached only
                    ' when REF_OZST5 is above zero.
                    bBand4 = ug.DisplayLayout.Bands(5)
                    bBand4.ColHeadersVisible = False
                    For Each oColM In bBand4.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                                oColM.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                ElseIf REF_OZST4 > 0 Then
                    ' Four-level case: Bands(1) to Bands(4) are styled, without the CellMultiLine
                    ' setting.
                    bBand = ug.DisplayLayout.Bands(1)
                    bBand.ColHeadersVisible = False
                    For Each oColM In bBand.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    bBand2 = ug.DisplayLayout.Bands(2)
                    bBand2.ColHeadersVisible = False
                    For Each oColM In bBand2.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    ' bBand1 holds Bands(3) in this branch.
                    bBand1 = ug.DisplayLayout.Bands(3)
                    bBand1.ColHeadersVisible = False
                    For Each oColM In bBand1.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    ' bBand is reused for Bands(4), replacing its earlier reference to Bands(1),
                    ' which is no longer needed.
                    bBand = ug.DisplayLayout.Bands(4)
                    bBand.ColHeadersVisible = False
                    For Each oColM In bBand.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                ElseIf REF_OZST3 > 0 Then
                    ' Three-level case: Bands(1) to Bands(3). This branch has no inner Try, so a
                    ' failure reaches the outer catch, with the same result as the inner catches
                    ' in the two-level and one-level branches.
                    bBand1 = ug.DisplayLayout.Bands(1)
                    bBand1.ColHeadersVisible = False
                    For Each oColM In bBand1.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    bBand = ug.DisplayLayout.Bands(2)
                    bBand.ColHeadersVisible = False
                    For Each oColM In bBand.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                    bBand2 = ug.DisplayLayout.Bands(3)
                    bBand2.ColHeadersVisible = False
                    For Each oColM In bBand2.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                ElseIf REF_OZST2 > 0 Then
                    ' Two levels. Each band has its own Try, but both catches report the error and
                    ' leave the method. So a missing Bands(2) keeps the styling already applied to
                    ' Bands(1) and skips the translation.
                    Try
                        ' First of the two child bands in the two-level case.
                        bBand1 = ug.DisplayLayout.Bands(1)
                        bBand1.ColHeadersVisible = False
                        For Each oColM In bBand1.Columns
                            oColM.CellActivation = Activation.NoEdit
                            Select Case oColM.Key.ToLower
                                Case "tx"
                                    oColM.CellAppearance.TextHAlign = HAlign.Left
                                    oColM.Header.Appearance.TextHAlign = HAlign.Left
                                    oColM.Header.Appearance.BackColor = HeaderFarbe
                                    oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                    oColM.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    oColM.Hidden = True
                            End Select
                        Next
                    Catch ex As Exception
                        ' fm is not used after construction. Exit Sub leaves the method from
                        ' inside the outer Try without running the outer catch, because this
                        ' exception is already handled.
                        Dim fm As New Fehlermeldung(New StackTrace(), ex)
                        Exit Sub
                    End Try
                    Try
                        ' Second child band. It is reached only if styling Bands(1) did not throw.
                        bBand = ug.DisplayLayout.Bands(2)
                        bBand.ColHeadersVisible = False
                        For Each oColM In bBand.Columns
                            oColM.CellActivation = Activation.NoEdit
                            Select Case oColM.Key.ToLower
                                Case "tx"
                                    oColM.CellAppearance.TextHAlign = HAlign.Left
                                    oColM.Header.Appearance.TextHAlign = HAlign.Left
                                    oColM.Header.Appearance.BackColor = HeaderFarbe
                                    oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                    oColM.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    oColM.Hidden = True
                            End Select
                        Next
                    Catch ex As Exception
                        Dim fm As New Fehlermeldung(New StackTrace(), ex)
                        Exit Sub
                    End Try
                ElseIf REF_OZST1 > 0 Then
                    Try
                        ' One-level case: only Bands(1) is styled, inside its own Try.
                        bBand1 = ug.DisplayLayout.Bands(1)
                        bBand1.ColHeadersVisible = False
                        For Each oColM In bBand1.Columns
                            oColM.CellActivation = Activation.NoEdit
                            Select Case oColM.Key.ToLower
                                Case "tx"
                                    oColM.CellAppearance.TextHAlign = HAlign.Left
                                    oColM.Header.Appearance.TextHAlign = HAlign.Left
                                    oColM.Header.Appearance.BackColor = HeaderFarbe
                                    oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                    oColM.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    oColM.Hidden = True
                            End Select
                        Next
                    Catch exp As Exception
                        ' Same handling as in the two-level case: report through Fehlermeldung,
                        ' then leave before the translation call.
                        Dim fm As New Fehlermeldung(New StackTrace(), exp)
                        Exit Sub
                    End Try
                Else
                    ' Reached when none of REF_OZST5 to REF_OZST1 is above zero, whether they are
                    ' zero or negative. Bands(1) is still styled, so the tree view always expects
                    ' at least one child band, and without one the outer catch ends the method.
                    bBand1 = ug.DisplayLayout.Bands(1)
                    bBand1.ColHeadersVisible = False
                    For Each oColM In bBand1.Columns
                        oColM.CellActivation = Activation.NoEdit
                        Select Case oColM.Key.ToLower
                            Case "tx"
                                oColM.CellAppearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.TextHAlign = HAlign.Left
                                oColM.Header.Appearance.BackColor = HeaderFarbe
                                oColM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColM.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColM.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                oColM.Hidden = True
                        End Select
                    Next
                End If
            Catch exp As Exception
                ' Every failure in the tree branch is handed to Fehlermeldung with the current
                ' stack trace, and the method then ends without translating the grid.
                Dim st As New StackTrace()
                ' st and fm are not used after this line. Exit Sub skips iBSTranslateGrid.
                Dim fm As New Fehlermeldung(st, exp)
                Exit Sub
            End Try
        Else 'Groupd by Position
            ' Flat position view: only band 0 is configured, and no child bands are touched.
            MyBase.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Me.Refresh()

            Try
                'Band
                bBand1 = e.Layout.Bands(0)

                ' LevelCount 1 with a single group T1 puts every column in one header row.
                ' Clearing the groups first means the Add never meets an existing T1 group when
                ' the layout is initialized again.
                With bBand1
                    '...Spalten gruppieren: Tiefe der Gruppierung 1
                    .LevelCount = 1
                    '...alle Gruppen loeschen
                    .Groups.Clear()
                    ' Group headers are hidden, so only the column headers of T1 show above the
                    ' rows.
                    .GroupHeadersVisible = False
                    '...Spaltengruppe 1 festlegen
                    .Groups.Add("T1")

                End With

                e.Layout.GroupByBox.Hidden = True
                ' With ResizeAllColumns, the widths set below act as proportions rather than fixed
                ' sizes. On a grid about 520 pixels wide, 70 and 190 scale to roughly 140 and 380.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Unlike the tree view, empty rows fill the space below the last data row.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ROANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ROANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                'Spaltenkopf ändern
                Dim iPos As Integer
                ' Each column joins group T1 before the key test, including the columns that are
                ' then hidden.
                For Each oCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In bBand1.Columns
                    oCol.CellActivation = Activation.NoEdit
                    oCol.Group = bBand1.Groups("T1")

                    Select Case oCol.Key.ToLower
                        ' Keys are matched in lower case here, while the VisiblePosition lookups
                        ' below use DROZ and KURZ. Both forms must name the same two columns.
                        Case "droz"
                            oCol.Header.Caption = "Position"
                            oCol.Width = 70
                            oCol.Header.Appearance.TextHAlign = HAlign.Left
                            oCol.Header.Appearance.BackColor = HeaderFarbe
                            oCol.CellAppearance.TextHAlign = HAlign.Left
                            oCol.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oCol.CellAppearance.BackColor = OZANZ_FARBE_H
                            oCol.AllowRowFiltering = DefaultableBoolean.False
                            ' Level 0 is the only valid level, because LevelCount was set to 1.
                            oCol.Level = 0
                        Case "kurz"
                            oCol.Header.Caption = "Kurztext"
                            oCol.Width = 190
                            oCol.Header.Appearance.TextHAlign = HAlign.Left
                            oCol.Header.Appearance.BackColor = HeaderFarbe
                            oCol.CellAppearance.TextHAlign = HAlign.Left
                            oCol.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oCol.CellAppearance.BackColor = OZANZ_FARBE_H
                            oCol.AllowRowFiltering = DefaultableBoolean.False
                            oCol.Level = 0
                        Case Else
                            oCol.Hidden = True
                    End Select
                Next
                ' iPos counts display slots. DROZ gets 0 and KURZ gets 1, so Position always sits
                ' left of Kurztext, whatever the column order in the data.
                iPos = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = iPos
                iPos += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = iPos
                iPos += 1

            Catch ex As Exception
                ' As in the tree branch, the error and the current stack trace go to Fehlermeldung.
                ' The method then ends without translating the grid.
                Dim st As New StackTrace()
                ' st and fm are not used after this line, and the translation below is skipped.
                Dim fm As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' Reached only when neither branch hit a catch. Both views end here, after all captions
        ' and visibility settings have been applied.
        iBSTranslate.iBSTranslateGrid(ROANZ)

    End Sub

End Class
