' Adds three pieces to the KABRK300 form: a two-mode check of invoice records, menu items that
' forward to existing buttons, and a project-dialog launcher. tsm_Zahlung_Click reads all rows of
' type "R" for the current firm from KABRKO. It collects flagged rows as text lines in dtPROT,
' reports the count through ASK(), and writes a protocol file that it opens in Notepad.
' KABAZ111_Click checks the PROJEKT entry against the NUMMER column of the PRANZ grid before it
' opens KABAZ111 modally. L_ANI redraws the H_RNR text one character at a time.
Option Explicit On
Option Strict Off

Imports System.Data.Odbc
Imports System.IO
Imports GL
Imports Infragistics.Win.UltraWinGrid
Partial Public Class KABRK300
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Asks which check to run; ASK() leaves the choice in DollarStatus. Value 1 runs the
	''' payment-versus-invoice check, 2 runs the missing-payment-date check, and anything above 2
	''' cancels. A value of 0 runs neither branch.
	''' </summary>
	Private Sub tsm_Zahlung_Click(sender As Object, e As EventArgs) Handles tsm_Zahlung.Click

		ASKText = ""
		GL.UFModule.PutItemID(ASKText, "T0", "Prüfung von Rechnungsdaten.")
		GL.UFModule.PutItemID(ASKText, "T1", "")
		GL.UFModule.PutItemID(ASKText, "T2", "")
		GL.UFModule.PutItemID(ASKText, "T3", "")
		GL.UFModule.PutItemID(ASKText, "T4", "")
		GL.UFModule.PutItemID(ASKText, "T5", "")
		GL.UFModule.PutItemID(ASKText, "B0", "Zahlung=Rechnung?")
		GL.UFModule.PutItemID(ASKText, "B1", "Zahlungsdatum")
		GL.UFModule.PutItemID(ASKText, "B2", "Abbruch")
		GL.UFModule.PutItemID(ASKText, "B3", "")
		GL.UFModule.PutItemID(ASKText, "B4", "")
		GL.UFModule.PutItemID(ASKText, "B5", "")
		GL.UFModule.PutItemID(ASKText, "BI", "!")
		DollarStatus = 0
		ASK()

		If DollarStatus > 2 Then
			Exit Sub
		End If
		' Rebuilt on every run, so the protocol only holds lines from this check; each flagged
		' record becomes one TEXT row.
		dtPROT = New DataTable("PROT")
		dtPROT.Columns.Add("TEXT", GetType(String))

		If DollarStatus = 1 Then
			Dim AnzFEHLER As Integer = 0
			Dim cmdFEHL As New OdbcCommand
			Try
				cmdFEHL.Parameters.Clear()
				cmdFEHL.Connection = cnnPGMKAIBS
				' Sorted by year, BKR and number, so the protocol lines come out in that order.
				cmdFEHL.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? ORDER BY JAHR ASC, BKR ASC, NUMMER ASC"
				cmdFEHL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
				cmdFEHL.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
				cmdFEHL.CommandType = CommandType.Text
				daKABRKO.SelectCommand = cmdFEHL
				dtKABRKO = New DataTable
				' A fill error is rethrown to the outer Catch, which reports it through
				' Fehlermeldung and leaves the handler without showing a count.
				Try
					daKABRKO.Fill(dtKABRKO)
				Catch ex As Exception

					Throw
				End Try
				L_PB_ANZ("EIN", dtKABRKO.Rows.Count)
				For rowKABRKO As Integer = 0 To dtKABRKO.Rows.Count - 1
					UPB.PerformStep()
					' Records with no payment amount and records whose payment equals the invoice
					' amount are skipped.
					If iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")) = 0 Then
						Continue For
					End If
					If iBSDec(dtKABRKO.Rows(rowKABRKO).Item("RSUMME")) = iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")) Then
						Continue For
					End If
					' Flags a record only when the payment exceeds five times the invoice amount
					' and is positive. Invoice 100, payment 600: 600 > 500, so it is flagged;
					' payment 400 is not. Invoice 0, payment 10: 10 > 0 and 10 > 0, so it is
					' flagged.
					If iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")) > (iBSDec(dtKABRKO.Rows(rowKABRKO).Item("RSUMME")) * 5) Then
						If iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")) > 0 Then
							drPROT = dtPROT.NewRow
							drPROT.Item("TEXT") = iBSStr(dtKABRKO.Rows(rowKABRKO).Item("JAHR")).Trim & " | " &
							iBSStr(dtKABRKO.Rows(rowKABRKO).Item("BKR")).Trim & " | " &
							iBSStr(dtKABRKO.Rows(rowKABRKO).Item("NUMMER")).Trim & " Zahlung = " &
							iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")).ToString("###,###,##0.00") & " " & Kürzel_WE & "[ Rechnung = " &
							iBSDec(dtKABRKO.Rows(rowKABRKO).Item("RSUMME")).ToString("###,###,##0.00") & " € ["
							dtPROT.Rows.Add(drPROT)
							AnzFEHLER += 1
						End If
					End If
				Next
			Catch ex As Exception
				Dim StackTrace As New StackTrace
				Dim INI_ERROR As New Fehlermeldung(StackTrace, ex, False, "")
				Exit Sub
			Finally
				' Runs on success and on error, so the command is released either way.
				If Not cmdFEHL Is Nothing Then cmdFEHL.Dispose()
			End Try
			Cursor.Current = Cursors.Arrow
			' Hides the progress display that L_PB_ANZ("EIN") sized to the row count; UPB stepped
			' once per row.
			L_PB_ANZ("AUS", 0)

			ASKText = ""
			GL.UFModule.PutItemID(ASKText, "T0", "Es wurden '" & CStr(AnzFEHLER) & "' Sätze gefunden!")
			GL.UFModule.PutItemID(ASKText, "T1", "")
			GL.UFModule.PutItemID(ASKText, "T2", "")
			GL.UFModule.PutItemID(ASKText, "T3", "")
			GL.UFModule.PutItemID(ASKText, "T4", "")
			GL.UFModule.PutItemID(ASKText, "T5", "")
			GL.UFModule.PutItemID(ASKText, "B0", "OK")
			GL.UFModule.PutItemID(ASKText, "B1", "")
			GL.UFModule.PutItemID(ASKText, "B2", "")
			GL.UFModule.PutItemID(ASKText, "B3", "")
			GL.UFModule.PutItemID(ASKText, "B4", "")
			GL.UFModule.PutItemID(ASKText, "B5", "")
			GL.UFModule.PutItemID(ASKText, "BI", "!")
			DollarStatus = 0
			ASK()
			' With nothing flagged, no protocol file is written.
			If AnzFEHLER = 0 Then
				Exit Sub
			End If
			' Colons in the timestamp are replaced with underscores because Windows file names may
			' not contain them. The user name keeps files from different users apart.
			Dim PROT As String = TMPDIR & "\Prüfung_" & iBSDate(DateTime.Now).ToString.Replace(":", "_") & "_" & AppVar.BENUTZER & ".txt"
			Dim swErrPROT As StreamWriter = System.IO.File.CreateText(PROT)
			swErrPROT.Write("Zahlungsprüfung: " & iBSDate(DateTime.Now).ToString &
								   " von: " & AppVar.BENUTZERNAME & ControlChars.CrLf &
								   ControlChars.CrLf)
			For Each drTEXT As DataRow In dtPROT.Rows
				swErrPROT.Write(drTEXT.Item("TEXT") & ControlChars.CrLf)
			Next
			swErrPROT.Close()
			' The writer is closed first, so Notepad opens a complete file.
			System.Diagnostics.Process.Start("notepad.exe", PROT)
		ElseIf DollarStatus = 2 Then
			Dim AnzFEHLER As Integer = 0
			Dim cmdFEHL As New OdbcCommand
			Try
				cmdFEHL.Parameters.Clear()
				cmdFEHL.Connection = cnnPGMKAIBS
				cmdFEHL.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? ORDER BY JAHR ASC, BKR ASC, NUMMER ASC"
				cmdFEHL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
				cmdFEHL.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
				cmdFEHL.CommandType = CommandType.Text
				daKABRKO.SelectCommand = cmdFEHL
				dtKABRKO = New DataTable
				Try
					daKABRKO.Fill(dtKABRKO)
				Catch ex As Exception

					Throw
				End Try
				L_PB_ANZ("EIN", dtKABRKO.Rows.Count)
				For rowKABRKO As Integer = 0 To dtKABRKO.Rows.Count - 1
					UPB.PerformStep()
					' Records without a payment amount need no payment date and are skipped.
					If iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")) = 0 Then
						Continue For
					End If
					' Any record with a payment but an empty ZDATUM is flagged; no amount
					' comparison is made in this mode.
					If iBSStr(dtKABRKO.Rows(rowKABRKO).Item("ZDATUM")) = "" Then
						drPROT = dtPROT.NewRow
						drPROT.Item("TEXT") = iBSStr(dtKABRKO.Rows(rowKABRKO).Item("JAHR")).Trim & " | " &
						iBSStr(dtKABRKO.Rows(rowKABRKO).Item("BKR")).Trim & " | " &
						iBSStr(dtKABRKO.Rows(rowKABRKO).Item("NUMMER")).Trim & " Zahlung = " &
						iBSDec(dtKABRKO.Rows(rowKABRKO).Item("ZSUMME")).ToString("###,###,##0.00") & " " & Kürzel_WE &
						" [Zahlungsdatum fehlt!]"
						dtPROT.Rows.Add(drPROT)
						AnzFEHLER += 1
					End If
				Next
			Catch ex As Exception
				Dim StackTrace As New StackTrace
				Dim INI_ERROR As New Fehlermeldung(StackTrace, ex, False, "")
				Exit Sub
			Finally
				If Not cmdFEHL Is Nothing Then cmdFEHL.Dispose()
			End Try
			Cursor.Current = Cursors.Arrow
			L_PB_ANZ("AUS", 0)

			ASKText = ""
			GL.UFModule.PutItemID(ASKText, "T0", "Zahlungsdatum: Es wurden '" & CStr(AnzFEHLER) & "' Sätze ohne Zahlungsdatum gefunden!")
			GL.UFModule.PutItemID(ASKText, "T1", "")
			GL.UFModule.PutItemID(ASKText, "T2", "")
			GL.UFModule.PutItemID(ASKText, "T3", "")
			GL.UFModule.PutItemID(ASKText, "T4", "")
			GL.UFModule.PutItemID(ASKText, "T5", "")
			GL.UFModule.PutItemID(ASKText, "B0", "OK")
			GL.UFModule.PutItemID(ASKText, "B1", "")
			GL.UFModule.PutItemID(ASKText, "B2", "")
			GL.UFModule.PutItemID(ASKText, "B3", "")
			GL.UFModule.PutItemID(ASKText, "B4", "")
			GL.UFModule.PutItemID(ASKText, "B5", "")
			GL.UFModule.PutItemID(ASKText, "BI", "!")
			DollarStatus = 0
			ASK()
			If AnzFEHLER = 0 Then
				Exit Sub
			End If
			' Same naming scheme as the first mode, but with a "Zahlungsdatum_" prefix so the two
			' protocols stay distinct.
			Dim PROT As String = TMPDIR & "\Zahlungsdatum_" & iBSDate(DateTime.Now).ToString.Replace(":", "_") & "_" & AppVar.BENUTZER & ".txt"
			Dim swErrPROT As StreamWriter = System.IO.File.CreateText(PROT)
			swErrPROT.Write("Zahlungsdatum: " & iBSDate(DateTime.Now).ToString &
								   " von: " & AppVar.BENUTZERNAME & ControlChars.CrLf &
								   ControlChars.CrLf)
			For Each drTEXT As DataRow In dtPROT.Rows
				swErrPROT.Write(drTEXT.Item("TEXT") & ControlChars.CrLf)
			Next
			swErrPROT.Close()
			System.Diagnostics.Process.Start("notepad.exe", PROT)
		End If
	End Sub

	''' <summary>
	''' Each menu handler clicks the matching button, so menu and button run the same code. The ZEIN
	''' entry maps to B_COPY.
	''' </summary>
	Private Sub tsm_ANZ_ALLES_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_ALLES.Click
		B_ALLES.PerformClick()
	End Sub
	Private Sub tsm_ANZ_OP_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_OP.Click
		B_OP.PerformClick()
	End Sub
	Private Sub tsm_ANZ_UM_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_UM.Click
		B_UM.PerformClick()
	End Sub
	Private Sub tsm_ANZ_STORNO_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_STORNO.Click
		B_STORNO.PerformClick()
	End Sub
	Private Sub tsm_ANZ_MOKZ_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_MOKZ.Click
		B_MOKZ.PerformClick()
	End Sub
	Private Sub tsm_ANZ_ZEIN_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_ZEIN.Click
		B_COPY.PerformClick()
	End Sub

	''' <summary>
	''' Only acts when H_RNR holds text and the current user matches one fixed value; otherwise it
	''' returns and the field stays as it is.
	''' </summary>
	Private Sub L_ANI()
		If H_RNR.TextLength = 0 Then
			Exit Sub
		End If
		If AppVar.BENUTZER = "xy" Then
		Else
			Exit Sub
		End If
		' The text is saved and the field cleared, so the loop can rebuild it from scratch.
		Dim TN As String = H_RNR.Value
		H_RNR.Value = ""

		Dim ANICH As String = ""
		Try
			' Picks the placeholder glyph by weekday name: Monday, Wednesday, Friday and Sunday
			' get one block character, Tuesday and Thursday another, Saturday the second as well.
			' Any exception falls back to "?".
			If DateTime.Today.DayOfWeek.ToString = "Monday" Then
				ANICH = "█"
			ElseIf DateTime.Today.DayOfWeek.ToString = "Tuesday" Then
				ANICH = "■"
			ElseIf DateTime.Today.DayOfWeek.ToString = "Wednesday" Then
				ANICH = "█"
			ElseIf DateTime.Today.DayOfWeek.ToString = "Thursday" Then
				ANICH = "■"
			ElseIf DateTime.Today.DayOfWeek.ToString = "Friday" Then
				ANICH = "█"
			ElseIf DateTime.Today.DayOfWeek.ToString = "Saturday" Then
				ANICH = "■"
			Else
				ANICH = "█"
			End If
		Catch ex As Exception
			ANICH = "?"
		End Try

		' For each character, appends the placeholder and repaints, then waits 100 ms. It then
		' removes the placeholder and appends the real character. A 5-character number takes about
		' half a second and blocks the UI thread the whole time.
		For x As Integer = 0 To TN.Length - 1
			H_RNR.Value = H_RNR.Text & ANICH
			H_RNR.Refresh()
			Threading.Thread.Sleep(100)
			H_RNR.Value = H_RNR.Text.Substring(0, H_RNR.TextLength - 1)
			H_RNR.Value = H_RNR.Text & TN.Substring(x, 1)
			H_RNR.Refresh()
		Next
	End Sub

	Private Sub KABAZ111_Click(sender As Object, e As EventArgs) Handles B_KABAZ111.Click
		' An empty project entry is refused with a message before any lookup.
		If PROJEKT.Value = "" Then
			ASKText = ""
			GL.UFModule.PutItemID(ASKText, "T0", "Sie haben kein Projekt eingegeben!")
			GL.UFModule.PutItemID(ASKText, "T1", "")
			GL.UFModule.PutItemID(ASKText, "T2", "")
			GL.UFModule.PutItemID(ASKText, "T3", "")
			GL.UFModule.PutItemID(ASKText, "T4", "")
			GL.UFModule.PutItemID(ASKText, "T5", "")
			GL.UFModule.PutItemID(ASKText, "B0", "OK")
			GL.UFModule.PutItemID(ASKText, "B1", "")
			GL.UFModule.PutItemID(ASKText, "B2", "")
			GL.UFModule.PutItemID(ASKText, "B3", "")
			GL.UFModule.PutItemID(ASKText, "B4", "")
			GL.UFModule.PutItemID(ASKText, "B5", "")
			GL.UFModule.PutItemID(ASKText, "BI", "!")
			DollarStatus = 0
			ASK()
			Exit Sub
		End If
		Dim PrüfProjekt As Boolean = False
		' Trimmed text comparison against the NUMMER cell of each grid row, stopping at the first
		' match. Only projects loaded in PRANZ count as present.
		For Each zeile As UltraGridRow In PRANZ.Rows
			If iBSStr(zeile.Cells("NUMMER").Value).Trim = iBSStr(PROJEKT.Value).Trim Then
				PrüfProjekt = True
				Exit For
			End If
		Next
		If PrüfProjekt = False Then
			ASKText = ""
			GL.UFModule.PutItemID(ASKText, "T0", "Das eingegebene Projekt '" & iBSStr(PROJEKT.Value).Trim & "' ist nicht vorhanden!")
			GL.UFModule.PutItemID(ASKText, "T1", "")
			GL.UFModule.PutItemID(ASKText, "T2", "")
			GL.UFModule.PutItemID(ASKText, "T3", "")
			GL.UFModule.PutItemID(ASKText, "T4", "")
			GL.UFModule.PutItemID(ASKText, "T5", "")
			GL.UFModule.PutItemID(ASKText, "B0", "OK")
			GL.UFModule.PutItemID(ASKText, "B1", "")
			GL.UFModule.PutItemID(ASKText, "B2", "")
			GL.UFModule.PutItemID(ASKText, "B3", "")
			GL.UFModule.PutItemID(ASKText, "B4", "")
			GL.UFModule.PutItemID(ASKText, "B5", "")
			GL.UFModule.PutItemID(ASKText, "BI", "!")
			DollarStatus = 0
			ASK()
			Exit Sub
		End If
		Cursor.Current = Cursors.WaitCursor
		' The validated, trimmed number is stored in PROJEKT_NR and PROJEKT_AKT before the dialog
		' is created.
		PROJEKT_NR = iBSStr(PROJEKT.Value).Trim
		PROJEKT_AKT = PROJEKT_NR
		Dim KABAZ111 As New KABAZ111
		KABAZ111.ShowInTaskbar = False
		Try
			' The form is disabled while the modal dialog runs. Finally re-enables it even if
			' showing the dialog throws.
			Me.Enabled = False
			KABAZ111.ShowDialog()
			KABAZ111.Dispose()
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim INI_ERROR As New Fehlermeldung(StackTrace, ex, False, "")
		Finally
			Me.Enabled = True
		End Try

	End Sub
End Class
