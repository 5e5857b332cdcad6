' Loads this form's per-user settings from KAVOR and applies them. If the user has no record yet,
' it writes one with defaults. The settings are held in one string, drvor, read and written with
' GetItemID/PutItemID. They set window size and position, menu check states, font size and
' splitter distance, and the string is then passed to L_HOLE_SA. Next it reads the project row
' from KABPRO by PR_FIRMA and PROJEKT_NR, builds the project caption and stores the OZ digit
' counts in the G_OZ fields. If the project is missing, it shows a message and closes the form.
' Finally it colours the header controls.
Imports System
Imports System.Math
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KABSA113
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub L_HOLE_VG()
		' OZANZ is configured before any query, so these assignments are in place even if the
		' settings load below fails.
		OZANZ.iBSFirma = AppVar.FIRMA
		OZANZ.iBSProgramm = Me.Name
		OZANZ.iBSBenutzer = AppVar.BENUTZER
		OZANZ.iBSLayoutName = "STANDARD"
		OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
		OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

		Dim cmd As OdbcCommand = New OdbcCommand
		cmd.Parameters.Clear()
		Using cmd
			' Any exception while loading or applying the settings is swallowed, and the form
			' keeps whatever had been applied up to that point.
			Try
				cmd.Connection = cnnPGMKAIBS

				cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
				cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
				cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
				cmd.CommandType = CommandType.Text

				daKAVOR.SelectCommand = cmd

				dtKAVOR.Clear()
				daKAVOR.Fill(dtKAVOR)

				' The command builder derives insert, update and delete commands from the select
				' command just assigned, so Update at the new-record branch can save the row.
				Dim objCB As New OdbcCommandBuilder(daKAVOR)
				daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
				daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
				daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)

				Dim drvor As String = ""
				' Fill returns the number of rows read from the database, so zero means no KAVOR
				' record exists for this program and user.
				If daKAVOR.Fill(dtKAVOR) = 0 Then
					Dim myRow As DataRow = dtKAVOR.NewRow
					PutItemID(drvor, "tsm_TT", "T")
					PutItemID(drvor, "GRAD", "8")
					PutItemID(drvor, "OZANZ_ZH", "25")
					PutItemID(drvor, "PDF_QUER", "F")
					PutItemID(drvor, "SCHWARZ_WEISS", "F")
					PutItemID(drvor, "EXART_EXCEL", "T")
					PutItemID(drvor, "EXART_PDF", "F")
					PutItemID(drvor, "SPLITTER_VER", "820")
					PutItemID(drvor, "X_POS", "0")
					PutItemID(drvor, "Y_POS", "0")
					PutItemID(drvor, "ME_X", "1100")
					PutItemID(drvor, "ME_Y", "800")
					PutItemID(drvor, "MERKER_MAX", "F")

					' The whole settings string goes into DRVOR, and PROGRAMM and BENUTZER tie the
					' row to this form and user.
					myRow("DRVOR") = drvor
					myRow("PROGRAMM") = Me.Name
					myRow("BENUTZER") = AppVar.BENUTZER
					dtKAVOR.Rows.Add(myRow)
					daKAVOR.Update(dtKAVOR)
				Else
					drvor = dtKAVOR.Rows(0).Item("DRVOR")
				End If

				If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
					Me.WindowState = FormWindowState.Maximized
				Else
					' The 1280 x 998 fallback is used when a stored size is below 200 or cannot be
					' read, e.g. ME_X "150" gives a width of 1280.
					Dim me_x As Integer = 1280
					Dim me_y As Integer = 998
					Try
						me_x = iBSInt(GetItemID(drvor, "ME_X"))
						me_y = iBSInt(GetItemID(drvor, "ME_Y"))
						If me_x < 200 Then me_x = 1280
						If me_y < 200 Then me_y = 998
					Catch ex As Exception
						me_x = 1280
						me_y = 998
					End Try
					X_POS = iBSInt(GetItemID(drvor, "X_POS"))
					Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
					' X_POS 0, which is also what the defaults store, counts as no saved position,
					' so the form is centred and ME_X/ME_Y are not applied.
					If X_POS = 0 Then
						Me.StartPosition = FormStartPosition.CenterScreen
					Else
						Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
					End If
				End If
				' If the stored position lies beyond the right or bottom edge of every screen, the
				' window is reset to normal size.
				Dim allScreens As Screen() = Screen.AllScreens
				Dim splitmerker As Boolean = False
				Dim s As String = ""
				For Each scrn In allScreens
					s = s & scrn.DeviceName
					Dim w As Integer = scrn.Bounds.Right
					Dim h As Integer = scrn.Bounds.Bottom
					' A screen qualifies when the position is not past its right and bottom edges;
					' negative coordinates also pass this test.
					If X_POS <= w AndAlso Y_POS <= h Then
						splitmerker = True
						Exit For
					End If
				Next
				If splitmerker = False Then
					' StartMerker is cleared only for the simulated click and restored right after
					' it.
					StartMerker = False
					tsm_NORM.PerformClick()
					StartMerker = True
				End If

				' A missing or non-numeric value yields 0 and falls back to 25.
				ozanz_zh = iBSInt(GetItemID(drvor, "OZANZ_ZH"))
				If ozanz_zh = 0 Then ozanz_zh = 25

				' Each flag below follows the same pattern: an empty value gets a default
				' ("checked" for tsm_TT and EXART_EXCEL, "unchecked" for the rest), and otherwise
				' only "T" checks the item.
				If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
					tsm_TT.Checked = True
				Else
					If iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
						tsm_TT.Checked = True
					Else
						tsm_TT.Checked = False
					End If
				End If

				If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
					tsm_QUER.Checked = False
				Else
					If iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
						tsm_QUER.Checked = True
					Else
						tsm_QUER.Checked = False
					End If
				End If

				' Values 9 to 12 check the matching size item, and anything else, including "8" or
				' a missing value, checks tsm_08; no other size item is unchecked here.
				If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
					tsm_09.Checked = True
				Else
					If iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
						tsm_10.Checked = True
					Else
						If iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
							tsm_11.Checked = True
						Else
							If iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
								tsm_12.Checked = True
							Else
								tsm_08.Checked = True
							End If
						End If
					End If
				End If

				If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
					tsm_SW.Checked = False
				Else
					If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
						tsm_SW.Checked = True
					Else
						tsm_SW.Checked = False
					End If
				End If

				If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
					tsm_EXART_EXCEL.Checked = True
				Else
					If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
						tsm_EXART_EXCEL.Checked = True
					Else
						tsm_EXART_EXCEL.Checked = False
					End If
				End If

				If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
					tsm_EXART_PDF.Checked = False
				Else
					If iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
						tsm_EXART_PDF.Checked = True
					Else
						tsm_EXART_PDF.Checked = False
					End If
				End If

				' tsm_SCHRIST has no default in a new record, so it starts unchecked, and
				' L_SCHRIST runs only when the stored value is "T".
				If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
					tsm_SCHRIST.Checked = False
				Else
					If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
						tsm_SCHRIST.Checked = True
						L_SCHRIST()
					Else
						tsm_SCHRIST.Checked = False
					End If
				End If

				Dim splitter_ver As Integer = 0
				Try
					splitter_ver = iBSInt(GetItemID(drvor, "SPLITTER"))
					' A zero value or an exception leaves the splitter at 820.
					If splitter_ver = 0 Then splitter_ver = 820
					SPLITTER.SplitterDistance = splitter_ver
				Catch ex As Exception
					SPLITTER.SplitterDistance = 820
				End Try
				SPLITTER.BorderStyle = BorderStyle.FixedSingle
				L_HOLE_SA(drvor)
			Catch ex As Exception
			End Try
		End Using

		Dim cmdPRO As OdbcCommand = New OdbcCommand
		Using cmdPRO
			Try
				cmdPRO.Connection = cnnPGMKAIBS

				cmdPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
				cmdPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				cmdPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
				cmdPRO.CommandType = CommandType.Text

				daKABPRO.SelectCommand = cmdPRO
				daKABPRO.Fill(dtKABPRO)

				' No project row: a one-line message with a single OK button is built in ASKText,
				' and ASK shows it. Because of Exit Sub, the form closes without the colour
				' assignments below.
				If dtKABPRO.Rows.Count = 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
					Me.Close()
					Exit Sub
				End If

				Dim projekt_nummer As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
				Dim kurz1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
				Dim kurz2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
				Dim kurz3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

				' The caption shows the project number and the short names, and stops at the last
				' non-empty one checked. E.g. an empty KUBEZ3 gives "number - kurz1 - kurz2",
				' while a set KUBEZ3 keeps an empty KUBEZ2 as a blank middle part.
				If kurz3 <> "" Then
					A_PROJEKT.Text = projekt_nummer & " - " & kurz1 & " - " & kurz2 & " - " & kurz3
				Else
					If kurz2 <> "" Then
						A_PROJEKT.Text = projekt_nummer & " - " & kurz1 & " - " & kurz2
					Else
						A_PROJEKT.Text = projekt_nummer & " - " & kurz1
					End If
				End If

				' These fields hold digit counts per OZ level, read from the project row.
				G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
				G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
				G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
				G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
				G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
				G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
				G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
			Catch ex As Exception
				' The error is reported with the current stack trace. Close does not leave the
				' method, so the colour assignments below still run.
				Dim st As New StackTrace()
				Dim fhm As New Fehlermeldung(st, ex, , )
				Me.Close()
			End Try
		End Using

		A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
		A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

		ANZ_OZ.ForeColor = FARBE_HIL_V
		ANZ_OZ.BackColor = FARBE_HIL_H

		F7.ForeColor = F7_FARBE_V
		F7.BackColor = F7_FARBE_H

		F8.ForeColor = F8_FARBE_V
		F8.BackColor = F8_FARBE_H
	End Sub
End Class
