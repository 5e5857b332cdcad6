' Loads one project for the firm PR_FIRMA and project number PROJEKT_AKT from KABPRO and shows its
' fields read-only on the form, then loads the matching KABPRZ row, whose DATEN column holds
' further values as keyed items read with GetItemID. L_ANZ keeps the results in the shared members
' dtKABPRO and dtKABPRZ and the adapters daKABPRO and daKABPRZ. PROJEKT_AKT, PR_FIRMA and the open
' connection cnnPGMKAIBS must be set before it runs. If KABPRZ has no row yet, a default one is
' inserted instead of filling the extra fields.
Imports BAR.BAR_Subs
Imports BAR.BAR_DBSubs
Imports BAR.BAR_Translate
Imports BAR.BAR_Global
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc

Partial Class KABAD111
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Methoden"

	''' <summary>
	''' Takes no arguments and returns nothing; everything it produces lands in form controls, the
	''' window title and the shared data tables.
	''' </summary>
	Private Sub L_ANZ()

		'###############################################################
		'ObjektNummer 
		'###############################################################

		Dim myCommand As New OdbcCommand
		myCommand.Parameters.Clear()

		Try

			myCommand.Connection = cnnPGMKAIBS
			' ODBC binds "?" placeholders by position, not by name, so the two Parameters.Add
			' calls below must stay in the same order as FIRMA and NUMMER in the SQL.
			myCommand.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
			myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			myCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT
			myCommand.CommandType = CommandType.Text

			daKABPRO.SelectCommand = myCommand
			' A fresh DataTable on each call keeps rows from an earlier project out of the result,
			' since Fill would otherwise append to the old table.
			dtKABPRO = New DataTable
			daKABPRO.Fill(dtKABPRO)
			' An empty result is turned into an exception so that "not found" and a failed query
			' both take the same Catch path.
			If dtKABPRO.Rows.Count = 0 Then Throw New InvalidOperationException()

		Catch ex As Exception
			' When the query fails or finds no row, a message with a single OK button is shown and the method ends
			' before any field is touched. DollarStatus is reset before ASK.
			ASKText = ""
			' ASKText is built as keyed items: T0 carries the message text, B0 the only button
			' label, and the other T and B slots are explicitly blanked.
			PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", "")
			PutItemID(ASKText, "T3", "")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")
			PutItemID(ASKText, "B0", $"OK")
			PutItemID(ASKText, "B1", "")
			PutItemID(ASKText, "B2", "")
			PutItemID(ASKText, "B3", "")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "F")
			DollarStatus = 0
			ASK()
			Exit Sub
		Finally
			' Finally still runs after the Exit Sub in the Catch block, so the command is disposed
			' on every path.
			If myCommand IsNot Nothing Then myCommand.Dispose()
		End Try

#Region " --- Überschrift um Klammerinhalte ergänzen (dazu gehören nicht die wiederholt in der Maske angezeigten Texte! Die einzigen Ausnahmen:'Name' wird nicht hinzugefügt, aber dafür (sofern vorhanden) der Inhalt von CODE und Nummer wird hinzugefügt ---"
		' Needs at least one KABPRO row, which the check above ensures. The title gains
		' " · number · short name", for example "… · 1001 · Halle".
		Text &= " · " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
