' Formats the OZANZ grid each time its layout is initialized, in one of two modes chosen by
' P_TREE. In tree mode every band shows only its "tx" column, and the G_OZST1 to G_OZST5 flags
' decide how many child bands are styled. In list mode band 0 shows seven fixed position columns
' in a single group, and rows are tinted from the text in PART. List mode also adds a GP__ sum at
' the top. Both modes then apply the active-row colour picked in tscb_POLI, translate the grid,
' load a stored layout when enabled, and show the grid; an exception in any Try block leaves the
' handler early and skips those closing steps.
Imports CYLARIA.ENTW.iBS
Imports GL

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.ValueListItem
Imports System.Data.SqlClient



Partial Class KABPO113
	Inherits CYLARIA.ENTW.iBS.iBSForm


	''' <summary>
	''' Raised by the grid when its layout is built. The sender is the OZANZ grid itself, so
	''' e.Layout, g.DisplayLayout and OZANZ.DisplayLayout all refer to the same layout object.
	''' </summary>
	Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

		Dim g As iBSuGrid = Nothing
		Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand

		Dim aband As Infragistics.Win.UltraWinGrid.UltraGridBand

		Dim acolumns As Infragistics.Win.UltraWinGrid.ColumnEnumerator
		Dim acolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

		Dim abcolumns As Infragistics.Win.UltraWinGrid.ColumnEnumerator
		Dim abcolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

		Dim cdcolumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
		Dim cdocolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

		Dim defcolumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
		Dim defocolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

		Dim ghcolumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
		Dim ghocolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

		Dim aband2 As Infragistics.Win.UltraWinGrid.UltraGridBand


		Dim aband3 As Infragistics.Win.UltraWinGrid.UltraGridBand

		Dim bcolumns As Infragistics.Win.UltraWinGrid.ColumnEnumerator
		Dim bcolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn


		' True selects the read-only tree view; False selects the flat position list with prices
		' and a summary.
		If P_TREE Then

			' Control.Refresh repaints the form at once, so the status text is visible before the
			' layout work starts.
			iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")

			Me.Refresh()

			Try

				g = Nothing

				' Relies on an implicit conversion from Object to iBSuGrid, which works because
				' the event only comes from OZANZ.
				g = sender

				b = g.DisplayLayout.Bands(0)
				b.ColHeadersVisible = False

				' Band-level colours for the tree; the "tx" columns below repeat the same pair at
				' cell level.
				b.Layout.Appearance.ForeColor = OZANZ_FARBE_V
				b.Layout.Appearance.BackColor = OZANZ_FARBE_H

				e.Layout.EmptyRowSettings.ShowEmptyRows = False
				' ScrollToLastItem limits scrolling so the last row stops at the bottom edge and
				' no blank space opens below it.
				e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
				e.Layout.UseFixedHeaders = False

				e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

				e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
				e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

				e.Layout.Override.CellAppearance.BorderColor = Color.Silver
				e.Layout.Override.RowAppearance.BorderColor = Color.Silver
				e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
				e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
				e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

				' RowSelect combined with single row selection and MaxSelectedRows = 1 further
				' down means a click always marks exactly one whole tree node.
				e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

				e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
				e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
				e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
				e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

				e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
				e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
				e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

				e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
				e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand

				e.Layout.GroupByBox.Hidden = True

				e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
				e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
				e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

				e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
				e.Layout.BorderStyle = UIElementBorderStyle.Solid

				' The tree uses a fixed 20-pixel row height, while list mode uses ozanz_zh.
				OZANZ.DisplayLayout.Override.DefaultRowHeight = 20

				e.Layout.Override.MaxSelectedRows = 1
				e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Default


				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

				' For band 0, every column becomes read-only and only the "tx" column stays
				' visible. The key is lowered first, so "TX" or "Tx" also match.
				acolumns = b.Columns.GetEnumerator
				Do While acolumns.MoveNext
					acolumn = acolumns.Current
					acolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
					Select Case acolumn.Key.ToLower
						Case "tx"
							' Only band 0 clears its caption; the child bands hide their headers
							' through ColHeadersVisible instead.
							acolumn.Header.Caption = ""
							acolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
							acolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
							acolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							acolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
							acolumn.CellAppearance.BackColor = OZANZ_FARBE_H
							acolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							acolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
						Case Else
							acolumn.Hidden = True
					End Select
				Loop

				' The flags are tested from the deepest level downwards, and the first one that is
				' greater than zero fixes how many child bands are styled. For example, G_OZST5 =
				' 0, G_OZST4 = 0 and G_OZST3 = 2 style bands 1 to 3. The bound data must provide
				' at least that many bands, otherwise Bands(n) throws and the Catch leaves the
				' handler.
				If G_OZST5 > 0 Then

					' Band 1 gets the same treatment as band 0, except for the caption: it is
					' read-only, shows only "tx" in the tree colours, and hides all other columns.
					aband = g.DisplayLayout.Bands(1)
					aband.ColHeadersVisible = False

					abcolumns = aband.Columns.GetEnumerator
					Do While abcolumns.MoveNext

						abcolumn = abcolumns.Current

						abcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case abcolumn.Key.ToLower
							Case "tx"
								abcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								abcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								abcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								abcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								abcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								abcolumn.Hidden = True
						End Select
					Loop

					' Band 2 is formatted exactly like band 1.
					aband2 = g.DisplayLayout.Bands(2)
					aband2.ColHeadersVisible = False


					cdcolumn = aband2.Columns.GetEnumerator
					Do While cdcolumn.MoveNext

						cdocolumn = cdcolumn.Current

						cdocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case cdocolumn.Key.ToLower
							Case "tx"
								cdocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								cdocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								cdocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								cdocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								cdocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								cdocolumn.Hidden = True
						End Select
					Loop
					' aband2 is reused for band 3; from here on only the band index changes.
					aband2 = g.DisplayLayout.Bands(3)
					aband2.ColHeadersVisible = False


					defcolumn = aband2.Columns.GetEnumerator
					Do While defcolumn.MoveNext

						defocolumn = defcolumn.Current

						defocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case defocolumn.Key.ToLower
							Case "tx"
								defocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								defocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								defocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								defocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								defocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								defocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								defocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								defocolumn.Hidden = True
						End Select
					Loop


					' Band 4 is the deepest level reached by both the G_OZST5 and G_OZST4
					' branches.
					aband2 = g.DisplayLayout.Bands(4)
					aband2.ColHeadersVisible = False


					ghcolumn = aband2.Columns.GetEnumerator
					Do While ghcolumn.MoveNext

						ghocolumn = ghcolumn.Current

						ghocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case ghocolumn.Key.ToLower
							Case "tx"
								ghocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								ghocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								ghocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								ghocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								ghocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								ghocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								ghocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								ghocolumn.Hidden = True
						End Select
					Loop

					' Band 5 is the deepest band and is styled only when G_OZST5 is set.
					aband3 = g.DisplayLayout.Bands(5)
					aband3.ColHeadersVisible = False


					bcolumns = aband3.Columns.GetEnumerator
					Do While bcolumns.MoveNext

						bcolumn = bcolumns.Current

						bcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case bcolumn.Key.ToLower
							Case "tx"
								bcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								bcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								bcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								bcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								bcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								bcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								bcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								bcolumn.Hidden = True
						End Select
					Loop

				ElseIf G_OZST4 > 0 Then

					' Four child levels: same steps as the branch above, ending at band 4.
					aband = g.DisplayLayout.Bands(1)
					aband.ColHeadersVisible = False

					abcolumns = aband.Columns.GetEnumerator
					Do While abcolumns.MoveNext

						abcolumn = abcolumns.Current

						abcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case abcolumn.Key.ToLower
							Case "tx"
								abcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								abcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								abcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								abcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								abcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								abcolumn.Hidden = True
						End Select
					Loop

					aband2 = g.DisplayLayout.Bands(2)
					aband2.ColHeadersVisible = False


					cdcolumn = aband2.Columns.GetEnumerator
					Do While cdcolumn.MoveNext

						cdocolumn = cdcolumn.Current

						cdocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case cdocolumn.Key.ToLower
							Case "tx"
								cdocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								cdocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								cdocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								cdocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								cdocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								cdocolumn.Hidden = True
						End Select
					Loop
					aband2 = g.DisplayLayout.Bands(3)
					aband2.ColHeadersVisible = False


					defcolumn = aband2.Columns.GetEnumerator
					Do While defcolumn.MoveNext

						defocolumn = defcolumn.Current

						defocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case defocolumn.Key.ToLower
							Case "tx"
								defocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								defocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								defocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								defocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								defocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								defocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								defocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								defocolumn.Hidden = True
						End Select
					Loop


					aband2 = g.DisplayLayout.Bands(4)
					aband2.ColHeadersVisible = False


					ghcolumn = aband2.Columns.GetEnumerator
					Do While ghcolumn.MoveNext

						ghocolumn = ghcolumn.Current

						ghocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case ghocolumn.Key.ToLower
							Case "tx"
								ghocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								ghocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								ghocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								ghocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								ghocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								ghocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								ghocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								ghocolumn.Hidden = True
						End Select
					Loop

				ElseIf G_OZST3 > 0 Then

					' Three child levels: bands 1 to 3.
					aband = g.DisplayLayout.Bands(1)
					aband.ColHeadersVisible = False

					abcolumns = aband.Columns.GetEnumerator
					Do While abcolumns.MoveNext

						abcolumn = abcolumns.Current

						abcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case abcolumn.Key.ToLower
							Case "tx"
								abcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								abcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								abcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								abcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								abcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								abcolumn.Hidden = True
						End Select
					Loop

					aband2 = g.DisplayLayout.Bands(2)
					aband2.ColHeadersVisible = False


					cdcolumn = aband2.Columns.GetEnumerator
					Do While cdcolumn.MoveNext

						cdocolumn = cdcolumn.Current

						cdocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case cdocolumn.Key.ToLower
							Case "tx"
								cdocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								cdocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								cdocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								cdocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								cdocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								cdocolumn.Hidden = True
						End Select
					Loop
					aband2 = g.DisplayLayout.Bands(3)
					aband2.ColHeadersVisible = False


					defcolumn = aband2.Columns.GetEnumerator
					Do While defcolumn.MoveNext

						defocolumn = defcolumn.Current

						defocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case defocolumn.Key.ToLower
							Case "tx"
								defocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								defocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								defocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								defocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								defocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								defocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								defocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								defocolumn.Hidden = True
						End Select
					Loop

				ElseIf G_OZST2 > 0 Then

					' Two child levels: bands 1 and 2.
					aband = g.DisplayLayout.Bands(1)
					aband.ColHeadersVisible = False

					abcolumns = aband.Columns.GetEnumerator
					Do While abcolumns.MoveNext

						abcolumn = abcolumns.Current

						abcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case abcolumn.Key.ToLower
							Case "tx"
								abcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								abcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								abcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								abcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								abcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								abcolumn.Hidden = True
						End Select
					Loop

					aband2 = g.DisplayLayout.Bands(2)
					aband2.ColHeadersVisible = False


					cdcolumn = aband2.Columns.GetEnumerator
					Do While cdcolumn.MoveNext

						cdocolumn = cdcolumn.Current

						cdocolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case cdocolumn.Key.ToLower
							Case "tx"
								cdocolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								cdocolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								cdocolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								cdocolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								cdocolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								cdocolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								cdocolumn.Hidden = True
						End Select
					Loop

				ElseIf G_OZST1 > 0 Then

					' One child level: band 1 only.
					aband = g.DisplayLayout.Bands(1)
					aband.ColHeadersVisible = False

					abcolumns = aband.Columns.GetEnumerator
					Do While abcolumns.MoveNext

						abcolumn = abcolumns.Current

						abcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case abcolumn.Key.ToLower
							Case "tx"
								abcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								abcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								abcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								abcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								abcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								abcolumn.Hidden = True
						End Select
					Loop

				Else

					' With every flag at zero, band 1 is still styled, so a tree bound in this
					' mode must still have at least one child band.
					aband = g.DisplayLayout.Bands(1)
					aband.ColHeadersVisible = False

					abcolumns = aband.Columns.GetEnumerator
					Do While abcolumns.MoveNext

						abcolumn = abcolumns.Current

						abcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

						Select Case abcolumn.Key.ToLower
							Case "tx"
								abcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
								abcolumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

								abcolumn.CellAppearance.ForeColor = OZANZ_FARBE_V
								abcolumn.CellAppearance.BackColor = OZANZ_FARBE_H
								abcolumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
								abcolumn.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
							Case Else
								abcolumn.Hidden = True
						End Select
					Loop

				End If

				iBS_SetStatusText("Fertig...")

				Me.Refresh()


			Catch ex As Exception
				' Captures the call stack at the catch site and passes it with the exception to
				' Fehlermeldung. Exit Sub then skips translation, layout loading and OZANZ.Show.
				Dim st As New System.Diagnostics.StackTrace()

				Dim f As New Fehlermeldung(st, ex, False, "")
				Exit Sub
			End Try

		Else

			iBS_SetStatusText("Aufbereiten Positionsanzeige...")

			Me.Refresh()

			' In zebra mode the base colours come only from the iBSuGrid_InitFarben call.
			' Otherwise solid cell and row borders are set here, and each column sets its own
			' colours in the loop below.
			If ZEBRA_EIN Then
				iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
			Else
				OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
				OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
				OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
			End If

			Try


				Dim u As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

				' One level plus a single group, T1, places all columns in one row-layout line.
				' The group header is hidden, so the group itself is invisible.
				u.LevelCount = 1

				' The groups are cleared before adding T1, so a repeated layout initialization
				' does not add a second group with the same key.
				u.Groups.Clear()
				u.GroupHeadersVisible = False
				Dim grp As Infragistics.Win.UltraWinGrid.UltraGridGroup
				grp = u.Groups.Add("T1")

				e.Layout.GroupByBox.Hidden = True

				e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

				' Unlike the tree view, the list shows empty filler rows and numbered row
				' selectors.
				e.Layout.EmptyRowSettings.ShowEmptyRows = True

				e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
				e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
				e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16

				OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
				OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

				' CellSelect lets single cells be selected here, whereas tree mode selects whole
				' rows.
				e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect


				Dim spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
				Dim col As Infragistics.Win.UltraWinGrid.ColumnEnumerator
				col = u.Columns.GetEnumerator
				Do While col.MoveNext
					spalte = col.Current
					spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
					' Every column, hidden ones included, is assigned to group T1. Each visible
					' case also sets Level 0, the only level that exists after LevelCount = 1.
					spalte.Group = u.Groups("T1")
					' Keys are compared in lower case, and only these seven columns stay visible;
					' every other bound column is hidden. Filtering is enabled for DIM_, KURZ and
					' PART and disabled for the numeric and reference columns.
					Select Case spalte.Key.ToLower
						Case "droz"

							spalte.Header.Caption = HITS
							spalte.Width = 70
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
							' Per-column colours are applied only when zebra mode is off, so in
							' zebra mode the iBSuGrid_InitFarben call above stays the only colour
							' source.
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							spalte.Level = 0

						Case "lvm_"
							spalte.Header.Caption = "LV Menge"
							spalte.Width = 70
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							spalte.Level = 0
						Case "dim_"
							spalte.Header.Caption = "ME"
							spalte.Width = 40
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
							spalte.Level = 0
						Case "kurz"
							spalte.Header.Caption = "Kurztext"
							spalte.Width = 170
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
							' KURZ is the only list column that allows multi-line cells; the other
							' visible columns keep the default.
							spalte.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
							spalte.Level = 0
						Case "part"
							spalte.Header.Caption = "Art"
							spalte.Width = 40
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
							spalte.Level = 0
						Case "ep__"
							spalte.Header.Caption = "EP €"
							spalte.Width = 70
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							spalte.Level = 0
						Case "gp__"
							spalte.Header.Caption = "GP €"
							spalte.Width = 70
							spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
							spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
							spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
							If Not ZEBRA_EIN Then
								spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
								spalte.CellAppearance.BackColor = OZANZ_FARBE_H
							End If
							spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
							spalte.Level = 0

						Case Else
							spalte.Hidden = True
					End Select

				Loop

				' Fixes the display order from left to right as DROZ, LVM_, DIM_, KURZ, PART,
				' EP__, GP__ (positions 0 to 6), whatever order the data source delivers. A
				' missing key throws, and the Catch below leaves the handler.
				Dim index As Integer = 0

				e.Layout.Bands(0).Columns.Item("DROZ").Header.VisiblePosition = index
				index = index + 1
				e.Layout.Bands(0).Columns.Item("LVM_").Header.VisiblePosition = index
				index = index + 1
				e.Layout.Bands(0).Columns.Item("DIM_").Header.VisiblePosition = index
				index = index + 1
				e.Layout.Bands(0).Columns.Item("KURZ").Header.VisiblePosition = index
				index = index + 1
				e.Layout.Bands(0).Columns.Item("PART").Header.VisiblePosition = index
				index = index + 1
				e.Layout.Bands(0).Columns.Item("EP__").Header.VisiblePosition = index
				index = index + 1
				e.Layout.Bands(0).Columns.Item("GP__").Header.VisiblePosition = index
				index = index + 1

			Catch ex As Exception
				Dim st As New System.Diagnostics.StackTrace()

				Dim f As New Fehlermeldung(st, ex, False, "")
				Exit Sub
			End Try

			' In zebra mode, the active row in every band gets the AKT_ZEILE colour pair. A
			' tscb_POLI choice other than Standard later replaces it.
			If BAR_GLOBAL.ZEBRA_EIN Then

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							abd.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
							abd.ActiveRowAppearance.BackColor = AKT_ZEILE_H

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try

			End If


			' Tints each top-level row by the text in PART. The column keys used here must exist,
			' because this loop runs outside any Try block. IndexOf is case-sensitive and returns
			' -1 when the text is absent, so ">= 0" means the marker occurs anywhere in the value.
			For Each aRow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
				If iBSStr(aRow.Cells("PART").Value).IndexOf("[NEP]") >= 0 Or iBSStr(aRow.Cells("PART").Value).IndexOf("(NEP)") >= 0 Then
					aRow.Cells("DROZ").Appearance.BackColor = Color.LightPink
					aRow.Cells("LVM_").Appearance.BackColor = Color.LightPink
					aRow.Cells("DIM_").Appearance.BackColor = Color.LightPink
					aRow.Cells("KURZ").Appearance.BackColor = Color.LightPink
					aRow.Cells("PART").Appearance.BackColor = Color.LightPink
					aRow.Cells("EP__").Appearance.BackColor = Color.LightPink
					aRow.Cells("GP__").Appearance.BackColor = Color.LightPink
				End If

				' This check runs after the NEP check. If PART contains both "(NEP)" and "(Text)",
				' the light goldenrod colour overwrites the pink.
				If iBSStr(aRow.Cells("PART").Value).IndexOf("(Text)") >= 0 Then
					aRow.Cells("DROZ").Appearance.BackColor = Color.LightGoldenrodYellow
					aRow.Cells("LVM_").Appearance.BackColor = Color.LightGoldenrodYellow
					aRow.Cells("DIM_").Appearance.BackColor = Color.LightGoldenrodYellow
					aRow.Cells("KURZ").Appearance.BackColor = Color.LightGoldenrodYellow
					aRow.Cells("PART").Appearance.BackColor = Color.LightGoldenrodYellow
					aRow.Cells("EP__").Appearance.BackColor = Color.LightGoldenrodYellow
					aRow.Cells("GP__").Appearance.BackColor = Color.LightGoldenrodYellow
				End If


			Next

			' The summary row is pinned above the rows, without a caption and without a gap after
			' it.
			e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.TopFixed

			e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False

			e.Layout.Override.SummaryFooterSpacingAfter = 0

			e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
			e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

			Dim UltraSummary As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

			' The GP__ sum is added only when band 0 has no summaries yet, so re-initializing the
			' layout never stacks a second total. The existing first summary is taken otherwise.
			If e.Layout.Bands(0).Summaries.Count = 0 Then
				UltraSummary = e.Layout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GP__"))
				' The group separator and decimal mark follow the current culture. For example, a
				' sum of 1234.5 shows as "1,234.50" under en-US and as "1.234,50" under de-DE.
				UltraSummary.DisplayFormat = "{0:###,###,##0.00}"
				UltraSummary.Appearance.TextHAlign = HAlign.Center
				UltraSummary.Appearance.TextVAlign = VAlign.Middle

				UltraSummary.Tag = "Summe"

				UltraSummary.Appearance.BackColor = Color.LightYellow
				UltraSummary.Appearance.BorderColor = FARBE_WIF_V
				UltraSummary.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

			Else

				UltraSummary = e.Layout.Bands(0).Summaries.Item(0)

			End If

		End If

		' Runs in both modes and sets the active-row colours on every band, replacing any set
		' earlier. "Standard", and any text not listed here, leaves the current colours unchanged.
		Select Case tscb_POLI.Text


			Case "Standard"

			Case "Gelb"

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							' Each colour case differs only in the back colour; the fore colour is
							' always black.
							abd.ActiveRowAppearance.ForeColor = Color.Black
							abd.ActiveRowAppearance.BackColor = Color.Yellow

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try


			Case "Grün"

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							abd.ActiveRowAppearance.ForeColor = Color.Black
							abd.ActiveRowAppearance.BackColor = Color.LightGreen

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try


			Case "Rot"

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							abd.ActiveRowAppearance.ForeColor = Color.Black
							abd.ActiveRowAppearance.BackColor = Color.Red

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try


			Case "Blau"

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							abd.ActiveRowAppearance.ForeColor = Color.Black
							abd.ActiveRowAppearance.BackColor = Color.LightBlue

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try


			Case "Dunkelrot"

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							abd.ActiveRowAppearance.ForeColor = Color.Black
							abd.ActiveRowAppearance.BackColor = Color.Firebrick

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try


			Case "Beige"

				Try
					Dim abd As Infragistics.Win.UltraWinGrid.UltraGridOverride

					For Each wBand As UltraGridBand In OZANZ.DisplayLayout.Bands
						With wBand.Override

							abd = wBand.Override

							abd.ActiveRowAppearance.ForeColor = Color.Black
							abd.ActiveRowAppearance.BackColor = Color.PeachPuff

						End With
					Next

				Catch ex As Exception
					Dim st As New System.Diagnostics.StackTrace()

					Dim F As New Fehlermeldung(st, ex, False, "")
					Exit Sub
				End Try

		End Select

		' Translation and layout loading come after all the defaults above, so nothing set earlier
		' in this handler overwrites what they apply.
		iBSTranslateGrid(OZANZ)

		If OZANZ.iBSLayoutVerwalten Then
			OZANZ.iBSLayoutLaden()
		End If


		' OZANZ.Show is reached only when no Catch block has ended the handler early.
		OZANZ.Show()

	End Sub
End Class
