' Builds the closing rows of a printed calculation: it appends total, discount, VAT and gross
' lines to the POSITION table of LLDRUCK and fills matching header fields in its KOPF table.
' L_GRLEI works on shared form state: the running net total gpn, the per-rate sums Summe_16 and
' Summe_19, the discount settings in the first row of dtKABPRO, and the BRUNAL_ and
' ZUGFeRD_Nachlass fields it writes. Each POSITION row carries Verbindung and Verteiler plus a
' GRUPPE code marking its kind. Rows are added in print order: total, discount heading, discounts
' and subtotals, VAT, gross sum. gpn holds the net total on entry and each applied discount lowers
' it in place.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO.DirectoryInfo
Imports System.IO.FileInfo
Partial Public Class KAL350
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Control moves by GoTo. Label 10 re-enters the gross-discount check after the first discount.
	''' Label 20 jumps straight to the VAT rows, skipping the remaining discount rows and subtotals.
	''' </summary>
	Private Sub L_GRLEI()
		' Index of the KOPF row that receives the per-sheet header fields. It stays 0 unless the
		' sheet search below finds another row.
		Dim grnx_Nr As Integer = 0
		Dim PosRow As DataRow
		Dim NLDRow As DataRow
		Dim i As Integer
		Dim NL_pkz As Integer
		Dim NL_PROZENT As Decimal
		Dim NL_bez As String
		Dim NL_EURn As Decimal
		Dim r As Decimal
		Dim r0 As Decimal
		Dim NL_ZWI As String
		Dim NL_AB02 As Decimal
		Dim NL_AB02_r As Decimal
		Dim NL_AB02_r_KUM As Decimal
		Dim MwstRow As DataRow
		Dim NL_SUM As Decimal
		'macht es überhaupt sinn hier Nachlässe abzuarbeiten ??????????????????????????????????????
		If tsm_LEI.Checked = True Then L_GR999()


		'Auswertung Hauptgewerk

		If DD_ART.Value = "B" Then
			Try
				'Blattnummer suchen ?????
				grnx_Nr = 0
				' Scans KOPF rows for the current BlattNummer. When no row matches, reading past
				' the last row throws, and the Catch falls back to row 0, so an unmatched sheet
				' writes its header values to the first row.
				For _Merker = 0 To 10000
					If LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Blattnummer") = BlattNummer Then
						Exit For
					End If
					grnx_Nr = grnx_Nr + 1
				Next
			Catch ex As Exception
				grnx_Nr = 0
			End Try
		End If
		' Leistungsstand_Neu always goes to row 0, while Leistungsstand below uses the found row.
		' The format "###,###,##0.00" uses the current culture's separators and always shows two
		' decimals.
		LLDRUCK.Tables("KOPF").Rows(0).Item("Leistungsstand_Neu") = gpn.ToString("###,###,##0.00")


		' Runs only when both tax rates carry amounts. Both branches add the gap to Summe_19, so
		' Summe_19 ends as gpn minus Summe_16 and any difference lands in the 19% share. For
		' example, gpn 1000, Summe_16 300 and Summe_19 690 give a gap of 10 and Summe_19 700.
		If Summe_16 <> 0 And Summe_19 <> 0 Then

			Dim GesamtSumme As Decimal = gpn - Summe_16 - Summe_19

			If GesamtSumme > 0 Then
				Summe_19 = Summe_19 + GesamtSumme
			End If
			If GesamtSumme < 0 Then
				Summe_19 = Summe_19 + GesamtSumme
			End If

			PosRow = LLDRUCK.Tables("POSITION").NewRow
			PosRow = LLDRUCK.Tables("POSITION").NewRow
			' Group 50019 and 50016 rows show the two per-rate totals, 19% first.
			PosRow.Item("Verbindung") = Verbindung
			PosRow.Item("Verteiler") = verteiler_nr
			PosRow.Item("GRUPPE") = "50019"
			PosRow.Item("OZ") = ""
			PosRow.Item("KURZTEXT") = "Gesamtsumme 19%"
			PosRow.Item("GP") = Summe_19.ToString("###,###,##0.00")
			LLDRUCK.Tables("POSITION").Rows.Add(PosRow)

			PosRow = LLDRUCK.Tables("POSITION").NewRow
			PosRow.Item("Verbindung") = Verbindung
			PosRow.Item("Verteiler") = verteiler_nr
			PosRow.Item("GRUPPE") = "50016"
			PosRow.Item("OZ") = ""
			PosRow.Item("KURZTEXT") = "Gesamtsumme 16%"
			PosRow.Item("GP") = Summe_16.ToString("###,###,##0.00")
			LLDRUCK.Tables("POSITION").Rows.Add(PosRow)
		End If

		' ToLower makes the company-name match case-insensitive. On a match the BRUAB menu option
		' is cleared before L_LUXEMBURG runs.
		If AppVar.BEZ_FIRMA.ToLower.IndexOf("obvito") > -1 Then
			tsm_BRUAB.Checked = False
			L_LUXEMBURG()
		Else

		End If

		PosRow = LLDRUCK.Tables("POSITION").NewRow
		PosRow.Item("Verbindung") = Verbindung
		PosRow.Item("Verteiler") = verteiler_nr
		PosRow.Item("GRUPPE") = "500"
		PosRow.Item("OZ") = ""
		PosRow.Item("KURZTEXT") = ""
		PosRow.Item("GP") = gpn.ToString("###,###,##0.00")
		' A zero total prints an empty cell instead of a formatted zero.
		If gpn = 0 Then
			PosRow.Item("GP") = ""
		End If
		LLDRUCK.Tables("POSITION").Rows.Add(PosRow)

		LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Leistungsstand") = gpn.ToString("###,###,##0.00")
		'Auswertung des NL von der Kalkulation

		If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) = 0 And iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09")) = 0 Then