#End Region

		'###############################################################
		'Anzeigedaten Maske   
		'###############################################################

		'#### Objekt
		USTNR.Appearance.ForeColor = FARBE_ANZ_V
		' Each display field follows the same pattern: foreground FARBE_ANZ_V, background
		' FARBE_ANZ_H, then the value from row 0 of dtKABPRO converted with iBSInt or iBSStr.
		USTNR.Appearance.BackColor = FARBE_ANZ_H
		USTNR.Value = iBSInt(dtKABPRO.Rows(0).Item("USTNR"))
		USTNR_SR.Appearance.ForeColor = FARBE_ANZ_V
		USTNR_SR.Appearance.BackColor = FARBE_ANZ_H
		USTNR_SR.Value = iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR"))
		ZB.Appearance.ForeColor = FARBE_ANZ_V
		ZB.Appearance.BackColor = FARBE_ANZ_H
		ZB.Value = iBSInt(dtKABPRO.Rows(0).Item("ZB"))
		ZB_SR.Appearance.ForeColor = FARBE_ANZ_V
		ZB_SR.Appearance.BackColor = FARBE_ANZ_H
		ZB_SR.Value = iBSInt(dtKABPRO.Rows(0).Item("ZB_SR"))
		BANR.Appearance.ForeColor = FARBE_ANZ_V
		BANR.Appearance.BackColor = FARBE_ANZ_H
		BANR.Value = iBSInt(dtKABPRO.Rows(0).Item("BANR"))
		BANR2.Appearance.ForeColor = FARBE_ANZ_V
		BANR2.Appearance.BackColor = FARBE_ANZ_H
		BANR2.Value = iBSInt(dtKABPRO.Rows(0).Item("BANR2"))
		BANR3.Appearance.ForeColor = FARBE_ANZ_V
		BANR3.Appearance.BackColor = FARBE_ANZ_H
		BANR3.Value = iBSInt(dtKABPRO.Rows(0).Item("BANR3"))
		AD_TEXT1.Appearance.ForeColor = FARBE_ANZ_V
		AD_TEXT1.Appearance.BackColor = FARBE_ANZ_H
		AD_TEXT1.Value = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT1")).Trim
		AD_TEXT2.Appearance.ForeColor = FARBE_ANZ_V
		AD_TEXT2.Appearance.BackColor = FARBE_ANZ_H
		AD_TEXT2.Value = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT2")).Trim
		AD_TEXT3.Appearance.ForeColor = FARBE_ANZ_V
		AD_TEXT3.Appearance.BackColor = FARBE_ANZ_H
		AD_TEXT3.Value = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT3")).Trim
		BAULEITER.Appearance.ForeColor = FARBE_ANZ_V
		BAULEITER.Appearance.BackColor = FARBE_ANZ_H
		' The BAULEITER control is fed from the column BAUFUEHRER, not from a column of its own
		' name.
		BAULEITER.Value = iBSStr(dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim
		KOSTENSTELLE.Appearance.ForeColor = FARBE_ANZ_V
		KOSTENSTELLE.Appearance.BackColor = FARBE_ANZ_H
		KOSTENSTELLE.Value = iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
		KDNR.Appearance.ForeColor = FARBE_ANZ_V
		KDNR.Appearance.BackColor = FARBE_ANZ_H
		KDNR.Value = iBSInt(dtKABPRO.Rows(0).Item("KDNR"))
		SACHKONTO.Appearance.ForeColor = FARBE_ANZ_V
		SACHKONTO.Appearance.BackColor = FARBE_ANZ_H
		SACHKONTO.Value = iBSInt(dtKABPRO.Rows(0).Item("SACHKONTO"))
		' The checkbox is checked only when UE_FIBU converts to exactly 1; 0, 2 or any other value
		' leaves it unchecked.
		If iBSInt(dtKABPRO.Rows(0).Item("UE_FIBU")) = 1 Then CB_UE_FIBU.Checked = True Else CB_UE_FIBU.Checked = False
		If iBSBool(dtKABPRO.Rows(0).Item("KZ_SOLL_BEBU")) = True Then CB_KZ_SOLL_BEBU.Checked = True Else CB_KZ_SOLL_BEBU.Checked = False

		AUFTRAGVOM.Appearance.ForeColor = FARBE_ANZ_V
		AUFTRAGVOM.Appearance.BackColor = FARBE_ANZ_H
		' If the conversion or the assignment throws, the control is cleared, and the check below
		' then treats the date as absent.
		Try
			AUFTRAGVOM.DateTime = iBSDate(dtKABPRO.Rows(0).Item("AUFTRAGVOM"))
		Catch ex As Exception
			AUFTRAGVOM.Value = Nothing
		End Try

		' Without a date the label gets its default text and black colour, and the week label is
		' hidden.
		If AUFTRAGVOM.Value = Nothing Then
			LB_AUFTRAGVOM.Text = "Auftrag vom"
			LB_AUFTRAGVOM.ForeColor = Color.Black
			LB_AUFTRAGVOM_KW.Visible = False
		Else
			Try
				Dim myWOY As Integer = 0
				' Day, month and year are cut from fixed positions of the date's string form
				' (chars 0–1, 3–4 and 6–9), which fits a day.month.year layout such as
				' "dd.MM.yyyy". Any failure here or in KalenderWoche is swallowed, leaving the
				' week label as it was.
				Dim jahr As Integer = iBSDate(AUFTRAGVOM.Value).ToString.Substring(6, 4)
				Dim monat As Integer = iBSDate(AUFTRAGVOM.Value).ToString.Substring(3, 2)
				Dim tag As Integer = iBSDate(AUFTRAGVOM.Value).ToString.Substring(0, 2)
				myWOY = KalenderWoche(New Date(jahr, monat, tag))
				LB_AUFTRAGVOM_KW.Visible = True
				' The week number is appended as " (KW n)".
				LB_AUFTRAGVOM_KW.Text = " (KW " & myWOY & ")"
			Catch ex As Exception
			End Try
		End If

		' Build start uses the same load, clear-on-error and calendar-week steps as the order date
		' above.
		BAUBEGINN.Appearance.ForeColor = FARBE_ANZ_V
		BAUBEGINN.Appearance.BackColor = FARBE_ANZ_H
		Try
			BAUBEGINN.DateTime = iBSDate(dtKABPRO.Rows(0).Item("BAUBEGINN"))
		Catch ex As Exception
			BAUBEGINN.Value = Nothing
		End Try

		If BAUBEGINN.Value = Nothing Then
			LB_BAUBEGINN.Text = "Baubeginn"
			LB_BAUBEGINN.ForeColor = Color.Black
			LB_BAUBEGINN_KW.Visible = False
		Else
			Try
				Dim myWOY As Integer = 0
				Dim jahr As Integer = iBSDate(BAUBEGINN.Value).ToString.Substring(6, 4)
				Dim monat As Integer = iBSDate(BAUBEGINN.Value).ToString.Substring(3, 2)
				Dim tag As Integer = iBSDate(BAUBEGINN.Value).ToString.Substring(0, 2)
				myWOY = KalenderWoche(New Date(jahr, monat, tag))
				LB_BAUBEGINN_KW.Visible = True
				LB_BAUBEGINN_KW.Text = " (KW " & myWOY & ")"
			Catch ex As Exception
			End Try
		End If

		' Build end follows the same steps again with its own label pair.
		BAUENDE.Appearance.ForeColor = FARBE_ANZ_V
		BAUENDE.Appearance.BackColor = FARBE_ANZ_H
		Try
			BAUENDE.DateTime = iBSDate(dtKABPRO.Rows(0).Item("BAUENDE"))
		Catch ex As Exception
			BAUENDE.Value = Nothing
		End Try

		If BAUENDE.Value = Nothing Then
			LB_BAUENDE.Text = "Bauende"
			LB_BAUENDE.ForeColor = Color.Black
			LB_BAUENDE_KW.Visible = False
		Else
			Try
				Dim myWOY As Integer = 0
				Dim jahr As Integer = iBSDate(BAUENDE.Value).ToString.Substring(6, 4)
				Dim monat As Integer = iBSDate(BAUENDE.Value).ToString.Substring(3, 2)
				Dim tag As Integer = iBSDate(BAUENDE.Value).ToString.Substring(0, 2)
				myWOY = KalenderWoche(New Date(jahr, monat, tag))
				LB_BAUENDE_KW.Visible = True
				LB_BAUENDE_KW.Text = " (KW " & myWOY & ")"
			Catch ex As Exception
			End Try
		End If

		VERTRAG_NR.Appearance.ForeColor = FARBE_ANZ_V
		VERTRAG_NR.Appearance.BackColor = FARBE_ANZ_H
		VERTRAG_NR.Value = iBSStr(dtKABPRO.Rows(0).Item("VERTRAG_NR")).Trim

		LKZ.Appearance.ForeColor = FARBE_ANZ_V
		LKZ.Appearance.BackColor = FARBE_ANZ_H
		LKZ.Value = iBSStr(dtKABPRO.Rows(0).Item("LKZ")).Trim

		KZI.Appearance.ForeColor = FARBE_ANZ_V
		KZI.Appearance.BackColor = FARBE_ANZ_H
		KZI.Value = iBSStr(dtKABPRO.Rows(0).Item("KZI")).Trim

		BRIEFBOGEN.Appearance.ForeColor = FARBE_ANZ_V
		BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
		BRIEFBOGEN.Value = iBSStr(dtKABPRO.Rows(0).Item("BRIEFBOGEN")).Trim

		'Tab "Ausbaustufe2"
		SK_AB.Appearance.ForeColor = FARBE_ANZ_V
		SK_AB.Appearance.BackColor = FARBE_ANZ_H

		' A second command is needed because the first one was already disposed in its Finally
		' block.
		Dim myCommand2 As New OdbcCommand
		myCommand2.Parameters.Clear()

		Try

			myCommand2.Connection = cnnPGMKAIBS
			' As above, the two parameters bind by position: FIRMA first, then PROJEKT.
			myCommand2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
			myCommand2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			myCommand2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
			myCommand2.CommandType = CommandType.Text

			daKABPRZ.SelectCommand = myCommand2
			dtKABPRZ = New DataTable
			daKABPRZ.Fill(dtKABPRZ)

			' With no KABPRZ row the project gets a default row, and the Else branch is skipped,
			' so SK_AB, AD_TEXT4 and the other extra fields keep whatever values they already
			' held.
			If dtKABPRZ.Rows.Count = 0 Then

				Dim myNEW As DataRow = dtKABPRZ.NewRow()
				Dim NewValue As String = ""
				' The five flags are stored as "F", which the read path below shows as unchecked,
				' because only "T" counts as checked.
				PutItemID(NewValue, "KAT", "F")
				PutItemID(NewValue, "P13", "F")
				PutItemID(NewValue, "P14", "F")
				PutItemID(NewValue, "AULO", "F")
				PutItemID(NewValue, "CB_BRUNAL", "F")
				myNEW.Item("DATEN") = NewValue
				myNEW.Item("FIRMA") = PR_FIRMA
				myNEW.Item("PROJEKT") = PROJEKT_AKT
				dtKABPRZ.Rows.Add(myNEW)
				' Update writes the new row back through daKABPRZ, so the next call finds a row
				' and takes the display path.
				daKABPRZ.Update(dtKABPRZ)

			Else

				'GUI anfüllen, die sich auf alle Tabs beziehen
				SK_AB.Value = iBSInt(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "SK_AB"))

				'Tab "Objekt"
				AD_TEXT4.Appearance.ForeColor = FARBE_ANZ_V
				AD_TEXT4.Appearance.BackColor = FARBE_ANZ_H
				' AD_TEXT4, AD_TEXT5 and GEW_NR are shown as stored, while the later text items
				' are trimmed first.
				AD_TEXT4.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AD_TEXT4"))
				AD_TEXT5.Appearance.ForeColor = FARBE_ANZ_V
				AD_TEXT5.Appearance.BackColor = FARBE_ANZ_H
				AD_TEXT5.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AD_TEXT5"))
				GEW_NR.Appearance.ForeColor = FARBE_ANZ_V
				GEW_NR.Appearance.BackColor = FARBE_ANZ_H
				GEW_NR.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "GEW_NR"))
				' A box is checked only when its trimmed item is exactly "T"; "F", a missing key
				' or any other text unchecks it.
				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "KAT")).Trim = "T" Then CB_KAT.Checked = True Else CB_KAT.Checked = False
				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "P13")).Trim = "T" Then CB_P13.Checked = True Else CB_P13.Checked = False
				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "P14")).Trim = "T" Then CB_P14.Checked = True Else CB_P14.Checked = False
				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AULO")).Trim = "T" Then CB_AULO.Checked = True Else CB_AULO.Checked = False
				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "CB_BRUNAL")).Trim = "T" Then CB_BRUNAL.Checked = True Else CB_BRUNAL.Checked = False
				Leitlinien_ID.Appearance.ForeColor = FARBE_ANZ_V
				Leitlinien_ID.Appearance.BackColor = FARBE_ANZ_H
				Leitlinien_ID.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Leitlinien_ID")).Trim
				Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
				Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
				Bestellnummer.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Bestellnummer")).Trim
				Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
				Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
				Vertragsnummer.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Vertragsnummer")).Trim
				Vertragvom.Appearance.ForeColor = FARBE_ANZ_V
				Vertragvom.Appearance.BackColor = FARBE_ANZ_H
				' Vertragvom is read and shown as plain text, not parsed as a date.
				Vertragvom.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Vertragvom")).Trim
				Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
				Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
				Ansprechpartner.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Ansprechpartner")).Trim
				Telefon.Appearance.ForeColor = FARBE_ANZ_V
				Telefon.Appearance.BackColor = FARBE_ANZ_H
				Telefon.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Telefon")).Trim
				eMail.Appearance.ForeColor = FARBE_ANZ_V
				eMail.Appearance.BackColor = FARBE_ANZ_H
				eMail.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "eMail")).Trim
				Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
				Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
				Ansprechpartner_AG.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Ansprechpartner_AG")).Trim
				Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
				Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
				Telefon_AG.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Telefon_AG")).Trim
				eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
				eMail_AG.Appearance.BackColor = FARBE_ANZ_H
				eMail_AG.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "eMail_AG")).Trim

				'#### Konstrukt
				BREITENGRAD.Appearance.ForeColor = FARBE_ANZ_V
				BREITENGRAD.Appearance.BackColor = FARBE_ANZ_H
				' Coordinates are stored as whole millionths of a degree; for example a stored
				' 48123456 is shown as 48.123456.
				BREITENGRAD.Value = iBSDec(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Breitengrad")) / 1000000
				LAENGENGRAD.Appearance.ForeColor = FARBE_ANZ_V
				LAENGENGRAD.Appearance.BackColor = FARBE_ANZ_H
				LAENGENGRAD.Value = iBSDec(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Längengrad")) / 1000000

			End If

		Catch ex As Exception
			' Errors from this second block are passed to GL.Fehlermeldung with the stack trace,
			' and the method then ends normally with the KABPRO fields already filled.
			Dim myError As New GL.Fehlermeldung(New StackTrace, ex)
		Finally
			' Disposing here covers both the insert path and the display path.
			If myCommand2 IsNot Nothing Then myCommand2.Dispose()
		End Try

	End Sub

#End Region

End Class
