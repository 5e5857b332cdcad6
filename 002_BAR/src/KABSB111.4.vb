' Sets up and runs a form that lists the KASAZA rows of the current firm in the grid ABANZ and
' copies a clicked row into one of ten number/text field pairs. L_START drives start-up: it opens
' both ODBC connections, sets the grid's layout properties, loads the grid through L_HOLE_AB, and
' prepares empty KABPRO and KABPRZ tables with generated insert, update and delete commands. The
' grid's event handlers share the state AKT_ZEILE, StartMerker and dtKASAZA. The key overrides
' send F7, Escape and F8 to their buttons.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.iBSTranslate
Partial Class KABSB111
	Inherits iBSForm


	''' <summary>
	''' Reloads dtKASAZA with the current firm's rows ordered by NUMMER and binds it to ABANZ, or
	''' hides the grid and closes the splitter when there are no rows or the query fails.
	''' </summary>
	Private Sub L_HOLE_AB()


		' Unbinding first means that on an empty result or an error the grid is left with no data
		' source rather than the old table.
		ABANZ.DataSource = Nothing

		Dim cmdDB As New Odbc.OdbcCommand

		Try
			cmdDB.Parameters.Clear()
			cmdDB.Connection = cnnPGMKAIBS
			cmdDB.CommandText = "SELECT * FROM KASAZA " &
								"WHERE FIRMA = ? " &
								"ORDER BY NUMMER"
			' ODBC binds "?" placeholders by position, so the order of Add calls must match the
			' order of placeholders; the name is only a label.
			cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA

			cmdDB.CommandType = CommandType.Text

			daKASAZA.SelectCommand = cmdDB

			' A fresh table on each call keeps Fill from appending to rows of an earlier load.
			dtKASAZA = New DataTable
			daKASAZA.Fill(dtKASAZA)

			' Exit Sub skips the Show and the binding below, so the grid stays hidden and unbound.
			If dtKASAZA.Rows.Count = 0 Then
				ABANZ.Hide()
				SPLITTER_VER.SplitterDistance = 0
				Exit Sub
			End If

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			anz_kasaza = 0
			ABANZ.Hide()
			SPLITTER_VER.SplitterDistance = 0
			Exit Sub
		Finally
			cmdDB.Dispose()
		End Try

		' anz_kasaza is set after a successful load. An empty table leaves the previous count,
		' and an error resets it to 0.
		anz_kasaza = dtKASAZA.Rows.Count

		ABANZ.Show()

		ABANZ.DataSource = dtKASAZA

	End Sub

	''' <summary>
	''' Turns navigation keys into grid actions and marks them handled; nothing happens while
	''' StartMerker is True. Left and Right move in tab order, so they can continue into the next or
	''' previous row. Enter is listed but not handled.
	''' </summary>
	Private Sub ABANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles ABANZ.KeyDown

		If StartMerker Then Exit Sub
		Select Case e.KeyValue
			Case 38 '"UP"
				ABANZ.PerformAction(UltraGridAction.AboveCell)
				e.Handled = True
			Case 40 '"DOWN"
				ABANZ.PerformAction(UltraGridAction.BelowCell)
				e.Handled = True
			Case 39 '"RIGHT"
				ABANZ.PerformAction(UltraGridAction.NextCellByTab)
				e.Handled = True
			Case 37 '"LEFT"
				ABANZ.PerformAction(UltraGridAction.PrevCellByTab)
				e.Handled = True
			Case 34 ' "PAGE DOWN"
				ABANZ.PerformAction(UltraGridAction.PageDownCell)
				e.Handled = True
			Case 33 ' "PAGE Up"
				ABANZ.PerformAction(UltraGridAction.PageUpCell)
				e.Handled = True
			Case 36 ' "Pos 1"
				ABANZ.PerformAction(UltraGridAction.FirstCellInRow)
				e.Handled = True
			Case 35 ' "End"
				ABANZ.PerformAction(UltraGridAction.LastCellInRow)
				e.Handled = True
			Case 13 '"Enter"
		End Select

	End Sub

	''' <summary>
	''' A double-click moves to the next cell in tab order, as the Right key does.
	''' </summary>
	Private Sub ABANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ABANZ.MouseDoubleClick
		ABANZ.PerformAction(UltraGridAction.NextCellByTab)
	End Sub

	''' <summary>
	''' AKT_ZEILE selects the target pair. For example, "3" writes NUMMER through iBSInt into AA_03
	''' and the trimmed BEZ into NL_BEZ03. Any value other than "1" to "10" shows a message with a
	''' single OK button.
	''' </summary>
	Private Sub ABANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles ABANZ.MouseClick

		If ABANZ.ActiveRow Is Nothing Then Exit Sub

		If AKT_ZEILE = "1" Then
			AA_01.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ01.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "2" Then
			AA_02.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ02.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "3" Then
			AA_03.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ03.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "4" Then
			AA_04.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ04.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "5" Then
			AA_05.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ05.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "6" Then
			AA_06.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ06.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "7" Then
			AA_07.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ07.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "8" Then
			AA_08.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ08.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "9" Then
			AA_09.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ09.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		ElseIf AKT_ZEILE = "10" Then
			AA_10.Value = iBSInt(ABANZ.ActiveRow.Cells("NUMMER").Value)
			NL_BEZ10.Value = iBSStr(ABANZ.ActiveRow.Cells("BEZ").Value).Trim
		Else
			' ASKText is assembled as keyed items: T0 is the message, B0 the only button caption,
			' and the other text and button slots are blank; DollarStatus is reset before ASK
			' runs.
			ASKText = ""
			PutItemID(ASKText, "T0", "Aktivieren Sie eine der max. 10 möglichen Abzugsartenfelder um die Abzugsart dorthin zu übertragen!")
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
		End If

		' After every click, including the message case, the row is deactivated, so no row stays
		' active.
		ABANZ.ActiveRow.Activated = False


	End Sub

	''' <summary>
	''' Sets up ABANZ as a read-only pick list with one group and one level, where only BEZ is
	''' visible and at most one row can be selected. An error in either Try block is reported and
	''' ends the method, so the saved layout and the translation are then skipped.
	''' </summary>
	Private Sub ABANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ABANZ.InitializeLayout

		Dim AnzBand As UltraGridBand

		If ZEBRA_EIN Then
			iBSuGrid_InitFarben(ABANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
		Else
			ABANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
			ABANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
			ABANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
		End If

		Try

			AnzBand = e.Layout.Bands(0)

			AnzBand.LevelCount = 1
			AnzBand.Groups.Clear()
			AnzBand.GroupHeadersVisible = False
			AnzBand.Groups.Add("T1")

			e.Layout.GroupByBox.Hidden = True

			e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

			e.Layout.EmptyRowSettings.ShowEmptyRows = True

			e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
			e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
			e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
			e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
			e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
			e.Layout.Override.MaxSelectedRows = 1

			e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.HiddenEnabled

			ABANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
			ABANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

			' ActivateOnly lets a cell become active for clicks and navigation but not be edited.
			For Each ColAnzBand As UltraGridColumn In AnzBand.Columns

				ColAnzBand.CellActivation = Activation.ActivateOnly
				ColAnzBand.Group = AnzBand.Groups("T1")

				' Comparing the lowercased key lets the column "BEZ" match "bez"; every other
				' column is hidden and kept out of the column chooser.
				Select Case ColAnzBand.Key.ToLower

					Case "bez"
						ColAnzBand.Header.Caption = "Abzugsart"
						ColAnzBand.Width = 200
						ColAnzBand.Header.Appearance.TextHAlign = HAlign.Left
						ColAnzBand.Header.Appearance.BackColor = HeaderFarbe
						ColAnzBand.Header.ToolTipText = "Anklicken, um den Text zu übertragen"
						ColAnzBand.CellAppearance.TextHAlign = HAlign.Left

						If ZEBRA_EIN = False Then
							ColAnzBand.CellAppearance.ForeColor = OZANZ_FARBE_V
							ColAnzBand.CellAppearance.BackColor = OZANZ_FARBE_H
						End If

						ColAnzBand.AllowRowFiltering = DefaultableBoolean.False

						ColAnzBand.Level = 0

					Case Else
						ColAnzBand.Hidden = True
						ColAnzBand.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

				End Select

			Next

			Dim ix As Integer = 0
			' Columns("BEZ") throws if the query returned no such column; the Catch below reports
			' it.
			e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ix
			ix += 1

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			Exit Sub
		End Try

		' Active-row colours are set on every band, and only in zebra mode.
		If ZEBRA_EIN Then

			Try
				For Each VAB As Infragistics.Win.UltraWinGrid.UltraGridBand In ABANZ.DisplayLayout.Bands
					With VAB.Override
						.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
						.ActiveRowAppearance.BackColor = AKT_ZEILE_H
					End With
				Next
			Catch ex As Exception
				Dim ST As New StackTrace
				Dim FM As New Fehlermeldung(ST, ex)
				Exit Sub
			End Try

		End If

		' The saved layout is loaded after the defaults above, so its settings take precedence
		' over them.
		If ABANZ.iBSLayoutVerwalten = True Then ABANZ.iBSLayoutLaden()

		iBSTranslateGrid(ABANZ)

	End Sub

	''' <summary>
	''' Runs the start-up sequence: initialisation, fonts, StartMerker, connections, grid settings,
	''' data loads, adapters, tooltips and finally L_ANZ. Any failure reports the error and stops
	''' the sequence at that point.
	''' </summary>
	Private Sub L_START()

		START_INI()

		L_SCHRIST()

		PALAB(Me)

		StartMerker = True

		Try
			cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
			cnnPGMDBIBS.Open()

			cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
			cnnPGMKAIBS.Open()

		Catch ex As Exception
			' A failed open sets the status, reports the error and stops the start-up.
			DollarStatus = -999
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			Exit Sub
		End Try

		' These grid properties are set before L_HOLE_AB binds data, because binding raises
		' InitializeLayout, which reads iBSLayoutVerwalten.
		ABANZ.iBSFirma = AppVar.FIRMA
		ABANZ.iBSProgramm = Name
		ABANZ.iBSBenutzer = AppVar.BENUTZER
		ABANZ.iBSLayoutName = "STANDARD"
		ABANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
		ABANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

		ABANZ.Hide()

		Text = Me_Text

		AutoScroll = True

		iBS_SetStatusTextWidth(9999)

		iBS_StatusStrip.ForeColor = STATUS_FARBE_V
		iBS_StatusStrip.BackColor = STATUS_FARBE_H

		AutoScaleMode = AutoScaleMode.Dpi

		L_HOLE_VG()
		' L_HOLE_AB needs cnnPGMKAIBS, which is opened above.
		L_HOLE_AB()

		Dim cmdDB As New Odbc.OdbcCommand

		cmdDB.Parameters.Clear()

		Try

			cmdDB.Connection = cnnPGMKAIBS
			' With FIRMA = -1, dtKABPRO gets the table's columns, and rows only if some record has
			' FIRMA -1.
			cmdDB.CommandText = "SELECT * " &
								"FROM KABPRO " &
								"WHERE FIRMA = -1"
			cmdDB.CommandType = CommandType.Text
			daKABPRO.SelectCommand = cmdDB

			dtKABPRO = New DataTable
			daKABPRO.Fill(dtKABPRO)

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			Exit Sub
		Finally

		End Try

		Try
			' The builder derives the insert, update and delete commands from the select; passing
			' True names parameters after columns. Generating update and delete requires key
			' information from the select and otherwise throws, which is caught here.
			cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)

			daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
			daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
			daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			Exit Sub
		Finally

		End Try

		' .............................................................

		Dim mdDB As New Odbc.OdbcCommand

		mdDB.Parameters.Clear()

		Try
			mdDB.Connection = cnnPGMKAIBS
			' Prepares KABPRZ the same way as KABPRO: the FIRMA = -1 filter, then commands from a
			' command builder.
			mdDB.CommandText = "SELECT * " &
							   "FROM KABPRZ " &
							   "WHERE FIRMA = -1"
			mdDB.CommandType = CommandType.Text
			daKABPRZ.SelectCommand = mdDB

			dtKABPRZ = New DataTable
			daKABPRZ.Fill(dtKABPRZ)

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			Exit Sub
		Finally

		End Try

		Try
			cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
			daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
			daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
			daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex)
			Exit Sub
		Finally

		End Try

		UTOOLTIP.Enabled = TOOLTIP_EIN
		UTOOLTIP.InitialDelay = TT_DELAY

		' If TOOLTIP_EIN is False, tooltips are off and the menu check is cleared. If it is True,
		' tooltips stay on only while tsm_TT is checked.
		If TOOLTIP_EIN = False Then
			tsm_TT.Checked = False
			UTOOLTIP.Enabled = False
		ElseIf TOOLTIP_EIN = True Then
			If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
		End If

		L_ANZ()

	End Sub

	''' <summary>
	''' Sets a bold font when SCHRIST is "Bold" or tsm_SCHRIST is checked, and a regular font only
	''' when SCHRIST is "Regular" and the menu is unchecked; otherwise fonts are left alone. Only
	''' the form's direct child controls are changed.
	''' </summary>
	Private Sub L_SCHRIST()

		If SCHRIST = "Bold" Then
			For Each ctl As Control In Me.Controls
				ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
			Next

		ElseIf tsm_SCHRIST.Checked = True Then
			For Each ctl As Control In Me.Controls
				ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
			Next
		ElseIf SCHRIST = "Regular" Then
			For Each ctl As Control In Me.Controls
				ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
			Next
		End If



	End Sub

	''' <summary>
	''' F7 and Escape both click F7, and F8 clicks F8. Focusing the button first takes focus off the
	''' current control before the click runs. Returning True consumes the key; Ctrl+F, End and all
	''' other keys go to the base handling.
	''' </summary>
	Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
		If keyData = Keys.F + Keys.Control Then
		ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
			F7.Focus()
			F7.PerformClick()
			Return True
		ElseIf keyData = Keys.F8 Then
			F8.Focus()
			F8.PerformClick()
			Return True
		ElseIf keyData = Keys.End Then
		End If
		Return MyBase.ProcessDialogKey(keyData)
	End Function

	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		' Only a Return whose message LParam equals 20080415 is turned into a Tab; every other
		' Return goes to the base handling.
		If keyData = Keys.Return Then
			If CInt(msg.LParam) = 20080415 Then
				SendKeys.Send("{TAB}")
				Return True
			End If
		End If
		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function

	''' <summary>
	''' Returns True unconditionally.
	''' </summary>
	Private Function InitPGM() As Boolean

		InitPGM = True

	End Function

	''' <summary>
	''' Copies an integer column into the combo. A DBNull field gives an empty ToString and clears
	''' the value to Nothing, while 7 sets 7. Non-numeric text makes CInt throw.
	''' </summary>
	Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

		If ue_dr(ue_FeldName).ToString <> "" Then
			ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
		Else
			ue_UCBO.Value = Nothing
		End If

	End Sub

End Class
