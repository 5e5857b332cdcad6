' Configures the MAANZ grid each time its layout is initialized, picking one of three layouts from
' form state: a two-band layout when magru is set, a tree of one to four bands showing a single
' "tx" text column when matre is set, and otherwise a flat one-band table with four columns in one
' group. All three branches share the same pattern: set grid-wide behaviour on e.Layout, walk each
' band's columns by lower-cased key to style known ones, and take colours from BAR_Global. Any
' exception inside a Try is reported through GL.Fehlermeldung and ends the handler at once, so the
' later steps are skipped. Loading a saved layout and translating the grid happen only at the end
' of the magru and default paths, and always after the programmatic setup. Per-band active-row
' colours are set only on the default path.
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on MAANZ.InitializeLayout and reads the form fields magru, matre, mast1, mast2 and
    ''' mast3. magru is tested first and that branch returns, so it wins over matre. The default
    ''' layout below runs only when both flags are False.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout
        ' The magru layout needs at least two bands, because Bands(1) is read below. If there is
        ' no second band the exception is caught and reported, and the rest of this branch is
        ' skipped.
        If magru Then
            Dim ColumnPosition As Integer
            Try
                Dim gridz As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' Assigning sender from Object relies on implicit conversion. If sender is not an
                ' iBSuGrid, the resulting cast exception is handled by the Catch of this Try.
                gridz = sender
                Dim bandZero As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(0)
                ' Filtering is switched on for the whole layout here, and each styled column
                ' switches it on again for itself further down.
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                ' Band 0 rows act as captions for their child rows, so band 0 shows no column
                ' headers.
                bandZero.ColHeadersVisible = False
                bandZero.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                bandZero.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                ' Empty filler rows are hidden in this layout, unlike the default layout, which
                ' turns them on.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns


                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                ' The Silver borders set here and the Transparent row border further down are both
                ' overwritten later, so the borders finally take BAR_Global.OZANZ_FARBE_H.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver


                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Top

                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                ' Row selectors are off in this layout. The number style and the header image
                ' below are still assigned, in the same way as the matre branch does it.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
                ' Just to make it more clear, add these lines
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                ' With these settings a user can select only one cell and one row, but several
                ' columns at a time.
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                e.Layout.GroupByBox.Hidden = True


                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent

                ' These are the border colours that stay in effect, since both lines come after
                ' the earlier Silver and Transparent assignments.
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.None
                ' A negative spacing of -10 is given after every row in this layout. The matre
                ' branch uses the same value.
                e.Layout.Override.RowSpacingAfter = -10

                ' The hot-track colours are set on Me.MAANZ directly rather than through e.Layout.
                ' This only matters if the sender is a different grid from MAANZ.
                Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' Every band-0 column is made editable, but only "bez" is styled. Keys are
                ' lower-cased, so "BEZ" and "Bez" both match. Other band-0 columns are not hidden
                ' here, unlike the Case Else in band 1.
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandZero.Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Select Case col.Key.ToLower
                        Case "bez"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ' "bez" is given a blank caption, which matters little because band-0
                            ' headers are hidden. The text takes the caption colours OZANZ_FARBE_V
                            ' and OZANZ_FARBE_H.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                    End Select
                Next

                ' Band 1 holds the detail rows under each band-0 row, and only this level shows
                ' column headers.
                Dim bandOne As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(1)
                bandOne.ColHeadersVisible = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                ' Exactly five band-1 keys are shown: tnr, bez, pre, dim and vom. They share the
                ' EKANZ_FARBE_*2 colours, and each has its own caption and width. Any other column
                ' in band 1 is hidden by the Case Else.
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandOne.Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Select Case col.Key.ToLower
                        Case "tnr"
                            col.Header.Caption = "Nr."
                            ' Widths are relative at 20, 60, 30, 20 and 20, so "Bezeichnung" gets
                            ' the widest fixed slot. Because of ExtendLastColumn, "Vom" also
                            ' absorbs any leftover space.
                            col.Width = 20
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 60
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Case "pre"
                            col.Header.Caption = "Preis €"
                            col.Width = 30
                            ' The price cells are right-aligned so that amounts line up by their
                            ' digits, while the header text is centred.
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Case "dim"
                            col.Header.Caption = "ME"
                            col.Width = 20
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Case "vom"
                            col.Header.Caption = "Vom"
                            col.Width = 20
                            ' Only the "Vom" cells are centred. Its header stays left-aligned like
                            ' the others.
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = BAR_Global.EKANZ_FARBE_H2
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Case Else
                            ' Columns in band 1 without a known key are hidden, so new fields in
                            ' the data source do not show up until a Case is added here.
                            col.Hidden = True
                    End Select
                Next
            Catch ex As Exception
                ' The error is reported with the current stack trace, then the handler returns.
                ' This skips the column ordering, Show, layout loading and translation that
                ' follow.
                Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Return
            End Try
            ' The order is set after the Try, so a missing key here is not reported through
            ' Fehlermeldung. Trace: TNR gets 0, BEZ 1, PRE 2, DIM 3 and VOM 4, which makes VOM the
            ' last column and the one ExtendLastColumn widens.
            ColumnPosition = 0
            e.Layout.Bands(1).Columns("TNR").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(1).Columns("BEZ").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(1).Columns("PRE").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(1).Columns("DIM").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(1).Columns("VOM").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1

            ' The grid is shown only once band 1 has been fully styled and ordered.
            Me.MAANZ.Show()

            ' The saved user layout is loaded after all the code settings above, so what it
            ' contains can replace them.
            If MAANZ.iBSLayoutVerwalten = True Then
                MAANZ.iBSLayoutLaden()
            End If
            ' Translation runs last, so it acts on the captions that remain after the saved layout
            ' has been loaded.
            GL.iBSTranslate.iBSTranslateGrid(Me.MAANZ)


            ' Return here stops the matre branch and the default layout from also running on this
            ' grid.
            Return
        End If ' magru Then

        ' In the matre layout, every level shows one "tx" text column. How many child bands are
        ' styled depends on mast3, mast2 and mast1, tested in that order. With mast3 = 0, mast2 =
        ' 2 and mast1 = 5, for example, bands 1 and 2 are styled and band 3 is not touched.
        If matre Then
            Try
                Dim gridz As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                gridz = sender
                Dim bandNull As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(0)
                ' Headers are hidden on band 0 and on each deeper band below, so the grid reads as
                ' an indented list of text.
                bandNull.ColHeadersVisible = False
                bandNull.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                bandNull.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                ' Filtering is enabled at layout level, but every "tx" column below turns it off
                ' again, so no filter is offered on the visible text.
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver


                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Top

                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
                ' Just to make it more clear, add these lines
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                e.Layout.GroupByBox.Hidden = True


                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent

                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.None
                e.Layout.Override.RowSpacingAfter = -10

                Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' In band 0 only "tx" is styled. Band 0 has no Case Else, so other band-0 columns
                ' stay visible, while deeper bands hide them.
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandNull.Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Select Case col.Key.ToLower
                        Case "tx"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    End Select
                Next

                ' mast3 > 0 requires Bands(1) to Bands(3) to exist. If fewer bands are bound, the
                ' index raises an exception that the Catch reports.
                If mast3 > 0 Then
                    Dim bandEins As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(1)

                    ' Band 1 repeats the band-0 styling so that child rows look the same as their
                    ' parents.
                    bandEins.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandEins.Columns
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Band 2 gets the same "tx"-only styling, and all its other columns are
                    ' hidden.
                    Dim bandzwei As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(2)

                    bandzwei.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandzwei.Columns
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H

                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Band 3 is the deepest level styled, and it is reached only when mast3 > 0.
                    Dim bandDrei As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(3)

                    bandDrei.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandDrei.Columns
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H

                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                ElseIf mast2 > 0 Then
                    Dim bandEins As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(1)

                    bandEins.ColHeadersVisible = False


                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandEins.Columns
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Select Case col.Key.ToLower
                            Case "tx"

                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H

                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim bandzwei As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(2)

                    bandzwei.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandzwei.Columns
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf mast1 > 0 Then


                    ' With only mast1 > 0, just band 1 is styled. If none of the three counters is
                    ' positive, only band 0 is configured.
                    Dim bandEins As Infragistics.Win.UltraWinGrid.UltraGridBand = gridz.DisplayLayout.Bands(1)

                    bandEins.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandEins.Columns
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                End If

            Catch ex As Exception
                ' As in the magru branch, an error is reported and the handler returns at once.
                Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Return
            End Try

            ' The matre path returns here, so the per-band active-row colours, the saved-layout
            ' load and the translation further down do not run for this layout.
            Return
        End If
        ' The default layout is a flat table on band 0, with all columns placed in a single group
        ' "T1".
        Try
            Dim FirsteBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' LevelCount 1 gives each row of the group a single level, so every shown column is
            ' set to Level 0 below.
            FirsteBand.LevelCount = 1

            ' Groups and group-by columns are cleared first. A repeated InitializeLayout therefore
            ' starts with no groups, and the Add of "T1" does not meet an existing key.
            FirsteBand.Groups.Clear()

            FirsteBand.ClearGroupByColumns()
            ' The header of the one group is hidden, so only the column headers show.
            FirsteBand.GroupHeadersVisible = False

            FirsteBand.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            ' Unlike the other two layouts, empty rows are shown, which fills the visible area
            ' below the data.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            ' Row selectors are on and show each row's index, on a silver background with its own
            ' header image.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' At most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate

            Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            ' Each column is made editable and placed in group "T1" before it is styled. Only the
            ' keys oz, bz, me and ek stay visible, and all others are hidden.
            For Each Spaltenname As Infragistics.Win.UltraWinGrid.UltraGridColumn In FirsteBand.Columns

                Spaltenname.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                ' The lookup of "T1" depends on the Add above. Without that group, this line
                ' throws and the Catch ends the handler.
                Spaltenname.Group = FirsteBand.Groups("T1")

                Select Case Spaltenname.Key.ToLower
                    Case "oz"
                        Spaltenname.Header.Caption = "Nummer"
                        ' The widths are 50, 190, 30 and 50, so "Bezeichnung" takes most of the
                        ' space. With ExtendLastColumn, "Einkauf €" takes whatever is left over.
                        Spaltenname.Width = 50
                        Spaltenname.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spaltenname.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Spaltenname.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spaltenname.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        Spaltenname.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        Spaltenname.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case "bz"
                        Spaltenname.Header.Caption = "Bezeichnung"
                        Spaltenname.Width = 190
                        Spaltenname.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spaltenname.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Spaltenname.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spaltenname.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        Spaltenname.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        Spaltenname.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' Level 0 is the only row level, because LevelCount is 1. The oz column
                        ' never sets Level and keeps the default level.
                        Spaltenname.Level = 0
                        Spaltenname.Level = 0
                    Case "me"

                        Spaltenname.Header.Caption = "ME"
                        Spaltenname.Width = 30
                        Spaltenname.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spaltenname.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Spaltenname.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spaltenname.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        Spaltenname.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        Spaltenname.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Spaltenname.Level = 0
                        Spaltenname.Level = 0

                    Case "ek"
                        Spaltenname.Header.Caption = "Einkauf €"
                        Spaltenname.Width = 50
                        ' The purchase price is right-aligned in both its header and its cells,
                        ' unlike the other three columns.
                        Spaltenname.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Spaltenname.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Spaltenname.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Spaltenname.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        Spaltenname.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        Spaltenname.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        Spaltenname.Level = 0
                    Case Else
                        ' Any field that is not one of the four known keys is hidden, though it
                        ' still remains a member of group "T1".
                        Spaltenname.Hidden = True

                End Select
            Next
            ' The final order is OZ 0, BZ 1, ME 2, EK 3. These lookups sit inside the Try, so a
            ' missing key is reported and the handler ends.
            Dim ColumnPosition As Integer = 0
            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1
            e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = ColumnPosition
            ColumnPosition += 1

        Catch ex As Exception
            ' An error here returns before the active-row colours, the saved-layout load and the
            ' translation.
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        End Try


        Try


            ' This walks every band of MAANZ, not just band 0, and gives each band's active row
            ' the colours AKT_ZEILE_V and AKT_ZEILE_H.
            Dim bande As Infragistics.Win.UltraWinGrid.BandEnumerator = Me.MAANZ.DisplayLayout.Bands.GetEnumerator
            While (bande.MoveNext)
                Dim banda As Infragistics.Win.UltraWinGrid.UltraGridBand = bande.Current
                With banda.Override
                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                End With
            End While
        Catch ex As Exception
            ' A failure while colouring the bands is reported, and the saved layout and
            ' translation are skipped.
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        End Try


        ' As in the magru branch, the saved layout is loaded after the code settings, so it can
        ' change them.
        If MAANZ.iBSLayoutVerwalten = True Then
            MAANZ.iBSLayoutLaden()
        End If

        ' Translation comes last, after both the code settings and any saved layout have been
        ' applied.
        GL.iBSTranslate.iBSTranslateGrid(Me.MAANZ)

    End Sub
End Class
