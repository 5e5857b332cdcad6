' Replaces the stored KASEKT rows for the current company, catalog DD_KAT and number H_NUMMER with
' the lines of the EKANZ grid, then copies every line whose SNR starts with "#" onto all KASEKT
' records of the same company and catalog that carry that STAMM. The old rows are deleted first,
' then each grid line with a non-empty KA_ becomes one new row, numbered in EKT and written at
' once through daKASEKT. The "#" lines are gathered in dtPROVAR during that loop and applied
' afterwards, and each record they touch adds a line to dtPROTO. If more than one record changed,
' a dialog reports the counts and can open that protocol as a text file.
Option Explicit On
Option Infer Off
Option Compare Binary

Imports System.IO
Imports System.Drawing.Printing
Imports GL

Partial Friend Class KASTL030
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Sub L_SPEICHERN_EKT()

		Dim ODBCCMD As New Odbc.OdbcCommand

		' If the delete fails, the error is reported and the method returns before anything is
		' written, so the stored rows stay as they were.
		Try

			ODBCCMD.Connection = cnnPGMKAIBS
			ODBCCMD.Parameters.Clear()
			ODBCCMD.CommandText = "DELETE FROM KASEKT WHERE " & _
								  "FIRMA = ? AND " & _
								  "KATALOG = ? AND " & _
								  "NUMMER = ?"
			ODBCCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
			ODBCCMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
			ODBCCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
			ODBCCMD.CommandType = CommandType.Text
			ODBCCMD.ExecuteNonQuery()

		Catch ex As Exception
			Dim ErrorString As String = ""
			Dim SH As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorString)
			Exit Sub
		Finally
		End Try

		' The table is rebuilt on every call, so only "#" lines from this save are copied. All its
		' columns are strings and hold numbers already formatted.
		dtPROVAR.Clear()
		dtPROVAR = New DataTable("PROVAR")
		dtPROVAR.Columns.Add("SNR", GetType(String))
		dtPROVAR.Columns.Add("BEZ", GetType(String))
		dtPROVAR.Columns.Add("ME_", GetType(String))
		dtPROVAR.Columns.Add("KA_", GetType(String))
		dtPROVAR.Columns.Add("RAF", GetType(String))
		dtPROVAR.Columns.Add("RAL", GetType(String))
		dtPROVAR.Columns.Add("STD", GetType(String))
		dtPROVAR.Columns.Add("KOS", GetType(String))
		dtPROVAR.Columns.Add("KOF", GetType(String))
		dtPROVAR.Columns.Add("FAK", GetType(String))
		dtPROVAR.Columns.Add("LEI", GetType(String))

		' EKT counts only grid lines that reach the write step. With lines A (KA_ blank), B and C,
		' B gets 1 and C gets 2. The counter goes up before the write, so a line whose write fails
		' leaves a gap in the numbering.
		Dim EKT As Integer = 0
		Try

			Dim EKT_Rows As Infragistics.Win.UltraWinGrid.RowEnumerator = EKANZ.Rows.GetEnumerator()
			Do While EKT_Rows.MoveNext()

				Dim EKTRow As Infragistics.Win.UltraWinGrid.UltraGridRow = EKT_Rows.Current
				' A line with a blank KA_ is skipped and gets no EKT number.
				If iBSStr(EKTRow.Cells("KA_").Value).Trim = "" Then
				Else
					EKTRow.Selected = True
					L_LESE_KASSDA(iBSStr(EKTRow.Cells("ART").Value).Trim)

					' AusTabelle is tested right after L_LESE_KASSDA. The value "G" skips the
					' KASKOA lookup here.
					If AusTabelle <> "G" Then
						L_LESE_KASKOA(iBSStr(EKTRow.Cells("KA_").Value).Trim)
					End If
					Try

						Dim dtROW As DataRow = dtKASEKT.NewRow
						EKT = EKT + 1
						dtROW("FIRMA") = BAR_Global.TL_FIRMA
						dtROW("KATALOG") = DD_KAT.Value
						dtROW("NUMMER") = H_NUMMER.Value
						dtROW("EKT") = EKT
						dtROW("ART") = iBSStr(EKTRow.Cells("ART").Value).Trim
						dtROW("STAMM") = iBSStr(EKTRow.Cells("SNR").Value).Trim
						dtROW("BEZ") = iBSStr(EKTRow.Cells("BEZ").Value).Trim
						dtROW("ME") = iBSStr(EKTRow.Cells("ME_").Value).Trim
						dtROW("RAF") = iBSStr(EKTRow.Cells("RAF").Value).Trim
						dtROW("RAL") = iBSStr(EKTRow.Cells("RAL").Value).Trim
						dtROW("FAK") = iBSDec(EKTRow.Cells("FAK").Value)
						dtROW("LEI") = iBSDec(EKTRow.Cells("LEI").Value)
						' A blank KOF defaults to 1, but an unchecked MAR below forces it to 0
						' whatever was entered.
						If iBSStr(EKTRow.Cells("KOF").Value).Trim = "" Then
							dtROW("KOF") = 1
						Else
							dtROW("KOF") = iBSDec(EKTRow.Cells("KOF").Value)
						End If
						If EKTRow.Cells("MAR").Value = False Then
							dtROW("KOF") = 0
						End If
						' A "G" line with a stamm number is stored as "Gerät" with zero hours and
						' zero costs. Otherwise the KASKOA type decides where EIN goes: type "S"
						' stores it as hours rounded to four places, and any other type stores it
						' as costs rounded to two places. For example, EIN 2.34567 becomes STD
						' 2.3457, or KOS 2.35.
						If AusTabelle = "G" And Not iBSStr(EKTRow.Cells("SNR").Value).Trim = "" Then
							dtROW("KA") = "Gerät"
							dtROW("STD") = 0
							dtROW("KOS") = 0
						Else
							dtROW("KA") = iBSStr(EKTRow.Cells("KA_").Value).Trim
							L_LESE_KASKOA(iBSStr(EKTRow.Cells("KA_").Value).Trim)
							' If the KASKOA lookup returns no row, Rows(0) throws and the catch
							' below drops this line.
							If iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim = "S" Then
								Dim STD As Decimal = CDec(iBSDec(EKTRow.Cells("EIN").Value).ToString("#######0.0000"))
								dtROW("STD") = iBSDec(STD)
								dtROW("KOS") = 0
							Else
								Dim KOS As Decimal = CDec(iBSDec(EKTRow.Cells("EIN").Value).ToString("#######0.00"))
								dtROW("KOS") = iBSDec(KOS)
								dtROW("STD") = 0
							End If

						End If

						' The length test must come first, because Substring(0, 1) throws on an
						' empty SNR.
						If iBSStr(EKTRow.Cells("SNR").Value).Trim.Length > 0 Then
							If iBSStr(EKTRow.Cells("SNR").Value).Trim.Substring(0, 1) = "#" Then
								drPROVAR = dtPROVAR.NewRow
								drPROVAR("SNR") = dtROW("STAMM")
								drPROVAR("BEZ") = dtROW("BEZ")
								drPROVAR("ME_") = dtROW("ME")
								drPROVAR("KA_") = dtROW("KA")
								drPROVAR("RAF") = dtROW("RAF")
								drPROVAR("RAL") = dtROW("RAL")
								' The copy keeps the values as formatted text with group
								' separators. Hours, KOF, FAK and LEI use four places and costs
								' use two.
								drPROVAR("STD") = CType(iBSDec(dtROW("STD")), Decimal).ToString("###,###,##0.0000")
								drPROVAR("KOS") = CType(iBSDec(dtROW("KOS")), Decimal).ToString("###,###,##0.00")
								drPROVAR("KOF") = CType(iBSDec(dtROW("KOF")), Decimal).ToString("###,###,##0.0000")
								drPROVAR("FAK") = CType(iBSDec(dtROW("FAK")), Decimal).ToString("###,###,##0.0000")
								drPROVAR("LEI") = CType(iBSDec(dtROW("LEI")), Decimal).ToString("###,###,##0.0000")
								dtPROVAR.Rows.Add(drPROVAR)
							End If
						End If

						dtKASEKT.Rows.Add(dtROW)
						' Each row is written at once. A row that fails is reported and dropped,
						' and the rows after it are still written.
						daKASEKT.Update(dtKASEKT)

					Catch ex As Exception
						Dim ErrorString As String = ""
						Dim SH As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorString)
						' RejectChanges removes the row that failed, so the next Update call does
						' not try to write it again.
						dtKASEKT.RejectChanges()
					Finally
						If ODBCCMD IsNot Nothing Then
							ODBCCMD.Dispose()
						End If
					End Try
				End If
				' The selection set above only marks the line while it is being worked on.
				EKTRow.Selected = False
			Loop
		Catch ex As Exception
			Dim ErrorString As String = ""
			Dim SH As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorString)
		Finally
		End Try

		' Copying only starts when at least one "#" line was saved.
		If dtPROVAR.Rows.Count > 0 Then

			dtPROTO = New DataTable("PROTO")
			dtPROTO.Columns.Add("TEXT", GetType(String))

			Dim ANZUV As Integer = dtPROVAR.Rows.Count
			Dim ANZEKT As Integer = 0

			For dtPROVAR_I As Integer = 0 To dtPROVAR.Rows.Count - 1
				Try

					' The adapter's select command and dtKASEKT are replaced for each variable.
					' This includes the record just saved, because the query matches every record
					' in the catalog with that STAMM.
					ODBCCMD.Parameters.Clear()
					ODBCCMD.Connection = cnnPGMKAIBS
					ODBCCMD.CommandText = "SELECT * FROM KASEKT WHERE " & _
										  "FIRMA = ? AND " & _
										  "KATALOG = ? AND " & _
										  "STAMM = ? ORDER BY NUMMER"
					ODBCCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
					ODBCCMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
					ODBCCMD.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = iBSStr(dtPROVAR.Rows(dtPROVAR_I).Item("SNR")).Trim
					ODBCCMD.CommandType = CommandType.Text
					daKASEKT.SelectCommand = ODBCCMD
					dtKASEKT = New DataTable
					' Fill returns the number of matching records. With zero, nothing is written
					' and no protocol line is added.
					If daKASEKT.Fill(dtKASEKT) > 0 Then
						For dtKASEKT_I As Integer = 0 To dtKASEKT.Rows.Count - 1
							dtKASEKT.Rows(dtKASEKT_I).Item("BEZ") = iBSStr(dtPROVAR.Rows(dtPROVAR_I).Item("BEZ")).Trim
							dtKASEKT.Rows(dtKASEKT_I).Item("ME") = iBSStr(dtPROVAR.Rows(dtPROVAR_I).Item("ME_")).Trim
							dtKASEKT.Rows(dtKASEKT_I).Item("KA") = iBSStr(dtPROVAR.Rows(dtPROVAR_I).Item("KA_")).Trim
							dtKASEKT.Rows(dtKASEKT_I).Item("RAF") = iBSStr(dtPROVAR.Rows(dtPROVAR_I).Item("RAF")).Trim
							dtKASEKT.Rows(dtKASEKT_I).Item("RAL") = iBSStr(dtPROVAR.Rows(dtPROVAR_I).Item("RAL")).Trim
							dtKASEKT.Rows(dtKASEKT_I).Item("STD") = iBSDec(dtPROVAR.Rows(dtPROVAR_I).Item("STD"))
							dtKASEKT.Rows(dtKASEKT_I).Item("KOS") = iBSDec(dtPROVAR.Rows(dtPROVAR_I).Item("KOS"))
							dtKASEKT.Rows(dtKASEKT_I).Item("KOF") = iBSDec(dtPROVAR.Rows(dtPROVAR_I).Item("KOF"))
							dtKASEKT.Rows(dtKASEKT_I).Item("FAK") = iBSDec(dtPROVAR.Rows(dtPROVAR_I).Item("FAK"))
							dtKASEKT.Rows(dtKASEKT_I).Item("LEI") = iBSDec(dtPROVAR.Rows(dtPROVAR_I).Item("LEI"))
							drPROTO = dtPROTO.NewRow
							' Each protocol line has the form "NUMMER | STAMM | BEZ". The ORDER BY
							' keeps these lines sorted by number for each variable.
							drPROTO("TEXT") = iBSStr(dtKASEKT.Rows(dtKASEKT_I).Item("NUMMER")).Trim & " | " & _
											  iBSStr(dtKASEKT.Rows(dtKASEKT_I).Item("STAMM")).Trim & " | " & _
											  iBSStr(dtKASEKT.Rows(dtKASEKT_I).Item("BEZ")).Trim
							dtPROTO.Rows.Add(drPROTO)
						Next

						Try
							daKASEKT.Update(dtKASEKT)
							' The count grows only after a successful Update. A failure is
							' rethrown to the catch below, which reports it and goes on with the
							' next variable.
							ANZEKT += dtKASEKT.Rows.Count
						Catch ex As Exception
							Throw
						Finally
						End Try

					End If

				Catch ex As Exception
					Dim ErrorString As String = ""
					Dim SH As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorString)
				End Try

			Next
			' The dialog appears only when more than one record changed, so a single changed
			' record gives no message. The text names only the SNR of the first variable.
			If ANZEKT > 1 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Es wurden '" & ANZUV & "' Variable" & " " & _
						  "(" & iBSStr(dtPROVAR.Rows(0).Item("SNR")).Trim & ")" & " " & "und")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "insgesamt '" & ANZEKT & "' " & "EKT's" & " " & "geändert!")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "OK")
				PutItemID(ASKText, "B1", "Protokollieren")
				PutItemID(ASKText, "B2", "")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "I")
				' DollarStatus is reset before ASK is called, and any result above 1 writes the
				' protocol.
				DollarStatus = 0
				Call ASK()
				Select Case DollarStatus
					Case Is > 1
						' The file name depends only on the user, so CreateText overwrites the
						' protocol from any earlier run.
						Dim PROTPATH As String = TMPDIR & "\" & "030_ProVar_" & AppVar.BENUTZER & ".txt"
						Dim TEXTD As StreamWriter = File.CreateText(PROTPATH)
						TEXTD.Write("Protokoll der Variablen: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
						For Each DRPROTOTMP As DataRow In dtPROTO.Rows
							TEXTD.Write(DRPROTOTMP("TEXT") & vbNewLine)
						Next
						TEXTD.Close()
						Process.Start("notepad.exe", PROTPATH)
				End Select
			End If
		End If

	End Sub


End Class
