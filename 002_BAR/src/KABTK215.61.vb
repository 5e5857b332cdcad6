' Keeps form fields such as tlekt_akt and tlekt_tnr_akt in step with the row and cell activated in
' the TLEKT grid. Row activation flags one row in column F8_ and passes its TNR to L_ANZ_EKTTL.
' Cell activation sets the status text, leaves edit mode, then caches the value of the cell's
' column.
Imports Infragistics.Win.UltraWinGrid
Imports GL.GLModule

Partial Public Class KABTK215
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub TLEKT_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLEKT.AfterRowActivate
		Dim TNRI As Integer

		' Reset first so that a row whose TNR cannot be read leaves tlekt_akt at 0.
		tlekt_akt = 0
		TNRI = 0
		Try
			TNRI = CInt(TLEKT.ActiveRow.Cells("TNR").Value)
		Catch ex As Exception
			Exit Sub
		Finally
		End Try

		' Clearing F8_ on every row before marking the active one keeps at most one row flagged
		' "OK".
		Try
			Dim ri As UltraGridRow
			For Each ri In TLEKT.Rows
				ri.Cells("F8_").Value = ""
			Next
		Catch ex As Exception
		End Try
		TLEKT.ActiveRow.Cells("F8_").Value = "OK"

		' A TNR of 0 or below still gets the "OK" mark but updates no field and loads nothing.
		If TNRI > 0 Then
			tlekt_akt = TNRI
			tlekt_tnr_akt = TNRI
			L_ANZ_EKTTL(LEPO, TNRI)
		End If

	End Sub


	Private Sub TLEKT_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLEKT.AfterCellActivate

		F7.Text = "F7: Ende"
		Try
			' An empty key, or no active cell (which throws), ends the handler.
			If TLEKT.ActiveCell.Column.Key = "" Then
				Exit Sub
			End If
		Catch ex As Exception
			Exit Sub
		Finally
		End Try


		Select Case TLEKT.ActiveCell.Column.Key

			Case "TNR"
				iBS_SetStatusText("Nummer der TL. Eine neue TL Nummer benennt die alte Nummer in die neue Nummer um.")

				' Edit mode is left before reading, so the cached value is the cell's committed
				' value.
				TLEKT.PerformAction(UltraGridAction.ExitEditMode)
				tlekt_tnr_akt = iBSInt(TLEKT.ActiveCell.Value)

			Case "SNR"
				iBS_SetStatusText("Stammteilleistungsnummer [Strg+-->: zu den EKT's]")
				TLEKT.PerformAction(UltraGridAction.ExitEditMode)
				tlekt_bez_akt = iBSStr(TLEKT.ActiveCell.Value).Trim
				SnrOrg_TL = iBSStr(TLEKT.ActiveRow.Cells("SNR").Value).Trim
				' Switches the view so that only the TL panel is shown, unless it is already
				' checked.
				If CB_TL.Checked = False Then
					CB_GE.Checked = False
					GEANZ.Hide()
					CB_MA.Checked = False
					MAANZ.Hide()
					CB_LO.Checked = False
					LOANZ.Hide()
					CB_TL.Checked = True
					TLANZ.Show()
				End If

			Case "BEZ"
				iBS_SetStatusText("Bezeichnung der Teilleistung [Strg+-->: zu den EKT's]")
				TLEKT.PerformAction(UltraGridAction.ExitEditMode)
				tlekt_bez_akt = iBSStr(TLEKT.ActiveCell.Value).Trim

			Case "ME_"
				iBS_SetStatusText("Mengeneinheit der Teilleistung [Strg+-->: zu den EKT's]")
				TLEKT.PerformAction(UltraGridAction.ExitEditMode)
				tlekt_me__akt = iBSStr(TLEKT.ActiveCell.Value).Trim

			Case "RAF"
				L_ANZ_POV(LEPO)
				iBS_SetStatusText("Rechenansatz der Teilleistung [Strg+-->: zu den EKT's]")
				TLEKT.PerformAction(UltraGridAction.ExitEditMode)
				tlekt_raf_akt = iBSStr(TLEKT.ActiveCell.Value).Trim
				If tlekt_raf_akt = "" Then
					Exit Sub
				End If
				' Removes the text from "=" up to the first space but keeps the second
				' space-separated part, so "A=5 B" becomes "A B". With no space, rafv(1) throws
				' and the catch keeps only the part before "=", so "A=5" becomes "A".
				Dim rafv() As String = TLEKT.ActiveRow.Cells("RAF").Value.Split(" "c)
				Dim rafw() As String = TLEKT.ActiveRow.Cells("RAF").Value.Split("="c)
				Try
					If rafv(1) <> "" Then TLEKT.ActiveRow.Cells("RAF").Value = rafw(0) & " " & rafv(1)
				Catch ex As Exception
					TLEKT.ActiveRow.Cells("RAF").Value = rafw(0)
				End Try

			Case "RAL"
				L_ANZ_POV(LEPO)
				iBS_SetStatusText("Leistungsansatz der Teilleistung [Strg+-->: zu den EKT's]")
				TLEKT.PerformAction(UltraGridAction.ExitEditMode)
				tlekt_ral_akt = iBSStr(TLEKT.ActiveCell.Value).Trim
				If tlekt_ral_akt = "" Then
					Exit Sub
				End If
				' Same trimming as for RAF.
				Dim ralv() As String = TLEKT.ActiveRow.Cells("RAL").Value.Split(" "c)
				Dim ralw() As String = TLEKT.ActiveRow.Cells("RAL").Value.Split("="c)
				Try
					If ralv(1) <> "" Then TLEKT.ActiveRow.Cells("RAL").Value = ralw(0) & " " & ralv(1)
				Catch ex As Exception
					TLEKT.ActiveRow.Cells("RAL").Value = ralw(0)
				End Try

			Case "STD"
				' Leaving either of the last two columns jumps to the TNR cell of the next row.
				TLEKT.PerformAction(UltraGridAction.NextRowFirstCell)
				TLEKT.ActiveRow.Cells("TNR").Activated = True

			Case "EP_"
				TLEKT.PerformAction(UltraGridAction.NextRowFirstCell)
				TLEKT.ActiveRow.Cells("TNR").Activated = True

		End Select
	End Sub

End Class
