' Sets up and handles part of a wage-averaging form: the DRANZ grid shows a calculation breakdown,
' and two percentage fields, SK_PRO and LN_PRO, feed the recalculation in L_RECHNEN. When DRANZ
' builds its layout, the code applies colours, a font size taken from the tsm_09 to tsm_12 menu
' checks, and five read-only columns in a fixed order, with every other column hidden. Leaving
' either percentage field rounds its value to two decimals and recalculates. The Options menu
' opens an info window whose directory comes from the KAVOR settings table. Buttons F7, F8 and F11
' share one bold hover font.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABML220
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form"

	''' <summary>
	''' Runs when DRANZ builds its layout. With ZEBRA_EIN on, colouring is delegated to
	''' iBSuGrid_InitFarben. With it off, borders are made solid here, and each visible column later
	''' gets the fixed EKANZ colours.
	''' </summary>
	Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

		Dim y As Integer

		If ZEBRA_EIN = True Then
			Call iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
		Else
			DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
			DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
			DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
		End If

		' Any exception in this block leaves the handler at once. That also skips loading the
		' saved layout and translating the grid below.
		Try

			Dim blaUGrid As iBSuGrid = Nothing
			' sender is implicitly converted to iBSuGrid. A sender of another type throws here and
			' ends up in the silent Catch.
			blaUGrid = sender

			Dim u_band As UltraGridBand
			u_band = blaUGrid.DisplayLayout.Bands(0)

			u_band.ColHeadersVisible = True

			u_band.Layout.Appearance.ForeColor = TLANZ_FARBE_V
			u_band.Layout.Appearance.BackColor = TLANZ_FARBE_H

			e.Layout.EmptyRowSettings.ShowEmptyRows = True
			e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
			e.Layout.UseFixedHeaders = False
			e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
			e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
			e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
			e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
			e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
			e.Layout.Override.AllowAddNew = AllowAddNew.Yes
			e.Layout.Override.AllowDelete = DefaultableBoolean.False
			e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
			e.Layout.Override.CellClickAction = CellClickAction.RowSelect
			e.Layout.Override.RowSelectors = DefaultableBoolean.False
			e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
			e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
			e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
			e.Layout.Override.SelectTypeCell = SelectType.Single
			e.Layout.Override.SelectTypeCol = SelectType.None
			e.Layout.Override.SelectTypeRow = SelectType.Single
			e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
			e.Layout.GroupByBox.Hidden = True
			e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
			e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
			e.Layout.BorderStyle = UIElementBorderStyle.Rounded4

			' Overrides the Rounded4 value assigned just above, so the grid border is solid.
			e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

			e.Layout.Override.MaxSelectedRows = 0

			e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent
			e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland
			DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
			DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
			' dranz_zh comes from elsewhere in the form and fixes the height of every row, empty
			' rows included.
			DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh

			' The first checked item in the order 9, 10, 11, 12 decides the cell font size. For
			' example, with tsm_10 and tsm_12 both checked the size is 10 pt, and with none
			' checked it falls back to 8 pt.
			If tsm_09.Checked = True Then
				DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
			Else
				If tsm_10.Checked = True Then
					DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
				Else
					If tsm_11.Checked = True Then
						DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
					Else
						If tsm_12.Checked = True Then
							DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
						Else
							DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
						End If
					End If
				End If
			End If

			DRANZ.AllowDrop = False

			' Every column starts as NoEdit. The five known keys, matched case-insensitively
			' through ToLower, are switched to ActivateOnly, so their cells can be focused but not
			' edited. Any other column is hidden.
			For Each u_column As UltraGridColumn In u_band.Columns

				u_column.CellActivation = Activation.NoEdit

				Select Case u_column.Key.ToLower

					' The only left-aligned and wide column. It holds the text of each calculation
					' line.
					Case "bez"
						u_column.Header.Caption = "Mittellohnberechnung"
						u_column.Width = 300
						u_column.CellAppearance.TextHAlign = HAlign.Left
						u_column.Header.Appearance.TextHAlign = HAlign.Left
						u_column.Header.Appearance.BackColor = HeaderFarbe
						u_column.CellActivation = Activation.ActivateOnly
						u_column.CellClickAction = CellClickAction.RowSelect
						If ZEBRA_EIN = False Then
							u_column.CellAppearance.ForeColor = EKANZ_FARBE_V1
							u_column.CellAppearance.BackColor = EKANZ_FARBE_H1
						End If
						u_column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

					Case "anz"
						u_column.Header.Caption = "Anzahl"
						u_column.Header.ToolTipText = ""
						u_column.Header.Appearance.TextHAlign = HAlign.Right
						u_column.Header.Appearance.BackColor = HeaderFarbe
						u_column.Width = 80
						u_column.SortIndicator = SortIndicator.Disabled
						u_column.CellActivation = Activation.ActivateOnly
						u_column.CellClickAction = CellClickAction.RowSelect
						u_column.CellAppearance.TextHAlign = HAlign.Right
						If ZEBRA_EIN = False Then
							u_column.CellAppearance.ForeColor = EKANZ_FARBE_V1
							u_column.CellAppearance.BackColor = EKANZ_FARBE_H1
						End If
						u_column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
						u_column.Level = 0
						u_column.SortIndicator = SortIndicator.Disabled

					Case "fak"
						u_column.Header.Caption = "Tariflohn"
						u_column.Header.ToolTipText = ""
						u_column.Header.Appearance.TextHAlign = HAlign.Right
						u_column.Header.Appearance.BackColor = HeaderFarbe
						u_column.Width = 80
						u_column.SortIndicator = SortIndicator.Disabled
						u_column.CellActivation = Activation.ActivateOnly
						u_column.CellClickAction = CellClickAction.RowSelect
						u_column.CellAppearance.TextHAlign = HAlign.Right
						If ZEBRA_EIN = False Then
							u_column.CellAppearance.ForeColor = EKANZ_FARBE_V1
							u_column.CellAppearance.BackColor = EKANZ_FARBE_H1
						End If
						u_column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
						u_column.Level = 0
						u_column.SortIndicator = SortIndicator.Disabled

					Case "pro"
						u_column.Header.Caption = "Prozent"
						u_column.Header.ToolTipText = ""
						u_column.Header.Appearance.TextHAlign = HAlign.Right
						u_column.Header.Appearance.BackColor = HeaderFarbe
						u_column.Width = 80
						u_column.SortIndicator = SortIndicator.Disabled
						' N2 displays two decimals with the current culture's separators. The mask
						' nnn.nn limits input to three integer digits and two decimals.
						u_column.Format = "N2"
						u_column.MaskInput = "nnn.nn"
						u_column.CellActivation = Activation.ActivateOnly
						u_column.CellClickAction = CellClickAction.RowSelect
						u_column.CellAppearance.TextHAlign = HAlign.Right
						If ZEBRA_EIN = False Then
							u_column.CellAppearance.ForeColor = EKANZ_FARBE_V1
							u_column.CellAppearance.BackColor = EKANZ_FARBE_H1
						End If
						u_column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
						u_column.Level = 0
						u_column.SortIndicator = SortIndicator.Disabled

					Case "erg"
						u_column.Header.Caption = "Ergebnis"
						u_column.Header.ToolTipText = ""
						u_column.Header.Appearance.TextHAlign = HAlign.Right
						u_column.Header.Appearance.BackColor = HeaderFarbe
						u_column.Width = 80
						u_column.SortIndicator = SortIndicator.Disabled
						u_column.Format = "N2"
						u_column.MaskInput = "nnn.nn"
						u_column.CellActivation = Activation.ActivateOnly
						u_column.CellClickAction = CellClickAction.RowSelect
						u_column.CellAppearance.TextHAlign = HAlign.Right
						If ZEBRA_EIN = False Then
							u_column.CellAppearance.ForeColor = EKANZ_FARBE_V1
							u_column.CellAppearance.BackColor = EKANZ_FARBE_H1
						End If
						u_column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
						u_column.Level = 0
						u_column.SortIndicator = SortIndicator.Disabled

					Case Else
						u_column.Hidden = True

				End Select

			Next

			' Places the visible columns at positions 0 to 4 in the order BEZ, ANZ, FAK, PRO, ERG.
			' If the data source lacks one of these keys, Columns() throws and the silent Catch
			' skips the rest.
			y = 0
			u_band.Columns("BEZ").Header.VisiblePosition = y : y += 1
			u_band.Columns("ANZ").Header.VisiblePosition = y : y += 1
			u_band.Columns("FAK").Header.VisiblePosition = y : y += 1
			u_band.Columns("PRO").Header.VisiblePosition = y : y += 1
			u_band.Columns("ERG").Header.VisiblePosition = y : y += 1

		Catch ex As Exception
			Exit Sub
		End Try

		' The stored user layout is loaded after the defaults above, so when layout management is
		' on it overrides them. Translation runs last, so it acts on the final captions.
		If DRANZ.iBSLayoutVerwalten = True Then
			DRANZ.iBSLayoutLaden()
		End If

		Call iBSTranslate.iBSTranslateGrid(DRANZ)

	End Sub

	''' <summary>
	''' Highlights the field while it has focus. Leave restores the normal colours.
	''' </summary>
	Private Sub SK_PRO_Enter(sender As Object, e As EventArgs) Handles SK_PRO.Enter

		SK_PRO.Appearance.ForeColor = FARBE_AKT_V
		SK_PRO.Appearance.BackColor = FARBE_AKT_H

		iBS_SetStatusText("")

		Me.Refresh()

	End Sub


	''' <summary>
	''' Up keeps focus here, while Down and Enter move to LN_PRO, whose Leave handler then
	''' recalculates. Key value 127 clicks F7, and the other listed keys do nothing.
	''' </summary>
	Private Sub SK_PRO_KeyDown(sender As Object, e As KeyEventArgs) Handles SK_PRO.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				SK_PRO.Focus()
			Case Keys.Down
				LN_PRO.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				LN_PRO.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select

	End Sub


	''' <summary>
	''' iBSDec turns the entered value into a decimal, and "##0.00" writes it back with exactly two
	''' decimals. For example, 3.456 becomes 3.46 and 7 becomes 7.00. L_RECHNEN runs on every exit
	''' from the field, so the result reflects the rounded value.
	''' </summary>
	Private Sub SK_PRO_Leave(sender As Object, e As EventArgs) Handles SK_PRO.Leave

		SK_PRO.Value = GLModule.iBSDec(SK_PRO.Value).ToString("##0.00")

		SK_PRO.Appearance.ForeColor = FARBE_ANZ_V
		SK_PRO.Appearance.BackColor = FARBE_ANZ_H

		iBS_SetStatusText("")

		Me.Refresh()

		Call L_RECHNEN()

	End Sub


	Private Sub LN_PRO_Enter(sender As Object, e As EventArgs) Handles LN_PRO.Enter

		LN_PRO.Appearance.ForeColor = FARBE_AKT_V
		LN_PRO.Appearance.BackColor = FARBE_AKT_H

		iBS_SetStatusText("")

		Me.Refresh()

	End Sub


	''' <summary>
	''' Up, Down and Enter all return focus to SK_PRO, so Enter alternates between the two fields
	''' and each exit triggers a recalculation.
	''' </summary>
	Private Sub LN_PRO_KeyDown(sender As Object, e As KeyEventArgs) Handles LN_PRO.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				SK_PRO.Focus()
			Case Keys.Down
				SK_PRO.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				SK_PRO.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select

	End Sub

	''' <summary>
	''' Same normalisation and recalculation as for SK_PRO, applied to LN_PRO.
	''' </summary>
	Private Sub LN_PRO_Leave(sender As Object, e As EventArgs) Handles LN_PRO.Leave

		LN_PRO.Value = GLModule.iBSDec(LN_PRO.Value).ToString("##0.00")

		LN_PRO.Appearance.ForeColor = FARBE_ANZ_V
		LN_PRO.Appearance.BackColor = FARBE_ANZ_H

		iBS_SetStatusText("")

		Me.Refresh()

		Call L_RECHNEN()

	End Sub


