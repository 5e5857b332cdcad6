' Drives the BLANZ grid, which lists measurement sheets with an AKT checkbox marking whether each
' sheet counts in quantity determination. Toggling AKT by the Space key or by a cell edit flips
' the grid cell first and then passes the trimmed BNR with "T" or "F" to L_UP_BLA. Unless
' tsm_MELDUNG is checked, an info dialog is then built in ASKText through PutItemID and shown by
' ASK. L_HOLE_AK follows every toggle. Enter, or a click on any column other than AKT, copies BNR
' into H_BLATT and calls L_ANZ, while InitializeLayout sets up columns, their order, footer sums
' and colours.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KABBL310
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Returns early when there is no active row, because both the Space and the Enter branch read
	''' cells of BLANZ.ActiveRow.
	''' </summary>
	Private Sub BLANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BLANZ.KeyDown
		If BLANZ.ActiveRow Is Nothing Then
			Exit Sub
		End If
		Select Case e.KeyValue
			Case Keys.Space
				' The branch is chosen from the current AKT value and writes the opposite, so True
				' becomes False with "F" sent to L_UP_BLA, and anything else becomes True with
				' "T".
				If BLANZ.ActiveRow.Cells("AKT").Value = True Then
					BLANZ.ActiveRow.Cells("AKT").Value = False
					Call L_UP_BLA(iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim, "F")
					' Here the dialog carries only the OK button, so DollarStatus is not read
					' afterwards; the "don't show again" choice is offered only in
					' BLANZ_CellChange.
					If tsm_MELDUNG.Checked = False Then
						' ASKText is reset to an empty string so the keyed entries for this dialog
						' start from nothing.
						ASKText = ""
						' Only T0, B0 and BI carry a value; every other text and button key is set
						' to an empty string.
						PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde deaktiviert und wird bei der Mengenermittlung nicht mehr berücksichtigt!")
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
						' DollarStatus is cleared before ASK is called, the same order
						' BLANZ_CellChange relies on when it reads the result.
						DollarStatus = 0
						Call ASK()
					End If
				Else
					BLANZ.ActiveRow.Cells("AKT").Value = True
					Call L_UP_BLA(iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim, "T")
					If tsm_MELDUNG.Checked = False Then
						ASKText = ""
						PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde aktiviert und wird bei der Mengenermittlung berücksichtigt!")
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
						Call ASK()
					End If
				End If
				' Runs after either branch, whether or not the dialog was shown.
				Call L_HOLE_AK()
				' Ends edit mode on the grid and marks the Space key as handled by this code once
				' the toggle is done.
				BLANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
				e.Handled = True
            ' Enter opens the active row's sheet through H_BLATT and L_ANZ, the same path as
            ' clicking a non-AKT cell; e.Handled is not set here.
            Case Keys.Enter
                H_BLATT.Value = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
                Call L_ANZ()
		End Select
	End Sub

	''' <summary>
	''' Skipped while StartMerker is True, so cell changes raised during loading don't toggle
	''' anything. The handler does not check which column changed: whichever editable cell raises
	''' it, AKT of the active row is flipped.
	''' </summary>
	Private Sub BLANZ_CellChange(sender As Object, e As UltraWinGrid.CellEventArgs) Handles BLANZ.CellChange
		If StartMerker = True Then
			Exit Sub
		End If
		If BLANZ.ActiveCell Is Nothing Then
			Exit Sub
		End If
		' Same rule as in the key handler: the stored value decides, and the opposite value is
		' written along with "F" or "T".
		If BLANZ.ActiveRow.Cells("AKT").Value = True Then
			BLANZ.ActiveRow.Cells("AKT").Value = False
			Call L_UP_BLA(iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim, "F")
			If tsm_MELDUNG.Checked = False Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde deaktiviert und wird bei der Mengenermittlung nicht mehr berücksichtigt!")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "OK")
				' Unlike the Space-key dialog, this one offers a second button whose caption asks
				' to stop showing the message.
				PutItemID(ASKText, "B1", "Diese Meldung nicht mehr anzeigen")
				PutItemID(ASKText, "B2", "")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "I")
				' Cleared before ASK so a 2 left over from an earlier dialog cannot switch the
				' option on.
				DollarStatus = 0
				Call ASK()
				' A result of 2 checks tsm_MELDUNG; from then on both this handler and
				' BLANZ_KeyDown skip the dialog.
				If DollarStatus = 2 Then
					tsm_MELDUNG.Checked = True
				End If
			End If
		Else
			BLANZ.ActiveRow.Cells("AKT").Value = True
			Call L_UP_BLA(iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim, "T")
			If tsm_MELDUNG.Checked = False Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde aktiviert und wird bei der Mengenermittlung berücksichtigt!")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "OK")
				PutItemID(ASKText, "B1", "Diese Meldung nicht mehr anzeigen")
				PutItemID(ASKText, "B2", "")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "I")
				DollarStatus = 0
				Call ASK()
				If DollarStatus = 2 Then
					tsm_MELDUNG.Checked = True
				End If
			End If
		End If
		' Called after every toggle, as in the Space-key path.
		Call L_HOLE_AK()
	End Sub

	''' <summary>
	''' Skipped while StartMerker is True or no cell is active.
	''' </summary>
	Private Sub BLANZ_ClickCell(sender As Object, e As UltraWinGrid.ClickCellEventArgs) Handles BLANZ.ClickCell
		If StartMerker = True Then
			Exit Sub
		End If
		If BLANZ.ActiveCell Is Nothing Then
			Exit Sub
		End If
		Select Case BLANZ.ActiveCell.Column.Key
			' Left empty on purpose so a click on the AKT checkbox doesn't open the sheet; the
			' toggle itself comes through BLANZ_CellChange.
			Case "AKT"
			Case Else
				' The wait cursor covers the time L_ANZ takes to load the selected sheet.
				Cursor.Current = Cursors.WaitCursor
                H_BLATT.Value = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
                Call L_ANZ()
		End Select
	End Sub

    ''' <summary>
    ''' Builds the grid layout in a fixed order: status text and colour scheme first, then the
    ''' group, the columns, their visible order and the footer sums, then active-row colours, any
    ''' saved layout and finally translation.
    ''' </summary>
    Private Sub BLANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten...")
        Me.Refresh()
        ' ZEBRA_EIN chooses between the shared colour routine and plain solid borders; it also
        ' decides whether each column gets the TLANZ colours below and whether active-row colours
        ' are set at the end.
        If ZEBRA_EIN = True Then
            Call iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            ' All columns go into one group T1 at level 0 with group headers hidden, so each
            ' record shows as a single flat row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Limits the selection to one row at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Always

                .Columns("AKT").Style = ColumnStyle.CheckBox
                .Columns("AKT").Group = .Groups("T1")
                .Columns("AKT").Level = 0
                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                BLANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' Each column starts read-only and placed in T1; only AKT and ERL turn editing
                ' back on. Keys are compared in lower case, so "BNR" and "bnr" both match, and any
                ' column not named here is hidden and kept out of the column chooser.
                For Each COL In .Columns
                    COL.CellActivation = Activation.NoEdit
                    COL.Group = .Groups("T1")
                    Select Case COL.Key.ToLower
                        Case "bnr"
                            ' Shows the row count of dtKABMEK at the moment the layout is built;
                            ' for example, with 12 rows the caption is LB_Blatt followed by "
                            ' [12]".
                            COL.Header.Caption = LB_Blatt & " [" & dtKABMEK.Rows.Count & "]"
                            COL.Width = 50
                            COL.Header.Appearance.TextHAlign = HAlign.Left
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                        Case "tex"
                            COL.Header.Caption = "Bezeichnung"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = HAlign.Left
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                        Case "std"
                            COL.Header.Caption = "Summe h"
                            COL.Width = 80
                            COL.Header.Appearance.TextHAlign = HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                        Case "sum"
                            COL.Header.Caption = "Summe €"
                            COL.Width = 80
                            COL.Header.Appearance.TextHAlign = HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                        Case "akt"
                            COL.Header.Caption = ""
                            COL.Header.Appearance.Image = My.Resources.go_16
                            COL.Header.Appearance.ImageHAlign = HAlign.Center
                            COL.Header.ToolTipText = "Aktiviert: Dieses Aufmaßblatt wird in der Mengenermittlung berücksichtigt."
                            COL.Header.Appearance.TextHAlign = HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            COL.Width = 20
                            ' Overrides the NoEdit set at the top of the loop so the checkbox can
                            ' be clicked; the edit reaches BLANZ_CellChange.
                            COL.CellActivation = Activation.AllowEdit
                            COL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                            COL.TabStop = True
                        Case "erl"
                            COL.Header.Caption = ""
                            COL.Header.Appearance.Image = My.Resources.cancl_16
                            COL.Header.Appearance.ImageHAlign = HAlign.Center
                            COL.Header.ToolTipText = "Aktiviert: Dieses Aufmaßblatt ist gesperrt (Keine Verwaltung der Ansätze möglich!)."
                            COL.Header.Appearance.TextHAlign = HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            COL.Width = 20
                            ' ERL is editable as well, which means its edits also raise
                            ' BLANZ_CellChange.
                            COL.CellActivation = Activation.AllowEdit
                            COL.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                            COL.TabStop = True
                        Case "bkz"
                            COL.Header.Caption = "Kz"
                            COL.Width = 20
                            COL.Header.Appearance.TextHAlign = HAlign.Center
                            COL.Header.Appearance.BackColor = HeaderFarbe
                            COL.Header.ToolTipText = "Blattkennzeichen: FA=Fakturmengen, LV=LV Mengen, VA=VA Mengen, GS=GeSchätze Mengen."
                            COL.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                                COL.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = DefaultableBoolean.False
                            COL.Level = 0
                        Case Else
                            COL.Hidden = True
                            COL.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Sets the visible positions 0 to 5 in the order BNR, TEX, STD, SUM, AKT, BKZ. ERL
                ' gets no position here. If a named column does not exist, the lookup throws, and
                ' the Catch below takes over.
                Dim GS_pos As Integer = 0
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = GS_pos : GS_pos += 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = GS_pos : GS_pos += 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = GS_pos : GS_pos += 1
                e.Layout.Bands(0).Columns("SUM").Header.VisiblePosition = GS_pos : GS_pos += 1
                e.Layout.Bands(0).Columns("AKT").Header.VisiblePosition = GS_pos : GS_pos += 1
                e.Layout.Bands(0).Columns("BKZ").Header.VisiblePosition = GS_pos : GS_pos += 1
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
                ' Footer sums are added only while tsm_GSUMME is unchecked. The Summaries.Count
                ' check keeps a repeated layout run from adding the STD and SUM sums twice.
                If tsm_GSUMME.Checked = False Then
                    Cursor.Current = Cursors.WaitCursor
                    Dim MySumFenster, MySumFenster2 As SummarySettings
                    MySumFenster = Nothing
                    MySumFenster2 = Nothing
                    If .Summaries.Count = 0 Then
                        MySumFenster = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("STD"))
                        ' Groups thousands and keeps two decimals using the current culture's
                        ' separators; for example, 1234567.5 shows as 1,234,567.50 in an English
                        ' culture.
                        MySumFenster.DisplayFormat = "{0:###,###,##0.00}"
                        MySumFenster.Appearance.TextHAlign = HAlign.Right
                        MySumFenster.Appearance.TextVAlign = VAlign.Middle
                        MySumFenster.Appearance.FontData.Bold = DefaultableBoolean.True
                        MySumFenster.Tag = ""
                        MySumFenster.Appearance.BackColor = FARBE_WIF_H
                        MySumFenster.Appearance.BorderColor = FARBE_WIF_V
                        MySumFenster2 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM"))
                        MySumFenster2.DisplayFormat = "{0:###,###,##0.00}"
                        MySumFenster2.Appearance.TextHAlign = HAlign.Right
                        MySumFenster2.Appearance.TextVAlign = VAlign.Middle
                        MySumFenster2.Appearance.FontData.Bold = DefaultableBoolean.True
                        MySumFenster2.Tag = ""
                        MySumFenster2.Appearance.BackColor = FARBE_WIF_H
                        MySumFenster2.Appearance.BorderColor = FARBE_WIF_V
                    Else
                        MySumFenster2 = .Summaries(0)
                    End If
                End If
            End With
        Catch ex As Exception
            ' Any failure is reported through Fehlermeldung and the handler ends. This skips the
            ' active-row colours, the status-text reset, the saved layout and the translation, so
            ' "Aufbereiten..." stays in the status bar.
            Dim MyStackTrace As New StackTrace()
            Dim MyFehler As New Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        End Try
        If ZEBRA_EIN = True Then
            Try
                ' Sets the same active-row colours on every band.
                For Each Band In BLANZ.DisplayLayout.Bands
                    With Band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace()
                Dim MyFehler As New Fehlermeldung(MyStackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Clears the status text that was set at the start.
        iBS_SetStatusText("")
        Me.Refresh()
        ' The saved layout is loaded after all the defaults above, so whatever it sets replaces
        ' them.
        If BLANZ.iBSLayoutVerwalten = True Then
            BLANZ.iBSLayoutLaden()
        End If
        ' Translation runs last, after the captions and any saved layout are in place.
        Call iBSTranslate.iBSTranslateGrid(BLANZ)
    End Sub
End Class
