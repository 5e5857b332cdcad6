Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL

Partial Class KABKO111
	Inherits iBSForm

	'PROGRAMM       :KABKO111.VB    (Neuerfassung Kostenkalkulation aus Standard)
	'Basis          :KABKOP01.VB

	'EIGENE OBJECTE DER KLASSE
	'*************************

	'ALLEGEMEINE OBECTE
	'******************

	'OBJEKTE FÜR TABELLE KABKTR (PROJEKTKOSTENTRÄGER)
	'***************************************************

	'OBJEKTE FÜR TABELLE KABULV (BGK ERMITTLUNG, MITTELLOHNERMITTLUNG)
	'******************************************************************

	'OBJEKTE FÜR TABELLE KABPOS (LEISTUNGSVERZEICHNIS)
	'**************************************************

	'OBJEKTE FÜR TABELLE OKABPOS (ORIGINALLEISTUNGSVERZEICHNIS)
	'**********************************************************

	'OBJEKTE FÜR TABELLE KABPON
	'**************************

	''' <summary>
	''' Copies the cost carriers of the template project PROJEKT_REF into the target H_ZIEL. No
	''' checkbox affects this copy; only kabktr_fehlt skips it.
	''' </summary>
	Private Sub L_KABKTR()

		If kabktr_fehlt = True Then Exit Sub

		Dim KOMMANDO As New OdbcCommand                         'SQL-KOMMANDO

		Try

			'Alle Projektkostenträger Lesen

			With KOMMANDO

				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ?"

				.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_REF
				.CommandType = CommandType.Text
				daKABKTR.SelectCommand = KOMMANDO
				' Clear needs the table to exist already. The new DataTable then takes its columns
				' from this query.
				dtKABKTR.Clear()
				dtKABKTR = New DataTable
				daKABKTR.Fill(dtKABKTR)

				' Exit Sub still runs the Finally block, so the command is disposed. With no rows
				' nothing is copied.
				If dtKABKTR.Rows.Count = 0 Then Exit Sub

			End With

		Catch ex As Exception

			' A read error is reported, and the whole copy of this table is skipped.
			Dim st As New StackTrace                                'ERZEUGE EINEN STACKTRACE
			Dim ERR As New Fehlermeldung(st, ex, False, "")         'FEHLERBEHANDLUNG
			Exit Sub

		Finally

			If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()

		End Try

		'Projektkostenträger in Tabelle KABKTR übertragen

		For i As Integer = 0 To dtKABKTR.Rows.Count - 1

			Dim ZEILE As DataRow
			Dim NEUZEILE As DataRow

			ZEILE = dtKABKTR.Rows(i)                                'Bestehende (Vorlage-)Zeile
			NEUZEILE = dtKABKTR.NewRow                              'Neu zu erstellende (Ziel)Zeile

			For Each CO As DataColumn In dtKABKTR.Columns           'Kopiere alle Felder von Vorlage nach Ziel
				NEUZEILE(CO.ColumnName) = ZEILE(CO.ColumnName)
			Next

			Try                                                         'FEHLERBEHANDLUNG PROGRAMM

				' Only PROJEKT changes. FIRMA and all other fields keep the template values.
				NEUZEILE("PROJEKT") = H_ZIEL.Value                      'ZIELKALKULATION eintragen
				dtKABKTR.Rows.Add(NEUZEILE)                             'NEUE ZEILE ZUFÜGEN UND SPEICHERN

				Try                                                     'FEHLERBEHANDLUNG DATENBANK

					' Each Update sends only pending rows. Rows saved earlier are marked unchanged
					' and are not sent again.
					daKABKTR.Update(dtKABKTR)                           'Speichern

				Catch exb As Exception

					' A row that fails to save is taken out of the table so later saves do not
					' send it again. The dialog below reports the error.
					dtKABKTR.Rows.Remove(NEUZEILE)
					Throw

				End Try

			Catch ex As Exception

				' Reached when setting PROJEKT, adding or saving the row throws. That row is not
				' saved, and the loop goes on with the next one.
				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Projektkostenträger [KABKTR]!")
				PutItemID(BAR_Global.ASKText, "T1", "")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "F")

				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()

			Finally
			End Try
		Next

	End Sub

	''' <summary>
	''' Copies the KABULV rules of method "A" from the template to the target.
	''' </summary>
	Private Sub L_KABULV_BG()

		If kabulv_fehlt = True Then Exit Sub                    'Tabelle Fehlt

		' An unticked CB_KAL skips both KABULV copies and zeroes EP_KAL on every copied item.
		If CB_KAL.Checked = False Then Exit Sub                 'Keine Checkbox markiert

		Dim KOMMANDO As New OdbcCommand                         'SQL-KOMMANDO

		Try

			'BGK Ermittlung Lesen

			With KOMMANDO

				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"

				.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_REF
				' L_KABULV_ML runs the same query with VERFAHREN "M".
				.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "A"
				' Only rows with NUMMER of 9000 or more are copied.
				.Parameters.Add("NUMMER", OdbcType.Int).Value = 8999

				.CommandType = CommandType.Text
				daKABULV.SelectCommand = KOMMANDO
				dtKABULV.Clear()
				' dtKABULV is shared with L_KABULV_ML. Replacing it drops the rows of the earlier
				' run, so each Update only sees this method's rows.
				dtKABULV = New DataTable
				daKABULV.Fill(dtKABULV)

				If dtKABULV.Rows.Count = 0 Then Exit Sub

			End With

		Catch ex As Exception

			Dim st As New StackTrace                                'ERZEUGE EINEN STACKTRACE
			Dim ERR As New Fehlermeldung(st, ex, False, "")         'FEHLERBEHANDLUNG
			Exit Sub

		Finally

			If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()

		End Try

		'Berechnungsvorgaben übertragen
		'******************************

		For i As Integer = 0 To dtKABULV.Rows.Count - 1

			Dim ZEILE As DataRow
			Dim NEUZEILE As DataRow

			ZEILE = dtKABULV.Rows(i)                                'Bestehende (Vorlage-)Zeile
			NEUZEILE = dtKABULV.NewRow                              'Neu zu erstellende (Ziel)Zeile

			For Each CO As DataColumn In dtKABULV.Columns           'Kopiere alle Felder von Vorlage nach Ziel
				NEUZEILE(CO.ColumnName) = ZEILE(CO.ColumnName)
			Next

			Try                                                         'FEHLERBEHANDLUNG PROGRAMM

				NEUZEILE("PROJEKT") = H_ZIEL.Value                      'ZIELKALKULATION eintragen

				dtKABULV.Rows.Add(NEUZEILE)                             'NEUE ZEILE ZUFÜGEN UND SPEICHERN

				Try                                                     'FEHLERBEHANDLUNG DATENBANK

					daKABULV.Update(dtKABULV)                           'Speichern

				Catch exb As Exception

					' A row that fails to save is taken out of the table and reported below.
					dtKABULV.Rows.Remove(NEUZEILE)
					Throw

				End Try

			Catch ex As Exception

				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der BGK Ermittlung [KABULV]!")
				PutItemID(BAR_Global.ASKText, "T1", "")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "F")

				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()

			Finally
			End Try
		Next

	End Sub

	''' <summary>
	''' Copies the KABULV rules of method "M" from the template to the target.
	''' </summary>
	Private Sub L_KABULV_ML()

		If kabulv_fehlt = True Then Exit Sub                    'Tabelle Fehlt

		If CB_KAL.Checked = False Then Exit Sub                 'Keine Checkbox markiert

		Dim KOMMANDO As New OdbcCommand                         'SQL-KOMMANDO

		Try

			'Mittellohnberechnung Lesen

			With KOMMANDO

				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"

				.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_REF
				.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "M"
				.Parameters.Add("NUMMER", OdbcType.Int).Value = 8999

				.CommandType = CommandType.Text
				daKABULV.SelectCommand = KOMMANDO
				dtKABULV.Clear()
				dtKABULV = New DataTable
				daKABULV.Fill(dtKABULV)

				If dtKABULV.Rows.Count = 0 Then Exit Sub

			End With

		Catch ex As Exception

			Dim st As New StackTrace                                'ERZEUGE EINEN STACKTRACE
			Dim ERR As New Fehlermeldung(st, ex, False, "")         'FEHLERBEHANDLUNG
			Exit Sub

		Finally

			If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()

		End Try

		'Berechnungsvorgaben übertragen
		'******************************

		For i As Integer = 0 To dtKABULV.Rows.Count - 1

			Dim ZEILE As DataRow
			Dim NEUZEILE As DataRow

			ZEILE = dtKABULV.Rows(i)                                'Bestehende (Vorlage-)Zeile
			NEUZEILE = dtKABULV.NewRow                              'Neu zu erstellende (Ziel)Zeile

			For Each CO As DataColumn In dtKABULV.Columns           'Kopiere alle Felder von Vorlage nach Ziel
				NEUZEILE(CO.ColumnName) = ZEILE(CO.ColumnName)
			Next

			Try                                                         'FEHLERBEHANDLUNG PROGRAMM

				NEUZEILE("PROJEKT") = H_ZIEL.Value                      'ZIELKALKULATION eintragen

				dtKABULV.Rows.Add(NEUZEILE)                             'NEUE ZEILE ZUFÜGEN UND SPEICHERN

				Try                                                     'FEHLERBEHANDLUNG DATENBANK

					daKABULV.Update(dtKABULV)                           'Speichern

				Catch exb As Exception

					' A row that fails to save is taken out of the table and reported below.
					dtKABULV.Rows.Remove(NEUZEILE)
					Throw

				End Try

			Catch ex As Exception

				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Mittellohnberechnung [KABULV]!")
				PutItemID(BAR_Global.ASKText, "T1", "")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "F")

				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()

			Finally
			End Try
		Next

	End Sub

	''' <summary>
	''' Copies template items with OZ from PosVon to PosBis into the target, applying the price
	''' options and setting the quantity to _lvme.
	''' </summary>
	Private Sub L_KABPOS(ByVal _lvme As String)                             '- Leistungsverzeichnis

		Dim KOMMANDO As New OdbcCommand                                     'SQL-KOMMANDO

		Dim ANZ As Integer
		Dim AZ As Integer

		Try

			With KOMMANDO
				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				' OZ is bound as text, so the range compares characters: between "10" and "30"
				' lies "2" but not "9".
				.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
				.Parameters.Add("OZ", OdbcType.Char).Value = PosVon
				' ODBC binds the ? placeholders by position, so the repeated name OZ does no harm,
				' but PosVon must be added before PosBis.
				.Parameters.Add("OZ", OdbcType.Char).Value = PosBis
				.CommandType = CommandType.Text
				daKABPOS.SelectCommand = KOMMANDO
				dtKABPOS.Clear()
				dtKABPOS = New DataTable
				daKABPOS.Fill(dtKABPOS)

				If dtKABPOS.Rows.Count = 0 Then Exit Sub

			End With

		Catch ex As Exception

			Dim ST As New StackTrace                                        'Erzeuge einen Stacktrace
			Dim ERR As New Fehlermeldung(ST, ex, False, "")                 'Fehlerbehandlung
			Exit Sub

		Finally

			If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()

		End Try

		AZ = 0                                                              'Anzahl Zeilen
		ANZ = dtKABPOS.Rows.Count
		'Für alle Positionen im Bereich
		For x As Integer = 0 To dtKABPOS.Rows.Count - 1
			' Only for an existing target, each item's OZ is passed to KAS113_LOEPOS before its
			' copy is inserted.
			If Ziel_Vorhanden = True Then
				LEPO = iBSStr(dtKABPOS.Rows(x)("OZ"))
				KAS113.KAS113_LOEPOS(H_ZIEL.Value, LEPO)                              'LV Position Korrigieren
			End If
			AZ = CInt(x Mod 100)
			' The status text appears every 100 items, at x = 100, 200, ... With 350 items the
			' last text shown is 300 of 350.
			If AZ = 0 And x > 0 Then
				iBS_SetStatusText("Kopieren der Positionen ['" & x & "' von'" & ANZ & "'] aktiv...")
				Me.Refresh()
			End If
			Dim ZEILE As DataRow                                                ' Bestehende (Vorlage-)Zeile
			Dim NEUZEILE As DataRow                                             ' Neu zu erstellende (Ziel)Zeile
			ZEILE = dtKABPOS.Rows(x)
			NEUZEILE = dtKABPOS.NewRow
			For Each CO As DataColumn In dtKABPOS.Columns                       ' Kopiere alle Felder von Vorlage nach Ziel
				NEUZEILE(CO.ColumnName) = ZEILE(CO.ColumnName)
			Next

			If CB_KAL.Checked = False Then
				NEUZEILE("EP_KAL") = 0
			End If
			' CB_EP0 zeroes EP_FAK and EP_ZIEL independently of CB_KAL.
			If CB_EP0.Checked = True Then
				NEUZEILE("EP_FAK") = 0
				NEUZEILE("EP_ZIEL") = 0
			End If
			' Every copied item gets the same quantity from _lvme, replacing the template value.
			NEUZEILE("LV_MENGE") = iBSDec(_lvme)

			Try                                                                 'Fehlerbehandlung
				NEUZEILE("PROJEKT") = H_ZIEL.Value                              'Geänderte Projekt
				dtKABPOS.Rows.Add(NEUZEILE)                                     'Der Tabelle eine neue Zeile zufügen und speichern
				' A row that fails to save is taken out of the table and reported below, and the
				' loop goes on with the next item.
				Try
					daKABPOS.Update(dtKABPOS)                                   'Eintrag in Datenbank speichern
					' Counts only rows whose Update returned without error. The field is never
					' reset in this class, so it adds up across calls.
					AnzahlPositionen = AnzahlPositionen + 1
				Catch exb As Exception
					dtKABPOS.Rows.Remove(NEUZEILE)
					Throw
				End Try

			Catch ex As Exception
				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [KABPOS]!")
				PutItemID(BAR_Global.ASKText, "T1", "")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "F")

				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()

			Finally
			End Try

		Next

		' Clears the progress text. This is reached only when rows were read, since an empty
		' result leaves through Exit Sub above.
		iBS_SetStatusText("")
		Me.Refresh()

	End Sub

	''' <summary>
	''' Copies the original items of the same OZ range, changing only PROJEKT. No flag skips this
	''' table, and no prices are zeroed here.
	''' </summary>
	Private Sub L_OKABPOS()                                                 '- Originalleistungsverzeichnis eintragen

		Dim KOMMANDO As New OdbcCommand                                     'SQL-KOMMANDO

		Try

			With KOMMANDO
				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
				.Parameters.Add("OZ", OdbcType.Char).Value = PosVon
				.Parameters.Add("OZ", OdbcType.Char).Value = PosBis
				.CommandType = CommandType.Text
				daOKABPOS.SelectCommand = KOMMANDO
				dtOKABPOS.Clear()
				dtOKABPOS = New DataTable
				daOKABPOS.Fill(dtOKABPOS)

				If dtOKABPOS.Rows.Count = 0 Then Exit Sub

			End With

		Catch ex As Exception

			Dim ST As New StackTrace                                        'Erzeuge einen Stacktrace
			Dim ERR As New Fehlermeldung(ST, ex, False, "")                 'Fehlerbehandlung
			Exit Sub

		Finally

			If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()

		End Try

		' The upper bound is fixed when the loop starts, so rows added inside the loop are never
		' visited again.
		For i As Integer = 0 To dtOKABPOS.Rows.Count - 1                        'Für alle Positionen im Bereich

			Dim ZEILE As DataRow                                                'Bestehende (Vorlage-)Zeile
			Dim NEUZEILE As DataRow                                             'Neu zu erstellende (Ziel)Zeile

			ZEILE = dtOKABPOS.Rows(i)
			NEUZEILE = dtOKABPOS.NewRow

			For Each CO As DataColumn In dtOKABPOS.Columns                      'Kopiere alle Felder von Vorlage nach Ziel
				NEUZEILE(CO.ColumnName) = ZEILE(CO.ColumnName)
			Next

			Try                                                                 'Fehlerbehandlung

				NEUZEILE("PROJEKT") = H_ZIEL.Value                              'Geänderte Projekt
				dtOKABPOS.Rows.Add(NEUZEILE)                                    'Der Tabelle eine neue Zeile zufügen und speichern

				Try
					daOKABPOS.Update(dtOKABPOS)                                 'Eintrag in Datenbank speichern

				Catch exb As Exception
					dtOKABPOS.Rows.Remove(NEUZEILE)
					Throw
				End Try

			Catch ex As Exception

				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [OKABPOS]!")
				PutItemID(BAR_Global.ASKText, "T1", "")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "F")

				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()

			Finally
			End Try

		Next

	End Sub

	''' <summary>
	''' Copies the item notes of the same OZ range. Skipped when kabpon_fehlt is set.
	''' </summary>
	Private Sub L_KABPON()                                                  '- Leistungsverzeichnis

		If kabpon_fehlt = True Then Exit Sub

		Dim KOMMANDO As New OdbcCommand                                     'SQL-KOMMANDO

		Try

			With KOMMANDO
				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
				.Parameters.Add("OZ", OdbcType.Char).Value = PosVon
				.Parameters.Add("OZ", OdbcType.Char).Value = PosBis
				.CommandType = CommandType.Text
				daKABPON.SelectCommand = KOMMANDO
				dtKABPON.Clear()
				dtKABPON = New DataTable
				daKABPON.Fill(dtKABPON)

				If dtKABPON.Rows.Count = 0 Then Exit Sub

			End With

		Catch ex As Exception

			Dim ST As New StackTrace                                        'Erzeuge einen Stacktrace
			Dim ERR As New Fehlermeldung(ST, ex, False, "")                 'Fehlerbehandlung
			Exit Sub

		Finally

			If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()

		End Try

		For i As Integer = 0 To dtKABPON.Rows.Count - 1                     'Für alle Positionen im Bereich

			Dim ZEILE As DataRow                                            'Bestehende (Vorlage-)Zeile
			Dim NEUZEILE As DataRow                                         'Neu zu erstellende (Ziel)Zeile

			ZEILE = dtKABPON.Rows(i)
			NEUZEILE = dtKABPON.NewRow

			For Each CO As DataColumn In dtKABPON.Columns                   'Kopiere alle Felder von Vorlage nach Ziel
				NEUZEILE(CO.ColumnName) = ZEILE(CO.ColumnName)
			Next

			Try                                                             'Fehlerbehandlung

				NEUZEILE("PROJEKT") = H_ZIEL.Value                          'Geänderte Projekt
				dtKABPON.Rows.Add(NEUZEILE)                                 'Der Tabelle eine neue Zeile zufügen und speichern

				Try
					daKABPON.Update(dtKABPON)                               'Eintrag in Datenbank speichern

				Catch exb As Exception
					dtKABPON.Rows.Remove(NEUZEILE)
					Throw
				End Try

			Catch ex As Exception

				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionsnotizen [KABPON]!")
				PutItemID(BAR_Global.ASKText, "T1", "")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "F")

				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()

			Finally
			End Try

		Next

	End Sub

End Class
