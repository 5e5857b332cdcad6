' Loads the rows of table KABKOA for the current company, project and group over ODBC, works out
' display columns for each row, and binds the table to both grids. If the query finds nothing, it
' shows a one-button message and stops. Otherwise it steps a progress bar while each row goes
' through a chain of rounded surcharges, and then calls L_HKA_SUM and L_BGK_SUM. It warns when
' rows carry a correction factor the current option leaves out, and shows the total of KOS_NEP. It
' shares dtKABKOA, daKABKOA, HITS and UkaVorhanden with the rest of the form.
Imports GL

Imports CYLARIA.ENTW.iBS

Imports System.Math
Imports System.Data.Odbc


Partial Friend Class KABZG220
	Inherits CYLARIA.ENTW.iBS.iBSForm


	''' <summary>
	''' Both grids are unbound and their value lists cleared first, so a reload never shows rows or
	''' lists from an earlier group.
	''' </summary>
	Private Sub L_HOLE_KA()
		ZFANZ.DataSource = Nothing
		KAANZ.DataSource = Nothing
		ZFANZ.DisplayLayout.ValueLists.Clear()
		KAANZ.DisplayLayout.ValueLists.Clear()

		' Becomes True as soon as any row has KFAK other than 1, and drives the warning after the
		' grids are filled.
		Dim KorFakAn As Boolean = False

		Dim cmdKABKOA As New System.Data.Odbc.OdbcCommand
		Try
			cmdKABKOA.Parameters.Clear()
			cmdKABKOA.Connection = cnnPGMKAIBS
			' ORDER BY NUMMER sets the row order of both grids.
			cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
			cmdKABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
			cmdKABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
			cmdKABKOA.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ka_gruppe
			cmdKABKOA.CommandType = CommandType.Text

			daKABKOA.SelectCommand = cmdKABKOA
			dtKABKOA = New DataTable
			daKABKOA.Fill(dtKABKOA)
			' With no rows the grids stay empty, the message has only an OK button, and neither
			' summing method is called.
			If dtKABKOA.Rows.Count = 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
				cmdKABKOA.Dispose()
				Exit Sub
			End If
		Catch ex As Exception
			' A failed query is reported through Fehlermeldung and the method leaves with empty
			' grids.
			Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
			cmdKABKOA.Dispose()
			Exit Sub
		End Try

		'Progressbar
		HITS = dtKABKOA.Rows.Count
		' The progress bar is sized to the row count and stepped once per row inside the loop.
		L_PB_ANZ("EIN", HITS)

		Dim str_Art As String

		' The added columns hold formatted text only, while the loop carries the numbers used in
		' the next steps in local Decimal variables.
		dtKABKOA.Columns.Add("KNR", GetType(String))
		dtKABKOA.Columns.Add("KBZ", GetType(String))
		dtKABKOA.Columns.Add("MLA", GetType(String))
		dtKABKOA.Columns.Add("MLZ", GetType(String))
		dtKABKOA.Columns.Add("MLB", GetType(String))
		dtKABKOA.Columns.Add("STD", GetType(String))
		dtKABKOA.Columns.Add("NET", GetType(String))
		dtKABKOA.Columns.Add("GEM", GetType(String))
		dtKABKOA.Columns.Add("BGA", GetType(String))
		dtKABKOA.Columns.Add("AGA", GetType(String))
		dtKABKOA.Columns.Add("WUA", GetType(String))
		dtKABKOA.Columns.Add("SUM", GetType(String))
		dtKABKOA.Columns.Add("UPR", GetType(String))
		dtKABKOA.Columns.Add("HKA", GetType(String))
		dtKABKOA.Columns.Add("SHK", GetType(String))

		dtKABKOA.Columns.Add("BAU", GetType(String))

		dtKABKOA.Columns.Add("NEP", GetType(String))

		Dim KMG As Decimal = 0.0
		Dim ZFAK As Decimal = 0.0
		Dim BFAK As Decimal = 0.0
		Dim KFAK As Decimal = 0.0
		Dim BGK As Decimal = 0.0
		Dim AGK As Decimal = 0.0
		Dim WUG As Decimal = 0.0

		Dim NET As Decimal = 0.0
		Dim GEM As Decimal = 0.0
		Dim BGA As Decimal = 0.0
		Dim AGA As Decimal = 0.0
		Dim WUA As Decimal = 0.0
		Dim SUM As Decimal = 0.0
		Dim UPR As Decimal = 0.0
		Dim STD As Decimal = 0.0

		Dim KOS As Decimal = 0.0
		Dim ML_SUM As Decimal = 0.0

		Dim NEP As Decimal = 0.0
		Dim GESAM_NEP As Decimal = 0.0

		Try
			For Row As Integer = 0 To dtKABKOA.Rows.Count - 1

				UPB.PerformStep()

				str_Art = iBSStr(dtKABKOA.Rows(Row).Item("ART")).Trim

				With dtKABKOA.Rows(Row)
					.Item("KNR") = iBSStr(dtKABKOA.Rows(Row).Item("NUMMER")).Trim
					.Item("KBZ") = iBSStr(dtKABKOA.Rows(Row).Item("KBEZ")).Trim
					.Item("MLA") = iBSDec(dtKABKOA.Rows(Row).Item("ML")).ToString("###,###,##0.00")
					' KMG is ML times ZFAK rounded to two places, e.g. ML 10 and ZFAK 1.15 give
					' 11.50.
					KMG = Math.Round(iBSDec(dtKABKOA.Rows(Row).Item("ML")) * iBSDec(dtKABKOA.Rows(Row).Item("ZFAK")), 2, MidpointRounding.AwayFromZero)
					.Item("MLZ") = iBSDec(KMG).ToString("###,###,##0.00")

					' For ART "S", the stored BFAK is divided by ZFAK to six places and written
					' back into the row, e.g. 2.3 / 1.15 = 2.000000; other rows keep BFAK and
					' blank their ML columns.
					If str_Art = "S" Then
						BFAK = Math.Round(iBSDec(dtKABKOA.Rows(Row).Item("BFAK")) / iBSDec(dtKABKOA.Rows(Row).Item("ZFAK")), 6, MidpointRounding.AwayFromZero)
						.Item("BFAK") = iBSDec(BFAK).ToString("##0.000000")
					Else
						BFAK = iBSDec(dtKABKOA.Rows(Row).Item("BFAK"))
						.Item("MLA") = ""
						.Item("MLB") = ""
						.Item("MLZ") = ""
					End If

					ML_SUM = iBSDec(dtKABKOA.Rows(Row).Item("ML"))
					If str_Art = "S" Then .Item("MLB") = Math.Round(KMG * BFAK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
					' Zero values are blanked by comparing the formatted text with "0,00", which
					' matches only where the decimal separator is a comma.
					If .Item("MLB") = "0,00" Then .Item("MLB") = ""
					Try
						.Item("BAU") = ""
						' A DBNull or absent BGK_AUS makes the comparison throw, and the Catch
						' leaves BAU empty.
						If dtKABKOA.Rows(Row).Item("BGK_AUS") = "T" Then
							.Item("BAU") = "T"
						End If
					Catch ex As Exception
						.Item("BAU") = ""
					End Try


					KFAK = iBSDec(dtKABKOA.Rows(Row).Item("KFAK"))
					ZFAK = iBSDec(dtKABKOA.Rows(Row).Item("ZFAK"))
					BGK = iBSDec(dtKABKOA.Rows(Row).Item("BGK"))
					AGK = iBSDec(dtKABKOA.Rows(Row).Item("AGK"))
					WUG = iBSDec(dtKABKOA.Rows(Row).Item("WUG"))
					.Item("NUMMER") = (iBSStr(dtKABKOA.Rows(Row).Item("NUMMER"))).Trim

					' The menu option selects where hours and cost come from (STD_FA/KOS_FA,
					' STD_VA/KOS_VA, or STUNDEN/KOS_D), while NEP always comes from KOS_NEP.
					If tsm_MH_FA.Checked = True Then
						.Item("STD") = iBSDec(dtKABKOA.Rows(Row).Item("STD_FA")).ToString("###,###,##0.00")
						If .Item("STD") = "0,00" Then .Item("STD") = ""
						STD = iBSDec(dtKABKOA.Rows(Row).Item("STD_FA"))
						KOS = iBSDec(dtKABKOA.Rows(Row).Item("KOS_FA"))
						NEP = iBSDec(dtKABKOA.Rows(Row).Item("KOS_NEP"))
					ElseIf tsm_MH_VA.Checked = True Then
						.Item("STD") = iBSDec(dtKABKOA.Rows(Row).Item("STD_VA")).ToString("###,###,##0.00")
						If .Item("STD") = "0,00" Then .Item("STD") = ""
						STD = iBSDec(dtKABKOA.Rows(Row).Item("STD_VA"))
						KOS = iBSDec(dtKABKOA.Rows(Row).Item("KOS_VA"))
						NEP = iBSDec(dtKABKOA.Rows(Row).Item("KOS_NEP"))
					Else
						.Item("STD") = iBSDec(dtKABKOA.Rows(Row).Item("STUNDEN")).ToString("###,###,##0.00")
						If .Item("STD") = "0,00" Then .Item("STD") = ""
						STD = iBSDec(dtKABKOA.Rows(Row).Item("STUNDEN"))
						KOS = iBSDec(dtKABKOA.Rows(Row).Item("KOS_D"))
						NEP = iBSDec(dtKABKOA.Rows(Row).Item("KOS_NEP"))
					End If

					GESAM_NEP = GESAM_NEP + NEP

					' With the option checked, KFAK scales KOS here; unchecked, it scales NET
					' further down instead.
					If tsm_KFAKTOR.Checked = True Then
						KOS = Math.Round(KOS * KFAK, 2, MidpointRounding.AwayFromZero)
					End If

					If KFAK <> 1 Then
						KorFakAn = True
					End If

					'Berechnung der Werte
					If str_Art = "S" Then
						' For "S" rows NET is ML times hours, e.g. 10 × 2.5 = 25.00, except in FA
						' mode where the chosen cost is used.
						NET = Math.Round(ML_SUM * STD, 2, MidpointRounding.AwayFromZero)
						If tsm_MH_FA.Checked Then NET = KOS
						.Item("NET") = NET.ToString("###,###,##0.00")
					Else
						.Item("STD") = ""
						.Item("NET") = KOS.ToString("###,###,##0.00")
						NET = KOS
					End If
					If .Item("NET") = "0,00" Then .Item("NET") = ""
					If .Item("STD") = "0,00" Then .Item("STD") = ""

					If Not tsm_KFAKTOR.Checked Then
						NET = Math.Round(NET * KFAK, 2, MidpointRounding.AwayFromZero)
					End If

					' Each factor minus one is applied to the running sum: NET 100, ZFAK 1.10
					' gives GEM 10 and SUM 110; BGK 1.05 gives BGA 5.50 and SUM 115.50; AGK 1.02
					' gives AGA 2.31 and SUM 117.81.
					GEM = Math.Round(NET * (ZFAK - 1), 2, MidpointRounding.AwayFromZero)
					SUM = Math.Round(NET + GEM, 2, MidpointRounding.AwayFromZero)
					.Item("GEM") = GEM.ToString("###,###,##0.00")
					If .Item("GEM") = "0,00" Then .Item("GEM") = ""
					SUM = Math.Round(NET + GEM, 2, MidpointRounding.AwayFromZero)

					BGA = Math.Round(SUM * (BGK - 1), 2, MidpointRounding.AwayFromZero)
					.Item("BGA") = BGA.ToString("###,###,##0.00")
					If .Item("BGA") = "0,00" Then .Item("BGA") = ""
					SUM = Math.Round(NET + GEM + BGA, 2, MidpointRounding.AwayFromZero)

					AGA = Math.Round(SUM * (AGK - 1), 2, MidpointRounding.AwayFromZero)
					.Item("AGA") = AGA.ToString("###,###,##0.00")
					If .Item("AGA") = "0,00" Then .Item("AGA") = ""
					SUM = Math.Round(NET + GEM + BGA + AGA, 2, MidpointRounding.AwayFromZero)

					WUA = Math.Round(SUM * (WUG - 1), 2, MidpointRounding.AwayFromZero)
					.Item("WUA") = WUA.ToString("###,###,##0.00")
					If .Item("WUA") = "0,00" Then .Item("WUA") = ""

					SUM = Math.Round(NET + GEM + BGA + AGA + WUA, 2, MidpointRounding.AwayFromZero)
					.Item("SUM") = SUM.ToString("###,###,##0.00")
					If .Item("SUM") = "0,00" Then .Item("SUM") = ""

					' UPR is SUM as a percentage of PR_GES_N, e.g. 117.81 of 1000 gives 11.78, and
					' the zero check avoids dividing by zero.
					If PR_GES_N = 0 Then
						UPR = 0.0
					Else
						UPR = Math.Round((SUM * 100) / PR_GES_N, 2, MidpointRounding.AwayFromZero)
					End If

					.Item("UPR") = UPR.ToString("##0.00")
					If .Item("UPR") = "0,00" Then .Item("UPR") = ""

					.Item("HKA") = iBSStr(dtKABKOA.Rows(Row).Item("KA_SUM")).Trim
					' The flag is only ever set here, never reset.
					If .Item("HKA") <> "" Then UkaVorhanden = True

					' SHK gets the already formatted SUM text, blank when zero.
					.Item("SHK") = .Item("SUM")

					.Item("NEP") = NEP.ToString("###,###,##0.00")

				End With

			Next


			' Both grids share one DataTable, so they show the same rows and values.
			KAANZ.Show()
			KAANZ.DataSource = dtKABKOA

			ZFANZ.Show()
			ZFANZ.DataSource = dtKABKOA

			L_PB_ANZ("AUS", 0)

		Catch ex As Exception
			Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
			Exit Sub
		Finally
			' Runs on the normal path and after the Catch's Exit Sub alike, so the command is
			' disposed either way.
			If (Not cmdKABKOA Is Nothing) Then cmdKABKOA.Dispose()
		End Try

		' Both are called only after the table is bound and the loop has finished without error.
		L_HKA_SUM()
		L_BGK_SUM()

		' The warning shows only when some row has KFAK other than 1 and the factor is not being
		' folded into the net values.
		If KorFakAn = True And tsm_KFAKTOR.Checked = False Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Achtung:")
			PutItemID(ASKText, "T1", "In diesem Projekt sind Korrekturfaktoren vorhanden!")
			PutItemID(ASKText, "T2", "Die Option 'Korrekturfaktor in Netto einrechnen' ist aber nicht aktiviert!")
			PutItemID(ASKText, "T3", "")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")
			PutItemID(ASKText, "B0", "OK")
			PutItemID(ASKText, "B1", "")
			PutItemID(ASKText, "B2", "")
			PutItemID(ASKText, "B3", "")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "!")
			DollarStatus = 0
			ASK()
		End If

		' The total adds up the unrounded KOS_NEP of every row and is shown with a euro sign.
		GESAMT_NEP.Value = GESAM_NEP.ToString("###,###,##0.00") & " €"

	End Sub


End Class
