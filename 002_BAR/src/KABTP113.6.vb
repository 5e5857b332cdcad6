' Two routines of this form class share the connection cnnPGMKAIBS, the class-level data adapters
' and tables, and the message fields ASKText and DollarStatus that ASK reads. L_ANL_PA reads the
' KASPOA rows of firm PA_FIRMA and inserts each one as a KABPOA row for PROJEKT_AKT. It saves row
' by row and shows a dialog for every insert that fails. L_HOLE_VG prepares the form by loading or
' creating this user's settings string in KAVOR and applying window size, menu checks and
' splitters from it. It then loads positions through L_HOLE_PA, binds PART, and reads the KABPRO
' project header; a failure in the settings part ends it before any of that runs.
Imports GL

Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Copies every KASPOA row of firm PA_FIRMA into dtKABPOA and saves each one straight away, so
	''' one rejected insert does not stop the rows after it.
	''' </summary>
	Private Sub L_ANL_PA()
		Dim Selectcmd As New Odbc.OdbcCommand
		Selectcmd.Parameters.Clear()
		Try
			With Selectcmd
				.Connection = cnnPGMKAIBS
				' ORDER BY NUMMER makes the inserts, and any failure dialogs, follow ascending
				' NUMMER.
				.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
				.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PA_FIRMA
				.CommandType = CommandType.Text
			End With
			daKASPOA.SelectCommand = Selectcmd
			' A new table on every call keeps rows from an earlier call from being copied a second
			' time.
			dtKASPOA = New DataTable
			dtKASPOA.Clear()
			daKASPOA.Fill(dtKASPOA)
			Dim Satz As DataRow
			Dim i As Integer
			Dim rowsp As Integer = dtKASPOA.Rows.Count
			' With no source rows nothing is inserted; the Finally block still disposes the
			' command.
			If rowsp = 0 Then Exit Sub
			For i = 0 To rowsp - 1
				' FIRMA and PROJEKT come from PR_FIRMA and PROJEKT_AKT rather than from the source
				' row, while all other columns are copied as trimmed strings through iBSStr.
				Satz = dtKABPOA.NewRow
				With Satz
					.Item("FIRMA") = PR_FIRMA
					.Item("PROJEKT") = PROJEKT_AKT
					.Item("NUMMER") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("NUMMER")).Trim
					.Item("BEZEICHNUNG") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("BEZEICHNUNG")).Trim
					.Item("KURZ") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("KURZ")).Trim
					.Item("DRUCKBEZ") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("DRUCKBEZ")).Trim
					.Item("DRBEZ_MAS") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("DRBEZ_MAS")).Trim
					.Item("DRNEP") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
					.Item("DRNEP") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
					.Item("NEP") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("NEP")).Trim
					.Item("NACHTRAG") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("NACHTRAG")).Trim
					.Item("ENTFAELLT") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("ENTFAELLT")).Trim
					.Item("ZULAGE") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("ZULAGE")).Trim
					.Item("STAFFEL") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("STAFFEL")).Trim
					.Item("FIKTIV") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("FIKTIV")).Trim
					.Item("NICHT_UM") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("NICHT_UM")).Trim
					.Item("NEP_UM") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("NEP_UM")).Trim
					.Item("VORUMLAGE") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("VORUMLAGE")).Trim
					.Item("NURTEXT") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("NURTEXT")).Trim
					.Item("PAUSCHAL") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("PAUSCHAL")).Trim
					.Item("REGIE") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("REGIE")).Trim
					.Item("GAEB") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("GAEB")).Trim
					.Item("ASTRA") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("ASTRA")).Trim
					.Item("KOMMENTAR") = GLModule.iBSStr(dtKASPOA.Rows(i).Item("KOMMENTAR")).Trim
				End With
				dtKABPOA.Rows.Add(Satz)
				Try
					' Update runs once per added row. Rows saved before are already accepted, and
					' failed rows are removed, so each call only carries the newest row.
					daKABPOA.Update(dtKABPOA)
				Catch ex As Exception
					' Any exception from the insert is reported as the position type already being
					' in the project, in a dialog with text T0, a single OK button and BI set to
					' W.
					ASKText = ""
					PutItemID(ASKText, "T0", "Die Positionsart '" & GLModule.iBSStr(Satz.Item("NUMMER")).Trim & "' ist bereits im Projekt '" & GLModule.iBSStr(Satz.Item("PROJEKT")).Trim & "'vorhanden!")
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
					' Rows.Remove takes the failed row out of the table entirely, so later Update
					' calls do not retry it.
					dtKABPOA.Rows.Remove(Satz)
				End Try
			Next i
		Catch ex As Exception
			' Query or fill errors, and any error outside the per-row insert, are reported through
			' Fehlermeldung with the current stack trace, and the remaining rows are skipped.
			Dim st As New StackTrace
			Dim meldung As New GL.Fehlermeldung(st, ex)
		Finally
			If Not Selectcmd Is Nothing Then
				Selectcmd.Dispose()
			End If
		End Try
	End Sub

	''' <summary>
	''' Sets up the form from the per-user settings, then loads the position list and the project
	''' header; the order matters because an error in the settings part exits before the later
	''' loads.
	''' </summary>
	Private Sub L_HOLE_VG()
        Me.Text = Me_Text
		Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

		' On short screens the panel no longer stretches downward and the form gets a fixed
		' height, e.g. SCREEN_VER 768 gives a height of 718.
		If SCREEN_VER < 991 Then
			Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
			Me.Height = SCREEN_VER - 50
		End If
		Panel1.AutoScroll = True
		'Bei OZ -anzahl in ControlForm...
		OZANZ.iBSFirma = FIRMA
		OZANZ.iBSProgramm = Me.Name
		OZANZ.iBSBenutzer = BENUTZER
		OZANZ.iBSLayoutName = "STANDARD"
		OZANZ.iBSConnectionString = cnnStrgDBIBS
		OZANZ.iBSLayoutVerwalten = LayoutVerwalten

		Dim Selectcmd As New Odbc.OdbcCommand
		Selectcmd.Parameters.Clear()
		Try
			With Selectcmd
				.Connection = cnnPGMKAIBS
				' Settings are keyed by form name and user, and only the first matching row is
				' read.
				.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
				.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
				.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
				.CommandType = CommandType.Text
			End With
			daKAVOR.SelectCommand = Selectcmd
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)
			' The command builder supplies the insert, update and delete commands that the Update
			' of a new default row needs; True makes it use column names as parameter names.
			Dim cbinsert As New Odbc.OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = cbinsert.GetInsertCommand(True)
			daKAVOR.UpdateCommand = cbinsert.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = cbinsert.GetDeleteCommand(True)
			Dim DRVOR As String = ""
			' First run for this form and user: a default settings string is built and saved at
			' once. Keys such as tsm_AUF or tsm_SCHRIST are not written, so they read as empty
			' below.
			If dtKAVOR.Rows.Count = 0 Then
				Dim SatzKAVOR As DataRow
				SatzKAVOR = dtKAVOR.NewRow
				PutItemID(DRVOR, "tsm_TT", "T")
				PutItemID(DRVOR, "GRAD", "8")
				PutItemID(DRVOR, "PDF_QUER", "F")
				PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
				PutItemID(DRVOR, "EXART_EXCEL", "T")
				PutItemID(DRVOR, "EXART_PDF", "F")
				PutItemID(DRVOR, "OZANZ_ZH", "25")
				PutItemID(DRVOR, "X_POS", "0")
				PutItemID(DRVOR, "Y_POS", "0")
				PutItemID(DRVOR, "ME_X", "1200")
				PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "SPLITTER_HOR", "150")
                PutItemID(DRVOR, "SPLITTER_VER", "800")
                PutItemID(DRVOR, "MERKER_MAX", "T")

                SatzKAVOR.Item("DRVOR") = DRVOR
				SatzKAVOR.Item("PROGRAMM") = Me.Name
				SatzKAVOR.Item("BENUTZER") = BENUTZER
				dtKAVOR.Rows.Add(SatzKAVOR)
				daKAVOR.Update(dtKAVOR)
			Else
				' An existing string is used unchanged, so keys it lacks fall to the empty-value
				' defaults below.
				DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' A missing MERKER_MAX is filled only in the local string and is not saved here, so
            ' the form opens maximized.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "" Then UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim me_x, me_y As Integer
                me_x = 1200
                me_y = 800
                Try
                    ' Sizes below 200 and unreadable values fall back to 1200 by 800, e.g. a
                    ' stored ME_X of 150 becomes 1200.
                    me_x = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "ME_X"))
                    me_y = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "ME_Y"))
                    If me_x < 200 Then me_x = 1200
                    If me_y < 200 Then me_y = 800
                Catch ex As Exception
                    me_x = 1200
                    me_y = 800
                End Try
                ' The position lands in the class fields x_pos and y_pos, which the screen check
                ' below also reads.
                x_pos = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
                y_pos = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))
                Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)
            End If
			' A saved position counts as off-screen when X_POS/Y_POS lies right of or below every
			' screen. For example, X_POS 2000 with only a 1920-wide screen resets the window through
			' tsm_NORM. When maximized, X_POS and Y_POS are not read here, so the current field
			' values are checked.
			Dim Screens As Screen() = Screen.AllScreens
			Dim Sichtbar As Boolean = False
			Dim sTxt As String = ""
			Dim mon_x, mon_y As Integer
			For Each src As Screen In Screens
				sTxt &= src.DeviceName
				mon_x = src.Bounds.Width
				mon_y = src.Bounds.Height
				If x_pos <= src.Bounds.Right AndAlso y_pos <= src.Bounds.Bottom Then
					Sichtbar = True
					Exit For
				End If
			Next
			If Sichtbar = False Then
				StartMerker = False
				tsm_NORM.PerformClick()
				StartMerker = True
			End If
			' A stored OZANZ_ZH below 20 becomes 25, e.g. 12 gives 25.
			ozanz_zh = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "OZANZ_ZH"))
			If ozanz_zh < 20 Then ozanz_zh = 25
			' Each flag counts as set only for an exact T. tsm_AUF and Mit_EPF are trimmed first,
			' while the others are compared untrimmed, so a value of "T " leaves them unchecked.
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_AUF")).Trim = "T" Then
				tsm_AUF.Checked = True
			Else
				tsm_AUF.Checked = False
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
				tsm_SCHRIST.Checked = False
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
					tsm_SCHRIST.Checked = True
					' L_SCHRIST runs only when the stored flag is T.
					L_SCHRIST()
				Else
					tsm_SCHRIST.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_TON")) = "" Then
				tsm_TON.Checked = False
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_TON")) = "T" Then
					tsm_TON.Checked = True
				Else
					tsm_TON.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "Mit_EPF")).Trim = "T" Then
				tsm_EPF.Checked = True
			Else
				tsm_EPF.Checked = False
			End If
			' tsm_TT, EXART_EXCEL and tsm_MIT are checked when their key is empty, while the other
			' flags start unchecked.
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
				tsm_TT.Checked = True
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
					tsm_TT.Checked = True
				Else
					tsm_TT.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "PDF_QUER")) = "" Then
				tsm_QUER.Checked = False
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "PDF_QUER")) = "T" Then
					tsm_QUER.Checked = True
				Else
					tsm_QUER.Checked = False
				End If
			End If
			' GRAD 9 to 12 checks the matching size item, and any other value, including the
			' default 8 or empty, checks tsm_08. Only the chosen item is changed; the others keep
			' their state.
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "GRAD")) = "9" Then
				tsm_09.Checked = True
			ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "GRAD")) = "10" Then
				tsm_10.Checked = True
			ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "GRAD")) = "11" Then
				tsm_11.Checked = True
			ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "GRAD")) = "12" Then
				tsm_12.Checked = True
			Else
				tsm_08.Checked = True
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
				tsm_EXART_EXCEL.Checked = True
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
					tsm_EXART_EXCEL.Checked = True
				Else
					tsm_EXART_EXCEL.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
				tsm_SW.Checked = False
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
					tsm_SW.Checked = True
				Else
					tsm_SW.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EXART_PDF")) = "" Then
				tsm_EXART_PDF.Checked = False
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EXART_PDF")) = "T" Then
					tsm_EXART_PDF.Checked = True
				Else
					tsm_EXART_PDF.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_MIT")) = "" Then
				tsm_MIT.Checked = True
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_MIT")) = "T" Then
					tsm_MIT.Checked = True
				Else
					tsm_MIT.Checked = False
				End If
			End If
			If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_OHNE")) = "" Then
				tsm_OHNE.Checked = False
			Else
				If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_OHNE")) = "T" Then
					tsm_OHNE.Checked = True
				Else
					tsm_OHNE.Checked = False
				End If
			End If
			' A stored 0 or a failed read gives 800 for SPLITTER_VER and 150 for SPLITTER_HOR.
			Dim splitterpos As Integer = 0
			Try
				splitterpos = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_VER"))
				If splitterpos = 0 Then splitterpos = 800
			Catch ex As Exception
				splitterpos = 800
			End Try
			SPLITTER_VER.SplitterDistance = splitterpos
			Try
				splitterpos = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HOR"))
				If splitterpos = 0 Then splitterpos = 150
			Catch ex As Exception
				splitterpos = 150
			End Try
			SPLITTER_HOR.SplitterDistance = splitterpos
			' Show and Refresh paint the form and its status text before the position and project
			' data below are loaded.
			Me.Show()
			Me.iBS_SetStatusText("Start aktiv...")
			Me.Refresh()

		Catch ex As Exception
			Dim st As New StackTrace
			Dim meldung As New GL.Fehlermeldung(st, ex)
            ' Exits on any settings error, so L_HOLE_PA, the PART binding, the project load and
            ' the colors are skipped; Finally still disposes the command.
            Exit Sub
        Finally
            If Not Selectcmd Is Nothing Then
                Selectcmd.Dispose()
            End If
        End Try

        L_HOLE_PA()
        ' PART lists dtKABPOA by BEZEICHNUNG and uses KEY as its value, after L_HOLE_PA has run.
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"
		Dim Selectcmdpro As New Odbc.OdbcCommand
		Try
			With Selectcmdpro
				.Connection = cnnPGMKAIBS
				' The project is looked up by PR_FIRMA and PROJEKT_NR, and only the first matching
				' row is used.
				.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
				.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
				.CommandType = CommandType.Text
			End With
			daKABPRO.SelectCommand = Selectcmdpro
			daKABPRO.Fill(dtKABPRO)
			If dtKABPRO.Rows.Count = 0 Then
				ASKText = ""
				' The message names the project from the first dtKAUSER row, not PROJEKT_NR. After
				' ASK, L_ENDE runs and the method exits, so the colors below are not set.
				PutItemID(ASKText, "T0", "Projekt " & GLModule.iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
				L_ENDE()
				Exit Sub
			End If
			Dim projekt_nummer As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
			Dim kubez1 As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
			Dim kubez2 As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
			Dim kubez3 As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
			' The header stops at the last non-empty name part checked from kubez3 down, e.g.
			' number 4711, kubez1 Halle and empty kubez2 and kubez3 give "4711 - Halle".
			If kubez3 <> "" Then
				A_PROJEKT.Text = projekt_nummer & " - " & kubez1 & " - " & kubez2 & " - " & kubez3
			ElseIf kubez2 <> "" Then
				A_PROJEKT.Text = projekt_nummer & " - " & kubez1 & " - " & kubez2
			Else
				A_PROJEKT.Text = projekt_nummer & " - " & kubez1
			End If
			' The seven OZ_*_STELLEN columns of the project go as integers into the G_OZ* globals.
			G_OZST5 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
			G_OZST4 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
			G_OZST3 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
			G_OZST2 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
			G_OZST1 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
			G_OZPOS = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
			G_OZIND = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

		Catch ex As Exception
			Dim st As New StackTrace
			Dim meldung As New GL.Fehlermeldung(st, ex)
			' After an error L_ENDE is called but the method goes on to set the colors below.
			L_ENDE()
		Finally
			Selectcmdpro.Dispose()
			If Not Selectcmdpro Is Nothing Then
				Selectcmdpro.Dispose()
			End If
		End Try

		' Colors come from the FARBE_* and F*_FARBE_* values and are set after the project load or
		' after its error handler.
		A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
		A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

		GESAMT_B.Appearance.ForeColor = FARBE_WIF_V
		GESAMT_B.Appearance.BackColor = FARBE_WIF_H
		F7.ForeColor = F7_FARBE_V
		F7.BackColor = F7_FARBE_H
		F8.ForeColor = F8_FARBE_V
		F8.BackColor = F8_FARBE_H

   End Sub

End Class
