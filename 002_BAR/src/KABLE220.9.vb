' Adds up the EP_ and GP_ values of the EKANZ grid rows whose MAR cell is True and shows both
' totals in a dialog. The dialog is built by filling ASKText with PutItemID entries and then
' calling ASK. If no row is marked, only a notice is shown and the grid is left unchanged. After
' the totals are shown, all selection, activation and MAR marks are cleared.
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABLE220
	Inherits iBSForm

	''' <summary>
	''' Summen in den ausgewählten EKT's ausgeben
	''' </summary>
	Private Sub L_SUMME()

		' Marked rows are counted first, so the empty case gets its own message before any summing
		' is done.
		Dim COUNT As Integer = 0 'Zählen der markieren EKT's
		For Each REC As UltraGridRow In EKANZ.Rows
			If REC.Cells("MAR").Value = True Then COUNT += 1
		Next

		If COUNT = 0 Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Keine markierten EKT's gefunden!")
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
			Dim EN As Decimal = 0.0
			Dim GN As Decimal = 0.0
			Dim A As Decimal = 0.0

			For Each RECH As UltraGridRow In EKANZ.Rows
				If RECH.Cells("MAR").Value = True Then
					' If iBSDec throws on GP_, that row's EP_ is already in EN, so the two totals
					' can cover different rows.
					Try
						EN += iBSDec(RECH.Cells("EP_").Value)
						GN += iBSDec(RECH.Cells("GP_").Value)

					Catch ex As Exception
					Finally
					End Try
				End If
			Next

			ASKText = ""
			PutItemID(ASKText, "T0", "Die Summen der '" & COUNT & "' markierten EKT's:")
			' With the format "###,###,##0.00", 1234567.5 becomes 1,234,567.50. The separators
			' follow the current culture.
			PutItemID(ASKText, "T1", "Gesamtsumme : " & GN.ToString("###,###,##0.00") & " €")
			PutItemID(ASKText, "T2", "Einzelsumme : " & EN.ToString("###,###,##0.00") & " €")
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
			'************************************************************************************************************
			'MARKIERUNG IM GRID KILLEN
			For Each RECH As UltraGridRow In EKANZ.Rows
				RECH.Selected = False
				RECH.Activated = False
				'tja geht doch
				For Each ddd As UltraGridCell In RECH.Cells
					ddd.Selected = False
					ddd.Activated = False
					' The check repeats for every cell, but only the first pass changes the value.
					If RECH.Cells("MAR").Value = True Then
						RECH.Cells("MAR").Value = False
					End If
				Next
				' The button caption is reset once per row, and the result is the same each time.
				B_MARK.Text = "Alle Markieren"
			Next
			'************************************************************************************************************
		End If
	End Sub


End Class
'************************************************************************************************************
