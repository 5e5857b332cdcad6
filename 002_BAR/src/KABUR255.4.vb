' Builds the TL rows of a display table for one OZ. It reads the TL records of the current firm
' and project from KABTL, and for each one reads its KABEKT records twice. The first pass sums
' plain cost entries by KA code into the shared k*_ein, k*_anz and k*_pos fields and writes one
' "T" summary row to TLTAB. The second pass hands the remaining entries to L_AUS_TLEKT. The k*_pos
' totals are only added to here, so they grow across TL rows and calls, and mlb, bf2–bf9 and the
' *_bez texts must be set beforehand.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports INFRA

Partial Public Class KABUR255
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

#Region "TL aussuchen"
	''' <summary>
	''' _oz selects the KABTL and KABEKT rows together with BAR_Global.PR_FIRMA and PROJEKT_NR; it
	''' is passed ByRef but not changed here.
	''' </summary>
	Private Sub L_AUS_TL(ByRef _oz As String)


		' Row count from the first Fill; it bounds the TL loop below.
		Dim _listanzahl As Integer = 0

		' Variablen initialisieren        
		k0_ein = 0
		k1_ein = 0
		k2_ein = 0
		k3_ein = 0
		k4_ein = 0
		k5_ein = 0
		k6_ein = 0
		k7_ein = 0
		k8_ein = 0
		k9_ein = 0

		' The command is disposed in Finally, also when the method exits early.
		Dim com As New Odbc.OdbcCommand
		Try
			com.Parameters.Clear()
			com.Connection = cnnPGMKAIBS
			com.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
			com.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
			com.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
			com.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
			com.CommandType = CommandType.Text
			daKABTL.SelectCommand = com
			dtKABTL = New DataTable
			_listanzahl = daKABTL.Fill(dtKABTL)
			' Ends the method without adding rows when Fill reports no TL records; the Finally
			' block still runs.
			If daKABTL.Fill(dtKABTL) = 0 Then Exit Sub
		Catch ex As Exception
			' Any failure of the KABTL query is reported through GL.Fehlermeldung with the current
			' stack trace, and the method returns without adding rows.
			Dim st As New StackTrace
			Dim errmsg = New GL.Fehlermeldung(st, ex, False)
			Exit Sub
		Finally
			com?.Dispose()
		End Try


		Dim _l, _b, _c, _me, _raf, _ral, _leer, _aks, _aks2, _aks3, _aks4 As String
		Dim _k0, _k1, _k2, _k3, _k4, _k5 As String
		' One command is reused for both KABEKT queries of every TL row and disposed only in the
		' outer Finally; exceptions inside the loop are not caught and reach the caller.
		Dim _dcommand As New Odbc.OdbcCommand

		_l = ""
		_b = ""
		_c = ""
		_me = ""
		_raf = ""
		_ral = ""
		_leer = ""
		_aks = ""
		_aks2 = ""
		_aks3 = ""
		_aks4 = ""
		_k0 = ""
		_k1 = ""
		_k2 = ""
		_k3 = ""
		_k4 = ""
		_k5 = ""

		Try
		For _z As Integer = 0 To _listanzahl - 1

			Try
				' Scale factor FAK / LEI, rounded to 6 places; for example, FAK 3 and LEI 2 give
				' 1.5. A zero result, or any exception such as LEI being zero, falls back to 1 so
				' the sums below stay unscaled.
				tl_fak = Decimal.Round(iBSDec(dtKABTL.Rows(_z)("FAK")) / iBSDec(dtKABTL.Rows(_z)("LEI")), 6, MidpointRounding.AwayFromZero)
				If tl_fak = Decimal.Zero Then tl_fak = Decimal.One
			Catch ex As Exception
				tl_fak = Decimal.One
			End Try

			_b = iBSStr(dtKABTL.Rows(_z)("STAMM")).Trim
			' With this menu option checked, STAMM is left out of the label.
			If tsm_TLANZ_OSNR.Checked = True Then _b = ""

			' The label joins NR, the optional STAMM and BEZ with middle dots; for example, NR 5,
			' STAMM A1 and BEZ Wand give ·5·A1·Wand.
			If _b = "" Then
				_c = "·" & iBSInt(dtKABTL.Rows(_z)("NR")) & "·" & iBSStr(dtKABTL.Rows(_z)("BEZ")).Trim
			Else
				_c = "·" & iBSInt(dtKABTL.Rows(_z)("NR")) & "·" & iBSStr(dtKABTL.Rows(_z)("STAMM")).Trim & "·" & iBSStr(dtKABTL.Rows(_z)("BEZ")).Trim
			End If
			_me = iBSStr(dtKABTL.Rows(_z)("ME")).Trim

			' In formula mode FAK and LEI are shown with 4 decimals, and only the exact text
			' 1,0000 is blanked, which depends on a comma decimal separator. Otherwise the stored
			' RAF/RAL texts are shown after L_RAFRAL handles each one with its numeric factor.
			If tsm_FORMEL.Checked = True Then
				_raf = iBSDec(dtKABTL.Rows(_z)("FAK")).ToString("###,###,##0.0000")
				If _raf = "1,0000" Then _raf = ""
				_ral = iBSDec(dtKABTL.Rows(_z)("LEI")).ToString("###,###,##0.0000")
				If _ral = "1,0000" Then _ral = ""
			Else
				_raf = iBSStr(dtKABTL.Rows(_z)("RAF")).Trim
				L_RAFRAL(_raf, iBSDec(dtKABTL.Rows(_z)("FAK")))
				_ral = iBSStr(dtKABTL.Rows(_z)("RAL")).Trim
				L_RAFRAL(_ral, iBSDec(dtKABTL.Rows(_z)("LEI")))
				If _raf = "1" Then _raf = ""
				If _ral = "1" Then _ral = ""
			End If

			_l = iBSDec(dtKABTL.Rows(_z)("KOS")).ToString("###,###,##0.00")

			_dcommand.Parameters.Clear()
			_dcommand.Connection = cnnPGMKAIBS
			_dcommand.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
			_dcommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
			_dcommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
			_dcommand.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
			_dcommand.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(_z)("NR"))
			_dcommand.CommandType = CommandType.Text
			daKABEKT.SelectCommand = _dcommand
			dtKABEKT = New DataTable
			' Fill never returns a negative count, so this block runs for every TL row and resets
			' the display strings and the per-TL k*_ein and k*_anz values; the k*_pos totals are
			' not reset.
			If daKABEKT.Fill(dtKABEKT) >= 0 Then

				_leer = ""
				_aks = ""
				_aks2 = ""
				_aks3 = ""
				_aks4 = ""
				_k0 = ""
				_k1 = ""
				_k2 = ""
				_k3 = ""
				_k4 = ""
				_k5 = ""

				k0_ein = 0
				k1_ein = 0
				k2_ein = 0
				k3_ein = 0
				k4_ein = 0
				k5_ein = 0
				k6_ein = 0
				k7_ein = 0
				k8_ein = 0
				k9_ein = 0

				k1_anz = 0
				k2_anz = 0
				k3_anz = 0
				k4_anz = 0
				k5_anz = 0
				k6_anz = 0
				k7_anz = 0
				k8_anz = 0
				k9_anz = 0

				' Only entries with empty RAF and RAL and a KOF of exactly 1 are summed. Each KA
				' code overwrites its k*_ein, so with several entries of one code the last one is
				' shown, which the duplicate check below reports.
				For _t As Integer = 0 To daKABEKT.Fill(dtKABEKT) - 1

					ek_kof = iBSDec(dtKABEKT.Rows(_t)("KOF"))
					If iBSStr(dtKABEKT.Rows(_t)("RAF")).Trim = "" And _
						iBSStr(dtKABEKT.Rows(_t)("RAL")).Trim = "" And _
						ek_kof = Decimal.One Then

						If iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "1" Then
							k0_ein = iBSDec(dtKABEKT.Rows(_t)("STD"))
							k0_pos = k0_pos + Decimal.Round(k0_ein * tl_fak, 2, MidpointRounding.AwayFromZero)
							' KA 1 carries hours in STD: k0 holds the hours and k1 the amount
							' using mlb. For example, STD 2, mlb 45.5 and tl_fak 1.5 add 3.00 to
							' k0_pos, set k1_ein to 91.00 and add 136.50 to k1_pos.
							k1_ein = Math.Round(k0_ein * mlb, 2, MidpointRounding.AwayFromZero)
							k1_pos = k1_pos + Decimal.Round(k1_ein * tl_fak, 2, MidpointRounding.AwayFromZero)
							k1_anz = k1_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "2" Then
							k2_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							' KA 2 to 9 take KOS, scaled by tl_fak and the matching bf factor, and
							' rounded to cents per entry before being added.
							k2_pos = k2_pos + Math.Round((k2_ein * tl_fak) * bf2, 2, MidpointRounding.AwayFromZero)
							k2_anz = k2_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "3" Then
							k3_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k3_pos = k3_pos + Math.Round((k3_ein * tl_fak) * bf3, 2, MidpointRounding.AwayFromZero)
							k3_anz = k3_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "4" Then
							k4_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k4_pos = k4_pos + Math.Round((k4_ein * tl_fak) * bf4, 2, MidpointRounding.AwayFromZero)
							k4_anz = k4_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "5" Then
							k5_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k5_pos = k5_pos + Math.Round((k5_ein * tl_fak) * bf5, 2, MidpointRounding.AwayFromZero)
							k5_anz = k5_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "6" Then
							k6_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k6_pos = k6_pos + Math.Round((k6_ein * tl_fak) * bf6, 2, MidpointRounding.AwayFromZero)
							k6_anz = k6_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "7" Then
							k7_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k7_pos = k7_pos + Math.Round((k7_ein * tl_fak) * bf7, 2, MidpointRounding.AwayFromZero)
							k7_anz = k7_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "8" Then
							k8_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k8_pos = k8_pos + Math.Round((k8_ein * tl_fak) * bf8, 2, MidpointRounding.AwayFromZero)
							k8_anz = k8_anz + 1
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "9" Then
							k9_ein = iBSDec(dtKABEKT.Rows(_t)("KOS"))
							k9_pos = k9_pos + Math.Round((k9_ein * tl_fak) * bf9, 2, MidpointRounding.AwayFromZero)
							k9_anz = k9_anz + 1
						End If

					End If

				Next

			End If

			Dim _k1k2k3k4 As String = ""
			' Only the first of KA 2 to 9 found with more than one entry is named; a repeated KA 1
			' sets no warning.
			DollarStatus = 0
			If k1_anz > 1 Then
				' zz wenn Kostenart 1  mehrfach vorkommt
			ElseIf k2_anz > 1 Then
				_k1k2k3k4 = k2_bez
				DollarStatus = -1
			ElseIf k3_anz > 1 Then
				_k1k2k3k4 = k3_bez
				DollarStatus = -1
			ElseIf k4_anz > 1 Then
				_k1k2k3k4 = k4_bez
				DollarStatus = -1
			ElseIf k5_anz > 1 Then
				_k1k2k3k4 = k5_bez
				DollarStatus = -1
			ElseIf k6_anz > 1 Then
				_k1k2k3k4 = k6_bez
				DollarStatus = -1
			ElseIf k7_anz > 1 Then
				_k1k2k3k4 = k7_bez
				DollarStatus = -1
			ElseIf k8_anz > 1 Then
				_k1k2k3k4 = k8_bez
				DollarStatus = -1
			ElseIf k9_anz > 1 Then
				_k1k2k3k4 = k9_bez
				DollarStatus = -1
			End If

			If DollarStatus < 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Keine korrekte Anzeige möglich, da die Kostenart '" & _k1k2k3k4 & "' in einer TL mehrfach vorkommt! [" & G_DROZ & "]")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "OK")
				PutItemID(ASKText, "B1", "Abbrechen [Umschalten auf EKT Anzeige]")
				PutItemID(ASKText, "B2", "")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "!")
				DollarStatus = Nothing
				' After the dialog, a DollarStatus above 1 is set to -1 and ends the method, so
				' the remaining TL rows are not added; otherwise this TL row is still written.
				ASK()
				If DollarStatus > 1 Then
					DollarStatus = -1
					Exit Sub
				End If
			End If

			' Zero amounts stay blank. The strings shift by one: k0 goes to _aks with 4 decimals,
			' k1 to k3 go to _aks2 to _aks4, and k4 to k9 go to _k0 to _k5, in the column order of
			' TLTAB.
			If k0_ein <> Decimal.Zero Then _aks = k0_ein.ToString("###,###,##0.0000")
			If k1_ein <> Decimal.Zero Then _aks2 = k1_ein.ToString("###,###,##0.00")
			If k2_ein <> Decimal.Zero Then _aks3 = k2_ein.ToString("###,###,##0.00")
			If k3_ein <> Decimal.Zero Then _aks4 = k3_ein.ToString("###,###,##0.00")
			If k4_ein <> Decimal.Zero Then _k0 = k4_ein.ToString("###,###,##0.00")
			If k5_ein <> Decimal.Zero Then _k1 = k5_ein.ToString("###,###,##0.00")
			If k6_ein <> Decimal.Zero Then _k2 = k6_ein.ToString("###,###,##0.00")
			If k7_ein <> Decimal.Zero Then _k3 = k7_ein.ToString("###,###,##0.00")
			If k8_ein <> Decimal.Zero Then _k4 = k8_ein.ToString("###,###,##0.00")
			If k9_ein <> Decimal.Zero Then _k5 = k9_ein.ToString("###,###,##0.00")

			' The summary row is added before the second pass, so anything L_AUS_TLEKT appends for
			' this TL follows it.
			TLTAB.Rows.Add( _
			   "T", _
			   "", _
			   "", _
			   _me, _
			   _c, _
			   _aks, _
			   _aks2, _
			   _aks3, _
			   _aks4, _
			   _k0, _
			   _k1, _
			   _k2, _
			   _k3, _
			   _k4, _
			   _k5, _
			   _raf, _
			   _ral, _
			   _l, _
			   "", _
			   _leer _
				   )

			' The same KABEKT rows are read again for the second pass.
			_dcommand.Parameters.Clear()
			_dcommand.Connection = cnnPGMKAIBS
			_dcommand.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
			_dcommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
			_dcommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
			_dcommand.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
			_dcommand.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(_z)("NR"))
			_dcommand.CommandType = CommandType.Text
			daKABEKT.SelectCommand = _dcommand
			dtKABEKT = New DataTable
			If daKABEKT.Fill(dtKABEKT) > 0 Then

				_leer = ""
				_aks2 = ""
				_aks3 = ""
				_aks4 = ""
				_k0 = ""
				_k1 = ""
				_k2 = ""
				_k3 = ""
				_k4 = ""
				_k5 = ""

				For _t As Integer = 0 To daKABEKT.Fill(dtKABEKT) - 1

					ek_kof = iBSDec(dtKABEKT.Rows(_t)("KOF"))
					If iBSStr(dtKABEKT.Rows(_t)("RAF")).Trim = "" And _
						iBSStr(dtKABEKT.Rows(_t)("RAL")).Trim = "" And _
						ek_kof = Decimal.One Then

						' Plain entries of KA 1 to 8 are skipped because their values are already
						' in the summary row. Any other plain entry, including KA 9 and entries
						' with another or empty KA, is passed to L_AUS_TLEKT.
						If iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "1" Then
							' zz wenn Kostenart 1  mehrfach vorkommt
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "2" Then
							' zz wenn Kostenart 2  mehrfach vorkommt 
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "3" Then
							' zz wenn Kostenart 3  mehrfach vorkommt
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "4" Then
							' zz wenn Kostenart 4  mehrfach vorkommt
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "5" Then
							' zz wenn Kostenart 5  mehrfach vorkommt
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "6" Then
							' zz wenn Kostenart 6  mehrfach vorkommt
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "7" Then
							' zz wenn Kostenart 7  mehrfach vorkommt
						ElseIf iBSStr(dtKABEKT.Rows(_t)("KA")).Trim = "8" Then
							' zz wenn Kostenart 8  mehrfach vorkommt
						Else
							L_AUS_TLEKT(dtKABEKT.Rows(_t))
						End If
					Else

						' Entries with RAF or RAL text, or with a KOF other than 1, were not
						' summed and always go to L_AUS_TLEKT.
						L_AUS_TLEKT(dtKABEKT.Rows(_t))

					End If

				Next

			End If

		Next

		Finally
			_dcommand.Dispose()
		End Try

	End Sub

#End Region

End Class