#End Region


#Region "Optionen"

	''' <summary>
	''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR through the
	''' shared adapter and table. It builds PROGRAMM_INFO from the INFO entry of its DRVOR field and
	''' then opens an ANZINFO window.
	''' </summary>
	Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_INFO.Click

		Dim daveri As String

		Dim cmdSEARCH As OdbcCommand = New OdbcCommand
		cmdSEARCH.Parameters.Clear()

		Try
			cmdSEARCH.Connection = cnnPGMKAIBS
			cmdSEARCH.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmdSEARCH.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
			cmdSEARCH.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
			cmdSEARCH.CommandType = CommandType.Text
			daKAVOR.SelectCommand = cmdSEARCH
			' The shared table is cleared before Fill, so rows from an earlier query are not mixed
			' into this result.
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)

			daveri = ""

			If dtKAVOR.Rows.Count = 0 Then
				' kein Verzeichnis eingetragen
				ASKText = ""
				' The dialog content is an item list built with PutItemID. The message goes under
				' T0 and the single button label "OK" under B0, and the remaining text and button
				' slots are set empty.
				PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der " & _
						  "INFO Dateien!")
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
				PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				' Shows the message and leaves without opening the info window. The Finally block
				' below still disposes the command.
				ASK()
				Exit Sub
			End If

			' Only the first matching row is used. DRVOR is itself an item list, and GetItemID
			' pulls the INFO entry from it. For example, an INFO value of "X:\info " gives
			' "X:\info\Mittellohnermittlung" after Trim.
			daveri = dtKAVOR.Rows(0).Item("DRVOR")
			PROGRAMM_INFO = GLModule.iBSStr(GetItemID(daveri, "INFO")).Trim & "\" & "Mittellohnermittlung"

		Catch ex As Exception
			' Errors are passed to GL.Fehlermeldung together with the current stack trace, and the
			' info window is not opened.
			Dim st_Trace As StackTrace = New StackTrace
			Dim fehler As GL.Fehlermeldung = New GL.Fehlermeldung(st_Trace, ex, False, "")
			Exit Sub
		Finally
			If Not cmdSEARCH Is Nothing Then cmdSEARCH.Dispose()
		End Try

		Dim f As ANZINFO = New ANZINFO
		' Registers the window as owned by this form, so WinForms minimises and closes it along
		' with the form.
		Me.AddOwnedForm(f)
		f.ShowInTaskbar = True
		f.Text = Me.Text

		Try
			f.Show()
			f.Activate()
		Catch ex As Exception
			Dim st_Trace As StackTrace = New StackTrace
			Dim fehler As GL.Fehlermeldung = New GL.Fehlermeldung(st_Trace, ex, False, "")
			Exit Sub
		Finally

		End Try

	End Sub

	''' <summary>
	''' Reopens the Options menu and the export submenu after the click, so the menu stays open for
	''' further choices.
	''' </summary>
	Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_EXART_EXCEL.Click
		Me.tsm_OPTIONEN.ShowDropDown()
		Me.tsm_EXART.ShowDropDown()
	End Sub

	Private Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_QUER.Click
		Me.tsm_OPTIONEN.ShowDropDown()
		Me.tsm_EXART.ShowDropDown()
	End Sub

	Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FAVI.Click
		Call KAS111.KAS111_FASTVIEWER_CLIENT()
	End Sub

	''' <summary>
	''' While StartMerker is True, check changes are ignored and L_SCHRIST is not called. Otherwise
	''' the Options menu is reopened after applying the change.
	''' </summary>
	Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

		If StartMerker = True Then
			Exit Sub
		End If

		Call L_SCHRIST()

		Me.tsm_OPTIONEN.ShowDropDown()

	End Sub

