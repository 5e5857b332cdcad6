' Turns the booking lines of one document, read from KABRDA by firm, type R, year, BKR and number,
' into posting rows in FIEINMAL. Every line that is booked gets an amount. Lines are then grouped
' by account, cost centre, tax code and KSTR, and net and tax are summed per group in dtF1. Each
' group becomes one new FIEINMAL row numbered from the shared lfd_nr counter. If tsm_KTR is
' unchecked and there is only one group, the existing row at akt_lfd_nr is updated instead and no
' new rows are written. The method relies on form state set up beforehand, above all the header in
' dtKABRKO row 0, plus dtFIEINMAL/daFIEINMAL, BUMO, bu_text and the misch_steuer fields.
Imports telleRio.AppCode

Imports VS = Microsoft.VisualBasic
Imports System
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolBars
Imports Infragistics.Win.UltraWinEditors
Imports System.Data
Imports System.Data.Odbc
Partial Public Class KABBU300
    Inherits Global.CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionen"


#Region "L_BUCHEN_RD"

	''' <summary>
	''' The three arguments select the KABRDA lines to book. Any line with a zero account, cost
	''' centre or tax code falls back to the header in dtKABRKO row 0, so that row must be loaded
	''' before this is called.
	''' </summary>
	Private Sub L_BUCHEN_RD(ByVal _renr As String, ByVal _jahr As Integer, ByVal _bkr_ As Integer)
		Dim cmd As New OdbcCommand
		Dim art As String, wert As Decimal, vwert As Decimal, SumF As Decimal, DP As Decimal
		Dim sako As Integer, kost As Integer, ust As Integer, zsumme_mwst As Decimal, kstr As Integer
		Dim f_found As Boolean
		Dim r As DataRow, nr As DataRow

		'Sonderbehandlung wegen RD-Erstellung direkt aus Kreditorenbuchung
		Try
			With cmd
				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				' ZEILE order matters, because Letzte_Kostenstelle ends up holding the last
				' nonzero cost centre in line order.
				.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? ORDER BY ZEILE ASC"
				.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
				.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
				.Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = _jahr
				.Parameters.Add("BKR", Odbc.OdbcType.Char).Value = _bkr_
				.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _renr

				.CommandType = CommandType.Text
				daKABRDA.SelectCommand = cmd

				' A fresh table is built on each call, so lines from an earlier document never mix
				' in. With no lines the method ends here and FIEINMAL is not touched.
				dtKABRDA = New DataTable
				daKABRDA.Fill(dtKABRDA)

				If dtKABRDA.Rows.Count = 0 Then
					Exit Sub
				End If
			End With

		Catch Err As Exception
			' Errors are reported through Fehlermeldung and end the method before anything is
			' written.
			Dim stack1 As New StackTrace
			Dim fehler1 As New Fehlermeldung(stack1, Err)
			Exit Sub
		Finally
			If Not cmd Is Nothing Then
				cmd.Dispose()
			End If
		End Try


		' Group table with one row per distinct SAKO, KOST, USNR and KSTR combination, holding the
		' summed net amount, the summed tax and the tax rate used.
		dtF1 = New DataTable("F1")
		dtF1.Columns.Add("SAKO", GetType(Int32))
		dtF1.Columns.Add("KOST", GetType(Int32))
		dtF1.Columns.Add("KSTR", GetType(Int32))
		dtF1.Columns.Add("USNR", GetType(Int32))
		dtF1.Columns.Add("NSUM", GetType(Decimal))
		dtF1.Columns.Add("MSUM", GetType(Decimal))
		dtF1.Columns.Add("MWST", GetType(Decimal))

		art = ""
		wert = 0
		vwert = 0
		SumF = 0
		DP = 0
		zsumme_mwst = 0
		sako = 0
		kost = 0
		kstr = 0
		ust = 0

		Try
			For i As Integer = 0 To dtKABRDA.Rows.Count - 1
				' Lines marked #, Z, *, R, B or D are left out entirely; only other KZ values
				' reach the amount calculation.
				art = iBSStr(dtKABRDA.Rows(i)("KZ"))
				If art = "#" _
					Or art = "Z" _
					Or art = "*" _
					Or art = "R" _
					Or art = "B" _
					Or art = "D" Then
					Continue For
				End If

				'Sachkontonummer holen
				If iBSInt(dtKABRDA.Rows(i)("ELKO")) = 0 Then
					' A zero ELKO on the line means the header account is used; KOST and UST fall
					' back to the header the same way below.
					sako = iBSInt(dtKABRKO.Rows(0)("SAKO"))
				Else
					sako = iBSInt(dtKABRDA.Rows(i)("ELKO"))
				End If

				'Kostenstelle holen
				If iBSInt(dtKABRDA.Rows(i)("KOST")) = 0 Then
					kost = iBSInt(dtKABRKO.Rows(0)("KOST"))
				Else
					kost = iBSInt(dtKABRDA.Rows(i)("KOST"))
				End If

				'wenn Kostenstelle eingegeben wurde, soll sie auch nach "#"-Zeile 
				If kost > 0 Then Letzte_Kostenstelle = kost

				'Umsatzsteuernummer holen
				If iBSInt(dtKABRDA.Rows(i)("UST")) = 0 Then
					ust = iBSInt(dtKABRKO.Rows(0)("USTNR"))
				Else
					ust = iBSInt(dtKABRDA.Rows(i)("UST"))
				End If

				' The BMENGE value is carried as KSTR, the fourth part of the group key.
				kstr = iBSInt(dtKABRDA.Rows(i)("BMENGE"))

				art = iBSStr(dtKABRDA.Rows(i)("KZ"))
				wert = iBSDec(dtKABRDA.Rows(i)("MENGE"))
				' A MENGE of 0 counts as 1, so a line with only a FAKTOR still books FAKTOR plus
				' its percentage.
				If wert = 0 Then wert = 1
				vwert = iBSDec(dtKABRDA.Rows(i)("FAKTOR"))
				DP = iBSDec(dtKABRDA.Rows(i)("PROZENT"))
				' A P line books the negative PROZENT share of FAKTOR, e.g. FAKTOR 200 with
				' PROZENT 5 gives -10.00. Other booked lines get MENGE times FAKTOR plus PROZENT
				' percent of that, e.g. 3 x 12.50 with 10 gives 37.50 + 3.75 = 41.25.
				If art = "Z" Then
					DP = iBSDec(dtKABRDA.Rows(i)("PROZENT"))
					zsumme_mwst = iBSDec(dtKABRDA.Rows(i)("PROZENT"))
					wert = 0
				ElseIf art = "P" Then
					'Prozentzeile
					SumF = Math.Round(-vwert * DP / 100, 2, MidpointRounding.AwayFromZero)
				ElseIf art = "#" Then
					If iBSStr(dtKABRDA.Rows(i)("TEXT")).Trim.ToLower.IndexOf("!") < 0 Then
						SumF = Math.Round(vwert * -1, 2, MidpointRounding.AwayFromZero)
					End If
				Else
					'Berechnen
					If wert = 0 And vwert = 0 Then
						SumF = 0
					ElseIf wert = 0 Then
						SumF = Math.Round(vwert + (vwert * DP / 100), 2, MidpointRounding.AwayFromZero)
					Else
						SumF = Math.Round((wert * vwert) + ((wert * vwert * DP / 100)), 2, MidpointRounding.AwayFromZero)
					End If
				End If
				' A line whose amount is zero creates no group and no posting.
				If SumF <> 0 Then
					Try
						' The surcharge percentage is deducted from every line, whichever group
						' it falls into. Example: SumF 100.00 with ZUSCHLAG_PR 10 gives 90.00.
						If iBSDec(dtKABRKO.Rows(0)("ZUSCHLAG_PR")) <> 0 Then
							' If reading ZUSCHLAG_PR fails, the error is swallowed and SumF stays
							' unreduced.
							SumF = Math.Round(SumF - (SumF * iBSDec(dtKABRKO.Rows(0)("ZUSCHLAG_PR")) / 100), 2, MidpointRounding.AwayFromZero)
						End If
					Catch ex As Exception
					End Try
					'***Interne_Sortierung***
					f_found = False

					' Lines merge only when all four keys match. Tax is rounded per line at the
					' group's stored rate and then added, so MSUM can differ by cents from
					' rounding the group total once.
					For Each r1 As DataRow In dtF1.Rows
						If iBSInt(r1("SAKO")) = sako _
							And iBSInt(r1("KOST")) = kost _
							And iBSInt(r1("USNR")) = ust _
							And iBSInt(r1("KSTR")) = kstr Then
							r1("NSUM") += SumF
							r1("MSUM") += Math.Round((SumF * iBSDec(r1("MWST"))) / 100, 2, MidpointRounding.AwayFromZero)
							f_found = True
							Exit For
						End If
					Next

					If f_found = False Then
						' The new group's rate is whatever mwst_satz holds after L_LESE_MW(ust);
						' storing it in MWST lets later matching lines reuse it. For example,
						' 41.25 at 19 gives MSUM 7.84.
						Call L_LESE_MW(ust)

						nr = dtF1.NewRow
						nr("SAKO") = sako
						nr("KOST") = kost
						nr("KSTR") = kstr
						nr("USNR") = ust
						nr("NSUM") = SumF
						nr("MSUM") = Math.Round((SumF * mwst_satz) / 100, 2, MidpointRounding.AwayFromZero)
						nr("MWST") = mwst_satz
						dtF1.Rows.Add(nr)
					End If
				End If
			Next
		Catch Err As Exception
			Dim stack1 As New StackTrace
			Dim fehler1 As New Fehlermeldung(stack1, Err)
			Exit Sub
		Finally
		End Try


		' Net and tax of every group are both raised by zsumme_mwst percent, e.g. NSUM 200.00 with
		' 5 becomes 210.00.
		If zsumme_mwst <> 0 Then
			For Each r In dtF1.Rows
				r("NSUM") = Math.Round(iBSDec(r("NSUM")) + (iBSDec(r("NSUM")) * zsumme_mwst / 100), 2, MidpointRounding.AwayFromZero)
				r("MSUM") = Math.Round(iBSDec(r("MSUM")) + (iBSDec(r("MSUM")) * zsumme_mwst / 100), 2, MidpointRounding.AwayFromZero)
			Next
		End If

		' With tsm_KTR unchecked and a single group, no new rows are written. The row at
		' akt_lfd_nr gets the group's account as GKTO, KZ_GBU M and an empty quantity, and the
		' method ends, also skipping the misch_steuer update.
		If tsm_KTR.Checked = False Then

			If dtF1.Rows.Count = 1 Then
				Dim en As New OdbcCommand

				Try
					With en
						.Parameters.Clear()
						.Connection = cnnPGMDBIBS
						.CommandText = "SELECT * FROM FIEINMAL WHERE FIRMA = ? AND LFD_NR_UEB = ? AND LFD_NR = ?"
						.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = FIRMA.Value
						.Parameters.Add("LFD_NR_UEB", Odbc.OdbcType.Char).Value = Uebergabe_Nr
						.Parameters.Add("LFD_NR", Odbc.OdbcType.Char).Value = akt_lfd_nr

						.CommandType = CommandType.Text
						daFIEINMAL.SelectCommand = en
						dtFIEINMAL = New DataTable
						daFIEINMAL.Fill(dtFIEINMAL)

						If dtFIEINMAL.Rows.Count > 0 Then

							dtFIEINMAL.Rows(0)("GKTO") = dtF1.Rows(0)("SAKO")
							dtFIEINMAL.Rows(0)("KZ_GBU") = "M"
							dtFIEINMAL.Rows(0)("MENGE") = System.DBNull.Value
							dtFIEINMAL.Rows(0)("ME") = System.DBNull.Value
							If iBSDec(dtFIEINMAL.Rows(0)("KOSTENSTELLE")) = 0 Then
								' Letzte_Kostenstelle holds the last nonzero cost centre met in
								' the loop, or its earlier value if there was none.
								dtFIEINMAL.Rows(0)("KOSTENSTELLE") = Letzte_Kostenstelle
							End If
							daFIEINMAL.Update(dtFIEINMAL)
						End If
					End With

				Catch Err As Exception
					Dim stack1 As New StackTrace
					Dim fehler1 As New Fehlermeldung(stack1, Err)
					Exit Sub
				Finally
					If Not en Is Nothing Then
						en.Dispose()
					End If
				End Try
				Exit Sub
			End If

		End If

		' ust_sum totals the tax of all written rows for the misch_steuer row update at the end.
		Dim ust_sum As Decimal
		ust_sum = 0
		For Each r In dtF1.Rows
			' lfd_nr is a shared running counter, advanced once per group, so each new row takes
			' the next number under Uebergabe_Nr.
			lfd_nr = lfd_nr + 1
			' On this path dtFIEINMAL is not loaded here, so it must already have FIEINMAL's
			' columns and daFIEINMAL a matching adapter.
			nr = dtFIEINMAL.NewRow

			nr("FIRMA") = FIRMA.Value
			nr("LFD_NR_UEB") = Uebergabe_Nr
			nr("LFD_NR") = lfd_nr
			' BUMO is stored as MM.yyyy, with the month zero-padded to two digits.
			nr("BUMO") = iBSDate(BUMO.Value).Month.ToString("00") & "." & iBSDate(BUMO.Value).Year.ToString("0000")
			nr("BUMO_MM") = iBSInt(iBSDate(BUMO.Value).Month)
			nr("BUMO_JJJJ") = iBSInt(iBSDate(BUMO.Value).Year)

			' Document type and number range depend on header ART. For N and G, a nonzero _GEM
			' value overrides the normal one when misch_steuer is set. A and S use their own
			' fields, and any other ART uses the TSS fields.
			If iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "N" Then
				If misch_steuer = True Then
					If iBSInt(BA_SK_GEM.Value) = 0 Then
						nr("BELA") = BA_SK.Value
					Else
						nr("BELA") = BA_SK_GEM.Value
					End If
				Else
					nr("BELA") = BA_SK.Value
				End If
				nr("BELKR") = BELEGKREIS.Value
			ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "G" Then
				If misch_steuer = True Then
					If iBSInt(BA_SKG_GEM.Value) = 0 Then
						nr("BELA") = BA_SKG.Value
					Else
						nr("BELA") = BA_SKG_GEM.Value
					End If
				Else
					nr("BELA") = BA_SKG.Value
				End If
				nr("BELKR") = BELEGKREIS.Value
			ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "A" Then
				nr("BELA") = BA_ARS.Value
				nr("BELKR") = BELEGKREIS_AR.Value
			ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "S" Then
				nr("BELA") = BA_SRS.Value
				nr("BELKR") = BELEGKREIS_SR.Value
			Else
				nr("BELA") = BA_TSS.Value
				nr("BELKR") = BELEGKREIS_TS.Value
			End If

			nr("BELEG") = _renr
			nr("DAT_BELEG") = iBSStr(dtKABRKO.Rows(0)("RDATUM"))

			nr("KTO") = iBSInt(r("SAKO"))
			nr("GKTO") = System.DBNull.Value
			nr("BETRAG") = System.DBNull.Value
			' Only the euro fields are filled: net goes to BETRAG_EU and tax to UST_BETRAG_EU.
			nr("BETRAG_EU") = iBSDec(r("NSUM"))
			nr("BETRAG_FW") = System.DBNull.Value
			nr("SL_UST") = iBSInt(r("USNR"))
			nr("UST_BETRAG") = System.DBNull.Value
			nr("UST_BETRAG_EU") = iBSDec(r("MSUM"))
			ust_sum = ust_sum + iBSDec(r("MSUM"))
			nr("UST_BETRAG_FW") = System.DBNull.Value

			' Texts over 35 characters are cut to their first 34; a text of exactly 35 is kept
			' whole.
			If bu_text.Length > 35 Then
				nr("TEXT") = bu_text.Substring(0, 34)
			Else
				nr("TEXT") = bu_text
			End If

			nr("KOSTENSTELLE") = iBSInt(r("KOST"))

			nr("GEWERK") = 1
			nr("ABRECHNUNG") = 1
			nr("ANF_NR") = 1
			nr("ANZ_NR") = 0
			nr("ME") = System.DBNull.Value
			nr("MENGE") = System.DBNull.Value
			nr("KSTR") = iBSInt(r("KSTR"))
			' LEMO is the last day of the booking month as dd.MM.yyyy, taken from
			' DateTime.DaysInMonth, so February in a leap year ends on 29.
			nr("LEMO") = DateTime.DaysInMonth(iBSDate(BUMO.Value).Year, iBSDate(BUMO.Value).Month) & "." & iBSDate(BUMO.Value).Month.ToString("00") & "." & iBSDate(BUMO.Value).Year.ToString("0000")
			nr("NR_GER") = System.DBNull.Value
			nr("REF") = System.DBNull.Value

			nr("ZB") = iBSInt(dtKABRKO.Rows(0)("ZB"))
			nr("ZB_TAGE") = System.DBNull.Value
			nr("ZB_PROZ") = System.DBNull.Value
			nr("ZB_BETRAG") = System.DBNull.Value
			nr("ZB_BETRAG_EU") = System.DBNull.Value
			nr("ZB_BETRAG_FW") = System.DBNull.Value
			nr("DAT_VALUTA") = System.DBNull.Value
			nr("DAT_FAELL") = System.DBNull.Value

			nr("SKONTOF") = System.DBNull.Value
			nr("SKONTOF_EU") = System.DBNull.Value
			nr("SKONTOF_FW") = System.DBNull.Value
			nr("NR_MAHN") = System.DBNull.Value
			nr("KZ_UST") = 0
			nr("KZ_GBU") = "O"
			nr("KZ_SPERRE") = "N"
			nr("KZ_WAEHR") = "E"
			nr("KZ_STAT") = "F"
			nr("KZ_URSPRUNG") = "F"
			nr("KZ_STORNO") = "F"
			nr("EX_DATEI_NR") = System.DBNull.Value
			nr("FEHLER_NR") = System.DBNull.Value
			nr("DAT_ANL") = ZeitMarke()
			nr("USER_ANL") = BENUTZER
			nr("DAT_AEND") = System.DBNull.Value
			nr("USER_AEND") = System.DBNull.Value
			nr("BELEGREF") = System.DBNull.Value
			Try
				dtFIEINMAL.Rows.Add(nr)
				' Each row is saved as soon as it is added. On failure, RejectChanges only drops
				' the unsaved row, so rows saved in earlier passes stay in FIEINMAL, and alles_ok
				' is left False.
				daFIEINMAL.Update(dtFIEINMAL)
				anzahl_buch = anzahl_buch + 1
				alles_ok = True
			Catch ex As Exception
				ASKText = ""
				' Shows a one-button OK message through ASK, then logs the exception via
				' Fehlermeldung.
				PutItemID(ASKText, "T0", "Fehler beim Schreiben [Sachkonto] der FIEINMAL! Siehe auch folgende Systemmeldung!")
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
				PutItemID(ASKText, "BI", "F") 'Info-Icon
				DollarStatus = 0
				ASK()

				Dim stack1 As New StackTrace
				Dim fehler1 As New Fehlermeldung(stack1, ex)
				dtFIEINMAL.RejectChanges()
				alles_ok = False
				Exit Sub
			End Try
		Next

		'BEtrag Gegenkonto in Mischsteuerbuchung aktualiseren
		If misch_steuer = True Then
			' The misch_steuer row at misch_lfd_nr gets the summed tax added to BETRAG_EU and
			' stored as UST_BETRAG_EU, e.g. 100.00 with ust_sum 19.00 becomes 119.00.
			Dim en2 As New OdbcCommand
			Try
				With en2
					.Parameters.Clear()
					.Connection = cnnPGMDBIBS
					.CommandText = "SELECT * FROM FIEINMAL WHERE FIRMA = ? AND LFD_NR_UEB = ? AND LFD_NR = ?"
					.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = FIRMA.Value
					.Parameters.Add("LFD_NR_UEB", Odbc.OdbcType.Char).Value = Uebergabe_Nr
					.Parameters.Add("LFD_NR", Odbc.OdbcType.Char).Value = misch_lfd_nr

					.CommandType = CommandType.Text
					daFIEINMAL.SelectCommand = en2
					' Reloading replaces dtFIEINMAL, so afterwards it holds only this one row.
					dtFIEINMAL = New DataTable
					daFIEINMAL.Fill(dtFIEINMAL)

					If dtFIEINMAL.Rows.Count > 0 Then
						dtFIEINMAL.Rows(0)("BETRAG_EU") = Math.Round(iBSDec(dtFIEINMAL.Rows(0)("BETRAG_EU")) + ust_sum, 2, MidpointRounding.AwayFromZero)
						dtFIEINMAL.Rows(0)("UST_BETRAG_EU") = ust_sum
						daFIEINMAL.Update(dtFIEINMAL)
					End If
				End With

			Catch Err As Exception
				Dim stack1 As New StackTrace
				Dim fehler1 As New Fehlermeldung(stack1, Err)
				Exit Sub
			Finally
				If Not en2 Is Nothing Then
					en2.Dispose()
				End If
			End Try
		End If
	End Sub
#End Region

#End Region

End Class
