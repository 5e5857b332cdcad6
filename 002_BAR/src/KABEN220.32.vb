' Sets up the GEANZ grid whenever its layout is initialized, picking one of three presentations
' from the form's flags. When GEGRU is set, two bands are reduced to a single read-only bez
' column. When GETRE is set, a tree of tx columns is shown whose styled depth follows Gest3, Gest2
' and Gest1. Otherwise a flat list of OZ, BZ and ME is built in one row-layout group. GEGRU is
' tested first and ends with its own Exit Sub, so it wins when both flags are set and skips the
' shared tail that colours LOANZ's active row and reloads and translates GEANZ. An exception in
' any block is passed to GL.Fehlermeldung and ends the handler at once.
Imports Infragistics.Win

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles GEANZ's InitializeLayout event, so sender is GEANZ and e.Layout is its
    ''' DisplayLayout; the code below mixes UG1, e.Layout and GEANZ, and all three reach the same
    ''' layout.
    ''' </summary>
    Private Sub GEANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GEANZ.InitializeLayout
        ' Grouped mode: only the bez column of bands 0 and 1 is shown, read-only, in the OZANZ
        ' colours. This branch returns on its own after showing the grid, so the LOANZ colouring
        ' further down is never applied here.
        If GEGRU = True Then
            Try

                Dim UG1 As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' Late-bound assignment from Object: if sender were not an iBSuGrid, the
                ' conversion would fail inside the Try and the Catch would end the handler before
                ' GEANZ.Show.
                UG1 = sender

                ' Band 0 hides its column headers and takes OZANZ_FARBE_V as text colour and
                ' OZANZ_FARBE_H as background; the bez column repeats the same pair so cell and
                ' band colours match.
                With UG1.DisplayLayout.Bands(0)
                    .ColHeadersVisible() = False
                    .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = OZANZ_FARBE_H
                End With


                With e.Layout
                    .EmptyRowSettings.ShowEmptyRows() = False
                    ' ScrollToLastItem stops scrolling once the final row is in view, and with
                    ' empty rows switched off the grid area below the data stays plain.
                    .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                    .UseFixedHeaders() = False
                    ' ExtendLastColumn stretches the last visible column to the grid's width;
                    ' since bez is the only visible column, it takes the full width.
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Override
                        .AllowRowFiltering() = Infragistics.Win.DefaultableBoolean.False
                        .FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                        .CellAppearance.BorderColor = System.Drawing.Color.Silver
                        .RowAppearance.BorderColor = System.Drawing.Color.Silver
                        .AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                        .AllowDelete = Infragistics.Win.DefaultableBoolean.False
                        .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        ' A click selects the whole row; together with the Disabled activation
                        ' given to every column below, cells can be selected as rows but never
                        ' edited.
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        .RowSelectors = Infragistics.Win.DefaultableBoolean.False
                        .RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                        .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                        .RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                        .HeaderStyle = Infragistics.Win.HeaderStyle.Default

                        .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                        ' HeaderStyle is assigned twice in this block, Default first and then
                        ' Standard, and the later value is the one that remains.
                        .HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                        ' CheckOnExpand shows the expand indicator on every row until it is
                        ' expanded and then drops it if the row turns out to have no children.
                        .ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                    End With
                    .GroupByBox.Hidden = True
                    ' The row border colour is assigned three times in turn (Silver in the
                    ' Override block, Transparent here, OZANZ_FARBE_H next); the last one equals
                    ' the background, so row and cell borders blend into the band colour.
                    .Override.RowAppearance.BorderColor = Color.Transparent

                    .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.WindowsVista
                    ' Of the two BorderStyle assignments the second, Solid, is the one left in
                    ' effect.
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                    .Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.AllCells
                    .Override.RowSpacingAfter = -10
                End With

                ' Hot-tracking gives the cell under the mouse dark blue text on light blue; it is
                ' set on GEANZ directly and therefore applies to every band of this grid.
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue

                Dim c0 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                With UG1.DisplayLayout.Bands(0)
                    ' Every column is disabled; bez stays visible with an empty caption, left
                    ' alignment and the band colours, and every other column is hidden. Keys are
                    ' lowered before comparing, so BEZ, Bez and bez all match.
                    For Each c0 In .Columns
                        c0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case c0.Key.ToLower
                            Case "bez"
                                c0.Header.Caption = ""
                                c0.CellAppearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.BackColor = HeaderFarbe
                                c0.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c0.CellAppearance.BackColor = OZANZ_FARBE_H
                                c0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Case Else
                                c0.Hidden = True
                        End Select

                    Next
                End With

                ' Band 1 gets the same single-column treatment as band 0, with headers hidden, so
                ' parent and child rows look alike and differ only by indentation.
                With UG1.DisplayLayout.Bands(1)
                    .ColHeadersVisible() = False
                    For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                        c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case c1.Key.ToLower
                            Case "bez"
                                c1.CellAppearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.BackColor = HeaderFarbe
                                c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c1.Hidden = True
                        End Select
                    Next
                End With

            Catch ex As Exception
                ' Builds GL.Fehlermeldung from the current stack trace and the exception, then
                ' leaves, so GEANZ.Show, layout loading and translation are all skipped for this
                ' call.
                Dim st As New StackTrace()
                Dim GL As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try

            ' Reached only when the setup above raised no exception: the grid is shown, any saved
            ' layout is laid over the settings above, the grid is translated, and the handler
            ' returns.
            GEANZ.Show()

            If GEANZ.iBSLayoutVerwalten = True Then GEANZ.iBSLayoutLaden()
            GL.iBSTranslate.iBSTranslateGrid(GEANZ)
            Exit Sub
        End If

        ' Tree mode: every band keeps only its tx column, read-only and without headers; how many
        ' child bands get this styling depends on the Gest counters below.
        If GETRE = True Then
            Try
                Dim UG1 As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                UG1 = sender

                With UG1.DisplayLayout.Bands(0)
                    .ColHeadersVisible() = False
                    .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = OZANZ_FARBE_H
                End With

                With e.Layout
                    .EmptyRowSettings.ShowEmptyRows() = False
                    .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                    .UseFixedHeaders() = False
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Override
                        .AllowRowFiltering() = Infragistics.Win.DefaultableBoolean.False
                        .FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                        .CellAppearance.BorderColor = System.Drawing.Color.Silver
                        .RowAppearance.BorderColor = System.Drawing.Color.Silver
                        .AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                        .AllowDelete = Infragistics.Win.DefaultableBoolean.False
                        .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        ' Unlike the grouped mode, clicks keep the grid's default action instead
                        ' of forcing row selection.
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
                        .RowSelectors = Infragistics.Win.DefaultableBoolean.False
                        .RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                        .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                        .RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                        .HeaderStyle = Infragistics.Win.HeaderStyle.Default

                        .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                        .ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                    End With
                    .GroupByBox.Hidden = True
                    .Override.RowAppearance.BorderColor = Color.Transparent

                    .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.WindowsVista
                    .BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                    .Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.AllCells
                    .Override.RowSpacingAfter = -10
                End With

                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue


                Dim c0 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                With UG1.DisplayLayout.Bands(0)
                    ' Same column rule as the grouped mode, keyed on tx instead of bez: tx keeps
                    ' an empty caption and the band colours, and every other column of band 0 is
                    ' hidden.
                    For Each c0 In .Columns
                        c0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case c0.Key.ToLower
                            Case "tx"
                                c0.Header.Caption = ""
                                c0.CellAppearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.BackColor = HeaderFarbe
                                c0.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c0.CellAppearance.BackColor = OZANZ_FARBE_H
                                c0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            Case Else
                                c0.Hidden = True
                        End Select

                    Next
                End With
                ' The counters pick how deep the styling goes: Gest3 > 0 styles bands 1 to 3,
                ' otherwise Gest2 > 0 styles bands 1 and 2, otherwise Gest1 > 0 styles band 1
                ' only. For example Gest3 = 0 and Gest2 = 4 takes the middle path, so band 3, if
                ' present, keeps its default look; with all three at zero only band 0 is styled.
                If Gest3 > 0 Then
                    With UG1.DisplayLayout.Bands(1)
                        .ColHeadersVisible() = False
                        For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                            c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            Select Case c1.Key.ToLower
                                Case "tx"
                                    c1.CellAppearance.TextHAlign = HAlign.Left
                                    c1.Header.Appearance.TextHAlign = HAlign.Left
                                    c1.Header.Appearance.BackColor = HeaderFarbe
                                    c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                    c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    c1.Hidden = True
                            End Select
                        Next
                    End With

                    ' Second child level, styled exactly like band 1 so that every level shows
                    ' only tx.
                    With UG1.DisplayLayout.Bands(2)
                        .ColHeadersVisible() = False
                        For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                            c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            Select Case c1.Key.ToLower
                                Case "tx"
                                    c1.CellAppearance.TextHAlign = HAlign.Left
                                    c1.Header.Appearance.TextHAlign = HAlign.Left
                                    c1.Header.Appearance.BackColor = HeaderFarbe
                                    c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                    c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    c1.Hidden = True
                            End Select
                        Next
                    End With
                    ' Third child level, the deepest one this handler styles; it is only reached
                    ' when Gest3 is positive.
                    With UG1.DisplayLayout.Bands(3)
                        .ColHeadersVisible() = False
                        For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                            c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            Select Case c1.Key.ToLower
                                Case "tx"
                                    c1.CellAppearance.TextHAlign = HAlign.Left
                                    c1.Header.Appearance.TextHAlign = HAlign.Left
                                    c1.Header.Appearance.BackColor = HeaderFarbe
                                    c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                    c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    c1.Hidden = True
                            End Select
                        Next
                    End With
                Else
                    ' Gest3 is not positive here, so Gest2 decides whether two child levels are
                    ' styled.
                    If Gest2 > 0 Then
                        With UG1.DisplayLayout.Bands(1)
                            .ColHeadersVisible() = False
                            For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                                c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case c1.Key.ToLower
                                    Case "tx"
                                        c1.CellAppearance.TextHAlign = HAlign.Left
                                        c1.Header.Appearance.TextHAlign = HAlign.Left
                                        c1.Header.Appearance.BackColor = HeaderFarbe
                                        c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                        c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                    Case Else
                                        c1.Hidden = True
                                End Select
                            Next
                        End With

                        With UG1.DisplayLayout.Bands(2)
                            .ColHeadersVisible() = False
                            For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                                c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case c1.Key.ToLower
                                    Case "tx"
                                        c1.CellAppearance.TextHAlign = HAlign.Left
                                        c1.Header.Appearance.TextHAlign = HAlign.Left
                                        c1.Header.Appearance.BackColor = HeaderFarbe
                                        c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                        c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                    Case Else
                                        c1.Hidden = True
                                End Select
                            Next
                        End With
                    Else
                        ' Last fallback: only Gest1 > 0 styles a single child band; otherwise band
                        ' 0 is the only styled band.
                        If Gest1 > 0 Then
                            With UG1.DisplayLayout.Bands(1)
                                .ColHeadersVisible() = False
                                For Each c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                                    c1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case c1.Key.ToLower
                                        Case "tx"
                                            c1.CellAppearance.TextHAlign = HAlign.Left
                                            c1.Header.Appearance.TextHAlign = HAlign.Left
                                            c1.Header.Appearance.BackColor = HeaderFarbe
                                            c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                            c1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            c1.Hidden = True
                                    End Select
                                Next
                            End With
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Same error handling as in the grouped mode: report, then leave before the shared
                ' tail runs.
                Dim st As New StackTrace()
                Dim GL As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try


        Else
            ' Flat mode: band 0 becomes a one-level row layout inside group T1 showing Nummer,
            ' Bezeichnung and ME, with all other columns hidden.
            Try
                ' Groups and group-by columns are cleared before T1 is added, so each
                ' initialization starts from an empty group list and ends with exactly one group.
                With e.Layout.Bands(0)
                    .LevelCount = 1
                    .Groups.Clear()
                    .ClearGroupByColumns()
                    ' Group headers are hidden, so the T1 caption never appears and the group only
                    ' serves to hold the columns on one level.
                    .GroupHeadersVisible = False
                    .Groups.Add("T1")
                    e.Layout.GroupByBox.Hidden = True
                End With

                With e.Layout
                    ' ResizeAllColumns scales all visible columns to the grid width, so the widths
                    ' 50, 190 and 30 set below act as proportions: in a grid about 540 pixels wide
                    ' they become roughly 100, 380 and 60.
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    ' Unlike the tree modes, empty rows fill the space below the data.
                    .EmptyRowSettings.ShowEmptyRows() = True
                    With .Override
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
                        ' Row selectors are shown without numbers on a silver background, and at
                        ' most one row can be selected at a time.
                        .RowSelectors = Infragistics.Win.DefaultableBoolean.True
                        .RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                        .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                        .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                        .RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                        .MaxSelectedRows = 1
                        .ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                    End With
                End With

                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue

                With e.Layout.Bands(0)
                    Dim i0 As Integer
                    Dim c0 As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    For Each c0 In .Columns
                        c0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ' Every column, hidden or not, is placed in T1 before its key is checked,
                        ' so the group holds the whole band.
                        c0.Group = .Groups("T1")

                        Select Case c0.Key.ToLower
                            ' OZ is the narrowest column, captioned Nummer; like the other visible
                            ' columns it is left-aligned, uses the OZANZ colours and cannot be
                            ' filtered.
                            Case "oz"
                                c0.Header.Caption = "Nummer"
                                c0.Width = 50
                                c0.Header.Appearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.BackColor = HeaderFarbe
                                c0.CellAppearance.TextHAlign = HAlign.Left
                                c0.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c0.CellAppearance.BackColor = OZANZ_FARBE_H
                                c0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            ' BZ gets the widest share, 190 of the 270 width units, and sits on
                            ' level 0, the only level that LevelCount allows.
                            Case "bz"
                                c0.Header.Caption = "Bezeichnung"
                                c0.Width = 190
                                c0.Header.Appearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.BackColor = HeaderFarbe
                                c0.CellAppearance.TextHAlign = HAlign.Left
                                c0.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c0.CellAppearance.BackColor = OZANZ_FARBE_H
                                c0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c0.Level = 0
                                c0.Level = 0
                            ' ME is the smallest column at 30 width units and also sits on level
                            ' 0.
                            Case "me"
                                c0.Header.Caption = "ME"
                                c0.Width = 30
                                c0.Header.Appearance.TextHAlign = HAlign.Left
                                c0.Header.Appearance.BackColor = HeaderFarbe
                                c0.CellAppearance.TextHAlign = HAlign.Left
                                c0.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c0.CellAppearance.BackColor = OZANZ_FARBE_H
                                c0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c0.Level = 0
                                c0.Level = 0

                            Case Else
                                c0.Hidden = True
                        End Select

                    Next

                    ' A running counter gives OZ position 0, BZ 1 and ME 2, fixing the
                    ' left-to-right order regardless of the data source's column order.
                    i0 = 0
                    e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = i0 : i0 += 1
                    e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = i0 : i0 += 1
                    e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = i0 : i0 += 1

                End With

            Catch ex As Exception
                ' Report and leave, which skips the LOANZ colouring, layout loading and
                ' translation for this call.
                Dim st As New StackTrace()
                Dim GL As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try

        End If
        ' Shared tail for the tree and flat modes: each band of the LOANZ grid gets the active-row
        ' colours AKT_ZEILE_V for text and AKT_ZEILE_H for background.
        Try
            For Each b As Infragistics.Win.UltraWinGrid.UltraGridBand In LOANZ.DisplayLayout.Bands
                With b.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next b
        Catch ex As Exception
            ' An error here also ends the handler before the saved layout is loaded and the grid
            ' translated.
            Dim st As New StackTrace()
            Dim GL As New GL.Fehlermeldung(st, ex)
            Exit Sub
        End Try


        ' Runs after every property set in code, so a saved layout, when layout handling is
        ' enabled on GEANZ, is applied on top of these settings.
        If GEANZ.iBSLayoutVerwalten = True Then GEANZ.iBSLayoutLaden()

        ' Translation runs last, after captions such as Nummer and Bezeichnung have been assigned,
        ' so the grid is handed over with its final captions.
        GL.iBSTranslate.iBSTranslateGrid(GEANZ)
    End Sub

End Class