#End Region

#Region "ANZ"


	''' <summary>
	''' Shows a hint about the checkbox's effect on "Anzahl" values below 1.0 and highlights the box
	''' while it has focus.
	''' </summary>
	Private Sub CB_ANZ_Enter(sender As Object, e As EventArgs) Handles CB_ANZ.Enter
		iBS_SetStatusText("Aktiviert: Eine Eingabe von < 1,0  im Feld 'Anzahl' bewertet das Ergebnis mit '1 x Stundenlohn'.")
		CB_ANZ.BackColor = FARBE_AKT_H
	End Sub


	''' <summary>
	''' Every navigation key listed keeps focus on CB_ANZ, so the keyboard cannot move out of the
	''' box through these keys.
	''' </summary>
	Private Sub CB_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ANZ.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				CB_ANZ.Focus()
			Case Keys.Down
				CB_ANZ.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.End
			Case Keys.Enter
				CB_ANZ.Focus()
			Case 127
		End Select

	End Sub


	Private Sub CB_ANZ_Leave(sender As Object, e As EventArgs) Handles CB_ANZ.Leave
		iBS_SetStatusText("")
		' Restores a fixed light grey (240, 240, 240) rather than the FARBE_ANZ colours used by
		' the other fields.
		CB_ANZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
	End Sub