#Const Abzug_tun = 1 'ist ohne Abzüge; egal ob oder nicht. So wird aus der Auswertung keine Sache im Angebot
		Else
			' Discount processing runs unless both NL_PRO01 and NL_PRO09 are zero. NL_pkz selects
			' which percentage the gross-discount check uses: it is 0 on first entry and 1 after
			' the loop returns here through GoTo 10.
			NL_pkz = 0


10:         If BRUNAL_Merker = True Then

				Try
					' With BRUNAL_Merker set, one discount is kept out of the net rows, stored in
					' the BRUNAL_ fields, and control jumps to label 20. If NL_PRO02 is zero, that
					' discount is NL_PRO01 on the undiscounted gpn: gpn 1000 at 3 gives
					' BRUNAL_Summe -30.00, and gpn stays 1000 for the VAT. Otherwise the first
					' pass falls through to the loop, which prints discount 1 and returns with
					' NL_pkz 1, so NL_PRO02 is taken on the already reduced gpn.
					If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")) = 0 Then
						BRUNAL_Summe = Math.Round(gpn * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) / -100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
						BRUNAL_Basis = gpn.ToString("###,###,##0.00")
						BRUNAL_Prozent = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")).ToString("##0.00")
						BRUNAL_Text = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01"))
						GoTo 20 'iVBruttolstd
					ElseIf NL_pkz = 1 Then
						BRUNAL_Summe = Math.Round(gpn * iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")) / -100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
						BRUNAL_Basis = gpn.ToString("###,###,##0.00")
						BRUNAL_Prozent = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")).ToString("##0.00")
						BRUNAL_Text = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ02"))
						GoTo 20 'iVBruttolstd
					End If
				Catch ex As Exception

					' The exception is passed with the current stack trace to GL.Fehlermeldung,
					' and execution continues with the discount rows.
					Dim ff As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
				End Try

			End If

			'Position "Abzüge" schreiben
			'*********************************************
			PosRow = LLDRUCK.Tables("POSITION").NewRow
			PosRow.Item("Verbindung") = Verbindung
			PosRow.Item("Verteiler") = verteiler_nr
			' Group 510 is the heading row for the discount block and carries no amount.
			PosRow.Item("GRUPPE") = "510"
			PosRow.Item("OZ") = ""
			PosRow.Item("KURZTEXT") = "Abzüge"
			LLDRUCK.Tables("POSITION").Rows.Add(PosRow)


			i = 1
			NL_PROZENT = 0 : NL_bez = "" : NL_EURn = 0
			' r0 is the base for discounts not marked as intermediate. It holds the starting
			' total, or the total after the last intermediate discount.
			r = 0 : r0 = gpn : NL_ZWI = "" : NL_AB02 = 0 : NL_AB02_r = 0 : NL_AB02_r_KUM = 0


			' Each pass loads one discount slot from dtKABPRO. The percentage is negated so
			' deductions print and add as negative values. A slot whose NL_FREnn flag is false is
			' zeroed and so produces no row. NL_ZWI "T" marks a discount computed on the running
			' total and followed by a subtotal row.
			Do While i < 10
				If i = 1 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI01")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					' When a threshold NL_AB02 is set and gpn exceeds it, discount 1 is taken only
					' on the threshold amount, and its label shows that base.
					If iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) > 0 And gpn > iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) Then
						'ZU.Nachlaß - Basisbetrag erreicht
						'************************
						NL_AB02 = dtKABPRO.Rows(0).Item("NL_AB02")
						NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01")).Trim + " (Basis=" + NL_AB02.ToString("###,###,##0.00") + " €)"

					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE01")) = False Then
						NL_PROZENT = 0
					End If

				ElseIf i = 2 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ02")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI02")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					' Past the threshold, discount 2 applies only to the part above it, r0 minus
					' NL_AB02. See the worked example at the percentage calculation below.
					If iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) > 0 And gpn > iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) Then
						'ZU.Nachlaß - Basisbetrag erreicht
						'************************
						NL_AB02_r = r0 - iBSDec(dtKABPRO.Rows(0).Item("NL_AB02"))
						NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ02")).Trim + " (Basis=" + NL_AB02_r.ToString("###,###,##0.00") + " €)"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE02")) = False Then
						NL_PROZENT = 0
					End If
				ElseIf i = 3 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO03")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ03")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI03")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE03")) = False Then
						NL_PROZENT = 0
					End If
				ElseIf i = 4 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO04")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ04")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI04")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE04")) = False Then
						NL_PROZENT = 0
					End If
				ElseIf i = 5 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO05")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ05")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI05")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE05")) = False Then
						NL_PROZENT = 0
					End If
				ElseIf i = 6 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO06")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ06")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI06")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE06")) = False Then
						NL_PROZENT = 0
					End If
				ElseIf i = 7 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO07")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ07")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI07")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE07")) = False Then
						NL_PROZENT = 0
					End If
				ElseIf i = 8 Then
					NL_PROZENT = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO08")) * -1 '*-1 wegen der Darstellung
					NL_bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ08")).Trim
					If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI08")) Then
						NL_ZWI = "T"
					Else
						NL_ZWI = "F"
					End If
					If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE08")) = False Then
						NL_PROZENT = 0
					End If
				End If

				If NL_PROZENT <> 0 Then 'Nachlassdate drucken

					'darstellungsteil
					PosRow = LLDRUCK.Tables("POSITION").NewRow
					PosRow.Item("Verbindung") = Verbindung
					PosRow.Item("Verteiler") = verteiler_nr
					PosRow.Item("OZ") = ""
					PosRow.Item("KURZTEXT") = NL_bez

					' Magnitudes under 100 are percentages; larger values are fixed euro amounts.
					' The percent base is the running gpn for intermediate discounts and r0
					' otherwise, replaced by the threshold bases for slots 1 and 2. Example: gpn
					' 10000, NL_AB02 8000, slots at 2% and 5%, neither intermediate. Slot 1 gives
					' 8000 × -2/100 = -160, so gpn is 9840. Slot 2 uses 10000 - 8000 = 2000 and
					' gives -100, so gpn is 9740.
					If Math.Abs(NL_PROZENT) < 100 Then 'mit pkz
						If NL_ZWI = "T" Then
							r = Math.Round(gpn * NL_PROZENT / 100, 2, MidpointRounding.AwayFromZero)
						Else
							r = Math.Round(r0 * NL_PROZENT / 100, 2, MidpointRounding.AwayFromZero)
						End If
						If i = 1 And NL_AB02 <> 0 Then
							r = Math.Round(NL_AB02 * NL_PROZENT / 100, 2, MidpointRounding.AwayFromZero)
						End If
						If i = 2 And NL_AB02_r <> 0 Then
							r = Math.Round(NL_AB02_r * NL_PROZENT / 100, 2, MidpointRounding.AwayFromZero)
						End If
						PosRow.Item("GRUPPE") = "512"
						PosRow.Item("NL") = NL_PROZENT.ToString("###,###,##0.00") & " %"
						PosRow.Item("EP") = r.ToString("###,###,##0.00")
						' EP shows the discount amount, and GP shows the total before this
						' discount is applied.
						PosRow.Item("GP") = gpn.ToString("###,###,##0.00")
					Else 'ohne pkz
						' For a fixed amount, a setting of 250 was negated above, so r is -250.
						r = NL_PROZENT
						PosRow.Item("GRUPPE") = "514"
						PosRow.Item("NL") = r.ToString("###,###,##0.00") & " €"
						PosRow.Item("EP") = r.ToString("###,###,##0.00")
						PosRow.Item("GP") = gpn.ToString("###,###,##0.00")
					End If
					LLDRUCK.Tables("POSITION").Rows.Add(PosRow)
					' r is negative, so adding it lowers the total. When only one tax rate is in
					' use, its sum follows the new gpn; when both are set, neither is updated.
					gpn = gpn + r
					If Summe_16 = 0 Then
						Summe_19 = gpn
					ElseIf Summe_19 = 0 Then
						Summe_16 = gpn
					End If

					If NL_ZWI = "T" Then
						r0 = gpn 'für Zwischenbereich
					End If
					' Each applied discount is added to ZUGFeRD_Nachlass as a negative amount;
					' this method never resets it.
					ZUGFeRD_Nachlass = ZUGFeRD_Nachlass + r

					'Position nach 1 Nachlass wenn zwischen Berechnung
					'******************************************
					If NL_ZWI = "T" Then
						' A group 515 subtotal row follows each intermediate discount.
						PosRow = LLDRUCK.Tables("POSITION").NewRow
						PosRow.Item("Verbindung") = Verbindung
						PosRow.Item("Verteiler") = verteiler_nr
						PosRow.Item("KURZTEXT") = "Neue Zwischensumme"
						PosRow.Item("GRUPPE") = "515"
						PosRow.Item("GP") = gpn.ToString("###,###,##0.00")
						LLDRUCK.Tables("POSITION").Rows.Add(PosRow)
					End If

				End If

				' Only slots 1 to 4 fill KOPF header fields; later slots appear only as POSITION
				' rows. For fixed amounts, PRO and PKZ stay unset. _ZWI and Bruttosumme_Netto take
				' the total after this discount, and _ZWI is blanked again for non-intermediate
				' discounts.
				If i = 1 Then
					If NL_PROZENT <> 0 Then
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_BEZ") = NL_bez
						If Math.Abs(NL_PROZENT) < 100 Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_PRO") = NL_PROZENT.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_PKZ") = "%"
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_EKZ") = "€"
						Else

							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_EKZ") = "€"
						End If
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_ZWI") = gpn.ToString("###,###,##0.00")
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Bruttosumme_Netto") = gpn.ToString("###,###,##0.00")

						If NL_ZWI = "F" Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_01_ZWI") = ""
						End If
					End If
					' With BRUNAL_Merker set, the loop is left after slot 1 through GoTo 10.
					' Unless an exception occurs there, slots 2 onward, the 519 subtotal and
					' Leistungsstand_nach_NL are all skipped.
					If BRUNAL_Merker = True Then
						NL_pkz = 1
						'12.04.11 so war das verwirrend - durch diese Schreibweise zog er die Überschreibungsfahne an - war auch kein echtes goto, kam einem aber so vor!!!!!
						GoTo 10 'iVBruttolstd
					End If
				ElseIf i = 2 Then
					If NL_PROZENT <> 0 Then
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_BEZ") = NL_bez
						If Math.Abs(NL_PROZENT) < 100 Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_PRO") = NL_PROZENT.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_PKZ") = "%"
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_EKZ") = "€"
						Else
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_EKZ") = "€"
						End If
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_ZWI") = gpn.ToString("###,###,##0.00")
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Bruttosumme_Netto") = gpn.ToString("###,###,##0.00")

						If NL_ZWI = "F" Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_02_ZWI") = ""
						End If
					End If
				ElseIf i = 3 Then
					If NL_PROZENT <> 0 Then
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_BEZ") = NL_bez
						If Math.Abs(NL_PROZENT) < 100 Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_PRO") = NL_PROZENT.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_PKZ") = "%"
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_EKZ") = "€"
						Else
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_EKZ") = "€"
						End If
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_ZWI") = gpn.ToString("###,###,##0.00")
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Bruttosumme_Netto") = gpn.ToString("###,###,##0.00")

						If NL_ZWI = "F" Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_03_ZWI") = ""
						End If
					End If
				ElseIf i = 4 Then
					If NL_PROZENT <> 0 Then
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_BEZ") = NL_bez
						If Math.Abs(NL_PROZENT) < 100 Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_PRO") = NL_PROZENT.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_PKZ") = "%"
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_EKZ") = "€"
						Else
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_EUR") = r.ToString("###,###,##0.00")
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_EKZ") = "€"
						End If
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_ZWI") = gpn.ToString("###,###,##0.00")
						LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Bruttosumme_Netto") = gpn.ToString("###,###,##0.00")

						If NL_ZWI = "F" Then
							LLDRUCK.Tables("KOPF").Rows(grnx_Nr).Item("Nachlaß_04_ZWI") = ""
						End If
					End If

				End If
				i = i + 1
			Loop


			' The group 519 closing subtotal is written whenever slot 1 has a percentage, even if
			' its FRE flag disabled it.
			If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) <> 0 Then
				PosRow = LLDRUCK.Tables("POSITION").NewRow
				PosRow.Item("Verbindung") = Verbindung
				PosRow.Item("Verteiler") = verteiler_nr
				PosRow.Item("GRUPPE") = "519"
				PosRow.Item("OZ") = ""
				PosRow.Item("KURZTEXT") = "Neue Zwischensumme"
				PosRow.Item("GP") = gpn.ToString("###,###,##0.00")
				LLDRUCK.Tables("POSITION").Rows.Add(PosRow)
			End If

			' This value goes to KOPF row 0, not to the row found by the sheet search.
			LLDRUCK.Tables("KOPF").Rows(0).Item("Leistungsstand_nach_NL") = gpn.ToString("###,###,##0.00")

		End If

