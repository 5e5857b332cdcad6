' Sets a price field to zero on the KABPOS records behind every position marked in the OZANZ grid.
' L_Z0 counts the marked rows, then runs a chain of ASK dialogs through the shared ASKText and
' DollarStatus fields: each dialog is built with PutItemID, DollarStatus is reset to 0, and after
' ASK() it holds the pressed button, numbered from 1. The choice clears either EP_ZIEL and KZ_ZIEL
' or EP_FAK row by row through daKABPOS and dtKABPOS, then a summary shows before L_OZ_LESEN and
' L_OZ_LIST run.
Imports GL

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region " Windows Form Designer generated code "

#End Region

	Private Sub L_Z0()
		ASKText = ""
		Dim X As Integer = 0
		' The first pass only counts rows whose MARK cell is True, so nothing is written when X
		' stays 0.
		For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
			If ROW.Cells("MARK").Value = True Then
				X += 1
			Else
				GoTo NextRow
			End If
NextRow:
		Next ROW
		If X = 0 Then
			'*** Hinweis ***
			ASKText = ""
			PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
			PutItemID(ASKText, "BI", "W")
			DollarStatus = 0
			ASK()
		Else
			'*** Aussuchen, ob alle Pos auf 0 oder nur EP Faktura. ***
			ASKText = ""
			PutItemID(ASKText, "T0", "Sollen die gewünschten EP's der '" & X & "' markierten Positionen auf Null gesetzt werden?")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", "")
			PutItemID(ASKText, "T3", "")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")
			PutItemID(ASKText, "B0", "Festpreise (Ziel-EP's) auf '0'")
			PutItemID(ASKText, "B1", "EP Faktura auf '0'")
			PutItemID(ASKText, "B2", "Abbruch")
			PutItemID(ASKText, "B3", "")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "?")
			DollarStatus = 0
			ASK()
			' B0 gives 1, B1 gives 2 and Abbruch gives 3, so any value above 2 ends here.
			If DollarStatus > 2 Then Exit Sub
			'*** Sicherheitsabfrage ***
			ASKText = ""
			Dim ABGLEICH As String = ""
			' A value of 1 selects mode Z (target prices) and a value of 2 selects mode F
			' (EP_FAK).
			If DollarStatus = 1 Then
				ABGLEICH = "Z"
				PutItemID(ASKText, "T0", "Die Festpreise (Ziel-EP's) werden auf '0' gesetzt!")
			ElseIf DollarStatus = 2 Then
				ABGLEICH = "F"
				PutItemID(ASKText, "T0", "Die EP Faktura werden auf '0' gesetzt!")
			End If
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", "")
			PutItemID(ASKText, "T3", "")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")
			PutItemID(ASKText, "B0", "OK")
			PutItemID(ASKText, "B1", "Abbruch")
			PutItemID(ASKText, "B2", "")
			PutItemID(ASKText, "B3", "")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "?")
			DollarStatus = 0
			ASK()
			' Only OK (1) continues, and Abbruch (2) exits before any write.
			If DollarStatus > 1 Then Exit Sub
			'*** Durchführen ***
			iBS_SetStatusText("Nullsetzen der Positionen aktiv...")
			Refresh()
			Dim OZ As String = ""
			Dim CMDKABPOS As New Odbc.OdbcCommand
			' X is reused for the write pass and rises before the lookup, so a marked row with no
			' KABPOS match or a failed save still counts in the summary.
			X = 0
			For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
				If ROW.Cells("MARK").Value = True Then
					X += 1
					' Activating the row and repainting shows the user which position is being
					' written.
					ROW.Activated = True
					ROW.Selected = False
					Refresh()
					OZ = iBSStr(ROW.Cells("OZ__").Value)
					' One command serves every row, so its parameters are cleared first; ODBC
					' binds the ? markers by position, so the Add order must stay FIRMA, PROJEKT,
					' OZ.
					CMDKABPOS.Parameters.Clear()
					Try
						CMDKABPOS.Connection = cnnPGMKAIBS
						CMDKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
						CMDKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
						CMDKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
						CMDKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
						CMDKABPOS.CommandType = CommandType.Text
						daKABPOS.SelectCommand = CMDKABPOS
						' A fresh table is filled for each row, so only the first record returned
						' for this OZ is changed.
						dtKABPOS = New DataTable
						daKABPOS.Fill(dtKABPOS)
					Catch ex As Exception
						Dim FE As New GL.Fehlermeldung(New StackTrace, ex, False, "")
					End Try
					' When no stored record matches this OZ, the row is skipped without any write.
					If dtKABPOS.Rows.Count = 0 Then GoTo NextItem
					If ABGLEICH = "Z" Then
						' Mode Z clears both EP_ZIEL and KZ_ZIEL, while mode F clears only EP_FAK.
						dtKABPOS.Rows(0).Item("EP_ZIEL") = 0
						dtKABPOS.Rows(0).Item("KZ_ZIEL") = ""
					ElseIf ABGLEICH = "F" Then
						dtKABPOS.Rows(0).Item("EP_FAK") = 0
					End If
					Try
						daKABPOS.Update(dtKABPOS)
					Catch ex As Exception
						ASKText = ""
						PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
						PutItemID(ASKText, "T1", "")
						PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
						PutItemID(ASKText, "T3", "")
						PutItemID(ASKText, "T4", "")
						PutItemID(ASKText, "T5", "")
						PutItemID(ASKText, "B0", "OK")
						PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
						PutItemID(ASKText, "B2", "")
						PutItemID(ASKText, "B3", "")
						PutItemID(ASKText, "B4", "")
						PutItemID(ASKText, "B5", "")
						PutItemID(ASKText, "BI", "F")
						DollarStatus = 0
						ASK()
						' The second button asks for one more attempt; if that also fails, the
						' error only goes to GL.Fehlermeldung and the loop moves on.
						If DollarStatus = 2 Then
							Try
								daKABPOS.Update(dtKABPOS)
							Catch ex2 As Exception
								Dim FE As New GL.Fehlermeldung(New StackTrace, ex2, False, "")
							End Try
						End If
					End Try
				Else
					GoTo NextItem
				End If
NextItem:
				' The highlight is cleared for every row, marked or not.
				ROW.Activated = False
			Next ROW
			'*** Meldung ***
			ASKText = ""
			If ABGLEICH = "Z" Then
				PutItemID(ASKText, "T0", "Es wurden '" & X & "' Positionen (Ziel-EP = 0) bearbeitet!")
			ElseIf ABGLEICH = "F" Then
				PutItemID(ASKText, "T0", "Es wurden '" & X & "' Positionen (EP Faktura = 0) bearbeitet!")
			End If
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
			' The command is disposed only after the loop, since all rows share it.
			If Not CMDKABPOS Is Nothing Then CMDKABPOS.Dispose()

			'*** Reload & Zeige Tabelle neu ***
			L_OZ_LESEN()
			L_OZ_LIST()
		End If
	End Sub

End Class
