' Handles the edit fields of the KASTL form. Confirming a number looks up the matching KASTL row
' for the current company and catalogue, then either shows that row or starts a new entry. Focus
' then moves through BEZ, H_ME, RAF, RAL and DD_GRUPPE. The handlers share form state: ebene is 1
' while browsing and becomes 2 on first entry into an edit field, and L_SCHALTEN or
' DD_GRUPPE_Enter then switch the function keys from browse to edit mode. Each field's Enter and
' Leave handlers swap colours and status text, and AKT_FELD records the focused field.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Partial Friend Class KASTL030
	Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Subs zum Bleistift ein um weitere Felder einzugeben"
	''' <summary>
	''' Switches the function keys and fields to match ebene, unless the F2 button still reads
	''' "Struktur Aus". In that case it only warns and changes nothing. Callers set ebene to 2
	''' before calling, so it is already 2 even when only the warning appears.
	''' </summary>
	Private Sub L_SCHALTEN()
		If F2.Text = "F2: Struktur Aus" Then
			' Message dialog pattern used throughout: ASKText is cleared, then filled with text
			' lines T0–T5, button labels B0–B5 and the BI value, and ASK() shows it.
			ASKText = ""
			PutItemID(ASKText, "T0", "Sie haben noch den 'Strukturtest' aktiviert!")
			PutItemID(ASKText, "T1", "Bitte 'F2' zum Ausschalten drücken.")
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
			DollarStatus = 0 : ASK()
		Else
			H_NUMMER.Enabled = True
			TLANZ.Enabled = True
			XXANZ.Enabled = True
			' Level 1 restores browse mode. F7 ends the form, navigation (F5/F6), copy and delete
			' become usable again, and F8 stays off.
			If ebene = 1 Then
				F7.Text = "F7: Ende" 'Nur wieder beschriften
				F2.Enabled = True
				F5.Enabled = True
				F6.Enabled = True
				F8.Enabled = False
				F11.Enabled = True
				F11.Enabled = True
				F12.Enabled = True
				DD_KAT.Enabled = True
				TLANZ.Show()
				SUEIN.Enabled = True
				If F2.Text = "F2: Struktur Aus" Then XXANZ.Show()
				If F2.Text = "F2: Struktur Ein" Then LOANZ.Show()
				H_COPY.Enabled = True
				CB_LOE.Enabled = True
			Else
				' At any other level the record is displayed through L_ANZ and the form is locked
				' to it. Only F7 (now cancel), F8 and EKANZ stay active.
				L_ANZ()
				TLANZ.Enabled = False
				DD_KAT.Enabled = False : SUEIN.Enabled = False
				F7.Text = "F7: Abbruch" 'Funktionstasten abschalten!
				H_NUMMER.Enabled = False
				H_COPY.Enabled = False
				CB_LOE.Enabled = False
				F2.Enabled = False
				F5.Enabled = False
				F6.Enabled = False
				F7.Enabled = True
				F8.Enabled = True
				F11.Enabled = False
				F11.Enabled = False
				F12.Enabled = False
				EKANZ.Enabled = True
			End If 'ebene=1
		End If
	End Sub
#End Region
#Region "H_NUMMER - Feld"
	''' <summary>
	''' Highlights the number field and prompts for a new number, which Enter confirms.
	''' </summary>
	Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
		DollarStatus = 0
		H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
		H_NUMMER.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
		Refresh()
	End Sub
	Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
		' Escape and F7 both route to the F7 button. The Enter/Tab check below still runs
		' afterwards.
		If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then F7.PerformClick()
		If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Tab Then
			Dim SNUMMER As String
			' An empty number is rejected: the previous number NummerAlt is restored and focus
			' stays here.
			If H_NUMMER.Value = "" Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Sie haben keine Nummer eingegeben!")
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
				DollarStatus = 0 : ASK() : DollarStatus = -1
				H_NUMMER.Value = NummerAlt
				H_NUMMER.Focus()
			Else
				' SNUMMER takes the previous number NummerAlt, not the typed one, and that value
				' is what L_ANL_NEU receives.
				SNUMMER = NummerAlt
				'Satz auf Existenz prüfen
				Using aktionCommand As New OdbcCommand
					aktionCommand.Parameters.Clear()
					Try
						aktionCommand.Connection = cnnPGMKAIBS
						' Parameters are positional: the three Add calls must stay in the order of
						' the ? placeholders.
						aktionCommand.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER"
						aktionCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
						aktionCommand.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
						aktionCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
						aktionCommand.CommandType = CommandType.Text
						daKASTL.SelectCommand = aktionCommand
						' A new DataTable per lookup keeps rows from an earlier number out of the
						' row count below.
						dtKASTL = New DataTable
						dtKASTL.Clear()
						daKASTL.Fill(dtKASTL)
						' No row for company, catalogue and number means a new record is started
						' via L_ANL_NEU. An existing row is displayed via L_ANZ.
						If dtKASTL.Rows.Count = 0 Then
							L_ANL_NEU(SNUMMER)
							' Single-line If: both the reset and the Exit happen only when
							' L_ANL_NEU leaves DollarStatus negative, and in that case focus does
							' not move to BEZ.
							If DollarStatus < 0 Then DollarStatus = 0 : Exit Sub
						Else
							L_ANZ()
						End If
					Catch ex As Exception
						' Errors are reported through GL.Fehlermeldung with the current stack
						' trace. Execution then continues, so focus still moves to BEZ.
						Dim st As New System.Diagnostics.StackTrace()
						Dim fehler As New GL.Fehlermeldung(st, ex, False, "")
					End Try
				End Using
				' Focusing BEZ fires BEZ_Enter, which raises ebene to 2 and puts the form into
				' edit mode.
				BEZ.Focus()
			End If
		Else
			Select Case e.KeyValue
				Case Keys.Up
					F5.PerformClick()
					e.Handled = True
				Case Keys.PageUp
					' 0 To 5 runs six times, so PageUp steps six records back through F5. PageDown
					' does the same forwards through F6.
					For n As Integer = 0 To 5
						F5.PerformClick()
					Next
					e.Handled = True
				Case Keys.Down
					F6.PerformClick()
					e.Handled = True
				Case Keys.PageDown
					For n As Integer = 0 To 5
						F6.PerformClick()
					Next
					e.Handled = True
			End Select
		End If
	End Sub
	Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
		H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
		H_NUMMER.Appearance.BackColor = FARBE_WIF_H
		iBS_SetStatusText("")
		Refresh()
	End Sub