20:
		Dim mwst As Decimal
		Dim bruttosumme As Decimal
		' VAT is taken on the total after all net discounts, or on the total before them when the
		' BRUNAL path jumped here. It is rounded half away from zero to cents: gpn 9740 at
		' mwst_satz 19 gives 1850.60.
		mwst = Math.Round(gpn * mwst_satz / 100, 2, MidpointRounding.AwayFromZero)

		PosRow = LLDRUCK.Tables("POSITION").NewRow
		PosRow.Item("Verbindung") = Verbindung
		PosRow.Item("Verteiler") = verteiler_nr
		PosRow.Item("GRUPPE") = "516"
		PosRow.Item("OZ") = ""
		PosRow.Item("KURZTEXT") = "Mehrwertsteuer"
		PosRow.Item("GP") = mwst.ToString("###,###,##0.00")
		LLDRUCK.Tables("POSITION").Rows.Add(PosRow)

		' The group 517 gross total is net plus VAT: 9740 + 1850.60 = 11590.60 in the example
		' above.
		bruttosumme = gpn + mwst
		'Positionsssatz "Bruttosumme" erzeugen und füllen
		'**************************************************
		PosRow = LLDRUCK.Tables("POSITION").NewRow
		PosRow.Item("Verbindung") = Verbindung
		PosRow.Item("Verteiler") = verteiler_nr
		PosRow.Item("GRUPPE") = "517"
		PosRow.Item("OZ") = ""
		PosRow.Item("KURZTEXT") = "Bruttosumme"
		PosRow.Item("GP") = bruttosumme.ToString("###,###,##0.00")
		LLDRUCK.Tables("POSITION").Rows.Add(PosRow)

	End Sub
End Class
