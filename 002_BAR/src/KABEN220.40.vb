' Drives the MAANZ grid from mouse clicks and keys. A clicked or Enter-confirmed row yields a key
' string that is passed to L_HOLE_MA, and the flags magru and matre choose which cell supplies it.
' Arrow and page keys become grid navigation and expand/collapse actions. KeineEvents lets one
' click go by without effect.
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule

Imports System.Runtime.CompilerServices
Imports System.Drawing.Color
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.UltraWinGridDocumentExport
Imports Infragistics.Win.UltraWinGrid.UltraGridDocumentExportEventArgs
Imports Infragistics.Win
Imports Infragistics.Documents
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Win.UltraWinGrid
Imports iTextSharp

Partial Class KABEN220
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "MAANZ     NUR in Master-Form"
	Private Sub MAANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MAANZ.ClickCell
		' KeineEvents swallows one click: it is reset here, so the next click is handled normally.
		If KeineEvents Then
			KeineEvents = False
			Return
		End If
		Dim s$ = ""
		Try
			' In magru mode the TNR cell is used. If reading it or calling L_HOLE_MA throws, the
			' row is toggled open or closed instead, and handling ends.
			If magru Then
				Try
					s$ = iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim
					Call L_HOLE_MA(s, "", "", "", "")
				Catch ex As Exception
					If MAANZ.ActiveRow.Expanded Then
						MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
					Else
						MAANZ.PerformAction(UltraGridAction.ToggleRowExpansion, False, False)
					End If
				End Try
				Exit Sub
			End If
			If matre Then
				Try
					' Only the text before the first space is kept, e.g. "A12 Name" gives "A12";
					' if the split fails, s stays empty.
					Dim st() As String = e.Cell.Value.split(" ")
					s$ = st(0)
				Catch ex As Exception
				End Try
				' L_HOLE_MA runs only when the key is longer than mast1 to mast5 summed. With a
				' sum of 8, a 9-character key is loaded, while an 8-character one only toggles the
				' row.
				If s$.Length > (mast1 + mast2 + mast3 + mast4 + mast5) Then
					Call L_HOLE_MA(s, "", "", "", "")
				End If
				If MAANZ.ActiveRow.Expanded Then
					MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
				Else
					MAANZ.PerformAction(UltraGridAction.ToggleRowExpansion, False, False)
					Exit Sub
				End If
			Else
				s$ = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
				Call L_HOLE_MA(s, "", "", "", "")
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Sub MAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAANZ.KeyDown
		' Handled keys set e.Handled so the grid's default key processing does not also run; End
		' and Home fall through unhandled.
		Select Case e.KeyValue
			Case 38 'pfeil hoch
				MAANZ.PerformAction(UltraGridAction.AboveRow, False, False)
				e.Handled = True
			Case 40 'Pfeil Runter
				MAANZ.PerformAction(UltraGridAction.BelowRow, False, False)
				e.Handled = True
			Case 39 'pfeil rechts
				MAANZ.PerformAction(UltraGridAction.ToggleRowExpansion, False, False)
				e.Handled = True
			Case 37 'pfeil links
				If MAANZ.ActiveRow IsNot Nothing AndAlso MAANZ.ActiveRow.Expanded Then
					MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
				Else
					MAANZ.PerformAction(UltraGridAction.ParentRow, False, False)
				End If
				e.Handled = True
			Case 34 'BILD AB
				MAANZ.PerformAction(UltraGridAction.PageDown, False, False)
				e.Handled = True
			Case 33 'BILD AUF
				MAANZ.PerformAction(UltraGridAction.PageUp, False, False)
				e.Handled = True
			Case 13 'Enter
				If magru Then
					Try
						Dim s$ = iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim
						Call L_HOLE_MA(s, "", "", "", "")
					Catch ex As Exception
						If MAANZ.ActiveRow.Expanded Then
							MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
						Else
							MAANZ.PerformAction(UltraGridAction.ToggleRowExpansion, False, False)
						End If
					End Try
					Exit Select
				End If
				' Unlike a click, Enter in matre mode reads the OZ cell, not the first word of the
				' clicked cell, and never toggles expansion.
				If matre Then
					Dim s$ = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
					If s$.Length > (mast1 + mast2 + mast3 + mast4 + mast5) Then
						Call L_HOLE_MA(s, "", "", "", "")
					End If
				Else
					Dim s$ = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
					Call L_HOLE_MA(s, "", "", "", "")
				End If
			Case 35 'END
			Case 36 'HOME
		End Select
	End Sub
#End Region

End Class
