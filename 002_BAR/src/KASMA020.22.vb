' Builds the data for a material price list and hands it to the GL.LLAufruf report call for direct
' print, preview or PDF. L_AUSGABE first creates the DataSet LLDRUCK with a single header table
' KOPF and a detail table DATEN, linked through their Verbindung columns. It then loads KASMAT
' rows over ODBC, either by a number range or by a cost type. For each row it calls L_ANZ and
' copies the resulting form control values into DATEN. It closes with a count message, and when
' AnzahlHinweise is non-zero it writes the rows of dtPROTO to a text file and opens it in Notepad.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports iBS.UF
Imports GL
Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm


	''' <summary>
	''' Messages use the ASK protocol throughout. T0 to T5 are text lines, B0 to B5 are button
	''' captions and BI is an icon code. DollarStatus is reset to 0 before each call; the checks
	''' below read 1 as the first button and 2 as the second.
	''' </summary>
	Private Sub L_AUSGABE()
		iBS_SetStatusText("")
		Me.Refresh()
		Try
			DruckVorlage = DD_DV.Text
		Catch ex As Exception
			DruckVorlage = DD_DV.Text
		End Try

		Try

			' The DataSet is named after the chosen template, so template MA020 gives MA020.Druck.
			' The extended properties are added in the numbered order the inline comments require.
			LLDRUCK = New System.Data.DataSet(DruckVorlage + ".Druck")
			LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
			LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List") 'Reihenfolge 1 !
			LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables") '2 - RL-Variablengruppe KOPF
			LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF") ' 3

			'Tabellendefinition KOPF im Datenset LLDRUCK
			Dim dt_DRUCK_KOPF As System.Data.DataTable = New System.Data.DataTable("KOPF")
			dt_DRUCK_KOPF.Columns.Add("Bezeichnung", GetType(String))
			dt_DRUCK_KOPF.Columns.Add("Verbindung", GetType(String))
			dt_DRUCK_KOPF.Columns.Add("Firma", GetType(Decimal))
			dt_DRUCK_KOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
			dt_DRUCK_KOPF.Columns.Add("Datum", GetType(String))
			dt_DRUCK_KOPF.Columns.Add("Anzahl", GetType(String))
			dt_DRUCK_KOPF.Columns.Add("Verteiler_Drucker", GetType(String))
			dt_DRUCK_KOPF.Columns.Add("KA", GetType(String))
			LLDRUCK.Tables.Add(dt_DRUCK_KOPF)

			' Every DATEN row carries the same Verbindung value as the single KOPF row. Through
			' the relation added next, every detail row therefore becomes a child of that header.
			Dim dt_DRUCK_DATA As System.Data.DataTable = New System.Data.DataTable("DATEN")
			dt_DRUCK_DATA.Columns.Add("Verbindung", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Gruppe", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Nummer", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Bezeichnung", GetType(String))
			dt_DRUCK_DATA.Columns.Add("ME", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Preis_Einkauf", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Preis_Verkauf", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Preis_Nachlass", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Preis_Alt", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Preis_Vom", GetType(String))
			dt_DRUCK_DATA.Columns.Add("Preis_FRM", GetType(String))
			dt_DRUCK_DATA.Columns.Add("KA", GetType(String))
			LLDRUCK.Tables.Add(dt_DRUCK_DATA)

			'RELATION MIT PASSENDEM FOREIGNKEY (KOPF->DATA)
			LLDRUCK.Relations.Add(New System.Data.DataRelation("V0", dt_DRUCK_KOPF.Columns("Verbindung"), dt_DRUCK_DATA.Columns("Verbindung")))


		Catch ex As Exception
			' A setup error is reported, but the method still goes on to the query.
			Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
		End Try

		' One command object serves whichever branch runs, and that branch's Finally block
		' disposes it.
		Dim cmd As OdbcCommand = New OdbcCommand


		' With no cost type chosen, materials are selected by number range; otherwise they are
		' selected by cost type.
		If iBSStr(DD_KA.Text).Trim() = "" Then
			Try
				cmd.Parameters.Clear()
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = " SELECT * FROM KASMAT " _
						   + "WHERE FIRMA = ? AND KATALOG = ? AND NUMMER >= ? AND NUMMER <= ? ORDER BY NUMMER"
				' ODBC binds the ? placeholders by position. Of the two parameters both named
				' NUMMER, the first is therefore the lower bound from MA_VON and the second the
				' upper bound from MA_BIS.
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
				cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
				cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(MA_VON.Value).Trim()
				cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(MA_BIS.Value).Trim()
				cmd.CommandType = CommandType.Text
				daDRUCK.SelectCommand = cmd
				dtDRUCK = New System.Data.DataTable
				dtDRUCK.Clear()
				daDRUCK.Fill(dtDRUCK)
				' On an empty result the user is told, focus returns to the range start, and the
				' method exits before any print state is touched.
				If dtDRUCK.Rows.Count = 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Kein Material im Von/Bis-Bereich vorhanden!")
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
					PutItemID(ASKText, "BI", "I")
					DollarStatus = 0
					ASK()
					MA_VON.Focus()
					Return
				End If
			Catch ex As Exception
				' Any query error is reported and ends the print. The Finally block still
				' disposes cmd.
				Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
				Return
			Finally
				If Not cmd Is Nothing Then
					cmd.Dispose()
				End If
			End Try
		Else
			' Only the first space-separated token of the dropdown text is used as the cost type,
			' so "4711 Material" queries KA = "4711". The message below still shows the full text.
			Dim strKA As String() = DD_KA.Text.Split(New Char() {" "c})
			Try
				cmd.Parameters.Clear()
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASMAT " _
						   + "WHERE FIRMA = ? AND KATALOG = ? AND KA = ? ORDER BY NUMMER"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
				cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
				cmd.Parameters.Add("KA", OdbcType.Char).Value = iBSStr(strKA(0)).Trim()
				cmd.CommandType = CommandType.Text
				daDRUCK.SelectCommand = cmd
				dtDRUCK = New System.Data.DataTable
				dtDRUCK.Clear()
				daDRUCK.Fill(dtDRUCK)
				If dtDRUCK.Rows.Count = 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Kein Material mit der Kostenart '" & DD_KA.Text & "' vorhanden!")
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
					PutItemID(ASKText, "BI", "I")
					DollarStatus = 0
					ASK()
					DD_KA.Focus()
					Return
				End If

			Catch ex As Exception
				Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
				Return
			Finally
				If Not cmd Is Nothing Then
					cmd.Dispose()
				End If
			End Try
		End If

		Try
			' Hier die Datenzeilen schreiben, die anderen Daten entsprechend anpassen......
			Dim DRUCK_KOPF As System.Data.DataRow = LLDRUCK.Tables("KOPF").NewRow()
			' The value "Daten" must equal the Verbindung value of every DATEN row so the relation
			' can join them.
			DRUCK_KOPF("Verbindung") = "Daten"
			DRUCK_KOPF("Verteiler_Drucker") = DD_DRU.Text
			' Formatting with ##0 turns company 7 into "7". That text is stored into the Decimal
			' column Firma.
			DRUCK_KOPF("Firma") = AppVar.FIRMA.ToString("##0")
			DRUCK_KOPF("Firma_Bezeichnung") = AppVar.BEZ_FIRMA
			DRUCK_KOPF("Datum") = CDate(Today)
			' The first assignment stores today's date converted to text in a String column. This
			' line keeps only its first 10 characters, dropping the time part.
			DRUCK_KOPF("Datum") = DRUCK_KOPF("Datum").substring(0, 10)
			DRUCK_KOPF("Anzahl") = iBSInt(dtDRUCK.Rows.Count).ToString("#####0")
			' KA stays unset in the header unless a cost type was chosen.
			If iBSStr(DD_KA.Text).Trim() <> "" Then
				DRUCK_KOPF("KA") = iBSStr(DD_KA.Text).Trim()
			End If
			LLDRUCK.Tables("KOPF").Rows.Add(DRUCK_KOPF)
		Catch ex As Exception
			Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
			Return
		Finally
		End Try

		'Init der Progressbar
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' The loop below checks this flag after each DoEvents. If the flag is False at that point,
		' the print is cancelled.
		DruckenAktiv = True
		AnzahlHinweise = 0
		iBS_SetStatusText("Druckausgabe aktiv...")
		Me.Refresh()
		' The progress bar is sized to the row count, and the loop advances it one step per row.
		L_PB_ANZ("EIN", dtDRUCK.Rows.Count)

		Dim DRUCK_DATA As System.Data.DataRow = LLDRUCK.Tables("DATEN").NewRow()

		PANEL_VOR.Visible = False
		iBS_SetStatusText("Drucken Material aktiv...")
		Me.Refresh()

		dtPROTO = New System.Data.DataTable("PROTO")
		dtPROTO.Columns.Add("TEXT", GetType(String))

		Dim strDATUM As String = ""

		' For each row only NUMMER is taken from dtDRUCK; the row's KBEZ goes to the LB_VON label.
		' The values written to DATEN are read from form controls after L_ANZ runs, so L_ANZ must
		' have filled those controls for H_NUMMER first.
		For i As Integer = 0 To dtDRUCK.Rows.Count - 1
			UPB.PerformStep()
			' The 20 ms pause adds up: 500 rows cost 10 seconds.
			System.Threading.Thread.Sleep(20)

			MA_VON.Value = iBSStr(dtDRUCK.Rows(i).Item("NUMMER")).Trim()
			LB_VON.Text = iBSStr(dtDRUCK.Rows(i).Item("KBEZ")).Trim()
			Me.Refresh()
			H_NUMMER.Value = iBSStr(dtDRUCK.Rows(i).Item("NUMMER")).Trim()
			L_ANZ()

			System.Windows.Forms.Application.DoEvents()
			' On cancel, the form is closed and nothing is handed to the report call.
			If DruckenAktiv = False Then
				' Abbruch durch den Benutzer
				ASKText = ""
				PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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
				PutItemID(ASKText, "BI", "I")
				DollarStatus = 0
				ASK()
				F7.Text = "F7: Ende"
				DruckenAktiv = False
				L_PB_ANZ("AUS", 0)
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				Close()
				Return
			End If

			' Positionsdaten in die anderen Tabellen eintragen
			DRUCK_DATA = LLDRUCK.Tables("DATEN").NewRow()
			DRUCK_DATA("Verbindung") = "Daten"
			DRUCK_DATA("Gruppe") = "100"
			DRUCK_DATA("Nummer") = H_NUMMER.Value
			DRUCK_DATA("Bezeichnung") = KBEZ.Value
			DRUCK_DATA("ME") = H_ME.Value

			' Prices are formatted with a thousands group and two decimals. A zero is blanked only
			' when its text is exactly "0,00", which happens only under a culture with a comma
			' decimal separator.
			DRUCK_DATA("Preis_Einkauf") = iBSDec(KPREIS.Value).ToString("###,###,##0.00")
			If DRUCK_DATA("Preis_Einkauf") = "0,00" Then DRUCK_DATA("Preis_Einkauf") = ""

			DRUCK_DATA("Preis_Alt") = iBSDec(KPREIS_ALT.Value).ToString("###,###,##0.00")
			If DRUCK_DATA("Preis_Alt") = "0,00" Then DRUCK_DATA("Preis_Alt") = ""

			DRUCK_DATA("Preis_Verkauf") = iBSDec(KPREIS_NEU.Value).ToString("###,###,##0.00")
			If DRUCK_DATA("Preis_Verkauf") = "0,00" Then DRUCK_DATA("Preis_Verkauf") = ""

			' An absolute discount in RAB_DM wins and is stored unformatted. Otherwise the
			' discount is RAB_PRO percent of KPREIS, rounded to cents away from zero: 19.99 at 5 %
			' gives 0.9995, stored as "1.00" under an invariant culture.
			If RAB_DM.Value <> 0 Then
				DRUCK_DATA("Preis_Nachlass") = RAB_DM.Value
			ElseIf RAB_PRO.Value <> 0 Then
				DRUCK_DATA("Preis_Nachlass") = iBSDec(System.Math.Round(KPREIS.Value * RAB_PRO.Value / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
			Else
				DRUCK_DATA("Preis_Nachlass") = ""
			End If

			Try
				' A date equal to the bare-midnight literal, the default date value, counts as no
				' date. Any exception in this block leaves Preis_Vom unset.
				If iBSDate(KPREIS_VOM.Value) = #12:00:00 AM# Then
					DRUCK_DATA("Preis_Vom") = ""
				Else
					' Only the first 10 characters of the date text are kept, which drops the time
					' part.
					strDATUM = CStr(KPREIS_VOM.Value)
					If strDATUM.Length > 10 Then
						strDATUM = strDATUM.Substring(0, 10)
					End If
					DRUCK_DATA("Preis_Vom") = strDATUM
				End If
			Catch ex As Exception
				' DTP mit Probleme
			End Try
			DRUCK_DATA("Preis_FRM") = iBSDec(KPREIS_FRM.Value).ToString("###,###,##0.00")
			If DRUCK_DATA("Preis_FRM") = "0,00" Then DRUCK_DATA("Preis_FRM") = ""


			DRUCK_DATA("KA") = iBSStr(KA.Value)

			LLDRUCK.Tables("DATEN").Rows.Add(DRUCK_DATA)

		Next

		' Once the loop has finished, the progress bar is turned off and the preview panel shown
		' again.
		L_PB_ANZ("AUS", 0)
		PANEL_VOR.Visible = True

		Dim PDFDatei As String = ""
		Try
			Dim _Ausgabeformat As GL.LLAufruf.CLSAusgabeFormat

			_Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.Direktdruck
			' PDF takes precedence over preview, and direct print is the fallback.
			If CB_PDF.Checked = True Then
				_Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.PDF
			ElseIf CB_VOR.Checked = True Then
				_Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.Vorschau
			Else
				_Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.Direktdruck
			End If

			' PfadLLVorlagen setzen bevor Listlabel gestartet wird !!!!
			iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
			' The PDF name depends only on the user, so each run reuses the previous file. That
			' file must be removed before the new one can be written.
			Dim strListvorlage As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"
			PDFDatei = TMPDIR & "MA020_" & AppVar.BENUTZER & ".PDF"

			' If the delete fails, the file is assumed open in a viewer. A windowed process
			' matches when its name contains acrord32 or appears inside PDFVIEWER or
			' PDFVIEWER_USER.
			If System.IO.File.Exists(PDFDatei) Then
				Try
					System.IO.File.Delete(PDFDatei)
				Catch ex As Exception
					For Each _Prozess As System.Diagnostics.Process In Process.GetProcesses()
						If _Prozess.MainWindowHandle <> System.IntPtr.Zero _
							AndAlso (_Prozess.ProcessName.ToLower.IndexOf("acrord32") >= 0 _
							Or PDFVIEWER.ToLower.IndexOf(_Prozess.ProcessName.ToLower) >= 0 _
							Or PDFVIEWER_USER.ToLower.IndexOf(_Prozess.ProcessName.ToLower) >= 0) Then
							ASKText = ""
							PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
							PutItemID(ASKText, "T1", "")
							PutItemID(ASKText, "T2", "")
							PutItemID(ASKText, "T3", "")
							PutItemID(ASKText, "T4", "")
							PutItemID(ASKText, "T5", "")
							PutItemID(ASKText, "B0", "OK, Anzeige beenden")
							PutItemID(ASKText, "B1", "Abbruch")
							PutItemID(ASKText, "B2", "")
							PutItemID(ASKText, "B3", "")
							PutItemID(ASKText, "B4", "")
							PutItemID(ASKText, "B5", "")
							PutItemID(ASKText, "BI", "?")
							DollarStatus = 0
							ASK()
							' For the first matching process, OK kills it, waits 500 ms and falls
							' through to the retry. Any other answer ends the method.
							If DollarStatus = 1 Then
								' OK => Anzeige beenden
								_Prozess.Kill()
								System.Threading.Thread.Sleep(500)
								Exit For
							End If
							Return
						End If
					Next
				End Try
				'PDF-Datei nochmals versuchen zu löschen..
				Try
					' The retry also covers the case where no matching process was found. A second
					' failure aborts the method.
					System.IO.File.Delete(PDFDatei)
				Catch ex As Exception
					ASKText = ""
					PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
					Return
				End Try
			End If

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			' The flag is cleared so that no cancel check applies while the report call runs.
			DruckenAktiv = False
			iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
			Me.Refresh()

			' In designer mode the template is opened for editing. The method then returns without
			' the summary.
			If LLDesignerAufrufen Then
				'Bei Auswahl aus Menü => Entwurf!-Modus über Menustart möglich
				L_LLDESIGNER("", strListvorlage)
				Return
			Else
				iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
				Me.Refresh()
				Dim LLAufruf As New GL.LLAufruf
				' KOPF is passed as the data member, matching the LLDataMember property set on the
				' DataSet. A False result means the output could not be produced, and the message
				' then shows the PDF path.
				If LLAufruf.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo,
									iBSVariable.GLDLLVar.Benutzer,
									strListvorlage,
									LLDRUCK,
									"KOPF",
									combit.Reporting.LlProject.List,
									combit.Reporting.LlAutoMasterMode.AsVariables,
									_Ausgabeformat,
									PDFDatei) = False Then
					' Fehler beim Erzeugen der PDF-Datei
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
					PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
					PutItemID(ASKText, "T2", PDFDatei)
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
				Else
					' Word is offered only for PDF output when WORD_Aufruf is set. The second
					' button, Ja, returns 2.
					If CB_PDF.Checked = True And WORD_Aufruf = True Then
						ASKText = ""
						PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
						PutItemID(ASKText, "T1", "")
						PutItemID(ASKText, "T2", "")
						PutItemID(ASKText, "T3", "")
						PutItemID(ASKText, "T4", "")
						PutItemID(ASKText, "T5", "")
						PutItemID(ASKText, "B0", "Nein")
						PutItemID(ASKText, "B1", "Ja")
						PutItemID(ASKText, "B2", "")
						PutItemID(ASKText, "B3", "")
						PutItemID(ASKText, "B4", "")
						PutItemID(ASKText, "B5", "")
						PutItemID(ASKText, "BI", "?")
						DollarStatus = 0
						ASK()
						If DollarStatus = 2 Then
							Try
								If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
									System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) + PDFDatei + Chr(34))
								Else
									System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) + PDFDatei + ".pdf" + Chr(34))
								End If
							Catch ex As Exception
								Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
							End Try
						End If
					End If
				End If
			End If

		Catch ex As Exception
			' Errors in the output stage are reported, and the summary below still runs.
			Dim _Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
		End Try

		'Protokoll-Datei öffnen...
		If AnzahlHinweise = 0 Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Es wurden '" & dtDRUCK.Rows.Count & "' Materialdaten gedruckt.")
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
			PutItemID(ASKText, "BI", "I")
			DollarStatus = 0
			ASK()
		Else
			ASKText = ""
			PutItemID(ASKText, "T0", "Es wurden '" & dtDRUCK.Rows.Count & "' Materialdaten gedruckt.")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", "Bei '" & AnzahlHinweise & "' Materialdaten wurden Fehler und/oder Hinweise protokolliert!")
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
			DollarStatus = 0
			ASK()
			' Protokoll-Datei ausdrucken
			Dim FILENAME As String = TMPDIR & "\020_" & AppVar.BENUTZER & ".txt"
			Dim DRUCKHANDLE As System.IO.StreamWriter = System.IO.File.CreateText(FILENAME)
			' The file starts with a header line holding the current time and user name, followed
			' by one line per TEXT value in dtPROTO.
			DRUCKHANDLE.Write("Druckprotokoll: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
			For Each _DRUCK As System.Data.DataRow In dtPROTO.Rows
				DRUCKHANDLE.Write(_DRUCK.Item("TEXT") & vbNewLine)
			Next
			DRUCKHANDLE.Close()
			System.Diagnostics.Process.Start("notepad.exe", FILENAME)
		End If
	End Sub


End Class
