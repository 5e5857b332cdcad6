' Sets up the layout of the ROANZ grid whenever the grid raises InitializeLayout, in one of two
' modes chosen by P_TRE. With P_TRE true the grid is shown as a tree of bands, each showing only a
' read-only tx column without headers. How many child bands get that styling is taken from the
' first of REF_OZST5 down to REF_OZST1 that is above zero. With P_TRE false only band 0 is shaped,
' into a flat list of five captioned columns in a fixed order. Both modes then colour the active
' row after tscb_POLI, load a saved layout when ROANZ.iBSLayoutVerwalten is set, translate the
' grid and show it. An exception in a mode block or a colour block goes to GL.Fehlermeldung and
' ends the handler, so the later steps do not run on that pass.
Imports System.Data.SqlClient

Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS

Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Grid Layout"

    ''' <summary>
    ''' Handles ROANZ.InitializeLayout, so the settings below are rebuilt each time the grid raises
    ''' that event. The tree branch reaches bands through sender cast to iBSuGrid, while most
    ''' layout-wide settings go through e.Layout. The steps after the mode blocks run only if no
    ''' exception ended the handler first.
    ''' </summary>
    Private Sub ROANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ROANZ.InitializeLayout

        '++++++++++++++++++++++++++++++++++
        ' Baumstruktur einrichten
        '++++++++++++++++++++++++++++++++++

        If P_TRE = True Then

            ' The tree mode sets this status text first and replaces it with "Fertig..." only
            ' after every band has been styled. If an exception leaves early, this text stays in
            ' place.
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")

            ' Refresh repaints the form synchronously, so the new status text is visible before
            ' the layout work below keeps the UI thread busy.
            Me.Refresh()
            Try

                ' DirectCast throws if sender is not an iBSuGrid. That exception lands in the
                ' Catch of this block and ends the handler.
                Dim grid As iBSuGrid = Nothing
                grid = DirectCast(sender, iBSuGrid)
                ' Band 0 is the top level of the tree and is configured here. The child bands are
                ' set up later in the REF_OZST branches.
                Dim bandPOZS As UltraGridBand = grid.DisplayLayout.Bands(0)

                ' Kopfzeile unsichtbar machen
                bandPOZS.ColHeadersVisible = False

                'Container-Grundfarben einstellen
                bandPOZS.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                ' OZANZ_FARBE_V is used as the text colour and OZANZ_FARBE_H as the background
                ' across the whole handler. The pair is set here for band 0's layout and again on
                ' every visible tx or list column.
                bandPOZS.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' In tree mode no filler rows are drawn under the data, and ScrollToLastItem stops
                ' scrolling once the last row is in view. The flat mode sets ShowEmptyRows to True
                ' instead.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False

                ' ExtendLastColumn stretches the last visible column to the grid width, and in
                ' tree mode that column is tx. The flat mode sets AutoFitStyle to None so its
                ' fixed column widths hold.
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                ' These Silver borders do not last: RowAppearance and CellAppearance BorderColor
                ' are assigned again further down. Whenever a property in this block is assigned
                ' more than once, only the last assignment stays on the layout.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                ' Adding and deleting rows is switched off for the layout, and every column is
                ' also set to NoEdit below, so rows can be looked at and selected but not changed.
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' RowSelect, SelectTypeRow Single and the later MaxSelectedRows of 1 work
                ' together, so a click selects exactly one whole row. Row selectors are switched
                ' off, so the selector number style, header style and header image set next matter
                ' only where selectors are shown.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16
                ' HeaderStyle is assigned Standard a few lines further down, and that later value
                ' is the one that remains.
                e.Layout.Override.HeaderStyle = HeaderStyle.Default

                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single

                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' CheckOnExpand shows an expansion indicator on rows until they are expanded. The
                ' check for child rows happens at that point rather than when the row is drawn.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand


                e.Layout.GroupByBox.Hidden = True

                ' RowAppearance.BorderColor is set to Transparent and then at once to
                ' BAR_Global.OZANZ_FARBE_H. The second value wins, and together with the cell
                ' border on the following line it replaces the Silver set above.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                ' UIElementBorderStyle.Solid on the next line overrides TwoColor, so Solid is the
                ' border style the layout keeps.
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.RowLayoutCellNavigationVertical =
                    Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Adjacent

                ' Hot-tracking is applied through ROANZ.DisplayLayout rather than e.Layout. The
                ' cell under the mouse shows dark blue text on light blue.
                ROANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ROANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                'Spaltennamen einstellen
                For Each col As UltraGridColumn In bandPOZS.Columns
                    ' NoEdit is set on each column before the key is tested. Even columns hidden
                    ' by Case Else therefore stay read-only if they are ever unhidden.
                    col.CellActivation = Activation.NoEdit

                    ' Keys are lowered before the comparison, so a column keyed TX or Tx also
                    ' matches "tx". Every other column is hidden, which leaves tx as the only
                    ' visible column of band 0.
                    Select Case col.Key.ToLower
                        Case "tx"

                            ' The caption is blanked even though the band's headers are switched
                            ' off. The tx column therefore carries no title wherever its header
                            ' might still appear.
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' The REF_OZST checks run from 5 down to 1, and only the first value above zero
                ' counts. Its number is how many child bands are styled. Example: REF_OZST5 = 0,
                ' REF_OZST4 = 0, REF_OZST3 = 2 styles Bands(1) through Bands(3). Every index used
                ' must exist in DisplayLayout.Bands; if a lookup fails, the Catch ends the handler
                ' before the colours, saved layout and translation are applied.
                If REF_OZST5 > 0 Then

                    ' Each child band repeats band 0's pattern: headers hidden, every column
                    ' NoEdit, tx left-aligned in the shared colours, and every other column
                    ' hidden.
                    Dim band1 As UltraGridBand = grid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                                ' Only the five-band branch turns CellMultiLine off for tx. The
                                ' shallower branches leave that setting at whatever value the
                                ' layout already has.
                                col.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Bands(2) through Bands(5) use the same loop body as Bands(1); only the band
                    ' index changes.
                    Dim band2 As UltraGridBand = grid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band2.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band3 As UltraGridBand = grid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band3.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band4 As UltraGridBand = grid.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band4.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Bands(5) is the highest band index this handler touches, and it is reached
                    ' only when REF_OZST5 is above zero.
                    Dim band5 As UltraGridBand = grid.DisplayLayout.Bands(5)
                    band5.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band5.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Layout.Override.CellMultiLine = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next


                ElseIf REF_OZST4 > 0 Then

                    ' This branch runs when REF_OZST4 is above zero and REF_OZST5 is not, and it
                    ' styles Bands(1) through Bands(4). Its loops match the five-band ones except
                    ' that CellMultiLine is not set.
                    Dim band1 As UltraGridBand = grid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band2 As UltraGridBand = grid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band2.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band3 As UltraGridBand = grid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band3.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band4 As UltraGridBand = grid.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band4.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf REF_OZST3 > 0 Then

                    ' This branch runs when REF_OZST3 is the highest level above zero, and it
                    ' styles Bands(1) through Bands(3).
                    Dim band1 As UltraGridBand = grid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band2 As UltraGridBand = grid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band2.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band3 As UltraGridBand = grid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band3.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf REF_OZST2 > 0 Then

                    ' This branch runs when REF_OZST2 is the highest level above zero, and it
                    ' styles only Bands(1) and Bands(2).
                    Dim band1 As UltraGridBand = grid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim band2 As UltraGridBand = grid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band2.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf REF_OZST1 > 0 Then

                    ' When REF_OZST1 is the only level above zero, Bands(1) alone is styled.
                    Dim band1 As UltraGridBand = grid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                Else

                    ' When none of REF_OZST1 to REF_OZST5 is above zero, for example when all are
                    ' zero, Bands(1) is still styled. Tree mode therefore expects the layout to
                    ' have at least two bands; otherwise this lookup fails into the Catch.
                    Dim band As UltraGridBand = grid.DisplayLayout.Bands(1)
                    band.ColHeadersVisible = False

                    'Spaltennamen einstellen
                    For Each col As UltraGridColumn In band.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                End If

                ' This status text is reached only after band 0 and every child band chosen above
                ' were styled without an exception.
                iBS_SetStatusText("Fertig...")

                Me.Refresh()
            Catch ex As Exception
                ' Any exception from the tree setup, such as a failed cast or a band index that is
                ' not present, goes to GL.Fehlermeldung along with a new StackTrace. Exit Sub then
                ' skips the active-row colours, the saved layout, the translation and Show.
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        Else

            ' The flat mode shapes only band 0, into one line of five captioned columns. The
            ' status text and Refresh follow the same pattern as in the tree mode.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")

            Me.Refresh()
            Try
                ' col_band1 refers to Bands(0), the only band this mode configures.
                Dim col_band1 As UltraGridBand = e.Layout.Bands(0)
                ' A LevelCount of 1 with the single group T1 keeps all columns on one line, and
                ' each visible column is also given Level 0 below.
                col_band1.LevelCount = 1
                ' The groups are cleared before T1 is added, so a repeated InitializeLayout starts
                ' from an empty group collection instead of adding to the groups already there.
                col_band1.Groups.Clear()
                col_band1.GroupHeadersVisible = False
                col_band1.Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                ' With AutoFitStyle None, the fixed widths below stand as set instead of being
                ' stretched: 70 + 190 + 20 + 50 + 50 = 380 for the five visible columns. Empty
                ' rows fill the space under the data.
                e.Layout.AutoFitStyle = AutoFitStyle.None
                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                ' Every column, visible or not, is made read-only and placed in group T1, so a
                ' column that is later unhidden still sits inside the single group.
                For Each col As UltraGridColumn In col_band1.Columns
                    col.CellActivation = Activation.NoEdit
                    col.Group = col_band1.Groups("T1")

                    ' Keys are compared in lower case. Only droz, kurz, me__, ep__ and prnr get
                    ' captions, widths and colours; every other column is hidden.
                    Select Case col.Key.ToLower
                        Case "droz"
                            col.Header.Caption = "Position"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False

                            col.Level = 0

                        Case "kurz"
                            col.Header.Caption = "Kurztext"
                            col.Width = 190
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            ' Row filtering is allowed on kurz, me__ and prnr and switched off on
                            ' droz and ep__.
                            col.AllowRowFiltering = DefaultableBoolean.True
                            col.Level = 0

                        Case "me__"
                            col.Header.Caption = "ME"
                            col.Width = 20
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.True
                            col.Level = 0

                        Case "ep__"
                            ' ep__ and prnr have centred headers over right-aligned cells, while
                            ' droz, kurz and me__ are left-aligned in both header and cell.
                            col.Header.Caption = "EP €"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "prnr"
                            col.Header.Caption = "Projekt"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.True
                            col.Level = 0

                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' VisiblePosition is set through a running counter, giving DROZ 0, KURZ 1, ME__ 2,
                ' EP__ 3 and PRNR 4. To insert a column, add its assignment at the right point in
                ' this sequence. A failed column lookup here ends up in the Catch below.
                Dim i As Integer
                i = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("PRNR").Header.VisiblePosition = i
                i += 1

            Catch ex As Exception
                ' As in tree mode, the exception goes to GL.Fehlermeldung, and the handler ends
                ' before the colour, saved layout, translation and Show steps.
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If

        ' The active-row colour is chosen by the exact text of tscb_POLI. "Standard", and any text
        ' that no branch matches, leaves the active-row appearance unchanged.
        If tscb_POLI.Text = "Standard" Then

        ElseIf tscb_POLI.Text = "Gelb" Then
            ' Each colour branch walks every band in ROANZ.DisplayLayout.Bands, so in tree mode
            ' the active row is marked the same way at every level. The text is always black and
            ' only the background changes between branches.
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In ROANZ.DisplayLayout.Bands
                    With ultraBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Yellow
                    End With
                Next
            Catch ex As Exception
                ' A failure while colouring the bands also skips the saved layout, the translation
                ' and Show.
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Grün" Then
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In ROANZ.DisplayLayout.Bands
                    With ultraBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightGreen
                    End With
                Next
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Rot" Then
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In ROANZ.DisplayLayout.Bands
                    With ultraBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Red
                    End With
                Next
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Blau" Then
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In ROANZ.DisplayLayout.Bands
                    With ultraBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightBlue
                    End With
                Next
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            ' "Rot" uses Color.Red, "Dunkelrot" uses Color.Firebrick and "Beige" uses
            ' Color.PeachPuff as the background, each under the same black text.
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In ROANZ.DisplayLayout.Bands
                    With ultraBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Firebrick
                    End With
                Next
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Beige" Then
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In ROANZ.DisplayLayout.Bands
                    With ultraBand.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.PeachPuff
                    End With
                Next
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        'Gespeichertes Layout laden
        If ROANZ.iBSLayoutVerwalten Then ROANZ.iBSLayoutLaden()

        'Daten übersetzen
        GL.iBSTranslate.iBSTranslateGrid(ROANZ)

        ' Show runs last, after the saved layout (when iBSLayoutVerwalten is set) and the
        ' translation have been applied on top of the settings above. Any exception caught earlier
        ' in the handler returns before this point.
        ROANZ.Show()

    End Sub

#End Region
End Class
