' Menu and toolbar handlers for KABTK215 that open other forms as modal dialogs and then refresh
' this form's display. Each dialog handler disables this form, shows the dialog, disposes it and
' re-enables the form in Finally. If ShowDialog throws, an error object is built and the refresh
' is skipped. Results come back through shared values that are read after the dialog closes:
' DollarStatus, VerbindungsOffizier, POSUCH_OZ and ABGABESUMME. LEPO is the value handed to the
' L_NR and L_ANZ_OZ refresh calls, and the option items rebuild trees and reopen the options
' drop-down.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' After KABLE220 closes, VerbindungsOffizier picks the refresh. The exact value "L_NR" reloads
	''' through L_NR with an empty argument. Any other non-empty value is searched for its "OZ"
	''' item, which goes into POSUCH_OZ. Both branches clear VerbindungsOffizier so its value is not
	''' read again on the next click.
	''' </summary>
	Private Sub tsm_KABLE220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABLE220.Click

		Dim KABLE220 As New KABLE220
		KABLE220.ShowInTaskbar = False

		Try
			Me.Enabled = False
			KABLE220.ShowDialog()
			KABLE220.Dispose()
		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			' Exit Sub inside Catch still runs Finally, so the form is re-enabled even though the
			' refresh below is abandoned.
			Exit Sub
		Finally
			Me.Enabled = True
		End Try
		If VerbindungsOffizier = "L_NR" Then
			L_NR("")
			L_HOLE_PS()
			L_ANZ_OZ(LEPO)
			VerbindungsOffizier = ""
		Else
			If VerbindungsOffizier <> "" Then
				POSUCH_OZ = GetItemID(VerbindungsOffizier, "OZ")
				VerbindungsOffizier = ""
			End If
			' The grid is rebuilt only when POSUCH_OZ differs from OZAktuell. Rows are then passed
			' to L_HOLE_OZ in order until one returns True. If VerbindungsOffizier was empty,
			' POSUCH_OZ keeps its earlier value and is still compared here.
			If POSUCH_OZ <> OZAktuell Then
				LEPO = POSUCH_OZ
				L_ANZ_OZ(LEPO)
				For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
					If L_HOLE_OZ(zeile) Then
						Exit For
					End If
				Next
			End If
		End If
	End Sub

	Private Sub tsm_KABZW215_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABZW215.Click
		Dim KABZW215 As New KABZW215
		KABZW215.ShowInTaskbar = False
		KABZW215.KABZW215_OZ = LEPO
		' The format gives two decimals with group separators from the current culture, e.g. 0
		' gives "0.00" and 1234567.5 gives "1,234,567.50" with comma grouping.
		KABZW215.KABZW215_EP = OZ_EIN_B.ToString("###,###,##0.00")
		Try
			Me.Enabled = False
			KABZW215.ShowDialog()
			KABZW215.Dispose()

		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			Exit Sub
		Finally
			Me.Enabled = True
		End Try

		' A negative DollarStatus skips the refresh and is reset to 0. Zero or positive reloads
		' with L_NR(LEPO), L_HOLE_PS and L_ANZ_OZ in that order.
		If DollarStatus < 0 Then
			DollarStatus = 0
		Else
			L_NR(LEPO)
			L_HOLE_PS()
			L_ANZ_OZ(LEPO)
		End If
	End Sub

	Private Sub tsm_KABNO220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABNO220.Click
		Dim KABNO220 As New KABNO220
		KABNO220.ShowInTaskbar = False
		Try
			Me.Enabled = False
			KABNO220.ShowDialog()
			KABNO220.Dispose()
		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			Exit Sub
		Finally
			Me.Enabled = True
		End Try
		' Only L_HOLE_PS and L_ANZ_OZ rerun here; L_NR is not called.
		L_HOLE_PS()
		L_ANZ_OZ(LEPO)
	End Sub

	Private Sub tsm_KABPU220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPU220.Click
		Dim KABPU220 As New KABPU220
		KABPU220.ShowInTaskbar = False
		Try
			Me.Enabled = False
			KABPU220.ShowDialog()
			KABPU220.Dispose()
		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			Exit Sub
		Finally
			Me.Enabled = True
		End Try

		' KABUM218 opens as a second modal dialog only when ABGABESUMME is positive after
		' KABPU220. ABGABESUMME is then set back to 0, so the next click does not reopen KABUM218
		' unless it is set again. If the second dialog throws, both the reset and the refresh are
		' skipped.
		If ABGABESUMME > 0 Then
			Dim KABUM218 As New KABUM218
			KABUM218.ShowInTaskbar = False

			Try
				Me.Enabled = False
				KABUM218.ShowDialog()
				KABUM218.Dispose()
			Catch ex As Exception
				Dim objFehler As New Fehlermeldung(New StackTrace, ex)
				Exit Sub
			Finally
				Me.Enabled = True
			End Try
			ABGABESUMME = 0
		End If

		L_HOLE_PS()
		L_ANZ_OZ(LEPO)
	End Sub

	Private Sub tsm_KABPF220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPF220.Click
		Dim KABPF220 As New KABPF220
		KABPF220.ShowInTaskbar = False
		Try
			Me.Enabled = False
			KABPF220.ShowDialog()
			KABPF220.Dispose()
		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			Exit Sub
		Finally
			Me.Enabled = True
		End Try

	End Sub

	Private Sub tsm_KABPV215_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPV215.Click
		Dim KABPV215 As New KABPV215
		KABPV215.OZ_ORG = LEPO
		' OZ_ANZ joins the OZ_DROZ and OZ_BEZ values with one space.
		KABPV215.OZ_ANZ = OZ_DROZ.Value & " " & OZ_BEZ.Value

		' All ten POV fields are set to empty strings before the dialog opens.
		KABPV215.POV_01 = ""
		KABPV215.POV_02 = ""
		KABPV215.POV_03 = ""
		KABPV215.POV_04 = ""
		KABPV215.POV_05 = ""
		KABPV215.POV_06 = ""
		KABPV215.POV_07 = ""
		KABPV215.POV_08 = ""
		KABPV215.POV_09 = ""
		KABPV215.POV_10 = ""

		KABPV215.ShowInTaskbar = False

		Try
			Me.Enabled = False
			KABPV215.ShowDialog()
			KABPV215.Dispose()
		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			Exit Sub
		Finally
			Me.Enabled = True
		End Try
		' A negative DollarStatus skips the refresh but, unlike the KABZW215 handler, leaves
		' DollarStatus negative.
		If DollarStatus < 0 Then
			Exit Sub
		End If
		L_NR(LEPO)

		L_ANZ_OZ(LEPO)
	End Sub

	Private Sub OZ_BEZ_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZ_BEZ.DoubleClick
		' Double-clicking OZ_BEZ runs the same code as the menu item.
		tsm_KABPO113.PerformClick()
	End Sub

	Private Sub OZ_BEZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		tsm_KABPO113.PerformClick()
	End Sub

	Private Sub tsm_KABPO113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPO113.Click
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		Dim LEPO_ALT As String
		' LEPO is saved here and restored after L_OZ_TREE, so L_ANZ_OZ shows the value held before
		' the dialog. POSUCH_OZ is set to that same value before the dialog opens.
		LEPO_ALT = Me.LEPO
		POSUCH_OZ = Me.LEPO
		Dim KABPO113 As New KABPO113
		KABPO113.ShowInTaskbar = False
		Try
			Me.Enabled = False
			KABPO113.ShowDialog()
			KABPO113.Dispose()
		Catch ex As Exception
			Dim objFehler As New Fehlermeldung(New StackTrace, ex)
			Exit Sub
		Finally
			Me.Enabled = True
		End Try

		L_HOLE_PS()
		L_OZ_TREE()
		Me.LEPO = LEPO_ALT
		L_ANZ_OZ(Me.LEPO)

	End Sub


	Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
		RECHNER()
	End Sub

	Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
		EDITOR()
	End Sub

	Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
		HardCopy(Me)
	End Sub

	Private Sub tsm_NR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NR.Click
		' All four trees are rebuilt, then the options drop-down is reopened so the menu stays
		' visible after the click.
		L_LO_TREE()
		L_MA_TREE()
		L_GE_TREE()
		L_TL_TREE()
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_POLI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_POLI.Click
		' P_TREE is set to the opposite of the item's Checked state before the tree is rebuilt.
		If tsm_POLI.Checked Then
			P_TREE = False
		Else
			P_TREE = True
		End If
		L_OZ_TREE()
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_KEIHT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KEIHT.Click
		L_OZ_TREE()
	End Sub

	Private Sub tsm_PR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PR.Click
		L_MA_TREE()
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_UMPR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UMPR.Click
		' When checked, UMPR is hidden and OZ_BEZ grows from 446 to 500 pixels wide.
		If tsm_UMPR.Checked Then
			UMPR.Hide()
			OZ_BEZ.Width = 500
		Else
			UMPR.Show()
			OZ_BEZ.Width = 446
		End If
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsb_MIMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_MIMA.Click
		' mima_stamm toggles between two splitter layouts, 1800/800 when switched on and 912/420
		' when switched off. The button's check state and icon follow the layout.
		If mima_stamm = False Then
			mima_stamm = True
			tsb_MIMA.CheckState = CheckState.Checked
			tsb_MIMA.Image = My.Resources.Resources.back_16
			SPLITTER_VER.SplitterDistance = 1800
			SPLITTER_HLI.SplitterDistance = 800
		Else
			mima_stamm = False
			tsb_MIMA.CheckState = CheckState.Unchecked
			tsb_MIMA.Image = My.Resources.Resources.forwd_16
			SPLITTER_VER.SplitterDistance = 912
			SPLITTER_HLI.SplitterDistance = 420
		End If
	End Sub

	Private Sub tsm_AUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
		If tsm_TT.Checked Then
			UTOOLTIP.Enabled = True
		Else
			UTOOLTIP.Enabled = False
		End If
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_EXCEL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.MouseEnter
		' The tooltip text is set on each mouse enter from the current BAUAKTE_PROJEKT and is
		' cleared on leave.
		If BAUAKTE_PROJEKT = "" Then
			tsm_EXCEL.ToolTipText = "Übergabe der Kalkulation nach Excel"
		Else
			tsm_EXCEL.ToolTipText = "Übernahme der Kalkulation nach Excel und in die Bauakte: " & BAUAKTE_PROJEKT
		End If
	End Sub

	Private Sub tsm_EXCEL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.MouseLeave
		tsm_EXCEL.ToolTipText = ""
	End Sub

	Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
		' DRANZ_MERKER is reset on every click and becomes True only when DollarStatus is 3.
		DRANZ_MERKER = False
		If BAUAKTE_PROJEKT = "" Then
			L_EXCEL("")
		Else
			' ASKText is built from keyed items: text lines T0 to T5, button captions B0 to B5
			' (the last two empty) and BI.
			ASKText = ""
			PutItemID(ASKText, "T0", "Soll die Kalkulation zusätzlich in der Bauakte gespeichert werden?")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
			PutItemID(ASKText, "T3", "")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")

			PutItemID(ASKText, "B0", "OK")
			PutItemID(ASKText, "B1", "Nein")
			PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
			PutItemID(ASKText, "B3", "Abbruch")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "?")
			' DollarStatus is cleared before ASK so an earlier value is not mistaken for an
			' answer.
			DollarStatus = 0
			ASK()
			' Status 1 exports with BAUAKTE_PROJEKT, while 2 and 3 export with an empty argument.
			' Any other value leaves without exporting.
			If DollarStatus = 1 Then
				L_EXCEL(BAUAKTE_PROJEKT)
			ElseIf DollarStatus = 2 Then
				L_EXCEL("")
			ElseIf DollarStatus = 3 Then
				DRANZ_MERKER = True
				L_EXCEL("")
			Else
				Exit Sub
			End If
		End If
	End Sub

End Class
