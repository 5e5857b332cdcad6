' Sets up the RLANZ grid's layout when its InitializeLayout event fires, in one of two modes
' chosen by the form-level flag rltre. With rltre set, the grid is shown as a tree. Band 0 and
' each child band down to the depth given by the REF_OZST1 to REF_OZST5 fields show only their
' "tx" column, with column headers hidden. Otherwise the grid is a flat position list that shows
' only the DROZ and KURZ columns inside one group. Both paths use the colour fields OZANZ_FARBE_V,
' OZANZ_FARBE_H and HeaderFarbe, and both end by translating and showing the grid unless an
' exception was reported first.
Imports iBSData.iBSBasicDataODBC.DataTools
Imports iBSData.iBSBasicDataODBC

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports VBGeneral.VBGeneral
Imports iBSSupportLib.iBSTranslateLib.iBSTranslateLib

Partial Public Class KABTK215
Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Runs after the grid has built its bands from the data source. In tree mode each Bands(n)
	''' index is read directly, so if the data has fewer child bands than the chosen level needs,
	''' the indexer throws and the Catch below reports it.
	''' </summary>
	Private Sub RLANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles RLANZ.InitializeLayout
		If rltre Then 'Baumstruktur
			iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
			Try
				Dim DGR As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
				' DirectCast throws if the sender is not an iBSuGrid, and that exception also ends
				' up in the Catch.
				DGR = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)
				Dim B As UltraGridBand = DGR.DisplayLayout.Bands(0)
				B.ColHeadersVisible = False
				B.Layout.Appearance.ForeColor = OZANZ_FARBE_V
				B.Layout.Appearance.BackColor = OZANZ_FARBE_H

				e.Layout.EmptyRowSettings.ShowEmptyRows = False
				e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
				e.Layout.UseFixedHeaders = False
				e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

				e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True

				e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

				' These border colours are assigned again further down with OZANZ_FARBE_H, and the
				' later assignment is the one the grid keeps.
				e.Layout.Override.CellAppearance.BorderColor = Color.Silver
				e.Layout.Override.RowAppearance.BorderColor = Color.Silver

				e.Layout.Override.AllowAddNew = AllowAddNew.No
				e.Layout.Override.AllowDelete = DefaultableBoolean.False

				e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
				e.Layout.Override.CellClickAction = CellClickAction.CellSelect

				e.Layout.Override.RowSelectors = DefaultableBoolean.True
				e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

				e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
				' HeaderStyle is set again to Standard a few lines below, which is the value that
				' remains.
				e.Layout.Override.HeaderStyle = HeaderStyle.XPThemed
				e.Layout.Override.SelectTypeCell = SelectType.Single
				e.Layout.Override.SelectTypeCol = SelectType.None
				e.Layout.Override.SelectTypeRow = SelectType.Extended

				e.Layout.Override.HeaderStyle = HeaderStyle.Standard

				e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Always

				e.Layout.GroupByBox.Hidden = True

				' Transparent is replaced at once by OZANZ_FARBE_H, so only the second value takes
				' effect.
				e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
				e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
				e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
				' Etched is overwritten by Dotted on the next assignment.
				e.Layout.BorderStyle = UIElementBorderStyle.Etched

				e.Layout.BorderStyle = UIElementBorderStyle.Dotted

				' Capping the selection at one row limits the Extended row selection set above to
				' a single row at a time.
				e.Layout.Override.MaxSelectedRows = 1
				e.Layout.Override.RowLayoutCellNavigationVertical = 1

				' These two lines go through Me.RLANZ rather than the sender, so they always
				' change RLANZ, whichever grid raised the event.
				Me.RLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
				Me.RLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

				' Every column in band 0 is made editable, but only "tx" stays visible. The key is
				' compared in lower case, so "TX" or "Tx" also match.
				For Each C As UltraGridColumn In B.Columns
					C.CellActivation = Activation.AllowEdit
					Select Case C.Key.ToLower
						Case "tx"
							C.Header.Caption = ""
							C.CellAppearance.TextHAlign = HAlign.Left
							C.Header.Appearance.TextHAlign = HAlign.Left
							C.Header.Appearance.BackColor = HeaderFarbe
							C.CellAppearance.ForeColor = OZANZ_FARBE_V
							C.CellAppearance.BackColor = OZANZ_FARBE_H
							C.AllowRowFiltering = DefaultableBoolean.False
						Case Else
							C.Hidden = True
					End Select
				Next
				' The levels are checked from the deepest (5) to the shallowest, and the first
				' field above zero decides how many child bands get styled. Example: REF_OZST5 = 0
				' and REF_OZST4 = 2 means bands 1 to 4 are styled. If only REF_OZST3 is above
				' zero, bands 1 to 3 are styled.
				If REF_OZST5 > 0 Then
					' At level 5 no child band is styled. Instead a message is built in ASKText as
					' keyed items, with text only in T0, B0 and BI. ASK() is then called with
					' DollarStatus set to 0, and afterwards execution still goes on to the
					' translation and Show at the end.
					ASKText = ""
					PutItemID(ASKText, "T0", "Stufenhierarchie 5 wird noch nicht unterstützt. Wenden Sie sich bitte an Ihren Softwareberater.")
					PutItemID(ASKText, "T1", "")
					PutItemID(ASKText, "T2", "")
					PutItemID(ASKText, "T3", "")
					PutItemID(ASKText, "T4", "")
					PutItemID(ASKText, "T5", "")
					PutItemID(ASKText, "B0", "OK")
					PutItemID(ASKText, "B1", "")
					PutItemID(ASKText, "B2", "")
					PutItemID(ASKText, "B3", "")
					PutItemID(ASKText, "B4", "")
					PutItemID(ASKText, "B5", "")
					PutItemID(ASKText, "BI", "I")
					DollarStatus = 0
					ASK()
				Else
					If REF_OZST4 > 0 Then
						' Level 4 styles bands 1 to 4 the same way as band 0's "tx" column. These
						' bands leave the header caption unchanged, but their column headers are
						' hidden anyway.
						Dim BB As UltraGridBand = DGR.DisplayLayout.Bands(1)
						BB.ColHeadersVisible = False
						For Each C As UltraGridColumn In BB.Columns
							C.CellActivation = Activation.AllowEdit
							Select Case C.Key.ToLower
								Case "tx"
									C.CellAppearance.TextHAlign = HAlign.Left
									C.Header.Appearance.TextHAlign = HAlign.Left
									C.Header.Appearance.BackColor = HeaderFarbe
									C.CellAppearance.ForeColor = OZANZ_FARBE_V
									C.CellAppearance.BackColor = OZANZ_FARBE_H
									C.AllowRowFiltering = DefaultableBoolean.False
								Case Else
									C.Hidden = True
							End Select
						Next
						Dim BB1 As UltraGridBand = DGR.DisplayLayout.Bands(2)
						BB1.ColHeadersVisible = False
						For Each C As UltraGridColumn In BB1.Columns
							C.CellActivation = Activation.AllowEdit
							Select Case C.Key.ToLower
								Case "tx"
									C.CellAppearance.TextHAlign = HAlign.Left
									C.Header.Appearance.TextHAlign = HAlign.Left
									C.Header.Appearance.BackColor = HeaderFarbe
									C.CellAppearance.ForeColor = OZANZ_FARBE_V
									C.CellAppearance.BackColor = OZANZ_FARBE_H
									C.AllowRowFiltering = DefaultableBoolean.False
								Case Else
									C.Hidden = True
							End Select
						Next
						Dim BB2 As UltraGridBand = DGR.DisplayLayout.Bands(3)
						BB2.ColHeadersVisible = False
						For Each C As UltraGridColumn In BB2.Columns
							C.CellActivation = Activation.AllowEdit
							Select Case C.Key.ToLower
								Case "tx"
									C.CellAppearance.TextHAlign = HAlign.Left
									C.Header.Appearance.TextHAlign = HAlign.Left
									C.Header.Appearance.BackColor = HeaderFarbe
									C.CellAppearance.ForeColor = OZANZ_FARBE_V
									C.CellAppearance.BackColor = OZANZ_FARBE_H
									C.AllowRowFiltering = DefaultableBoolean.False
								Case Else
									C.Hidden = True
							End Select
						Next
						Dim BB3 As UltraGridBand = DGR.DisplayLayout.Bands(4)
						BB3.ColHeadersVisible = False
						For Each C As UltraGridColumn In BB3.Columns
							C.CellActivation = Activation.AllowEdit
							Select Case C.Key.ToLower
								Case "tx"
									C.CellAppearance.TextHAlign = HAlign.Left
									C.Header.Appearance.TextHAlign = HAlign.Left
									C.Header.Appearance.BackColor = HeaderFarbe
									C.CellAppearance.ForeColor = OZANZ_FARBE_V
									C.CellAppearance.BackColor = OZANZ_FARBE_H
									C.AllowRowFiltering = DefaultableBoolean.False
								Case Else
									C.Hidden = True
							End Select
						Next

					Else
						If REF_OZST3 > 0 Then
							' Level 3 styles bands 1 to 3.
							Dim BB As UltraGridBand = DGR.DisplayLayout.Bands(1)
							BB.ColHeadersVisible = False
							For Each C As UltraGridColumn In BB.Columns
								C.CellActivation = Activation.AllowEdit
								Select Case C.Key.ToLower
									Case "tx"
										C.CellAppearance.TextHAlign = HAlign.Left
										C.Header.Appearance.TextHAlign = HAlign.Left
										C.Header.Appearance.BackColor = HeaderFarbe
										C.CellAppearance.ForeColor = OZANZ_FARBE_V
										C.CellAppearance.BackColor = OZANZ_FARBE_H
										C.AllowRowFiltering = DefaultableBoolean.False
									Case Else
										C.Hidden = True
								End Select
							Next
							Dim BB1 As UltraGridBand = DGR.DisplayLayout.Bands(2)
							BB1.ColHeadersVisible = False
							For Each C As UltraGridColumn In BB1.Columns
								C.CellActivation = Activation.AllowEdit
								Select Case C.Key.ToLower
									Case "tx"
										C.CellAppearance.TextHAlign = HAlign.Left
										C.Header.Appearance.TextHAlign = HAlign.Left
										C.Header.Appearance.BackColor = HeaderFarbe
										C.CellAppearance.ForeColor = OZANZ_FARBE_V
										C.CellAppearance.BackColor = OZANZ_FARBE_H
										C.AllowRowFiltering = DefaultableBoolean.False
									Case Else
										C.Hidden = True
								End Select
							Next
							Dim BB2 As UltraGridBand = DGR.DisplayLayout.Bands(3)
							BB2.ColHeadersVisible = False
							For Each C As UltraGridColumn In BB2.Columns
								C.CellActivation = Activation.AllowEdit
								Select Case C.Key.ToLower
									Case "tx"
										C.CellAppearance.TextHAlign = HAlign.Left
										C.Header.Appearance.TextHAlign = HAlign.Left
										C.Header.Appearance.BackColor = HeaderFarbe
										C.CellAppearance.ForeColor = OZANZ_FARBE_V
										C.CellAppearance.BackColor = OZANZ_FARBE_H
										C.AllowRowFiltering = DefaultableBoolean.False
									Case Else
										C.Hidden = True
								End Select
							Next

						Else
							If REF_OZST2 > 0 Then
								' Level 2 styles bands 1 and 2.
								Dim BB As UltraGridBand = DGR.DisplayLayout.Bands(1)
								BB.ColHeadersVisible = False
								For Each C As UltraGridColumn In BB.Columns
									C.CellActivation = Activation.AllowEdit
									Select Case C.Key.ToLower
										Case "tx"
											C.CellAppearance.TextHAlign = HAlign.Left
											C.Header.Appearance.TextHAlign = HAlign.Left
											C.Header.Appearance.BackColor = HeaderFarbe
											C.CellAppearance.ForeColor = OZANZ_FARBE_V
											C.CellAppearance.BackColor = OZANZ_FARBE_H
											C.AllowRowFiltering = DefaultableBoolean.False
										Case Else
											C.Hidden = True
									End Select
								Next
								Dim BB1 As UltraGridBand = DGR.DisplayLayout.Bands(2)
								BB1.ColHeadersVisible = False
								For Each C As UltraGridColumn In BB1.Columns
									C.CellActivation = Activation.AllowEdit
									Select Case C.Key.ToLower
										Case "tx"
											C.CellAppearance.TextHAlign = HAlign.Left
											C.Header.Appearance.TextHAlign = HAlign.Left
											C.Header.Appearance.BackColor = HeaderFarbe
											C.CellAppearance.ForeColor = OZANZ_FARBE_V
											C.CellAppearance.BackColor = OZANZ_FARBE_H
											C.AllowRowFiltering = DefaultableBoolean.False
										Case Else
											C.Hidden = True
									End Select
								Next
							Else
								If REF_OZST1 > 0 Then
									' Level 1 styles only band 1.
									Dim BB As UltraGridBand = DGR.DisplayLayout.Bands(1)
									BB.ColHeadersVisible = False
									For Each C As UltraGridColumn In BB.Columns
										C.CellActivation = Activation.AllowEdit
										Select Case C.Key.ToLower
											Case "tx"
												C.CellAppearance.TextHAlign = HAlign.Left
												C.Header.Appearance.TextHAlign = HAlign.Left
												C.Header.Appearance.BackColor = HeaderFarbe
												C.CellAppearance.ForeColor = OZANZ_FARBE_V
												C.CellAppearance.BackColor = OZANZ_FARBE_H
												C.AllowRowFiltering = DefaultableBoolean.False
											Case Else
												C.Hidden = True
										End Select
									Next
								Else
									' When every REF_OZST field is zero or below, band 1 is still
									' styled exactly as in the level-1 case. The data source
									' therefore still has to provide a first child band, or
									' Bands(1) throws into the Catch.
									Dim BB As UltraGridBand = DGR.DisplayLayout.Bands(1)
									BB.ColHeadersVisible = False
									For Each C As UltraGridColumn In BB.Columns
										C.CellActivation = Activation.AllowEdit
										Select Case C.Key.ToLower
											Case "tx"
												C.CellAppearance.TextHAlign = HAlign.Left
												C.Header.Appearance.TextHAlign = HAlign.Left
												C.Header.Appearance.BackColor = HeaderFarbe
												C.CellAppearance.ForeColor = OZANZ_FARBE_V
												C.CellAppearance.BackColor = OZANZ_FARBE_H
												C.AllowRowFiltering = DefaultableBoolean.False
											Case Else
												C.Hidden = True
										End Select
									Next
								End If
							End If
						End If
					End If
				End If

			Catch ex As Exception
				' The error is reported through GL.Fehlermeldung together with the current stack
				' trace. Exit Sub then skips the translation and RLANZ.Show() at the end of the
				' method for this event.
				Dim TRACE As New StackTrace
				Dim RET As New GL.Fehlermeldung(TRACE, ex)
				Exit Sub
			Finally
			End Try
		Else 'Positionsanzeige
			iBS_SetStatusText("Aufbereiten Positionsanzeige...")
			' Refresh repaints the form so the new status text becomes visible before the layout
			' work starts.
			Refresh()
			Try
				' Band 0 gets one level and a single hidden group named "T1". Clearing the groups
				' first keeps a repeated InitializeLayout from adding a second "T1". The group has
				' to exist before the loop below assigns columns to it.
				With e.Layout.Bands(0)
					.LevelCount = 1
					.Groups.Clear()
					.GroupHeadersVisible = False
					.Groups.Add("T1")
				End With

				e.Layout.GroupByBox.Hidden = True
				' With no auto-fit, the fixed widths given to DROZ and KURZ below are kept as set.
				e.Layout.AutoFitStyle = AutoFitStyle.None

				' Unlike the tree mode, empty rows are drawn below the data here.
				e.Layout.EmptyRowSettings.ShowEmptyRows = True

				Dim I As Integer
				' Every column is made editable and placed in group T1. Only droz and kurz stay
				' visible, at widths of 70 and 190, both left-aligned on level 0.
				For Each C As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
					C.CellActivation = Activation.AllowEdit
					C.Group = e.Layout.Bands(0).Groups("T1")

					Select Case C.Key.ToLower
						Case "droz"
							C.Header.Caption = "Position"
							C.Width = 70
							C.Header.Appearance.TextHAlign = HAlign.Left
							C.Header.Appearance.BackColor = HeaderFarbe
							C.CellAppearance.TextHAlign = HAlign.Left
							C.CellAppearance.ForeColor = OZANZ_FARBE_V
							C.CellAppearance.BackColor = OZANZ_FARBE_H
							C.AllowRowFiltering = DefaultableBoolean.False
							C.Level = 0
						Case "kurz"
							C.Header.Caption = "Kurztext"
							C.Width = 190
							C.Header.Appearance.TextHAlign = HAlign.Left
							C.Header.Appearance.BackColor = HeaderFarbe
							C.CellAppearance.TextHAlign = HAlign.Left
							C.CellAppearance.ForeColor = OZANZ_FARBE_V
							C.CellAppearance.BackColor = OZANZ_FARBE_H
							C.AllowRowFiltering = DefaultableBoolean.False
							C.Level = 0
						Case Else
							C.Hidden = True
					End Select
				Next
				' Visible positions are handed out in sequence from I, so DROZ gets 0 and KURZ
				' gets 1. Both columns are looked up by key, and if either is missing the lookup
				' throws into the Catch.
				I = 0
				e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = I : I += 1
				e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = I : I += 1

			Catch ex As Exception
				Dim TRACE As New StackTrace
				Dim RET As New GL.Fehlermeldung(TRACE, ex)
				Exit Sub
			Finally
			End Try
		End If

		' Both modes reach this point after a layout without errors. The grid's texts are
		' translated first and the grid is shown last, so it appears with its final captions.
		GL.iBSTranslate.iBSTranslateGrid(RLANZ)
		RLANZ.Show()
	End Sub
End Class
