' Event handlers for one section of a data-entry form, covering discount/surcharge rows 3 to 5.
' Each row has a description, a value, several on/off controls and a deduction-type key. Each
' control follows the same cycle. Enter records the active field and row in AKT_FELD/AKT_ZEILE,
' highlights the control and puts a hint in the status bar. KeyDown moves focus along a fixed
' chain of fields, forward and back. Leave restores the display colours and clears the hint. The
' deduction-type key is also checked on Leave against the NUMMER column of the ABANZ grid.
Imports System.Drawing
Imports System.Windows.Forms
Imports BAR.GL.GLModule
Imports BAR.GL.UFModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub NL_PRO03_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_PRO03.Leave
		' Normalises the entry to two decimals with group separators through iBSDec, so 1234.5
		' becomes "1,234.50", with separators depending on the current culture.
		NL_PRO03.Value = iBSDec(NL_PRO03.Value).ToString("###,###,##0.00")
		NL_PRO03.Appearance.ForeColor = FARBE_ANZ_V
		NL_PRO03.Appearance.BackColor = FARBE_ANZ_H
		' Clears the hint that Enter set, so a stale hint never stays visible after focus moves to
		' a control without one.
		iBS_SetStatusText("")
		' Repaints at once so the colour and status change shows before any further handler runs.
		Refresh()
	End Sub
	Private Sub NL_ZWI03_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_ZWI03.Enter
		' AKT_FELD and AKT_ZEILE are shared form state naming the field and the row currently
		' being edited. Every Enter handler sets both, and the row is kept as a string.
		AKT_FELD = "NL_ZWI03"
		AKT_ZEILE = "3"
		' The on/off controls are coloured through ForeColor/BackColor directly, while the text
		' editors use their Appearance object and the FARBE_* colours.
		NL_ZWI03.ForeColor = Color.Firebrick
		NL_ZWI03.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
		Refresh()
	End Sub
	Private Sub NL_ZWI03_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_ZWI03.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			' Up and Down walk a fixed chain: NL_PRO03, NL_ZWI03, MW03, NL_FRE03, NL_FAN03, AA_03,
			' then row 4. Changing one link means changing the matching link in the neighbouring
			' handler too.
			Case Keys.Up
				NL_PRO03.Focus()
			Case Keys.Down
				MW03.Focus()
			' The listed arrow, paging and Home/End keys are deliberately empty; e.Handled is not
			' set, so the control's default key handling still applies.
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			' Enter advances exactly like Down.
			Case Keys.Enter
				MW03.Focus()
			' Key value 127 triggers the F7 button's click handler, as if it had been clicked.
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub NL_ZWI03_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_ZWI03.Leave
		NL_ZWI03.ForeColor = FARBE_ANZ_V
		' On/off controls return to Silver rather than FARBE_ANZ_H.
		NL_ZWI03.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub MW03_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MW03.Enter
		AKT_FELD = "MW03"
		' MW03 belongs to row 3 like the other *03 controls, so AKT_ZEILE stays "3".
		AKT_ZEILE = "3"
		MW03.ForeColor = Color.Firebrick
		MW03.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
		Refresh()
	End Sub
	Private Sub MW03_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MW03.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			' Steps back to NL_ZWI03 and forward to NL_FRE03, the next link of the row-3 chain.
			Case Keys.Up
				NL_ZWI03.Focus()
			Case Keys.Down
				NL_FRE03.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_FRE03.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub MW03_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles MW03.Leave
		MW03.ForeColor = FARBE_ANZ_V
		MW03.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub
	Private Sub NL_FRE03_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FRE03.Enter
		AKT_FELD = "NL_FRE03"
		' The row number must match the control suffix, since AKT_ZEILE is how shared code sees
		' which row is active.
		AKT_ZEILE = "3"
		NL_FRE03.ForeColor = Color.Firebrick
		NL_FRE03.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
		Refresh()
	End Sub
	Private Sub NL_FRE03_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_FRE03.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				MW03.Focus()
			Case Keys.Down
				' Leads into the deduction-type key, the last field of row 3.
				NL_FAN03.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_FAN03.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_FRE03_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FRE03.Leave
		NL_FRE03.ForeColor = FARBE_ANZ_V
		NL_FRE03.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub NL_FAN03_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FAN03.Enter
		AKT_FELD = "NL_FAN03"
		AKT_ZEILE = "3"
		NL_FAN03.ForeColor = Color.Firebrick
		NL_FAN03.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
		Refresh()
	End Sub
	Private Sub NL_FAN03_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_FAN03.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_FRE03.Focus()
			' Down and Enter both land on AA_03, whose Leave validation then runs when the user
			' moves on.
			Case Keys.Down
				AA_03.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				AA_03.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_FAN03_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FAN03.Leave
		NL_FAN03.ForeColor = FARBE_ANZ_V
		NL_FAN03.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub AA_03_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles AA_03.Enter
		' The key field is a text editor, so it is coloured through Appearance with the
		' active-field colours.
		AA_03.Appearance.ForeColor = FARBE_AKT_V
		AA_03.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Schlüssel der Abzugsart")
		Refresh()
		AKT_FELD = "AA_03"
		AKT_ZEILE = "3"
		' An empty key skips the grid lookup.
		If AA_03.Value = Nothing Then Exit Sub
		Dim oGridRow As UltraGridRow
		' Matches on string form, so a numeric value 12 and a cell "12" compare equal. Activating
		' the first matching row shows the user the chosen deduction type in ABANZ.
		For Each oGridRow In ABANZ.Rows
			If oGridRow.Cells("NUMMER").Value.ToString() = AA_03.Value.ToString() Then
				oGridRow.Activated = True
				Exit For
			End If
		Next
	End Sub
	Private Sub AA_03_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles AA_03.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_FAN03.Focus()
			Case Keys.Down
				' Down crosses into row 4 at its description field.
				NL_BEZ04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_BEZ04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub AA_03_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles AA_03.Leave
		AA_03.Appearance.ForeColor = FARBE_ANZ_V
		AA_03.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		' The comparison with 0 runs on the raw Value. If it throws, the field is reset to 0 and
		' no lookup or message follows.
		Try
			' Empty or 0 means no deduction type is chosen; both are accepted without a check.
			If AA_03.Value = Nothing OrElse AA_03.Value = 0 Then Exit Sub
		Catch ex As Exception
			AA_03.Value = 0
			Exit Sub
		End Try
		Dim oGridRow As UltraGridRow
		For Each oGridRow In ABANZ.Rows
			' Same string comparison as on Enter. A match activates the grid row and leaves, so
			' the message below only runs when no row has the entered NUMMER.
			If oGridRow.Cells("NUMMER").Value.ToString() = AA_03.Value.ToString() Then
				oGridRow.Activated = True
				Exit Sub
			End If
		Next
		' ASKText is rebuilt from empty for each message, so no slot from an earlier prompt
		' carries over.
		ASKText = ""
		' Every text slot T0 to T5 and button slot B0 to B5 is written; only T0 and B0 carry text.
		PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
		' DollarStatus is reset before ASK so the value read afterwards comes from this prompt
		' only.
		DollarStatus = 0
		ASK()
		' Clearing the key and refocusing keeps the user in this field, so an unknown key is never
		' left in place.
		AA_03.Value = Nothing
		AA_03.Focus()
	End Sub
	Private Sub NL_BEZ04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_BEZ04.Enter
		AKT_FELD = "NL_BEZ04"
		' Row 4 starts here; its handlers mirror row 3 with the *04 controls.
		AKT_ZEILE = "4"
		NL_BEZ04.Appearance.ForeColor = FARBE_AKT_V
		NL_BEZ04.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
		Refresh()
	End Sub
	Private Sub NL_BEZ04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_BEZ04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				AA_03.Focus()
			Case Keys.Down
				NL_PRO04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			' Unlike the other fields, the description handler also maps Tab to the next field.
			Case Keys.Tab
				NL_PRO04.Focus()
			Case Keys.Enter
				NL_PRO04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_BEZ04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_BEZ04.Leave
		NL_BEZ04.Appearance.ForeColor = FARBE_ANZ_V
		NL_BEZ04.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
	End Sub
	Private Sub NL_PRO04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_PRO04.Enter
		AKT_FELD = "NL_PRO04"
		AKT_ZEILE = "4"
		NL_PRO04.Appearance.ForeColor = FARBE_AKT_V
		NL_PRO04.Appearance.BackColor = FARBE_AKT_H
		' The hint says values above 100 are read as an amount rather than a percentage, and a
		' discount is entered as a minus value.
		iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
		Refresh()
	End Sub
	Private Sub NL_PRO04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_PRO04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_BEZ04.Focus()

			Case Keys.Down
				NL_ZWI04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_ZWI04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_PRO04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_PRO04.Leave
		' Same two-decimal normalisation as row 3, e.g. 7 becomes "7.00".
		NL_PRO04.Value = iBSDec(NL_PRO04.Value).ToString("###,###,##0.00")	'nur 2 Nachkommastellen
		NL_PRO04.Appearance.ForeColor = FARBE_ANZ_V
		NL_PRO04.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
	End Sub
	Private Sub NL_ZWI04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_ZWI04.Enter
		AKT_FELD = "NL_ZWI04"
		AKT_ZEILE = "4"
		' Row-4 on/off controls use the same Firebrick on FloralWhite highlight as row 3.
		NL_ZWI04.ForeColor = Color.Firebrick
		NL_ZWI04.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
		Refresh()
	End Sub
	Private Sub NL_ZWI04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_ZWI04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_PRO04.Focus()
			Case Keys.Down
				MW04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				MW04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_ZWI04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_ZWI04.Leave
		' Restores the Silver resting look so only the focused control stands out.
		NL_ZWI04.ForeColor = FARBE_ANZ_V
		NL_ZWI04.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub MW04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MW04.Enter
		AKT_FELD = "MW04"
		AKT_ZEILE = "4"
		MW04.ForeColor = Color.Firebrick
		MW04.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
		Refresh()
	End Sub
	Private Sub MW04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MW04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				' Keeps the row-4 chain in step: back to NL_ZWI04, forward to NL_FRE04.
				NL_ZWI04.Focus()
			Case Keys.Down
				NL_FRE04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_FRE04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub MW04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles MW04.Leave
		MW04.ForeColor = FARBE_ANZ_V
		MW04.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub
	Private Sub NL_FRE04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FRE04.Enter
		AKT_FELD = "NL_FRE04"
		AKT_ZEILE = "4"
		NL_FRE04.ForeColor = Color.Firebrick
		NL_FRE04.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
		Refresh()
	End Sub
	Private Sub NL_FRE04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_FRE04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				MW04.Focus()
			' FRE and FAN are separate switches, one for invoicing and one for quotations, reached
			' in that order.
			Case Keys.Down
				NL_FAN04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_FAN04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_FRE04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FRE04.Leave
		NL_FRE04.ForeColor = FARBE_ANZ_V
		NL_FRE04.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub NL_FAN04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FAN04.Enter
		AKT_FELD = "NL_FAN04"
		AKT_ZEILE = "4"
		NL_FAN04.ForeColor = Color.Firebrick
		NL_FAN04.BackColor = Color.FloralWhite
		iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
		Refresh()
	End Sub
	Private Sub NL_FAN04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_FAN04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_FRE04.Focus()
			Case Keys.Down
				' Down and Enter lead into AA_04, the last field of row 4.
				AA_04.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				AA_04.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_FAN04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_FAN04.Leave
		NL_FAN04.ForeColor = FARBE_ANZ_V
		NL_FAN04.BackColor = Color.Silver
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub AA_04_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles AA_04.Enter
		AA_04.Appearance.ForeColor = FARBE_AKT_V
		AA_04.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Schlüssel der Abzugsart")
		Refresh()
		AKT_FELD = "AA_04"
		AKT_ZEILE = "4"
		' As on row 3, an empty key skips the search, and a found key activates its ABANZ row.
		If AA_04.Value = Nothing Then Exit Sub
		Dim oGridRow As UltraGridRow
		For Each oGridRow In ABANZ.Rows
			If oGridRow.Cells("NUMMER").Value.ToString() = AA_04.Value.ToString() Then
				oGridRow.Activated = True
				Exit For
			End If
		Next
	End Sub
	Private Sub AA_04_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles AA_04.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_FAN04.Focus()
			Case Keys.Down
				NL_BEZ05.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_BEZ05.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub AA_04_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles AA_04.Leave
		AA_04.Appearance.ForeColor = FARBE_ANZ_V
		AA_04.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		Try
			' Row-4 validation: empty or 0 passes, and a comparison that throws resets the key to
			' 0.
			If AA_04.Value = Nothing OrElse AA_04.Value = 0 Then Exit Sub
		Catch ex As Exception
			AA_04.Value = 0
			Exit Sub
		End Try
		Dim oGridRow As UltraGridRow
		For Each oGridRow In ABANZ.Rows
			If oGridRow.Cells("NUMMER").Value.ToString() = AA_04.Value.ToString() Then
				oGridRow.Activated = True
				Exit Sub
			End If
		Next
		' Reached only when no ABANZ row matched; shows the same single-button message as row 3.
		ASKText = ""
		PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
		ASK()
		' The key is cleared and focus returned, so the user must enter a valid key or leave it
		' empty.
		AA_04.Value = Nothing
		AA_04.Focus()
	End Sub
	Private Sub NL_BEZ05_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_BEZ05.Enter
		AKT_FELD = "NL_BEZ05"
		' Row 5 begins; AKT_ZEILE becomes "5" for all *05 controls.
		AKT_ZEILE = "5"
		NL_BEZ05.Appearance.ForeColor = FARBE_AKT_V
		NL_BEZ05.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
		Refresh()
	End Sub
	Private Sub NL_BEZ05_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_BEZ05.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				' Up from the first row-5 field goes back to the last row-4 field, linking the
				' rows in both directions.
				AA_04.Focus()
			Case Keys.Down
				NL_PRO05.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			' Tab, Down and Enter all move on to the row-5 value field.
			Case Keys.Tab
				NL_PRO05.Focus()
			Case Keys.Enter
				NL_PRO05.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub NL_BEZ05_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles NL_BEZ05.Leave
		NL_BEZ05.Appearance.ForeColor = FARBE_ANZ_V
		NL_BEZ05.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
	End Sub
	Private Sub NL_PRO05_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles NL_PRO05.Enter
		AKT_FELD = "NL_PRO05"
		' Row-5 value field, highlighted through Appearance like the other text editors.
		AKT_ZEILE = "5"
		NL_PRO05.Appearance.ForeColor = FARBE_AKT_V
		NL_PRO05.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
		Refresh()
	End Sub
	Private Sub NL_PRO05_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NL_PRO05.KeyDown
		'Steuertasten für Edits
		Select Case e.KeyValue
			Case Keys.Up
				NL_BEZ05.Focus()

			Case Keys.Down
				' Continues to NL_ZWI05, whose handlers belong to the rest of this form class.
				NL_ZWI05.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NL_ZWI05.Focus()
			Case 127
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

End Class
