' Builds group subtotal output for a position number split into five levels, from G_ST5 at the top
' down to G_ST1. The L_GR pairs work on dtSTUSU: the opener adds a row keyed by the concatenated
' level values, and the closer later fills that row's GP and GH columns from the gp and gh
' accumulators. The L_EX pairs instead write semicolon-separated T (title) and S (sum) lines into
' dtEX. Each opener stores its key in start_sN and zeroes gpN, so it must run before the matching
' closer, and closing a level also zeroes the accumulators of every level below it. L_LESE_PA
' looks up a position kind and maps its flags to a short label.
Imports GL

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Opens a level-1 group whose OZ key is all five levels joined without separators, e.g. "",
	''' "01", "02", "03", "0010" gives "0102030010". An empty G_ST1 adds nothing and leaves start_s1
	''' as it was.
	''' </summary>
	Private Sub L_GR110()
		If (G_ST1 = "") Then Exit Sub
		drSTUSU = dtSTUSU.NewRow
		drSTUSU.Item("OZ") = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1
		dtSTUSU.Rows.Add(drSTUSU)
		start_s1 = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1
		gp1 = Decimal.Zero
	End Sub
	Private Sub L_GR210()
		If (start_s1 = "") Then Exit Sub
		' This is a linear search, and only the first row with a matching OZ is updated. If no row
		' matches, gp1 and gh1 are not reset and keep their values.
		For dz As Int32 = 0 To dtSTUSU.Rows.Count - 1
			If (dtSTUSU.Rows(dz).Item("OZ") = start_s1) Then
				' The ###,###,##0.00 format always gives two decimals and at least one integer
				' digit, with the current culture's separators: 1234.5 becomes "1,234.50" under an
				' English culture, and 0.5 becomes "0.50".
				dtSTUSU.Rows(dz).Item("GP") = gp1.ToString("###,###,##0.00")
				gp1 = Decimal.Zero
				dtSTUSU.Rows(dz).Item("GH") = gh1.ToString("###,###,##0.00")
				gh1 = Decimal.Zero
				Exit For
			End If
		Next dz
	End Sub
	Private Sub L_GR120()
		If (G_ST2 = "") Then Exit Sub
		drSTUSU = dtSTUSU.NewRow
		drSTUSU.Item("OZ") = G_ST5 & G_ST4 & G_ST3 & G_ST2
		dtSTUSU.Rows.Add(drSTUSU)
		start_s2 = G_ST5 & G_ST4 & G_ST3 & G_ST2
		gp2 = Decimal.Zero
	End Sub
	Private Sub L_GR220()
		If (start_s2 = "") Then Exit Sub
		' Clearing start_s1 makes a later L_GR210 call exit at once, so no level-1 row is written
		' again after its level-2 parent has closed.
		start_s1 = ""
		For dz As Int32 = 0 To dtSTUSU.Rows.Count - 1
			If (dtSTUSU.Rows(dz).Item("OZ") = start_s2) Then
				dtSTUSU.Rows(dz).Item("GP") = gp2.ToString("###,###,##0.00")
				gp2 = Decimal.Zero
				' The level-1 totals are zeroed as well, so the next level-2 group starts them
				' from zero.
				gp1 = Decimal.Zero
				dtSTUSU.Rows(dz).Item("GH") = gh2.ToString("###,###,##0.00")
				gh2 = Decimal.Zero
				gh1 = Decimal.Zero
				Exit For
			End If
		Next dz
	End Sub
	Private Sub L_GR130()
		If (G_ST3 = "") Then Exit Sub
		drSTUSU = dtSTUSU.NewRow
		drSTUSU.Item("OZ") = G_ST5 & G_ST4 & G_ST3
		dtSTUSU.Rows.Add(drSTUSU)
		start_s3 = G_ST5 & G_ST4 & G_ST3
		gp3 = Decimal.Zero
	End Sub
	Private Sub L_GR230()
		If (start_s3 = "") Then Exit Sub
		' Closing level 3 stops both lower levels from closing afterwards, the same way L_GR220
		' does for level 1.
		start_s2 = ""
		start_s1 = ""
		For dz As Int32 = 0 To dtSTUSU.Rows.Count - 1
			If (dtSTUSU.Rows(dz).Item("OZ") = start_s3) Then
				dtSTUSU.Rows(dz).Item("GP") = gp3.ToString("###,###,##0.00")
				gp3 = Decimal.Zero
				gp2 = Decimal.Zero
				gp1 = Decimal.Zero
				dtSTUSU.Rows(dz).Item("GH") = gh3.ToString("###,###,##0.00")
				gh3 = Decimal.Zero
				gh2 = Decimal.Zero
				gh1 = Decimal.Zero
				Exit For
			End If
		Next dz
	End Sub
	Private Sub L_GR140()
		If (G_ST4 = "") Then Exit Sub
		drSTUSU = dtSTUSU.NewRow
		drSTUSU.Item("OZ") = G_ST5 & G_ST4
		dtSTUSU.Rows.Add(drSTUSU)
		start_s4 = G_ST5 & G_ST4
		gp4 = Decimal.Zero
	End Sub
	Private Sub L_GR240()
		If (start_s4 = "") Then Exit Sub
		start_s3 = ""
		start_s2 = ""
		start_s1 = ""
		For dz As Int32 = 0 To dtSTUSU.Rows.Count - 1
			If (dtSTUSU.Rows(dz).Item("OZ") = start_s4) Then
				dtSTUSU.Rows(dz).Item("GP") = gp4.ToString("###,###,##0.00")
				gp4 = Decimal.Zero
				gp3 = Decimal.Zero
				gp2 = Decimal.Zero
				gp1 = Decimal.Zero
				dtSTUSU.Rows(dz).Item("GH") = gh4.ToString("###,###,##0.00")
				gh4 = Decimal.Zero
				gh3 = Decimal.Zero
				gh2 = Decimal.Zero
				gh1 = Decimal.Zero
				Exit For
			End If
		Next dz
	End Sub
	''' <summary>
	''' Writes the title line T1;"oz";"_kurz"; using Chr(34) as the quote. The oz part is MitDruckOZ
	''' when tsm_DRUZ is checked, a dotted path when tsm_MAKRO is checked, and G_ST1 alone
	''' otherwise.
	''' </summary>
	Private Sub L_EX110(ByVal _kurz As String)
		Dim Hochkommata As String = Chr(34)
		If (G_ST1 = "") Then Exit Sub
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("T1;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
		Else
			If (tsm_MAKRO.Checked = True) Then
				Dim _ozZ As String = ""
				' The path starts at the highest non-empty level and runs down to level 1, e.g.
				' G_ST5 "", G_ST4 "01", G_ST3 "02", G_ST2 "03", G_ST1 "0010" gives
				' "01.02.03.0010". Only the top levels are tested, so an empty middle level still
				' leaves two adjacent dots.
				If (G_ST5 <> "") Then _ozZ = G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1
				If (G_ST5 = "") And (G_ST4 <> "") Then _ozZ = G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1
				If (G_ST5 = "") And (G_ST4 = "") And (G_ST3 <> "") Then _ozZ = G_ST3 & "." & G_ST2 & "." & G_ST1
				If (G_ST5 = "") And (G_ST4 = "") And (G_ST3 = "") And (G_ST2 <> "") Then _ozZ = G_ST2 & "." & G_ST1
				If (G_ST5 = "") And (G_ST4 = "") And (G_ST3 = "") And (G_ST2 = "") Then _ozZ = G_ST1
				' Kept so that L_EX210 repeats this exact key on the S1 line in macro mode, rather
				' than rebuilding it from whatever G_ST values are current then.
				MerkenStufe1 = _ozZ
				dtEX.Rows.Add("T1;" & Hochkommata & _ozZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			Else
				dtEX.Rows.Add("T1;" & Hochkommata & G_ST1 & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			End If
		End If
		' start_s1 marks an open level-1 section for L_EX210 and supplies its plain key, and
		' start_t1 carries the text over to the S1 line.
		start_s1 = G_ST1
		start_t1 = _kurz
		gp1 = Decimal.Zero
	End Sub
	''' <summary>
	''' Writes S1;"oz";"text";;;;;amount, where the five semicolons leave four empty columns before
	''' the unquoted amount.
	''' </summary>
	Private Sub L_EX210()
		Dim Hochkommata As String = Chr(34)
		If (start_s1 = "") Then Exit Sub
		Dim _preisZZ As String = ""
		Try
			' The ########0.00 format has no group separators, so 1234.5 becomes "1234.50". If
			' formatting throws, the amount column stays empty.
			_preisZZ = gp1.ToString("########0.00")
		Catch ex As Exception

		End Try
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("S1;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & start_t1 & Hochkommata & ";;;;;" & _preisZZ)
		Else
			If (tsm_MAKRO.Checked = True) Then
				dtEX.Rows.Add("S1;" & Hochkommata & MerkenStufe1 & Hochkommata & ";" & Hochkommata & start_t1 & Hochkommata & ";;;;;" & _preisZZ)
			Else
				dtEX.Rows.Add("S1;" & Hochkommata & start_s1 & Hochkommata & ";" & Hochkommata & start_t1 & Hochkommata & ";;;;;" & _preisZZ)
			End If
		End If
		' start_s1 is set to the current G_ST1 rather than cleared. While G_ST1 is non-empty, a
		' further L_EX210 call will write another S1 line.
		start_s1 = G_ST1
		gp1 = Decimal.Zero
	End Sub
	Private Sub L_EX120(ByVal _kurz As String)
		Dim Hochkommata As String = Chr(34)
		If (G_ST2 = "") Then Exit Sub
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("T2;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
		Else
			If (tsm_MAKRO.Checked = True) Then
				Dim _ozZ As String = ""
				' Same path rule, ending at level 2. Because the method returns early when G_ST2
				' is empty, the last branch applies whenever levels 5 to 3 are empty.
				If (G_ST5 <> "") Then _ozZ = G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & G_ST2
				If (G_ST5 = "") And (G_ST4 <> "") Then _ozZ = G_ST4 & "." & G_ST3 & "." & G_ST2
				If (G_ST5 = "") And (G_ST4 = "") And (G_ST3 <> "") Then _ozZ = G_ST3 & "." & G_ST2
				If (G_ST5 = "") And (G_ST4 = "") And (G_ST3 = "") And (G_ST2 <> "") Then _ozZ = G_ST2
				MerkenStufe2 = _ozZ
				dtEX.Rows.Add("T2;" & Hochkommata & _ozZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			Else
				dtEX.Rows.Add("T2;" & Hochkommata & G_ST2 & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			End If
		End If
		start_s2 = G_ST2
		start_t2 = _kurz
		gp2 = Decimal.Zero
	End Sub
	Private Sub L_EX220()
		Dim Hochkommata As String = Chr(34)
		If (start_s2 = "") Then Exit Sub
		Dim _preisZZ As String = ""
		Try
			_preisZZ = gp2.ToString("########0.00")
		Catch ex As Exception

		End Try
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("S2;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & start_t2 & Hochkommata & ";;;;;" & _preisZZ)
		Else
			If (tsm_MAKRO.Checked = True) Then
				dtEX.Rows.Add("S2;" & Hochkommata & MerkenStufe2 & Hochkommata & ";" & Hochkommata & start_t2 & Hochkommata & ";;;;;" & _preisZZ)
			Else
				dtEX.Rows.Add("S2;" & Hochkommata & start_s2 & Hochkommata & ";" & Hochkommata & start_t2 & Hochkommata & ";;;;;" & _preisZZ)
			End If
		End If
		' Closing level 2 also zeroes the level-1 total.
		start_s2 = G_ST2
		gp2 = Decimal.Zero
		gp1 = Decimal.Zero
	End Sub
	Private Sub L_EX130(ByVal _kurz As String)
		Dim Hochkommata As String = Chr(34)
		If (G_ST3 = "") Then Exit Sub
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("T3;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
		Else
			If (tsm_MAKRO.Checked = True) Then
				Dim _ozZ As String = ""
				' The path ends at level 3. With levels 5 and 4 empty, the key is G_ST3 alone.
				If (G_ST5 <> "") Then _ozZ = G_ST5 & "." & G_ST4 & "." & G_ST3
				If (G_ST5 = "") And (G_ST4 <> "") Then _ozZ = G_ST4 & "." & G_ST3
				If (G_ST5 = "") And (G_ST4 = "") And (G_ST3 <> "") Then _ozZ = G_ST3
				MerkenStufe3 = _ozZ
				dtEX.Rows.Add("T3;" & Hochkommata & _ozZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			Else
				dtEX.Rows.Add("T3;" & Hochkommata & G_ST3 & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			End If
		End If
		start_s3 = G_ST3
		start_t3 = _kurz
		gp3 = Decimal.Zero
	End Sub
	Private Sub L_EX230()
		Dim Hochkommata As String = Chr(34)
		If (start_s3 = "") Then Exit Sub
		Dim _preisZZ As String = ""
		Try
			_preisZZ = gp3.ToString("########0.00")
		Catch ex As Exception

		End Try
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("S3;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & start_t3 & Hochkommata & ";;;;;" & _preisZZ)
		Else
			If (tsm_MAKRO.Checked = True) Then
				dtEX.Rows.Add("S3;" & Hochkommata & MerkenStufe3 & Hochkommata & ";" & Hochkommata & start_t3 & Hochkommata & ";;;;;" & _preisZZ)
			Else
				dtEX.Rows.Add("S3;" & Hochkommata & start_s3 & Hochkommata & ";" & Hochkommata & start_t3 & Hochkommata & ";;;;;" & _preisZZ)
			End If
		End If
		start_s3 = G_ST3
		gp3 = Decimal.Zero
		gp2 = Decimal.Zero
		gp1 = Decimal.Zero
	End Sub
	Private Sub L_EX140(ByVal _kurz As String)
		Dim Hochkommata As String = Chr(34)
		If (G_ST4 = "") Then Exit Sub
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("T4;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
		Else
			If (tsm_MAKRO.Checked = True) Then
				Dim _ozZ As String = ""
				' Gives "G_ST5.G_ST4", or just G_ST4 when level 5 is empty.
				If (G_ST5 <> "") Then _ozZ = G_ST5 & "." & G_ST4
				If (G_ST5 = "") Then _ozZ = G_ST4
				MerkenStufe4 = _ozZ
				dtEX.Rows.Add("T4;" & Hochkommata & _ozZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			Else
				dtEX.Rows.Add("T4;" & Hochkommata & G_ST4 & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
			End If
		End If
		start_s4 = G_ST4
		start_t4 = _kurz
		gp4 = Decimal.Zero
	End Sub
	Private Sub L_EX240()
		Dim Hochkommata As String = Chr(34)
		If (start_s4 = "") Then Exit Sub
		Dim _preisZZ As String = ""
		Try
			_preisZZ = gp4.ToString("########0.00")
		Catch ex As Exception

		End Try
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("S4;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & start_t4 & Hochkommata & ";;;;;" & _preisZZ)
		Else
			If (tsm_MAKRO.Checked = True) Then
				dtEX.Rows.Add("S4;" & Hochkommata & MerkenStufe4 & Hochkommata & ";" & Hochkommata & start_t4 & Hochkommata & ";;;;;" & _preisZZ)
			Else
				dtEX.Rows.Add("S4;" & Hochkommata & start_s4 & Hochkommata & ";" & Hochkommata & start_t4 & Hochkommata & ";;;;;" & _preisZZ)
			End If
		End If
		' Closing level 4 zeroes the totals of levels 4 to 1.
		start_s4 = G_ST4
		gp4 = Decimal.Zero
		gp3 = Decimal.Zero
		gp2 = Decimal.Zero
		gp1 = Decimal.Zero
	End Sub
	''' <summary>
	''' Level 5 has no macro branch: the key is MitDruckOZ in print mode and G_ST5 otherwise, and no
	''' MerkenStufe value is stored.
	''' </summary>
	Private Sub L_EX150(ByVal _kurz As String)
		Dim Hochkommata As String = Chr(34)
		If (G_ST5 = "") Then Exit Sub
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("T5;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
		Else
			dtEX.Rows.Add("T5;" & Hochkommata & G_ST5 & Hochkommata & ";" & Hochkommata & _kurz & Hochkommata & ";")
		End If
		start_s5 = G_ST5
		start_t5 = _kurz
		gp5 = Decimal.Zero
	End Sub
	Private Sub L_EX250()
		Dim Hochkommata As String = Chr(34)
		If (start_s5 = "") Then Exit Sub
		Dim _preisZZ As String = ""
		Try
			_preisZZ = gp5.ToString("########0.00")
		Catch
		End Try
		If (tsm_DRUZ.Checked = True) Then
			dtEX.Rows.Add("S5;" & Hochkommata & MitDruckOZ & Hochkommata & ";" & Hochkommata & start_t5 & Hochkommata & ";;;;;" & _preisZZ)
		Else
			dtEX.Rows.Add("S5;" & Hochkommata & start_s5 & Hochkommata & ";" & Hochkommata & start_t5 & Hochkommata & ";;;;;" & _preisZZ)
		End If
		' Closing the top level zeroes every gp accumulator.
		start_s5 = G_ST5
		gp5 = Decimal.Zero
		gp4 = Decimal.Zero
		gp3 = Decimal.Zero
		gp2 = Decimal.Zero
		gp1 = Decimal.Zero
	End Sub

	''' <summary>
	''' Looks up the position kind _part for the current firm and project in KABPOA and returns a
	''' label in _nep. _nep is emptied first and stays empty when no row is found, when the query
	''' fails, or when no flag or usable short code applies.
	''' </summary>
	Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String)
		_nep = ""
		Dim ODBC_cmd As New Odbc.OdbcCommand
		Try
			ODBC_cmd.Connection = cnnPGMKAIBS
			' ODBC ? placeholders are positional, so the four parameters must be added in this
			' order. _part is bound twice, once converted by iBSInt for NUMMER and once as text
			' for KURZ.
			ODBC_cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
			ODBC_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
			ODBC_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
			ODBC_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
			ODBC_cmd.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
			ODBC_cmd.CommandType = CommandType.Text
			daKABPOA.SelectCommand = ODBC_cmd
			dtKABPOA = New DataTable
			daKABPOA.Fill(dtKABPOA)
			If (dtKABPOA.Rows.Count = 0) Then
				drPROTO = dtPROTO.NewRow
				' Each missing kind is logged as a protocol line naming the position G_DROZ, and
				' dzPROTO counts these lines.
				drPROTO.Item("TEXT") = "In der Position '" & G_DROZ & "' fehlt die Projektpositionsart [" & _part & "]"
				dtPROTO.Rows.Add(drPROTO)
				dzPROTO += 1
				' Leaving from inside Try still runs Finally, so the command is disposed on every
				' path.
				Exit Sub
			End If
		Catch ex As Exception
			' After a Fehlermeldung is built from the exception, the method returns with _nep
			' empty.
			Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
			Exit Sub
		Finally
			If (ODBC_cmd IsNot Nothing) Then
				ODBC_cmd.Dispose()
			End If
		End Try
		' Only the first returned row is read, even if one row matches by number and another by
		' short code. The flags are checked in order, so NURTEXT beats FIKTIV and FIKTIV beats
		' NEP. With no flag set, the trimmed short code is returned unless it is "N" or empty.
		If (DBIstTF(dtKABPOA.Rows(0).Item("NURTEXT"), True) = True) Then
			_nep = "Text"
		ElseIf (DBIstTF(dtKABPOA.Rows(0).Item("FIKTIV"), True) = True) Then
			_nep = "FIP"
		ElseIf (DBIstTF(dtKABPOA.Rows(0).Item("NEP"), True) = True) Then
			_nep = "NEP"
		ElseIf (iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim <> "N") And (iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim <> "") Then
			_nep = iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim
		End If

	End Sub

End Class
