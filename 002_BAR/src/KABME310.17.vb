' Formats the OZANZ grid each time its layout is initialized, as either an outline tree or a flat
' list of positions, depending on P_TREE. The tree path formats band 0 and then as many child
' bands as the deepest positive count among G_OZST5 down to G_OZST1 asks for. The flat path builds
' a one-level group layout of seven named columns, puts them in a fixed order and paints typed
' rows LightCoral. Both paths read form state: colour fields, menu check items, ZEBRA_EIN and the
' combo text tscb_POLI. After either path, a shared tail sets the active-row colour, translates
' the grid, loads the saved layout and shows the grid. Any caught exception creates a
' Fehlermeldung from a new StackTrace and the exception, then leaves the sub before that tail
' runs.
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.GL
Imports GL
Imports System.Data.SqlClient
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports Infragistics.Win


Partial Class KABME310
    Inherits iBSForm

    ''' <summary>
    ''' Formats OZANZ whenever its layout is initialized. With P_TREE set, the grid shows an outline
    ''' tree: only the "tx" column is visible, in band 0 and in as many child bands as the deepest
    ''' used level needs. Otherwise it shows a flat list of seven columns in band 0. Both modes then
    ''' apply the selected-row colour, translate the grid, optionally load the saved layout and show
    ''' the grid.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' Holds the grid being formatted in tree mode. It is taken from sender rather than the
        ' OZANZ field. Band settings go through this variable, while the row height and hot-track
        ' colours further down are written to OZANZ directly. Both kinds of setting therefore land
        ' on one grid only when sender is OZANZ.
        Dim iBS_uGrid1 As CYLARIA.ENTW.iBS.iBSuGrid


        ' P_TREE is read once here. The tree branch and the flat branch exclude each other, and
        ' both fall through to the shared colour, translation and show steps after End If unless a
        ' Catch leaves the sub first.
        If P_TREE = True Then


            ' This text is replaced by "Fertig..." only when tree formatting finishes without an
            ' exception. After a failure, this status text stays in the status bar.
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            ' Refresh repaints at once, so the status text is visible while the formatting below
            ' runs on the UI thread.
            Me.Refresh()

            'Formatierung Grid und Knotendefinition

            Try
                iBS_uGrid1 = Nothing
                ' sender is assigned to an iBSuGrid without an explicit cast. A sender of another
                ' type throws here, which lands in the Catch.
                iBS_uGrid1 = sender

                ' Inside this With block, members that begin with a dot refer to band 0, the top
                ' level of the tree. e.Layout addresses the whole layout passed with the event.
                With iBS_uGrid1.DisplayLayout.Bands(0)

                    ' Headers of the top band are hidden, so the tree shows only row text. Each
                    ' child band formatted below hides its headers in the same way.
                    .ColHeadersVisible = False
                    ' Band.Layout returns the grid's whole layout, so these two colours become the
                    ' layout-wide appearance, not a band-0 setting. Throughout this sub,
                    ' OZANZ_FARBE_V is used as the fore colour and OZANZ_FARBE_H as the back
                    ' colour.
                    .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                    .Layout.Appearance.BackColor = OZANZ_FARBE_H

                    ' The tree shows no empty filler rows, while the flat list below does.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = False


                    '------------------------------------------------------------Formatierung-----------------
                    e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                    ' With fixed headers off, no column is pinned in place while the grid scrolls
                    ' sideways.
                    e.Layout.UseFixedHeaders = False
                    ' ExtendLastColumn widens the last visible column to the right edge of the
                    ' grid. Every band hides all columns but tx, so the tx text spans the full
                    ' width at each tree level.
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    ' Filtering is switched off for the whole layout here. Each tx column also
                    ' turns it off again on the column itself.
                    e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                    e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                    e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                    e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                    ' Adding and deleting rows are both blocked, so the rows of the tree change
                    ' only through the data the grid is bound to.
                    e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                    e.Layout.Override.AllowDelete = DefaultableBoolean.False
                    ' Cell text is centred vertically. The flat list sets the same alignment only
                    ' when zebra colouring is off.
                    e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

                    ' At most one cell or one row can be selected, and columns cannot be selected
                    ' at all.
                    e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                    e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                    e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                    ' This replaces the Default header style set a few lines above, so the layout
                    ' keeps Standard.
                    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                    ' CheckOnExpand shows the expansion sign on every row until it is expanded,
                    ' and keeps it only if children turn up.
                    e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand

                    ' The group-by box above the grid is hidden, so the tree cannot be regrouped
                    ' by dragging a column into it.
                    e.Layout.GroupByBox.Hidden = True

                    '------------------------------------------------------------Formatierung-----------------


                    'Standardfarben der Grids auf Eingabefarben setzen
                    e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                    ' Borders take the background colour OZANZ_FARBE_H that band 0 uses, so cell
                    ' and row lines blend into the background of the tree.
                    e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                    '------------------------------------------------------------------
                    'Farben wurden letztes inkludiert, um alle Zellen mit angepassten Farben einzurichten, wenn User Farben manuell gesetzt hat
                    '------------------------------------------------------------------

                    'Rahmen
                    e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                    ' Solid replaces the TwoColor style set just before it, so the layout keeps a
                    ' solid outer border.
                    e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

                    'Verkleinern der Zeilenhöhe
                    OZANZ.DisplayLayout.Override.DefaultRowHeight = 20
                    ' Fixed sizing keeps every tree row at the 20-pixel height set just above. For
                    ' the same reason the tx columns are kept single-line.
                    e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
                    ' Only one row can be selected at a time, matching SelectTypeRow.Single.
                    e.Layout.Override.MaxSelectedRows = 1

                    e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Default
                    ' Hot tracking paints a cell dark blue on light blue while the pointer is over
                    ' it. The flat list sets the same pair of colours.
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                    ' Every column is disabled, so the tree can only be read and its rows
                    ' selected. Only "tx" stays visible and all other columns are hidden. Keys are
                    ' compared in lower case, so "TX" or "Tx" also match.
                    For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                        ' Disabled cells cannot be entered. Together with
                        ' CellClickAction.RowSelect, a click selects the whole row instead.
                        column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                        Select Case column.Key.ToLower
                            ' tx is the only column the tree shows in band 0. Its caption is
                            ' cleared, even though column headers in this band are hidden.
                            Case "tx"
                                'Push
                                column.Header.Caption = ""

                                'Formatierung

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                                ' HeaderFarbe is the header back colour used for tx in every band
                                ' and for all seven columns of the flat list.
                                column.Header.Appearance.BackColor = HeaderFarbe
                                ' These per-column colours repeat the layout-wide pair set at the
                                ' top of band 0, so tx cells show OZANZ_FARBE_V on OZANZ_FARBE_H.
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                ' column.Layout is the grid's layout, so this writes the
                                ' layout-wide Override. Single-line cells become the default for
                                ' every band and every column, not only for tx. The flat list
                                ' overrides this on Kurztext with its own column setting.
                                column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                ' Any column whose key is not tx, in any letter case, is hidden.
                                ' It stays in the bound data and in the band.
                                column.Hidden = True

                        End Select


                    Next

                    'AZQM, Messemuster reduzieren
                    'wegen Fehler in Aufbereitung Stückliste nach Operation (Baumaufbereitung)
                    'ABER: nach wie vor vorhanden, Stück muss maschinell ermittelt werden (HLScr)

                    If G_OZST5 > 0 Then

                        ' The deepest outline level with a positive count decides how many child
                        ' bands are formatted. If G_OZST5 is above zero, bands 1 to 5 are
                        ' formatted; if G_OZST4 is, bands 1 to 4; and so on down to band 1 alone
                        ' for G_OZST1. Each of these bands must exist in the bound data. An index
                        ' beyond the bands present raises an exception, which is caught below, and
                        ' the sub is left early.
                        With iBS_uGrid1.DisplayLayout.Bands(1)

                            ' Band 1 holds the first child level under the top rows. It gets the
                            ' same steps as band 0, except that the tx caption is left unchanged.
                            ' That caption is not shown, because headers are hidden here too.
                            .ColHeadersVisible = False

                            ' The loop visits each column of band 1. Keys are lowered as in band
                            ' 0, so tx matches in any letter case and everything else is hidden.
                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        ' As in band 0, this writes the layout-wide Override.
                                        ' Every formatted band sets this same setting again.
                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 2 is the second child level, the grandchildren of the top rows. It
                        ' is formatted exactly like band 1.
                        With iBS_uGrid1.DisplayLayout.Bands(2)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With


                        ' Band 3, the third child level, gets the same header, activation, colour
                        ' and visibility settings as bands 1 and 2.
                        With iBS_uGrid1.DisplayLayout.Bands(3)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 4 is the fourth child level. Like every child band here, only tx
                        ' stays visible and all cells are disabled.
                        With iBS_uGrid1.DisplayLayout.Bands(4)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 5 is the deepest band this sub formats. Any band below it is left
                        ' as the grid set it up, with its columns and headers untouched by this
                        ' code.
                        With iBS_uGrid1.DisplayLayout.Bands(5)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With
                    ElseIf G_OZST4 > 0 Then

                        ' G_OZST5 is zero or less and G_OZST4 is above zero here, so bands 1 to 4
                        ' are formatted. A band 5 in the data keeps its columns unhidden and its
                        ' headers visible.
                        With iBS_uGrid1.DisplayLayout.Bands(1)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 2 in the four-level case, formatted like band 1.
                        With iBS_uGrid1.DisplayLayout.Bands(2)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With


                        ' Band 3 in the four-level case.
                        With iBS_uGrid1.DisplayLayout.Bands(3)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 4 is the deepest band formatted in this branch.
                        With iBS_uGrid1.DisplayLayout.Bands(4)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                    ElseIf G_OZST3 > 0 Then
                        ' Example: G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 7 reach this branch,
                        ' which formats bands 1, 2 and 3. The ElseIf chain stops at the first
                        ' positive count, checked from level 5 downward, so lower counts are not
                        ' looked at.
                        With iBS_uGrid1.DisplayLayout.Bands(1)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 2 in the three-level case.
                        With iBS_uGrid1.DisplayLayout.Bands(2)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With


                        ' Band 3 is the last band formatted when G_OZST3 is the deepest positive
                        ' count.
                        With iBS_uGrid1.DisplayLayout.Bands(3)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                    ElseIf G_OZST2 > 0 Then
                        ' Only G_OZST2 and possibly G_OZST1 are positive here, so bands 1 and 2
                        ' are formatted.
                        With iBS_uGrid1.DisplayLayout.Bands(1)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                        ' Band 2 is the deepest band in the two-level case.
                        With iBS_uGrid1.DisplayLayout.Bands(2)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns


                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With
                    ElseIf G_OZST1 > 0 Then
                        ' With only G_OZST1 above zero, band 1 alone is formatted. This is the
                        ' same work the Else branch below does.
                        With iBS_uGrid1.DisplayLayout.Bands(1)

                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With

                    Else

                        ' Even when no level count is positive, band 1 is still formatted here, so
                        ' the tree data needs at least one child band.
                        With iBS_uGrid1.DisplayLayout.Bands(1)

                            ' Negative counts also land in this branch, because each test above
                            ' checks for a value strictly above zero.
                            .ColHeadersVisible = False

                            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                Select Case column.Key.ToLower

                                    Case "tx"
                                        'Formatierung
                                        'Push
                                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        column.Header.Appearance.BackColor = HeaderFarbe

                                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                        column.Layout.Override.CellMultiLine = DefaultableBoolean.False
                                    Case Else
                                        column.Hidden = True

                                End Select

                            Next
                        End With
                    End If

                End With

                ' Marks the end of tree formatting in the status bar. It is only reached when no
                ' band lookup failed.
                iBS_SetStatusText("Fertig...")
                ' The second refresh paints the finished status text before the shared steps after
                ' the If block run.
                Me.Refresh()

            Catch ex As Exception
                ' Exit Sub here skips everything after the If block: the selected-row colour, the
                ' grid translation, the saved-layout load and OZANZ.Show. A formatting error
                ' therefore leaves the grid unshown by this handler.
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

        Else

            '---------------------------------------------------------------------------------------------------
            ' Formatierung für Baumgruppierung
            '---------------------------------------------------------------------------------------------------
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            ' Refresh repaints at once, so the status text shows before the list is formatted.
            Me.Refresh()

            ' With zebra colouring on, row colours come from iBSuGrid_InitFarben. Each column then
            ' skips its own fore and back colours (the ZEBRA_EIN = False checks below), so these
            ' colours are not covered. With zebra off, only solid borders and middle alignment are
            ' set here.
            If ZEBRA_EIN = True Then
                ' InitFarben receives OZANZ and two colour pairs, POANZ_FARBE_V1 with
                ' POANZ_FARBE_H1 and POANZ_FARBE_V3 with POANZ_FARBE_H3. The POANZ fields are
                ' passed here, not the OZANZ colours used elsewhere in this sub.
                iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                ' Solid cell and row borders and middle vertical alignment are set only when zebra
                ' colouring is off.
                OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If

            ' Any exception in the flat-list formatting is caught below and ends the handler. A
            ' missing key in the VisiblePosition block near the end is one such case.
            Try
                ' One level and one group "T1" hold all columns in a single row. Groups.Clear runs
                ' before Add, so a repeated InitializeLayout does not leave a second "T1" group
                ' behind. The group header is hidden, so only the column headers show.
                With e.Layout.Bands(0)
                    .LevelCount = 1
                    .Groups.Clear()
                    .GroupHeadersVisible = False

                    ' The loop below assigns columns to this group by its key "T1". The group must
                    ' exist there, which this Add ensures after the Clear above.
                    .Groups.Add("T1")

                    ' The group-by box is hidden in the flat list as well, so rows cannot be
                    ' grouped by dragging a header.
                    e.Layout.GroupByBox.Hidden = True


                    ' With tsm_GRID_FIX checked, the widths set below (40, 70 and 170) are kept as
                    ' they are. Otherwise all columns are stretched or shrunk to fill the grid
                    ' width.
                    If tsm_GRID_FIX.Checked = True Then
                        '----------------------------------------------------------------------------------------------------
                        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                    Else
                        ' ResizeAllColumns scales all visible columns so that together they fill
                        ' the grid width. The widths set in the loop then act as starting sizes.
                        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    End If


                    '------------------------------------------------------------Formatierung-----------------
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    '----------------------------------------------------------------------------------------------------

                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                    ' The flat list uses the forwd_16 image for the row selector header, where the
                    ' tree uses filter_aus_16.
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16

                    ' With tsm_POLI_VAR checked, each row grows to its own content, which matters
                    ' for the multi-line Kurztext. Otherwise all rows share one height.
                    If tsm_POLI_VAR.Checked = True Then
                        ' AutoFree lets each row take its own height, so a long Kurztext makes
                        ' only its own row taller.
                        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
                    Else
                        ' Synchronized sizing gives all rows one height, so resizing one row
                        ' resizes them all.
                        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Sychronized
                    End If

                    ' The row height is 25 or 50. If neither menu item is checked, ozanz_zh keeps
                    ' whatever value it already had.
                    If tsm_POLI_25.Checked = True Then
                        ' Example: with tsm_POLI_25 checked, rows default to 25 pixels.
                        ' tsm_POLI_25 is tested first, so if both items were checked, 25 would win
                        ' over 50.
                        ozanz_zh = 25
                    ElseIf tsm_POLI_50.Checked = True Then
                        ozanz_zh = 50
                    End If
                    ' ozanz_zh is not declared in this sub. When neither size item is checked, the
                    ' height from an earlier call, or the value ozanz_zh started with, is applied.
                    OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' Each column is disabled, placed in group "T1" and put on level 0, the only
                    ' level. Columns not named below are hidden.
                    For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                        column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        ' Every column, the hidden ones included, is placed in group "T1", which
                        ' is looked up by key on each pass.
                        column.Group = .Groups("T1")
                        Select Case column.Key.ToLower

                            ' droz becomes the first visible column. It is 70 pixels wide, with a
                            ' bold centred header and left-aligned cells.
                            Case "droz"
                                ' The header caption comes from HITS rather than a fixed text.
                                column.Header.Caption = HITS
                                column.Width = 70
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                ' Level 0 is the only level, since LevelCount is 1, so all seven
                                ' visible columns share one row.
                                column.Level = 0
                            ' LV Menge holds a quantity, so its cells are right-aligned, like EP
                            ' and GP.
                            Case "lvm_"
                                column.Header.Caption = "LV Menge"
                                column.Width = 70
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column.Level = 0
                            Case "dim_"
                                column.Header.Caption = "ME"
                                ' ME and Art are the narrow columns at 40 pixels. The seven widths
                                ' add up to 70 + 70 + 40 + 170 + 40 + 70 + 70 = 530 before any
                                ' autofit applies.
                                column.Width = 40
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                ' Row filtering is allowed only on ME, Kurztext and Art. The
                                ' number and price columns cannot be filtered.
                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                column.Level = 0
                            Case "kurz"
                                column.Header.Caption = "Kurztext"
                                ' Kurztext is the widest column at 170 pixels and the only one
                                ' with a left-aligned header. All other headers are centred.
                                column.Width = 170
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                ' Kurztext is the only multi-line column. Its full height shows
                                ' only when rows may size freely.
                                column.CellMultiLine = DefaultableBoolean.True
                                column.Level = 0
                            Case "part"
                                ' Art is the PART column. Its value also decides the LightCoral
                                ' row colouring after the layout is set.
                                column.Header.Caption = "Art"
                                column.Width = 40
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                column.Level = 0
                            Case "ep__"
                                ' The unit price column is right-aligned and cannot be filtered.
                                column.Header.Caption = "EP €"
                                column.Width = 70
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column.Level = 0
                            Case "gp__"
                                ' The total price column is the last visible column, both in this
                                ' loop and in the position order below.
                                column.Header.Caption = "GP €"
                                column.Width = 70
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                If ZEBRA_EIN = False Then
                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column.Level = 0
                            Case Else
                                ' Columns other than the seven keys above are hidden, as in the
                                ' tree mode.
                                column.Hidden = True
                        End Select

                    Next

                    'Reihenfolge verändern
                    Dim PA_AS_IststundenSum As Integer = 0
                    ' The counter starts at 0 and rises by one after each column. DROZ gets
                    ' position 0, LVM_ 1, DIM_ 2, KURZ 3, PART 4, EP__ 5 and GP__ 6. This is the
                    ' left-to-right order on screen.
                    e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1

                    e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1

                    e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1
                    e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1
                    e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1

                    e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1

                    e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = PA_AS_IststundenSum
                    PA_AS_IststundenSum = PA_AS_IststundenSum + 1

                End With
            Catch ex As Exception
                ' If the flat-list formatting fails, the sub ends here. The zebra active-row
                ' colours, the LightCoral rows, the colour choice, the translation and Show are
                ' then all skipped.
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try


            If ZEBRA_EIN = True Then

                ' This Try covers only the band loop. A failure here also ends the handler before
                ' any row is painted.
                Try
                    ' These are the selected-row colours for zebra mode, set in every band. They
                    ' only last when tscb_POLI is "Standard" or an unlisted text, because the
                    ' colour choice further down replaces them.
                    For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                        ' The Override of each band is set, so any child bands get the same
                        ' active-row colours as band 0.
                        With oBand.Override
                            .ActiveRowAppearance.ForeColor = Color.White
                            .ActiveRowAppearance.BackColor = Color.Black
                        End With
                    Next
                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try

            End If


            'Seiten-Ansicht
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                ' Rows whose PART value gives a non-empty string are typed positions. All seven
                ' visible cells of such a row are painted LightCoral. The colour is set per cell,
                ' so it overrides both the zebra colours and the fixed column colours. Only
                ' top-level rows of OZANZ.Rows are visited.
                If iBSStr(ROW.Cells("PART").Value) = "" Then
                Else
                    ' The seven cells coloured here are the seven visible columns. Hidden cells of
                    ' the same row are left as they are.
                    ROW.Cells("DROZ").Appearance.BackColor = System.Drawing.Color.LightCoral
                    ROW.Cells("LVM_").Appearance.BackColor = System.Drawing.Color.LightCoral
                    ROW.Cells("DIM_").Appearance.BackColor = System.Drawing.Color.LightCoral
                    ROW.Cells("KURZ").Appearance.BackColor = System.Drawing.Color.LightCoral
                    ROW.Cells("PART").Appearance.BackColor = System.Drawing.Color.LightCoral
                    ROW.Cells("EP__").Appearance.BackColor = System.Drawing.Color.LightCoral
                    ROW.Cells("GP__").Appearance.BackColor = System.Drawing.Color.LightCoral

                End If
            Next

        End If


        ' This runs after both modes, so the colour chosen here overwrites the white-on-black
        ' active row set for zebra mode. "Standard" and any text not listed below keep the active
        ' row appearance as it was before. The texts must match these German names exactly,
        ' including case and the umlaut in "Grün".
        If tscb_POLI.Text = "Standard" Then
        ElseIf tscb_POLI.Text = "Gelb" Then


            ' Each named colour is applied the same way: black fore colour on a chosen back
            ' colour, written to ActiveRowAppearance in every band. Only the back colour differs
            ' between the branches. In the tree mode, these colours are the only active-row
            ' colours this sub sets.
            Try
                For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Yellow
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                ' A failure in any of these colour branches leaves the sub here. Translation, the
                ' saved-layout load and Show are then skipped, as with the other Catch blocks.
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Grün" Then

            ' Grün must be spelled with the umlaut to match. It selects LightGreen as the back
            ' colour.
            Try
                For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightGreen
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Rot" Then

            ' Rot selects pure Red as the back colour, with black text.
            Try
                For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Red
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Blau" Then

            ' Blau selects LightBlue, the same colour used for hot tracking. The active row and a
            ' hovered cell therefore look alike.
            Try
                For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightBlue
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Dunkelrot" Then

            ' Dunkelrot selects Firebrick as the back colour.
            Try
                For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Firebrick
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Beige" Then

            ' Beige selects PeachPuff as the back colour.
            Try
                For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.PeachPuff
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                ' After the Beige branch, or when no branch matched, control goes on to
                ' translation, the optional layout load and showing the grid.
                Exit Sub
            End Try
        End If

        ' Translation runs after all captions and visibility are set in both modes.
        iBSTranslate.iBSTranslateGrid(OZANZ)

        ' When iBSLayoutVerwalten is True, iBSLayoutLaden runs last, after every default set
        ' above.
        If OZANZ.iBSLayoutVerwalten = True Then OZANZ.iBSLayoutLaden()
        ' This is reached only if none of the Catch blocks above left the sub.
        OZANZ.Show()

    End Sub


End Class
