' Handles focus colouring, keyboard navigation and data loading for the KASBK008 form. The field
' editors BKR_FIBU_R through KOM form an Up/Down/Return chain that ends by clicking F8. On Enter,
' each of them switches ebene from 1 to 2 once via L_SCHALTEN and records AKT_FELD. L_HOLE_AF
' fills the tscb_FIRMA combo from ADFAUSER and GLFIRMA for the current user. Choosing an entry
' runs L_FIRMENWECHSEL, which updates AppVar and calls L_HOLE_BK to rebind the BKANZ grid to that
' firm's KASBKR rows. Return in BKANZ passes the active row's year and BKR to L_ANZ.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS.dll
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports BAR.BAR_Allgemein

Partial Class KASBK008
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' View over dtBKR that BKANZ is bound to; L_HOLE_BK replaces it with a new view each time the
	''' firm's rows are reloaded.
	''' </summary>
	Private dvKASBKR As DataView

	''' <summary>
	''' Every field Enter handler here follows this pattern: the first entry while ebene is 1 moves
	''' to ebene 2 and calls L_SCHALTEN once, and later entries skip that and only mark the field as
	''' active.
	''' </summary>
	Private Sub BKR_FIBU_R_Enter(sender As Object, e As EventArgs) Handles BKR_FIBU_R.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		' AKT_FELD holds the name of the focused field; each other Enter handler here overwrites
		' it with its own name.
		AKT_FELD = "BKR_FIBU_R"
		BKR_FIBU_R.Appearance.ForeColor = FARBE_AKT_V
		BKR_FIBU_R.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Belegkreis der Finanzbuchhaltung für normale Rechnungen. Keine Eingabe, dann wird der Belegkreis beim Verbuchen übernommen.")
		Refresh()
	End Sub

	''' <summary>
	''' Up, Down and Return move along a fixed chain (RNR15, the five BKR_FIBU fields, CB_ALF,
	''' CB_MAS, DD_ART, KOM). Keys listed with no action are not marked handled, so the control's
	''' default handling still applies to them.
	''' </summary>
	Private Sub BKR_FIBU_R_KeyDown(sender As Object, e As KeyEventArgs) Handles BKR_FIBU_R.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : RNR15.Focus()
			Case Keys.Down : BKR_FIBU_G.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : BKR_FIBU_G.Focus()
			' Key value 127 clicks F7, the same in every field handler of this form.
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub BKR_FIBU_R_Leave(sender As Object, e As EventArgs) Handles BKR_FIBU_R.Leave
		BKR_FIBU_R.Appearance.ForeColor = FARBE_ANZ_V
		BKR_FIBU_R.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		' Leaving writes the value back through iBSInt, so the stored value is iBSInt's result
		' rather than the raw typed text.
		BKR_FIBU_R.Value = iBSInt(BKR_FIBU_R.Value)
	End Sub

	Private Sub BKR_FIBU_G_Enter(sender As Object, e As EventArgs) Handles BKR_FIBU_G.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "BKR_FIBU_G"
		BKR_FIBU_G.Appearance.ForeColor = FARBE_AKT_V
		BKR_FIBU_G.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Belegkreis der Finanzbuchhaltung für Gutschriften. Keine Eingabe, dann wird der Belegkreis beim Verbuchen übernommen.")
		Refresh()
	End Sub

	Private Sub BKR_FIBU_G_KeyDown(sender As Object, e As KeyEventArgs) Handles BKR_FIBU_G.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : BKR_FIBU_R.Focus()
			Case Keys.Down : BKR_FIBU_A.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : BKR_FIBU_A.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub BKR_FIBU_G_Leave(sender As Object, e As EventArgs) Handles BKR_FIBU_G.Leave
		BKR_FIBU_G.Appearance.ForeColor = FARBE_ANZ_V
		BKR_FIBU_G.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		BKR_FIBU_G.Value = iBSInt(BKR_FIBU_G.Value)
	End Sub

	Private Sub BKR_FIBU_A_Enter(sender As Object, e As EventArgs) Handles BKR_FIBU_A.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "BKR_FIBU_A"
		BKR_FIBU_A.Appearance.ForeColor = FARBE_AKT_V
		BKR_FIBU_A.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Belegkreis der Finanzbuchhaltung für Abschlagsrechnungen. Keine Eingabe, dann wird der Belegkreis beim Verbuchen übernommen.")
		Refresh()
	End Sub

	Private Sub BKR_FIBU_A_KeyDown(sender As Object, e As KeyEventArgs) Handles BKR_FIBU_A.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : BKR_FIBU_G.Focus()
			Case Keys.Down : BKR_FIBU_S.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : BKR_FIBU_S.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub BKR_FIBU_A_Leave(sender As Object, e As EventArgs) Handles BKR_FIBU_A.Leave
		BKR_FIBU_A.Appearance.ForeColor = FARBE_ANZ_V
		BKR_FIBU_A.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		BKR_FIBU_A.Value = iBSInt(BKR_FIBU_A.Value)
	End Sub

	Private Sub BKR_FIBU_S_Enter(sender As Object, e As EventArgs) Handles BKR_FIBU_S.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "BKR_FIBU_S"
		BKR_FIBU_S.Appearance.ForeColor = FARBE_AKT_V
		BKR_FIBU_S.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Belegkreis der Finanzbuchhaltung für Schlussrechnungen. Keine Eingabe, dann wird der Belegkreis beim Verbuchen übernommen.")
		Refresh()
	End Sub

	Private Sub BKR_FIBU_S_KeyDown(sender As Object, e As KeyEventArgs) Handles BKR_FIBU_S.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : BKR_FIBU_A.Focus()
			Case Keys.Down : BKR_FIBU_T.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : BKR_FIBU_T.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub BKR_FIBU_S_Leave(sender As Object, e As EventArgs) Handles BKR_FIBU_S.Leave
		BKR_FIBU_S.Appearance.ForeColor = FARBE_ANZ_V
		BKR_FIBU_S.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		BKR_FIBU_S.Value = iBSInt(BKR_FIBU_S.Value)
	End Sub

	Private Sub BKR_FIBU_T_Enter(sender As Object, e As EventArgs) Handles BKR_FIBU_T.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "BKR_FIBU_T"
		BKR_FIBU_T.Appearance.ForeColor = FARBE_AKT_V
		BKR_FIBU_T.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Belegkreis der Finanzbuchhaltung für Teilschlussrechnungen. Keine Eingabe, dann wird der Belegkreis beim Verbuchen übernommen.")
		Refresh()
	End Sub

	Private Sub BKR_FIBU_T_KeyDown(sender As Object, e As KeyEventArgs) Handles BKR_FIBU_T.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : BKR_FIBU_S.Focus()
			Case Keys.Down : CB_ALF.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : CB_ALF.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub BKR_FIBU_T_Leave(sender As Object, e As EventArgs) Handles BKR_FIBU_T.Leave
		BKR_FIBU_T.Appearance.ForeColor = FARBE_ANZ_V
		BKR_FIBU_T.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
		BKR_FIBU_T.Value = iBSInt(BKR_FIBU_T.Value)
	End Sub

	''' <summary>
	''' CB_ALF and CB_MAS colour the control's BackColor directly rather than an Appearance object,
	''' and they colour only the background.
	''' </summary>
	Private Sub CB_ALF_Enter(sender As Object, e As EventArgs) Handles CB_ALF.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "CB_ALF"
		iBS_SetStatusText("Basisrechnungsnummer. Ermittlung der Rechnungsnummer für die Allgemeinfaktura.")
		Refresh()
		CB_ALF.BackColor = FARBE_AKT_H
	End Sub

	Private Sub CB_ALF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ALF.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : BKR_FIBU_T.Focus()
			Case Keys.Down : CB_MAS.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : CB_MAS.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub CB_ALF_Leave(sender As Object, e As EventArgs) Handles CB_ALF.Leave
		iBS_SetStatusText("")
		Refresh()
		' Restored to a fixed light grey instead of FARBE_ANZ_H, so changing the display colour
		' constants does not affect these two boxes.
		CB_ALF.BackColor = Color.FromArgb(255, 240, 240, 240)
	End Sub

	Private Sub CB_MAS_Enter(sender As Object, e As EventArgs) Handles CB_MAS.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "CB_MAS"
		iBS_SetStatusText("Aktiviert: Ermittlung der Rechnungsnummer für die Mengenermittlung.")
		Refresh()
		CB_MAS.BackColor = FARBE_AKT_H
	End Sub

	Private Sub CB_MAS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MAS.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : CB_ALF.Focus()
			Case Keys.Down : DD_ART.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : DD_ART.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub CB_MAS_Leave(sender As Object, e As EventArgs) Handles CB_MAS.Leave
		iBS_SetStatusText("")
		Refresh()
		CB_MAS.BackColor = Color.FromArgb(255, 240, 240, 240)
	End Sub

	Private Sub DD_ART_Enter(sender As Object, e As EventArgs) Handles DD_ART.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		AKT_FELD = "DD_ART"
		DD_ART.Appearance.ForeColor = FARBE_AKT_V
		DD_ART.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Beim Wechsel auf die gerade angezeigte Belegart wird diese Rechnungsart voreingestellt.")
		Refresh()
	End Sub

	''' <summary>
	''' Up and Down do nothing here, so the dropdown keeps them for its own list; only Return moves
	''' on, to KOM.
	''' </summary>
	Private Sub DD_ART_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_ART.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
			Case Keys.Down
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : KOM.Focus()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub DD_ART_Leave(sender As Object, e As EventArgs) Handles DD_ART.Leave
		DD_ART.Appearance.ForeColor = FARBE_ANZ_V
		DD_ART.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub KOM_Enter(sender As Object, e As EventArgs) Handles KOM.Enter
		If ebene = 1 Then
			ebene = 2
			L_SCHALTEN()
		End If
		' AKT_FELD is set to "KOMMENTAR", not to the control name KOM, so code that compares
		' AKT_FELD must use this value.
		AKT_FELD = "KOMMENTAR"
		KOM.Appearance.ForeColor = FARBE_AKT_V
		KOM.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("")
		Refresh()
	End Sub

	Private Sub KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles KOM.KeyDown
		Select Case e.KeyValue
			Case Keys.Up : DD_ART.Focus()
			' Down and Return on the last field click F8 instead of moving focus, which ends the
			' chain.
			Case Keys.Down : F8.PerformClick()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Return : F8.PerformClick()
			Case 127 : F7.PerformClick()
			Case Keys.End
		End Select
	End Sub

	Private Sub KOM_Leave(sender As Object, e As EventArgs) Handles KOM.Leave
		KOM.Appearance.ForeColor = FARBE_ANZ_V
		KOM.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Refresh()
	End Sub

	''' <summary>
	''' Builds the firm list for the current user, then preselects the entry that matches
	''' AppVar.FIRMA. It exits early, leaving the combo unchanged, when the user has no ADFAUSER
	''' rows for VERFAHREN "KA" or a query fails. Failures are reported through Fehlermeldung.
	''' </summary>
	Private Sub L_HOLE_AF()
		'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
		'Allgemeine Abfragen
		'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
		Dim cmdADFAUSER As New OdbcCommand

		cmdADFAUSER.Parameters.Clear()
		Using cmdADFAUSER
			Try
				cmdADFAUSER.Connection = cnnPGMDBIBS
				cmdADFAUSER.CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ? AND BENUTZER = ? ORDER BY FIRMA"
				cmdADFAUSER.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "KA"
				cmdADFAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
				cmdADFAUSER.CommandType = CommandType.Text
				daADFAUSER.SelectCommand = cmdADFAUSER
				' A fresh table per call, so rows from an earlier load do not accumulate.
				dtADFAUSER = New DataTable
				dtADFAUSER.Clear()
				daADFAUSER.Fill(dtADFAUSER)
				If dtADFAUSER.Rows.Count = 0 Then
					Exit Sub
				End If
			Catch ex As Exception
				Dim st As New System.Diagnostics.StackTrace
				Dim ErrMsg As New Fehlermeldung(st, ex)
				Exit Sub
			End Try
		End Using

		' iFirma and iFirmaAnz are reused across rows and only ever hold the current GLFIRMA row's
		' values.
		Dim iFirma As Integer = 0
		Dim iFirmaAnz As String = ""
		Dim cmdGLFIRMA As New OdbcCommand
		Try
			' One GLFIRMA lookup per ADFAUSER row. A firm number without a GLFIRMA row adds no
			' combo entry, so the combo can hold fewer items than dtADFAUSER has rows.
			For Zeile As Integer = 0 To dtADFAUSER.Rows.Count - 1
				Using cmdGLFIRMA
					Try
						cmdGLFIRMA.Parameters.Clear()
						cmdGLFIRMA.Connection = cnnPGMDBIBS
						cmdGLFIRMA.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
						cmdGLFIRMA.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(dtADFAUSER.Rows(Zeile)("FIRMA"))
						cmdGLFIRMA.CommandType = CommandType.Text
						daGLFIRMA.SelectCommand = cmdGLFIRMA
						dtGLFIRMA = New DataTable
						dtGLFIRMA.Clear()
						daGLFIRMA.Fill(dtGLFIRMA)
						If dtGLFIRMA.Rows.Count > 0 Then
							iFirma = iBSInt(dtGLFIRMA.Rows(0)("FIRMA"))
							iFirmaAnz = iBSStr(dtGLFIRMA.Rows(0)("BEZ1")).Trim
							' Entries take the form "number - name", e.g. firm 12 named "Nord"
							' gives "12 - Nord". L_FIRMENWECHSEL and the selection loop below rely
							' on this layout.
							tscb_FIRMA.Items.Add(CStr(iFirma) & " - " & iFirmaAnz)
						End If
					Catch ex As Exception
						Dim st As New System.Diagnostics.StackTrace
						Dim ErrMsg As New Fehlermeldung(st, ex)
						Exit Sub
					End Try
				End Using
			Next Zeile
		Catch ex As Exception
			Dim st As New System.Diagnostics.StackTrace
			Dim ErrMsg As New Fehlermeldung(st, ex)
			Exit Sub
		End Try

		'//++ Combobox Firma initialisieren
		Try
			' Walks the combo by ADFAUSER row index and compares the part before the first hyphen
			' with AppVar.FIRMA. Any exception here, such as an index past the combo's item count,
			' is swallowed and ends the loop.
			For Zeile As Integer = 0 To dtADFAUSER.Rows.Count - 1
				Dim EinzelFirma() As String = tscb_FIRMA.ComboBox.Items(Zeile).split("-")
				If iBSInt(EinzelFirma(0)) = AppVar.FIRMA Then
					' Setting Text raises TextChanged, which switches the firm through
					' L_FIRMENWECHSEL unless StartMerker is True.
					tscb_FIRMA.Text = CStr(tscb_FIRMA.ComboBox.Items(Zeile))
				End If
			Next Zeile
		Catch ex As Exception
		End Try
		tscb_FIRMA.ComboBox.Width = 300
		tscb_FIRMA.ComboBox.BackColor = Color.Beige
	End Sub

	''' <summary>
	''' While StartMerker is True, text changes do not switch the firm or reload the grid.
	''' </summary>
	Private Sub tscb_FIRMA_TextChanged(sender As Object, e As EventArgs) Handles tscb_FIRMA.TextChanged
		If StartMerker = True Then Exit Sub
		L_FIRMENWECHSEL()
	End Sub

	Private Sub L_FIRMENWECHSEL()
		' Combo items are built as "number - name", so "12 - Nord" splits into "12 " and " Nord".
		' The name is everything after the first hyphen, so hyphens inside the name are kept.
		Dim EinzelFirma() As String = tscb_FIRMA.Text.Split("-")
		Try
			AppVar.FIRMA = iBSInt(EinzelFirma(0))
			AppVar.BEZ_FIRMA = iBSStr(String.Join("-", EinzelFirma, 1, EinzelFirma.Length - 1)).Trim
		Catch ex As Exception
			' If parsing or joining throws, only the second split part is kept as the name,
			' without any later hyphen-separated parts.
			AppVar.BEZ_FIRMA = iBSStr(EinzelFirma(1)).Trim
		End Try
		' Reloads the BKANZ grid for the new AppVar.FIRMA, then puts the firm number in the
		' caption; e.g. firm 12 gives a caption starting "[12] · ".
		L_HOLE_BK()
		Me.Text = "[" & AppVar.FIRMA & "] · " & Me_Text
	End Sub

	''' <summary>
	''' Loads the KASBKR rows of AppVar.FIRMA, newest JAHR first and BKR ascending within a year. It
	''' copies them as trimmed strings into dtBKR and binds BKANZ to a view over that table.
	''' </summary>
	Private Sub L_HOLE_BK()
		'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
		'Abfragen 
		'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
		BKANZ.DataSource = Nothing
		Dim cmd As New OdbcCommand

		cmd.Parameters.Clear()
		Using cmd
			Try
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR DESC, BKR ASC"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASBKR.SelectCommand = cmd
				' The new table is created before Fill. If Fill throws, the error is reported and
				' the loop below runs over this empty table, so the grid shows no rows.
				dtKASBKR = New DataTable
				daKASBKR.Fill(dtKASBKR)
			Catch ex As Exception
				Dim st As New System.Diagnostics.StackTrace
				Dim ErrMsg As New Fehlermeldung(st, ex)
			End Try
		End Using

		dtBKR = New DataTable
		dtBKR.Columns.Add("BKJ", GetType(String))
		dtBKR.Columns.Add("BKR", GetType(String))
		dtBKR.Columns.Add("BEZ", GetType(String))
		' ALL joins JAHR, BKR and BEZ with no separator, e.g. "7", "3" and "Nord" give "73Nord".
		dtBKR.Columns.Add("ALL", GetType(String))

		Dim akt_jahr As Integer = 0
		For Zeile As Integer = 0 To dtKASBKR.Rows.Count - 1
			Dim AktRow As DataRow = dtKASBKR.Rows(Zeile)
			Dim Jahr As String = iBSStr(dtKASBKR.Rows(Zeile)("JAHR")).Trim
			Dim Bkr As String = iBSStr(dtKASBKR.Rows(Zeile)("BKR")).Trim
			Dim Bez As String = iBSStr(dtKASBKR.Rows(Zeile)("BEZ")).Trim
			Dim AUFR As String = Jahr & Bkr & Bez

			dtBKR.Rows.Add(Jahr, Bkr, Bez, AUFR)
			' ja_x and bk_x are overwritten on every row, so after the loop they hold the values
			' of the last row in query order, which has the oldest JAHR. With no rows they keep
			' their previous values.
			ja_x = iBSInt(dtKASBKR.Rows(Zeile)("JAHR"))
			bk_x = iBSInt(dtKASBKR.Rows(Zeile)("BKR"))

		Next Zeile
		dvKASBKR = New DataView(dtBKR)
		' An empty RowFilter shows every row of dtBKR.
		dvKASBKR.RowFilter = ""

		BKANZ.DataSource = dvKASBKR

	End Sub

	''' <summary>
	''' Ignored while StartMerker is True. Navigation keys are translated into grid actions given by
	''' numeric UltraGridAction codes, and e.Handled stops the grid from also applying its own
	''' handling of the key.
	''' </summary>
	Private Sub BKANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BKANZ.KeyDown
		If StartMerker = True Then Exit Sub
		Select Case e.KeyValue
			Case Keys.Up : BKANZ.PerformAction(CType(2, UltraGridAction), False, False) : e.Handled = True
			Case Keys.Down : BKANZ.PerformAction(CType(1, UltraGridAction), False, False) : e.Handled = True
			Case Keys.Right : BKANZ.PerformAction(CType(30, UltraGridAction), False, False) : e.Handled = True
			Case Keys.Left : BKANZ.PerformAction(CType(40, UltraGridAction), False, False) : e.Handled = True
			Case Keys.PageDown : BKANZ.PerformAction(CType(11, UltraGridAction), False, False) : e.Handled = True
			Case Keys.PageUp : BKANZ.PerformAction(CType(12, UltraGridAction), False, False) : e.Handled = True
			Case Keys.Home : BKANZ.PerformAction(CType(33, UltraGridAction), False, False) : e.Handled = True
			Case Keys.End : BKANZ.PerformAction(CType(32, UltraGridAction), False, False) : e.Handled = True
			' Return opens the active row through L_ANZ, with its BKJ and BKR cells converted by
			' iBSInt.
			Case Keys.Return
				Try
					Dim sjahr As Integer = iBSInt(BKANZ.ActiveRow.Cells("BKJ").Value)
					Dim sbk As Integer = iBSInt(BKANZ.ActiveRow.Cells("BKR").Value)
					L_ANZ(sjahr, sbk)
				Catch ex As Exception

					' If the first call throws, L_ANZ is called again with the same cells, but
					' only when a row is active; an exception from this second call is not caught
					' here.
					If BKANZ.ActiveRow IsNot Nothing Then
						Dim sjahr As Integer = iBSInt(BKANZ.ActiveRow.Cells("BKJ").Value)
						Dim sbk As Integer = iBSInt(BKANZ.ActiveRow.Cells("BKR").Value)
						L_ANZ(sjahr, sbk)
					End If
				End Try

				' Return is marked handled in every case, whether or not a row was active.
				e.Handled = True
		End Select
	End Sub

End Class