#End Region
#Region "BEZ - Feld"
	''' <summary>
	''' The first edit field entered while browsing raises ebene to 2 and calls L_SCHALTEN to lock
	''' navigation.
	''' </summary>
	Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
		If ebene = 1 Then
			ebene = 2 : L_SCHALTEN()
		End If
		AKT_FELD = "BEZ"
		BEZ.Appearance.ForeColor = FARBE_AKT_V
		BEZ.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("")
		Refresh()
	End Sub
	''' <summary>
	''' Up stays on BEZ as the first field, while Down and Enter go to H_ME. Cases with no body do
	''' nothing here, and since e.Handled is not set the control's default handling still applies.
	''' F16 acts like F7.
	''' </summary>
	Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				BEZ.Focus()
			Case Keys.Down
				H_ME.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				H_ME.Focus()
			Case Keys.F16
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
		BEZ.Appearance.ForeColor = FARBE_ANZ_V
		BEZ.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
	End Sub
#End Region
#Region "H_ME - Feld"
	Private Sub H_ME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Enter
		' While still browsing, focus is sent back to BEZ, whose Enter handler performs the switch
		' to edit mode.
		If ebene = 1 Then
			BEZ.Focus()
			BEZ.Appearance.ForeColor = FARBE_ANZ_V
			BEZ.Appearance.BackColor = FARBE_ANZ_H
		End If
		AKT_FELD = "H_ME"
		H_ME.Appearance.ForeColor = FARBE_AKT_V
		H_ME.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Mengeneinheit")
		Refresh()
	End Sub
	Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				BEZ.Focus()
			Case Keys.Down
				RAF.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				RAF.Focus()
			Case Keys.F16
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
		H_ME.Appearance.ForeColor = FARBE_ANZ_V
		H_ME.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()

		' Lets the user type a unit code number instead of picking a unit. If the text gives 0
		' through iBSInt, nothing is checked.
		Dim kzMe As Integer = iBSInt(H_ME.Text)
		If kzMe = 0 Then Exit Sub

		Dim zeile As UltraWinGrid.UltraGridRow

		Dim gefunden As Boolean = False
		Dim zeilen As UltraWinGrid.RowEnumerator = H_ME.Rows.GetEnumerator
		While zeilen.MoveNext
			zeile = zeilen.Current
			' The first row whose KZ_ME equals the typed code wins. For example, typing 3 replaces
			' the text with the trimmed ME of the row whose KZ_ME is 3.
			If iBSInt(zeile.Cells("KZ_ME").Value) = kzMe Then
				gefunden = True
				H_ME.Text = iBSStr(zeile.Cells("ME").Value).Trim
				Exit While
			End If
		End While
		' An unknown code is cleared and focus is returned to H_ME.
		If gefunden = False Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Die eingegebene Nummer für die Mengeneinheit ist nicht vorhanden!")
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
			DollarStatus = 0 : ASK()
			H_ME.Value = Nothing : H_ME.Focus() : Exit Sub
		End If
	End Sub
#End Region
#Region "RAF - Feld"
	Private Sub RAF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAF.Enter
		If ebene = 1 Then
			ebene = 2 : L_SCHALTEN()
		End If
		AKT_FELD = "RAF"
		RAF.Appearance.ForeColor = FARBE_AKT_V
		RAF.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Rechenansatz zur Ermittlung des Mengenfaktors. Eingabeformat: 'Rechenansatz Kommentar', wobei zwischen Rechenansatz und Kommentar mindestens ein Leerzeichen stehen muss.")
		Refresh()
	End Sub
	Private Sub RAF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RAF.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				H_ME.Focus()
			Case Keys.Down
				RAL.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				RAL.Focus()
			Case Keys.F16
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub RAF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAF.Leave
		RAF.Appearance.ForeColor = FARBE_ANZ_V
		RAF.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()

		' A new rechnen instance is created on every leave, so nothing from an earlier evaluation
		' carries over.
		rechner1 = New rechnen 'Anlegen als neue Instanz
		Dim strRechenansatz As String = iBSStr(RAF.Value).Trim
		If strRechenansatz = "" Then
		Else
			' Supplies a 0 before a decimal comma that starts the input or follows an operator or
			' bracket. For example, ",5" becomes "0,5" and "2*,5 Fläche" becomes "2*0,5 Fläche".
			' The result is written back into RAF.
			If strRechenansatz.Substring(0, 1) = "," Then
				strRechenansatz = String.Concat("0", strRechenansatz)
			End If
			Dim Strbu As New System.Text.StringBuilder
			Strbu.Append(strRechenansatz)
			Strbu.Replace("+,", "+0,")
			Strbu.Replace("-,", "-0,")
			Strbu.Replace("*,", "*0,")
			Strbu.Replace("/,", "/0,")
			Strbu.Replace(":,", ":0,")
			Strbu.Replace("(,", "(0,")
			Strbu.Replace("),", ")0,")
			strRechenansatz = Strbu.ToString
			RAF.Value = strRechenansatz
		End If
		Dim strRechenkommentar As String = ""
		' An empty formula gives factor 1, and the result label is hidden.
		If strRechenansatz = "" Then
			A_RAF.Text = 1
			A_RAF.Hide()
		Else
			' Only the text before the first space is evaluated. Anything after it is the comment.
			Dim feldEnthaeltRechenansatz() As String = strRechenansatz.Split(" ")
			Try
				Dim trenn As Integer = feldEnthaeltRechenansatz(0).IndexOf("=")
				' A stored result such as "2*3=6" is cut to "2*3" before evaluation. Because trenn
				' must be above 0, a token starting with "=" is passed on unchanged.
				If trenn > 0 Then
					Dim strfeld() As String
					strfeld = feldEnthaeltRechenansatz(0).Split("=")
					feldEnthaeltRechenansatz(0) = strfeld(0)
				End If
				' The result is rounded to four places with midpoints away from zero, so 1.23456
				' becomes 1.2346 and 2.00005 becomes 2.0001.
				Dim ergebnis As Decimal = Math.Round(rechner1.Eval(feldEnthaeltRechenansatz(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
				A_RAF.Text = ergebnis.ToString("###,###,##0.0000")
				A_RAF.Show()
			Catch ex As Exception
				' When tsm_PV is checked, a failed evaluation only blanks the result. Otherwise
				' the user is warned, the formula is cleared and focus returns to RAF.
				If tsm_PV.Checked = True Then
					A_RAF.Text = ""
				Else
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
					DollarStatus = 0 : ASK()
					RAF.Value = "" : RAF.Focus() : Exit Sub
				End If
			End Try
		End If
	End Sub
#End Region
#Region "RAL - Feld"
	Private Sub RAL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAL.Enter
		If ebene = 1 Then
			ebene = 2 : L_SCHALTEN()
		End If
		AKT_FELD = "RAL"
		RAL.Appearance.ForeColor = FARBE_AKT_V
		RAL.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Rechenansatz zur Ermittlung des Leistungsansatzes [=Divisor]. Eingabeformat: 'Rechenansatz Kommentar', wobei zwischen Rechenansatz und Kommentar mindestens ein Leerzeichen stehen muss.")
		Refresh()
	End Sub
	Private Sub RAL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RAL.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				RAF.Focus()
			Case Keys.Down
				DD_GRUPPE.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				DD_GRUPPE.Focus()
			Case Keys.F16
				F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	''' <summary>
	''' Same normalisation, evaluation and error handling as RAF_Leave, applied to the divisor field
	''' RAL and its result label A_RAL. The only difference is the BI value passed to the error
	''' dialog.
	''' </summary>
	Private Sub RAL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAL.Leave
		RAL.Appearance.ForeColor = FARBE_ANZ_V
		RAL.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()

		rechner1 = New rechnen 'Anlegen als neue Instanz
		Dim strRechenansatz As String = iBSStr(RAL.Value).Trim
		If strRechenansatz = "" Then
		Else
			If strRechenansatz.Substring(0, 1) = "," Then
				strRechenansatz = String.Concat("0", strRechenansatz)
			End If
			Dim Strbu As New System.Text.StringBuilder
			Strbu.Append(strRechenansatz)
			Strbu.Replace("+,", "+0,")
			Strbu.Replace("-,", "-0,")
			Strbu.Replace("*,", "*0,")
			Strbu.Replace("/,", "/0,")
			Strbu.Replace(":,", ":0,")
			Strbu.Replace("(,", "(0,")
			Strbu.Replace("),", ")0,")
			strRechenansatz = Strbu.ToString
			RAL.Value = strRechenansatz
		End If
		Dim strRechenkommentar As String = ""
		' An empty divisor formula is treated as 1, and its result label is hidden.
		If strRechenansatz = "" Then
			A_RAL.Text = 1
			A_RAL.Hide()
		Else
			Dim feldEnthaeltRechenansatz() As String = strRechenansatz.Split(" ")
			Try
				Dim trenn As Integer = feldEnthaeltRechenansatz(0).IndexOf("=")
				If trenn > 0 Then
					Dim strfeld() As String
					strfeld = feldEnthaeltRechenansatz(0).Split("=")
					feldEnthaeltRechenansatz(0) = strfeld(0)
				End If
				Dim ergebnis As Decimal = Math.Round(rechner1.Eval(feldEnthaeltRechenansatz(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
				A_RAL.Text = ergebnis.ToString("###,###,##0.0000")
				A_RAL.Show()
			Catch ex As Exception
				If tsm_PV.Checked = True Then
					A_RAL.Text = ""
				Else
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
					DollarStatus = 0 : ASK()
					RAL.Value = "" : RAL.Focus() : Exit Sub
				End If
			End Try
		End If
	End Sub
#End Region
#Region "DD_GRUPPE - Feld"
	''' <summary>
	''' Repeats the edit-mode switch inline instead of calling L_SCHALTEN. This skips the F2 check,
	''' L_ANZ, and the disabling of TLANZ, DD_KAT and SUEIN.
	''' </summary>
	Private Sub DD_GRUPPE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_GRUPPE.Enter
		AKT_FELD = "DD_GRUPPE"
		If ebene = 1 Then
			ebene = 2
			F7.Text = "F7: Abbruch" 'Funktionstasten abschalten!
			H_NUMMER.Enabled = False
			H_COPY.Enabled = False
			CB_LOE.Enabled = False
			F2.Enabled = False
			F5.Enabled = False
			F6.Enabled = False
			F7.Enabled = True
			F8.Enabled = True
			F11.Enabled = False
			F11.Enabled = False
			F12.Enabled = False
			EKANZ.Enabled = True
		End If
		DD_GRUPPE.Appearance.ForeColor = FARBE_AKT_V
		DD_GRUPPE.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Teilleistungsgruppe.")
		Refresh()
	End Sub
#End Region
End Class