#End Region

#Region "Buttons"

	''' <summary>
	''' One bold font shared by F7, F8 and F11. MouseEnter creates it only if none exists.
	''' MouseLeave first switches the button back to FTAf0 and only then disposes the font, so no
	''' button keeps a disposed font.
	''' </summary>
	Private HoverFont As Font = Nothing

	''' <summary>
	''' Besides the hover look, this moves focus to the button. Pointing at it while SK_PRO or
	''' LN_PRO has focus therefore fires that field's Leave handler and recalculates.
	''' </summary>
	Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
		F7.ForeColor = FTAbs
		If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		F7.Font = HoverFont
		F7.Focus()
	End Sub

	''' <summary>
	''' Resets colour and font to the normal values FTAbi and FTAf0 and releases the shared hover
	''' font.
	''' </summary>
	Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
		F7.ForeColor = FTAbi
		F7.Font = FTAf0
		If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
	End Sub

	''' <summary>
	''' Same hover handling as for F7, reusing the shared HoverFont if it still exists.
	''' </summary>
	Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
		F8.ForeColor = FTAbs
		If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		F8.Font = HoverFont
		F8.Focus()
	End Sub

	Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
		F8.ForeColor = FTAbi
		F8.Font = FTAf0
		If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
	End Sub

	''' <summary>
	''' Same hover handling as for F7 and F8, including taking focus from the input fields.
	''' </summary>
	Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
		F11.ForeColor = FTAbs
		If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		F11.Font = HoverFont
		F11.Focus()
	End Sub

	Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
		F11.ForeColor = FTAbi
		F11.Font = FTAf0
		If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
	End Sub

#End Region

End Class
