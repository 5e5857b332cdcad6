' Sets up the OZANZ grid's layout each time the grid raises InitializeLayout, choosing between a
' tree view and a flat position list depending on P_TREE. In tree mode, band 0 and a number of
' child bands are made read-only and show only their "tx" column. How many child bands are
' formatted depends on which of G_OZST5 down to G_OZST1 is the first positive one. In list mode,
' band 0's columns are put into one group and given captions, widths and a fixed order, and
' top-level rows with a PART value are highlighted. Both modes then translate the grid, may load a
' saved layout, and show it; an exception inside a Try ends the handler before those last steps.
Imports CYLARIA.ENTW.iBS.iBSGrid
Imports CYLARIA.ENTW.LIZENZ
Imports Infragistics.Win

Partial Public Class KABTA315
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Runs for OZANZ only, so the OZANZ field and the sender are the same grid here. The e.Layout
	''' and OZANZ.DisplayLayout calls therefore change one layout.
	''' </summary>
	Private Sub OZANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout


		' True selects the tree layout built from nested bands; False selects the flat position
		' list in the Else part.
		If P_TREE Then

			' Setting the status text and calling Refresh lets the message paint before the layout
			' work blocks the UI thread.
			iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
			Me.Refresh()
			Try

				Dim grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
				' If the sender is not an iBSuGrid, CType throws, and the Catch below reports it
				' and leaves.
				grid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

				Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand
				' Band 0 holds the top level of the tree. Column headers are hidden on it and on
				' every child band handled below, so only cell text is seen.
				band3 = grid.DisplayLayout.Bands(0)
				band3.ColHeadersVisible = False

				band3.Layout.Appearance.ForeColor = OZANZ_FARBE_V
				band3.Layout.Appearance.BackColor = OZANZ_FARBE_H

				' The tree shows only real nodes; the list mode below turns empty rows on instead.
				e.Layout.EmptyRowSettings.ShowEmptyRows = False

				e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
				e.Layout.UseFixedHeaders = False

				' Only "tx" stays visible in each band, so extending the last column lets that
				' single column take the full width.
				e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
				e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
				e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

				e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
				e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
				e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
				e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
				e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
				e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
				e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

				' These row-selector settings only show while row selectors are on, and the line
				' above switches them off in tree mode.
				e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
				e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
				' HeaderStyle is assigned again a few lines further down; the later value,
				' Standard, is the one that stays in effect.
				e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
				e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
				e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
				e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
				e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
				' CheckOnExpand shows the plus sign until the row is expanded and its children
				' have been checked, so childless nodes then lose the indicator.
				e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
				e.Layout.GroupByBox.Hidden = True

				' Of these two row border assignments the second wins. Rows and cells get the same
				' border colour as the OZANZ_FARBE_H background used for the cells, so the borders
				' blend in.
				e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent
				e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
				e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
				' The second assignment wins, so the outer border is Solid.
				e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.WindowsVista
				e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

				' A fixed height of 20 is used together with RowSizing.Fixed, so every tree row is
				' the same height, unlike the auto-sized rows in list mode.
				OZANZ.DisplayLayout.Override.DefaultRowHeight = 20
				e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
				' With single row selection and at most one selected row, a click always marks
				' exactly one node.
				e.Layout.Override.MaxSelectedRows = 1
				e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Default

				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

				Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

				'Die eingelesenen alle verstecken
				For Each column In band3.Columns
					' Every column in the tree is read-only, whether it is shown or hidden.
					column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
					' The key is compared in lower case, so "TX" and "tx" both match. Any other
					' column in the band is hidden.
					Select Case column.Key.ToLower
						Case "tx"
							' Only band 0 clears the caption; the child bands keep theirs, but all
							' headers are hidden anyway.
							column.Header.Caption = ""
							column.CellAppearance.TextHAlign = HAlign.Left
							column.Header.Appearance.TextHAlign = HAlign.Left
							column.Header.Appearance.BackColor = HeaderFarbe

							column.CellAppearance.ForeColor = OZANZ_FARBE_V
							column.CellAppearance.BackColor = OZANZ_FARBE_H
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

							column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
						Case Else
							column.Hidden = True
					End Select
				Next column

				'Ebene 2 der Positionen
				If G_OZST5 > 0 Then
					Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand
					' Each child band gets the same treatment as band 0: headers off, read-only,
					' only "tx" visible and coloured.
					band4 = grid.DisplayLayout.Bands(1)
					band4.ColHeadersVisible = False

					For Each column In band4.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 3 der Positionen
					Dim band5 As Infragistics.Win.UltraWinGrid.UltraGridBand
					' Bands(2) is the third level. Indexing a band the grid does not have raises
					' an exception, which ends up in the Catch.
					band5 = grid.DisplayLayout.Bands(2)
					band5.ColHeadersVisible = False

					For Each column In band5.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 4 der Positionen
					Dim band6 As Infragistics.Win.UltraWinGrid.UltraGridBand
					' Fourth tree level, formatted like the levels above.
					band6 = grid.DisplayLayout.Bands(3)
					band6.ColHeadersVisible = False

					For Each column In band6.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 5 der Positionen
					Dim band7 As Infragistics.Win.UltraWinGrid.UltraGridBand
					' Fifth tree level, formatted like the levels above.
					band7 = grid.DisplayLayout.Bands(4)
					band7.ColHeadersVisible = False

					For Each column In band7.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 6 der Positionen
					Dim band8 As Infragistics.Win.UltraWinGrid.UltraGridBand
					' Sixth tree level, the deepest one this handler formats; it is reached only
					' when G_OZST5 is positive.
					band8 = grid.DisplayLayout.Bands(5)
					band8.ColHeadersVisible = False

					For Each column In band8.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H

								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

				ElseIf G_OZST4 > 0 Then

					'Ebene 2 der Positionen
					Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band4 = grid.DisplayLayout.Bands(1)
					band4.ColHeadersVisible = False

					For Each column In band4.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower

							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 3 der Positionen
					Dim band5 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band5 = grid.DisplayLayout.Bands(2)
					band5.ColHeadersVisible = False


					For Each column In band5.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 4 der Positionen
					Dim band6 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band6 = grid.DisplayLayout.Bands(3)
					band6.ColHeadersVisible = False

					For Each column In band6.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 5 der Positionen
					Dim band7 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band7 = grid.DisplayLayout.Bands(4)
					band7.ColHeadersVisible = False


					For Each column In band7.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H

								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

				ElseIf G_OZST3 > 0 Then

					'Ebene 2 der Positionen
					Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band4 = grid.DisplayLayout.Bands(1)
					band4.ColHeadersVisible = False

					For Each column In band4.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H

								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 3 der Positionen
					Dim band5 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band5 = grid.DisplayLayout.Bands(2)
					band5.ColHeadersVisible = False

					For Each column In band5.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 4 der Positionen
					Dim band6 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band6 = grid.DisplayLayout.Bands(3)
					band6.ColHeadersVisible = False

					For Each column In band6.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

							Case Else
								column.Hidden = True
						End Select
					Next column

				ElseIf G_OZST2 > 0 Then

					'Ebene 2 der Positionen
					Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band4 = grid.DisplayLayout.Bands(1)
					band4.ColHeadersVisible = False

					For Each column In band4.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

					'Ebene 3 der Positionen
					Dim band5 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band5 = grid.DisplayLayout.Bands(2)
					band5.ColHeadersVisible = False

					For Each column In band5.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

				ElseIf G_OZST1 > 0 Then

					'Ebene 2 der Positionen
					Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band4 = grid.DisplayLayout.Bands(1)
					band4.ColHeadersVisible = False

					For Each column In band4.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column

				Else
					' This fallback formats the same single child band as the G_OZST1 case. Tree
					' mode therefore always reads Bands(1), even when every count is zero or
					' negative.
					Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand
					band4 = grid.DisplayLayout.Bands(1)
					band4.ColHeadersVisible = False

					For Each column In band4.Columns
						column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
						Select Case column.Key.ToLower
							Case "tx"

								column.CellAppearance.TextHAlign = HAlign.Left
								column.Header.Appearance.TextHAlign = HAlign.Left
								column.Header.Appearance.BackColor = HeaderFarbe

								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
								column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

								column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								column.Hidden = True
						End Select
					Next column
				End If

				' Status text is reset only after all requested bands were formatted without an
				' exception.
				iBS_SetStatusText("Fertig...")
				Me.Refresh()


			Catch ex As Exception
				' GL.Fehlermeldung receives the exception and the current stack trace. Exit Sub
				' then skips translation, layout loading and OZANZ.Show, and leaves the status
				' text at its "active" message.
				Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

				Exit Sub
			End Try


		Else
			' List mode: one row per position on band 0, with a fixed set of columns.
			iBS_SetStatusText("Aufbereiten Positionsanzeige...")
			Me.Refresh()

			' With zebra colouring on, iBSuGrid_InitFarben gets two colour pairs for the rows. The
			' per-column colours further down are applied only when zebra colouring is off, so
			' they do not override the alternating rows.
			If ZEBRA_EIN Then
				iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
			Else
				OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
				OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
				OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
			End If


			Try
				Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
				Dim i As Integer
				band = e.Layout.Bands(0)

				' One level and a single group "T1" put all shown columns on one line.
				' Groups.Clear ensures a repeated InitializeLayout ends up with just one T1 group.
				band.LevelCount = 1
				band.Groups.Clear()
				band.GroupHeadersVisible = False
				band.Groups.Add("T1")
				e.Layout.GroupByBox.Hidden = True
				' ResizeAllColumns scales all column widths to fill the grid. The widths set below
				' (70+70+40+170+40+70+70 = 530) therefore act mostly as proportions, with Kurztext
				' getting the largest share.
				e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

				' Unlike tree mode, empty rows and numbered row selectors are shown here.
				e.Layout.EmptyRowSettings.ShowEmptyRows = True
				e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
				e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
				e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16

				' AutoFree lets rows grow, which the multi-line Kurztext column needs;
				' DefaultRowHeight sets the starting height.
				e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree

				' The row height of 25 is also kept in ozanz_zh, so other code of the form can
				' read the value used here.
				ozanz_zh = 25
				OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

				For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
					column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
					' Every column, shown or hidden, is moved into group T1 before the key decides
					' how it is formatted.
					column.Group = band.Groups("T1")
					Select Case column.Key.ToLower

						'-------------------------------------------------------------------------
						'	Standard-Anzeige-Spalten
						'-------------------------------------------------------------------------
						Case "droz"
							' Unlike the other captions, this one comes from HITS rather than a
							' literal.
							column.Header.Caption = HITS
							column.Width = 70
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							' The header of this column is the only one set in bold.
							column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
							column.CellAppearance.TextHAlign = HAlign.Left
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							column.Level = 0

						Case "lvm_"
							column.Header.Caption = "LV Menge"
							column.Width = 70
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							column.CellAppearance.TextHAlign = HAlign.Right
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							column.Level = 0

						Case "dim_"
							column.Header.Caption = "ME"
							column.Width = 40
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							column.CellAppearance.TextHAlign = HAlign.Left
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							' Row filtering is allowed only on ME, Kurztext and Art; quantity,
							' unit price, total price and the first column refuse filtering.
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
							column.Level = 0

						Case "kurz"
							column.Header.Caption = "Kurztext"
							column.Width = 170
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							column.CellAppearance.TextHAlign = HAlign.Left
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
							' Only Kurztext may wrap over several lines, which, together with
							' AutoFree sizing, is what makes row heights vary.
							column.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
							column.Level = 0

						Case "part"
							column.Header.Caption = "Art"
							column.Width = 40
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							column.CellAppearance.TextHAlign = HAlign.Left
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
							column.Level = 0

						Case "ep__"
							column.Header.Caption = "EP €"
							column.Width = 70
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							column.CellAppearance.TextHAlign = HAlign.Right
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							column.Level = 0

						Case "gp__"
							column.Header.Caption = "GP €"
							column.Width = 70
							column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
							column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							column.CellAppearance.TextHAlign = HAlign.Right
							If Not ZEBRA_EIN Then
								column.CellAppearance.ForeColor = OZANZ_FARBE_V
								column.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							column.Level = 0

						' Columns of band 0 not listed above stay in the data but are not shown.
						Case Else
							column.Hidden = True
					End Select
				Next column
				' The counter i gives the seven shown columns positions 0 to 6 in the listed
				' order. If any of these keys is missing, the lookup throws and the Catch below
				' exits.
				i = 0
				e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = i : i = i + 1
				e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = i : i = i + 1
				e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = i : i = i + 1
				e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = i : i = i + 1
				e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = i : i = i + 1
				e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = i : i = i + 1
				e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = i : i = i + 1
			Catch ex As Exception
				Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

				Exit Sub
			End Try
			' In zebra mode every band shows the active row as white on black, so it stays visible
			' against the alternating row colours.
			If ZEBRA_EIN Then
				Try
					Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
					For Each band In OZANZ.DisplayLayout.Bands
						With band.Override
							.ActiveRowAppearance.ForeColor = System.Drawing.Color.White
							.ActiveRowAppearance.BackColor = System.Drawing.Color.Black

						End With
					Next band
				Catch ex As Exception
					' A failure here is reported the same way and also skips the row highlighting,
					' translation and Show.
					Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
					Exit Sub
				End Try
			End If
			' Only top-level rows are checked, which in list mode are all of them because only
			' band 0 is laid out.
			For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
				' Rows whose PART value turns into an empty string through GL.iBSStr are left as
				' they are. Any other value paints all seven shown cells of the row LightCoral.
				If GL.iBSStr(row.Cells("PART").Value) = "" Then
				Else
					row.Cells("DROZ").Appearance.BackColor = System.Drawing.Color.LightCoral
					row.Cells("LVM_").Appearance.BackColor = System.Drawing.Color.LightCoral
					row.Cells("DIM_").Appearance.BackColor = System.Drawing.Color.LightCoral
					row.Cells("KURZ").Appearance.BackColor = System.Drawing.Color.LightCoral
					row.Cells("PART").Appearance.BackColor = System.Drawing.Color.LightCoral
					row.Cells("EP__").Appearance.BackColor = System.Drawing.Color.LightCoral
					row.Cells("GP__").Appearance.BackColor = System.Drawing.Color.LightCoral
				End If
			Next row
		End If

		' Translation runs in both modes, after the captions have been set, so the set captions
		' are what gets translated.
		GL.iBSTranslate.iBSTranslateGrid(Me.OZANZ)

		' The saved layout is loaded after all settings above, so a stored user layout wins over
		' them, and only when layout management is switched on for the grid.
		If OZANZ.iBSLayoutVerwalten Then OZANZ.iBSLayoutLaden()

		' The grid is shown only when no Catch exited early.
		OZANZ.Show()

	End Sub
End Class
