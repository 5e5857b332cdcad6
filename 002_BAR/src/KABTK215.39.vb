' Loads, edits and deletes the detail data for one position (OZ) of a project, and moves the grid
' cursor to where input continues. L_TL_KOPIE_EKT reads one KABTL header and its KABEKT items over
' the shared connection cnnPGMKAIBS. It writes them into the grids TLEKT and EKTTL, then
' recalculates with L_RECHNEN_TLEKT. L_LOE_ZEI clears entry cells in TLEIN and recalculates with
' L_RECHNEN. L_HOLE_OZ and L_LOE_TL both act on the position held in the field LEPO: the first
' finds its grid row, the second deletes its stored rows, items before headers. L_AUF_MIT decides
' by ErfassungsArt and the checked menu options which grid and cell get edit mode.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Microsoft.VisualBasic.FileIO
Imports GL

Partial Public Class KABTK215
	Inherits CYLARIA.ENTW.iBS.iBSForm

	'-----------------------------------------------------------------------------------------------------------------
	Private Sub L_TL_KOPIE_EKT(ByRef pr_ref As String, ByRef _oz As String, ByRef _tl As Integer)
		'Holen der Gesmatdaten eines Teilleitungs-Kopfes
		Dim MDB_CMD As New OdbcCommand
		' Every filter uses the company in PR_FIRMA plus the three arguments, so only headers of
		' that project, position and number are read.
		Try
			MDB_CMD.Parameters.Clear()
			MDB_CMD.Connection = cnnPGMKAIBS
			MDB_CMD.CommandText =
				"SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
			MDB_CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			MDB_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = pr_ref
			MDB_CMD.Parameters.Add("OZ", OdbcType.Char).Value = _oz
			MDB_CMD.Parameters.Add("NR", OdbcType.Int).Value = _tl
			MDB_CMD.CommandType = CommandType.Text
			daKABTL.SelectCommand = MDB_CMD
			' The old table is emptied and then replaced by a new one, so Fill starts empty and
			' takes its columns from this query's result.
			dtKABTL.Clear()
			dtKABTL = New DataTable
			daKABTL.Fill(dtKABTL)
		Catch ex As Exception
			Dim CT As New StackTrace
			Dim FB As New Fehlermeldung(CT, ex, False, "")
			Exit Sub
		Finally
			If Not MDB_CMD Is Nothing Then
				MDB_CMD.Dispose()
			End If
		End Try

		' Only the first TLEKT row whose EP_ is 0 is filled, from the first header row read above;
		' Exit For stops after it. If no row has EP_ 0, tlekt_akt keeps its earlier value and that
		' value is passed to L_RECHNEN_TLEKT at the end.
		For Each TLRow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEKT.Rows
			If TLRow.Cells("EP_").Value = 0 Then
				'Teilleitung im Projekt holen
				tlekt_akt = iBSInt(TLRow.Cells("TNR").Value)
				TLRow.Cells("SNR").Value = iBSStr(dtKABTL.Rows(0).Item("STAMM")).Trim
				TLRow.Cells("BEZ").Value = iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim
				TLRow.Cells("ME_").Value = iBSStr(dtKABTL.Rows(0).Item("ME")).Trim
				TLRow.Cells("RAF").Value = iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim
				TLRow.Cells("RAL").Value = iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim
				TLRow.Cells("FAK").Value = iBSDec(dtKABTL.Rows(0).Item("FAK"))
				TLRow.Cells("LEI").Value = iBSDec(dtKABTL.Rows(0).Item("LEI"))
				TLRow.Cells("STD").Value = iBSDec(dtKABTL.Rows(0).Item("STD"))
				' EP_ takes the header's KOS, so once filled this row is no longer picked by the
				' EP_ = 0 test in this method or in L_AUF_MIT.
				TLRow.Cells("EP_").Value = iBSDec(dtKABTL.Rows(0).Item("KOS"))
				' A factor of 0 or 1 leaves the RAF text empty, e.g. FAK 1 gives RAF "" even if
				' the header stored text; LEI does the same for RAL. Or evaluates both sides,
				' which here only reads the value twice.
				If iBSDec(dtKABTL.Rows(0).Item("FAK")) = 0 Or iBSDec(dtKABTL.Rows(0).Item("FAK")) = 1 Then TLRow.Cells("RAF").Value = ""
				If iBSDec(dtKABTL.Rows(0).Item("LEI")) = 0 Or iBSDec(dtKABTL.Rows(0).Item("LEI")) = 1 Then TLRow.Cells("RAL").Value = ""
				Exit For
			End If
		Next

		'Holen der Einzelteile der Teilleitung
		Dim MDB_CMD1 As New OdbcCommand
		Try
			MDB_CMD1.Parameters.Clear()
			MDB_CMD1.Connection = cnnPGMKAIBS
			' ORDER BY NR puts the items into EKTTL in their number order, item k going to grid
			' row k.
			MDB_CMD1.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
			MDB_CMD1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			MDB_CMD1.Parameters.Add("PROJEKT", OdbcType.Char).Value = pr_ref
			MDB_CMD1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
			MDB_CMD1.Parameters.Add("TL", OdbcType.Int).Value = _tl
			MDB_CMD1.CommandType = CommandType.Text
			daKABEKT.SelectCommand = MDB_CMD1
			dtKABEKT.Clear()
			dtKABEKT = New DataTable
			daKABEKT.Fill(dtKABEKT)
			' With no items the method ends here through Finally, and L_RECHNEN_TLEKT is not
			' called; the same holds for every error path.
			If dtKABEKT.Rows.Count = 0 Then
				Exit Sub
			End If

			' Grid rows are addressed by index, so EKTTL must already have at least as many rows
			' as there are items. A missing row raises an exception that is reported through
			' Fehlermeldung and skips the recalculation.
			For EK As Integer = 0 To dtKABEKT.Rows.Count - 1
				EKTTL.Rows(EK).Cells("SNR").Value = iBSStr(dtKABEKT.Rows(EK).Item("STAMM")).Trim
				EKTTL.Rows(EK).Cells("BEZ").Value = iBSStr(dtKABEKT.Rows(EK).Item("BEZ")).Trim
				EKTTL.Rows(EK).Cells("ME_").Value = iBSStr(dtKABEKT.Rows(EK).Item("ME")).Trim
				EKTTL.Rows(EK).Cells("KA_").Value = iBSStr(dtKABEKT.Rows(EK).Item("KA")).Trim
				EKTTL.Rows(EK).Cells("RAF").Value = iBSStr(dtKABEKT.Rows(EK).Item("RAF")).Trim
				EKTTL.Rows(EK).Cells("RAL").Value = iBSStr(dtKABEKT.Rows(EK).Item("RAL")).Trim
				EKTTL.Rows(EK).Cells("FAK").Value = iBSDec(dtKABEKT.Rows(EK).Item("FAK"))
				EKTTL.Rows(EK).Cells("LEI").Value = iBSDec(dtKABEKT.Rows(EK).Item("LEI"))
				EKTTL.Rows(EK).Cells("KOF").Value = iBSDec(dtKABEKT.Rows(EK).Item("KOF"))
				' An item without cost is shown as a time: EIN gets STD with four decimals and ART
				' "S". Otherwise EIN gets KOS with two decimals and ART "B". For example, KOS 0
				' and STD 1.5 give "1.5000" and "S", while KOS 12.5 gives "12.50" and "B", with
				' the separators of the current culture.
				If iBSDec(dtKABEKT.Rows(EK).Item("KOS")) = 0 Then
					EKTTL.Rows(EK).Cells("EIN").Value = iBSDec(dtKABEKT.Rows(EK).Item("STD")).ToString("###,###,##0.0000")
					EKTTL.Rows(EK).Cells("ART").Value = "S"
				Else
					EKTTL.Rows(EK).Cells("EIN").Value = iBSDec(dtKABEKT.Rows(EK).Item("KOS")).ToString("###,###,##0.00")
					EKTTL.Rows(EK).Cells("ART").Value = "B"
				End If
			Next
		Catch ex As Exception
			Dim CT As New StackTrace
			Dim FB As New Fehlermeldung(CT, ex, False, "")
			Exit Sub
		Finally
			If Not MDB_CMD Is Nothing Then
				MDB_CMD.Dispose()
			End If
			If Not MDB_CMD1 Is Nothing Then
				MDB_CMD1.Dispose()
			End If
		End Try
		' Reached only after items were loaded without error, using the TNR found in the header
		' loop.
		L_RECHNEN_TLEKT(tlekt_akt)
	End Sub
	'-----------------------------------------------------------------------------------------------------------------
	Private Sub L_AUF_MIT()
		' StartMerker is True while the cursor is being placed; it is reset on the "PO" exit and
		' at the end of the TLEIN branch.
		StartMerker = True
		If AufSetzenMit = "PO" Then
			StartMerker = False
			Exit Sub
		End If
		' In mode "E" the target is the first TLEKT row with EP_ 0. Its SNR cell is used when the
		' ART or SNR option is checked, otherwise BEZ. Failed activations are ignored so edit mode
		' is still requested.
		If ErfassungsArt = "E" Then
			Try
				TLEKT.Focus()
				For Each TLRow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEKT.Rows
					If iBSDec(TLRow.Cells("EP_").Value) = 0 Then
						If tsm_AUF_MIT_ART.Checked Or tsm_AUF_MIT_SNR.Checked Then
							Try
								TLRow.Cells("SNR").Activated = True
							Catch ex As Exception
							End Try
						Else
							Try
								TLRow.Cells("BEZ").Activated = True
							Catch ex As Exception
							End Try
						End If
						TLEKT.PerformAction(UltraGridAction.EnterEditMode)
						Exit Sub
					End If
				Next
			Catch ex As Exception
				Dim CT As New StackTrace
				Dim FB As New Fehlermeldung(CT, ex, False, "")
			End Try
		Else
			TLEIN.Focus()
			Dim stext As String = ""
			Try
				' A row counts as empty only when all fourteen text cells joined give "". The loop
				' stops at the first such row.
				For Each TLRow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEIN.Rows
					stext =
						iBSStr(TLRow.Cells("SNR").Value) & iBSStr(TLRow.Cells("BEZ").Value) &
						iBSStr(TLRow.Cells("ME_").Value) & iBSStr(TLRow.Cells("KA1").Value) &
						iBSStr(TLRow.Cells("KA2").Value) & iBSStr(TLRow.Cells("KA3").Value) &
						iBSStr(TLRow.Cells("KA4").Value) & iBSStr(TLRow.Cells("KA5").Value) &
						iBSStr(TLRow.Cells("KA6").Value) & iBSStr(TLRow.Cells("KA7").Value) &
						iBSStr(TLRow.Cells("KA8").Value) & iBSStr(TLRow.Cells("KA9").Value) &
						iBSStr(TLRow.Cells("RAF").Value) & iBSStr(TLRow.Cells("RAL").Value)
					If stext = "" Then
						TLEIN.PerformAction(UltraGridAction.AboveCell)
						' The first checked option wins in the order ART, SNR, KA1 to KA9. For
						' example, with KA3 and KA5 both checked the cursor goes to KA3. With none
						' checked it falls back to BEZ.
						If tsm_AUF_MIT_ART.Checked Then
							TLRow.Cells("ART").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_SNR.Checked Then
							TLRow.Cells("SNR").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA1.Checked Then
							TLRow.Cells("KA1").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA2.Checked Then
							TLRow.Cells("KA2").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA3.Checked Then
							TLRow.Cells("KA3").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA4.Checked Then
							TLRow.Cells("KA4").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA5.Checked Then
							TLRow.Cells("KA5").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA6.Checked Then
							TLRow.Cells("KA6").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA7.Checked Then
							TLRow.Cells("KA7").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA8.Checked Then
							TLRow.Cells("KA8").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						ElseIf tsm_AUF_MIT_KA9.Checked Then
							TLRow.Cells("KA9").Activated = True
							TLEIN.PerformAction(UltraGridAction.EnterEditMode)
						Else
							Try
								TLRow.Cells("BEZ").Activated = True
								TLEIN.PerformAction(UltraGridAction.EnterEditMode)
							Catch ex As Exception
								Exit Sub
							End Try
						End If
						Exit For
					End If
				Next
			Catch ex As Exception
				Dim CT As New StackTrace
				Dim FB As New Fehlermeldung(CT, ex, False, "")
				Exit Sub
			Finally
			End Try
			StartMerker = False
		End If
	End Sub

	'------------------------------------------------------------------------------------------------------------
	Private Sub L_PB_ANZ(ART As String, Optional V_MAX As Integer = 0)
		' "AUS" only hides the bar; any other value resets it to 0 and shows it. V_MAX becomes its
		' maximum, 0 when omitted, and Step 1 means each step adds one unit.
		If ART = "AUS" Then
			UPB.Hide()
		Else
			UPB.Value = 0
			' The bar takes the panel width left after subtracting the widths of the eight
			' controls listed.
			UPB.Width = Panel1.Width - F1.Width - F2.Width - F3.Width - F4.Width - F5.Width - F6.Width - F8.Width - F11.Width
			UPB.Show()
			UPB.Maximum = V_MAX
			' With UPB_WiN the themed fill is used. Otherwise the theme is made transparent so the
			' colours UPB_FARBE_V and UPB_FARBE_H show.
			If UPB_WiN Then
				UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
			Else
				UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
				UPB.FillAppearance.ForeColor = UPB_FARBE_V
				UPB.FillAppearance.BackColor = UPB_FARBE_H
			End If
			UPB.Step = 1
		End If
	End Sub
	'-----------------------------------------------------------------------------------------------------------------
	Private Sub L_LOE_ZEI(_typ As String)
		' "ALL" clears every selected TLEIN row and sets FAK and LEI back to 1. Any other value
		' clears only the active row and leaves its FAK and LEI as they are.
		If _typ = "ALL" Then
			Try
				For Each TLRow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEIN.Rows
					If TLRow.Selected = True Then
						TLRow.Cells("SNR").Value = ""
						TLRow.Cells("BEZ").Value = ""
						TLRow.Cells("ME_").Value = ""
						TLRow.Cells("KA1").Value = ""
						TLRow.Cells("KA2").Value = ""
						TLRow.Cells("KA3").Value = ""
						TLRow.Cells("KA4").Value = ""
						TLRow.Cells("KA5").Value = ""
						TLRow.Cells("KA6").Value = ""
						TLRow.Cells("KA7").Value = ""
						TLRow.Cells("KA8").Value = ""
						TLRow.Cells("KA9").Value = ""
						TLRow.Cells("RAF").Value = ""
						TLRow.Cells("RAL").Value = ""
						TLRow.Cells("STD").Value = ""
						TLRow.Cells("EP_").Value = ""
						TLRow.Cells("FAK").Value = 1
						TLRow.Cells("LEI").Value = 1
					End If
				Next
			Catch ex As Exception
				Dim CT As New StackTrace
				Dim FB As New Fehlermeldung(CT, ex, False, "")
				Exit Sub
			Finally
			End Try
		Else
			' "SNR" also clears BEZ, "BEZ" clears only BEZ, and any other value keeps both. The
			' cells from ME_ to EP_ are cleared in every case.
			If _typ = "SNR" Then
				TLEIN.ActiveRow.Cells("SNR").Value = ""
				TLEIN.ActiveRow.Cells("BEZ").Value = ""
			End If
			If _typ = "BEZ" Then
				TLEIN.ActiveRow.Cells("BEZ").Value = ""
			End If
			TLEIN.ActiveRow.Cells("ME_").Value = ""
			TLEIN.ActiveRow.Cells("KA1").Value = ""
			TLEIN.ActiveRow.Cells("KA2").Value = ""
			TLEIN.ActiveRow.Cells("KA3").Value = ""
			TLEIN.ActiveRow.Cells("KA4").Value = ""
			TLEIN.ActiveRow.Cells("KA5").Value = ""
			TLEIN.ActiveRow.Cells("KA6").Value = ""
			TLEIN.ActiveRow.Cells("KA7").Value = ""
			TLEIN.ActiveRow.Cells("KA8").Value = ""
			TLEIN.ActiveRow.Cells("KA9").Value = ""
			TLEIN.ActiveRow.Cells("RAF").Value = ""
			TLEIN.ActiveRow.Cells("RAL").Value = ""
			TLEIN.ActiveRow.Cells("STD").Value = ""
			TLEIN.ActiveRow.Cells("EP_").Value = ""
		End If
		' Totals are recomputed after either branch; only an error in the "ALL" loop ends the
		' method before this.
		L_RECHNEN()
	End Sub
	'-----------------------------------------------------------------------------------------------------------------
	Private Function L_HOLE_OZ(ByRef udr As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
		' Depth-first search for the row whose OZ equals LEPO, stopping at the first match. A row
		' that has children is not compared itself; only its descendants are. A matching child row
		' is activated and selected. A matching leaf passed in directly is activated and scrolled
		' into view in OZANZ but not selected.
		If udr.HasChild Then
			For Each ChildBand As UltraGridChildBand In udr.ChildBands
				For Each DR As UltraGridRow In ChildBand.Rows
					Dim DR_OZ = iBSStr(DR.Cells("OZ").Value)
					If iBSStr(DR.Cells("OZ").Value) = LEPO Then
						DR.Activated = True
						DR.Selected = True
						Return True
					Else
						' The recursion descends through any depth of nested bands, and a True
						' from below ends every level above at once.
						Dim return_value As Boolean = L_HOLE_OZ(DR)
						If return_value = True Then Return True
					End If
				Next
			Next
		Else
			If iBSStr(udr.Cells("OZ").Value) = LEPO Then
				udr.Activated = True
				OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
				Return True
			End If
		End If
		Return False
	End Function

	''' <summary>
	''' Deletes all sub-lines of position LEPO in project PROJEKT_NR: first the items in KABEKT,
	''' then the headers in KABTL. A failed item delete is reported and ends the method before the
	''' header delete. Errors of the header delete are discarded.
	''' </summary>
	Private Sub L_LOE_TL()
		Dim MDB_CMD As New Odbc.OdbcCommand
		Try
			MDB_CMD.Connection = cnnPGMKAIBS
			MDB_CMD.Parameters.Clear()
			MDB_CMD.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
			MDB_CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			MDB_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
			' LEPO is the same position field that L_HOLE_OZ searches for, so both act on the
			' current position.
			MDB_CMD.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
			MDB_CMD.CommandType = CommandType.Text
			' Every matching item is deleted; no match is not an error.
			MDB_CMD.ExecuteNonQuery()
		Catch ex As Exception
			Dim CT As New StackTrace
			Dim FB As New Fehlermeldung(CT, ex, False, "")
			Exit Sub
		Finally
			If Not MDB_CMD Is Nothing Then
				MDB_CMD.Dispose()
			End If
		End Try

		' The header delete uses its own command, since the first one was disposed in its Finally.
		Dim MDB_CMD1 As New Odbc.OdbcCommand
		Try
			MDB_CMD1.Connection = cnnPGMKAIBS
			MDB_CMD1.Parameters.Clear()
			MDB_CMD1.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
			MDB_CMD1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			MDB_CMD1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
			MDB_CMD1.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
			MDB_CMD1.CommandType = CommandType.Text
			MDB_CMD1.ExecuteNonQuery()
		Catch ex As Exception
		Finally
			If Not MDB_CMD1 Is Nothing Then
				MDB_CMD1.Dispose()
			End If
		End Try
	End Sub
End Class
