' Finishes a List & Label print job for a quantity survey on this form: it appends summary, total
' and signature rows to the POSITION table of LLDRUCK, links KOPF to POSITION with a relation, and
' then picks either an Excel export or a report run. The output file name comes from either a
' per-user temp PDF or a timestamped name in the BAUAKTE_PROJEKT folder. A stale file held open by
' a PDF viewer can be freed by killing that viewer after asking the user. The dataset LLDRUCK, its
' tables dtKOPF and dtPOSI, and the running totals must already be filled before L_AUSGABE runs.
Imports System.IO

Imports GL
Imports GL.iBSVariable
Imports GL.GlobalSymbols
Imports GL.LLAufruf

Imports combit.Reporting

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Partial Public Class KAL370
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Liste nach Format 500 ausgeben"
	''' <summary>
	''' Runs once per print request. It first completes LLDRUCK, then chooses the output format and
	''' file name, and finally hands the dataset to Excel or List &amp; Label. Several early Exit
	''' Sub paths skip the closing reset of kabmed_zeilen.
	''' </summary>
	Private Sub L_AUSGABE()

		'Format 400
		'Format 450 Summen-Gesamt
		If CB_EINBLA.Checked = False Then
			' The optional sum is copied into every KOPF row, so the report can show it in any
			' header section. This only happens when CB_EINBLA is off.
			If CB_EP.Checked Then

				For I As Integer = 0 To LLDRUCK.Tables("KOPF").Rows.Count - 1
					LLDRUCK.Tables("KOPF").Rows(I).Item("GS_Optional") = GSOptional.ToString("###,###,##0.00")
				Next

			End If
		End If

		' With tsm_HVAB checked, no summary, total or signature rows are added. The header and
		' positions are only linked by Verbindung.
		If tsm_HVAB.Checked Then

			'Relationsbildung Position zu Kopf (Verbindungen)
			Try

				' The constructor creates constraints by default. KOPF.Verbindung must therefore
				' be unique, and every POSITION value must match a KOPF row, or Add throws. The
				' relation name "V0" must also not exist yet in LLDRUCK, so the dataset has to be
				' rebuilt before this method runs again.
				LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSI.Columns("Verbindung")))

			Catch ex As Exception
				' A failed relation is reported through Fehlermeldung, and printing stops, because
				' the report depends on the link.
				Dim st As New StackTrace()
				Dim LLFehler As New Fehlermeldung(st, ex, False)
				Exit Sub
			End Try

		Else

			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
			'Zusammenfassung einschalten?
			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
			If tsm_ZUSA.Checked = True And CB_EINBLA.Checked = False Then

				' L_GR999 runs before the summary block is appended, unless CB_1OZ is checked.
				If CB_1OZ.Checked = False Then
					L_GR999()
				End If

				' The summary block in POSITION is framed by an opening row with GRUPPE 400 and a
				' closing row with GRUPPE 420. It has one 410 row per dtZUSA entry. Each row
				' carries Verbindung and Verteiler so the relation can attach it to a header.
				Dim dr_zusa As DataRow
				dr_zusa = LLDRUCK.Tables("POSITION").NewRow
				dr_zusa("GRUPPE") = "400"
				dr_zusa("Verbindung") = Verbindung
				dr_zusa("Verteiler") = verteiler_nr
				LLDRUCK.Tables("POSITION").Rows.Add(dr_zusa)

				Dim dr_zusu As DataRow
				' dtZUSA columns map onto report columns: DOZ to OZ, BEZ to the texts, MEN and VME
				' to the quantities, DIM to ME, and EP_ and GP_ to the prices.
				For Each dr_zusu In dtZUSA.Rows

					dr_zusa = LLDRUCK.Tables("POSITION").NewRow

					dr_zusa = LLDRUCK.Tables("POSITION").NewRow
					dr_zusa("GRUPPE") = "410"
					dr_zusa("Verbindung") = Verbindung
					dr_zusa("Verteiler") = verteiler_nr

					dr_zusa("OZ") = dr_zusu("DOZ")

					dr_zusa("KURZTEXT") = dr_zusu("BEZ")

					' KURZTEXT_40 keeps the first 40 characters of BEZ, with line breaks turned
					' into spaces. Longer texts are cut before the replacement, so a CRLF that
					' straddles position 40 leaves a lone CR.
					If dr_zusu("BEZ").Length > 40 Then
						dr_zusa("KURZTEXT_40") = dr_zusu("BEZ").Substring(0, 40).Replace(vbCrLf, " ")
					Else
						dr_zusa("KURZTEXT_40") = dr_zusu("BEZ").Replace(vbCrLf, " ")
					End If

					dr_zusa("MENGE") = dr_zusu("MEN")

					dr_zusa("ME") = dr_zusu("DIM")

					dr_zusa("EP") = dr_zusu("EP_")

					dr_zusa("GP") = dr_zusu("GP_")

					dr_zusa("MENGE_Bisher") = dr_zusu("VME")

					' The new quantity is the total minus the earlier quantity, formatted with
					' three decimals. For example, MEN 12.5 and VME 10 give 2.5, shown as 2,500
					' under a comma-decimal culture.
					dr_zusa("MENGE_Neu") = (GLModule.iBSDec(dr_zusu("MEN")) - GLModule.iBSDec(dr_zusu("VME"))).ToString("###,###,##0.000")

					' Zero quantities are blanked by comparing the formatted text. This only
					' matches where the current culture renders zero as "0,000".
					If dr_zusa("MENGE_Neu") = "0,000" Then
						dr_zusa("MENGE_Neu") = ""
					End If

					If dr_zusa("MENGE_Bisher") = "0,000" Then
						dr_zusa("MENGE_Bisher") = ""
					End If

					' The LV quantity is always written with three decimals and is never blanked,
					' even when it is zero.
					dr_zusa("MENGE_LV") = GLModule.iBSDec(dr_zusu("LME")).ToString("###,###,##0.000")

					LLDRUCK.Tables("POSITION").Rows.Add(dr_zusa)

				Next

				dr_zusa = LLDRUCK.Tables("POSITION").NewRow
				dr_zusa("GRUPPE") = "420"
				dr_zusa("Verbindung") = Verbindung
				dr_zusa("Verteiler") = verteiler_nr
				LLDRUCK.Tables("POSITION").Rows.Add(dr_zusa)

			End If
			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
			'Anzeige der Summe
			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
			Dim dr_gsa As DataRow
			' The grand-total row (GRUPPE 450) is added whether or not the summary block was
			' built.
			dr_gsa = LLDRUCK.Tables("POSITION").NewRow
			dr_gsa("GRUPPE") = "450"
			dr_gsa("Verbindung") = Verbindung
			dr_gsa("Verteiler") = verteiler_nr
			dr_gsa("GP") = Gesamtsumme.ToString("###,###,##0.00")
			dr_gsa("GP_Bisher") = GesamtsummeVortrag.ToString("###,###,##0.00")
			' The new amount is the difference between the total and the carried-forward amount.
			' For example, 1500 and 1000 give 500.00.
			dr_gsa("GP_Neu") = (Gesamtsumme - GesamtsummeVortrag).ToString("###,###,##0.00")
			LLDRUCK.Tables("POSITION").Rows.Add(dr_gsa)
			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
			'Anzeige von Bauleiter
			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
			If DD_BL.Value <> "" Then
				' The signature row (GRUPPE 455) is added only when a site manager is selected in
				' DD_BL. Its value is written to Unterschrift.
				Dim dr_bl As DataRow
				dr_bl = LLDRUCK.Tables("POSITION").NewRow
				dr_bl = LLDRUCK.Tables("POSITION").NewRow
				dr_bl("GRUPPE") = "455"
				dr_bl("Verbindung") = Verbindung
				dr_bl("Verteiler") = verteiler_nr
				dr_bl("Unterschrift") = DD_BL.Value
				LLDRUCK.Tables("POSITION").Rows.Add(dr_bl)
			End If
			'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

			'Relationsbildung Position zu Kopf (Verbindungen)
			'Relationsbildung Position zu Kopf (Verteiler)
			Try
				' With CB_EINBLA checked, headers are matched to positions by Verbindung.
				' Otherwise they are matched by Verteiler, which then has to be unique in KOPF.
				If CB_EINBLA.Checked = True Then
					LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSI.Columns("Verbindung")))
				Else

					LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verteiler"), dtPOSI.Columns("Verteiler")))
				End If

			Catch ex As Exception
				Dim st As New StackTrace()
				Dim LLFehler As New Fehlermeldung(st, ex, False)
				Exit Sub
			End Try
		End If


		' Any exception from here to the end is logged by the outer handler. After that,
		' kabmed_zeilen is still reset.
		Try
			' Design mode is the starting value. The checkboxes are tested in this order: PDF,
			' default printer, Excel, Draftview, and otherwise screen preview. Excel keeps design
			' mode because that branch exits before the report is started.
			Dim Druckausgabe As CLSAusgabeFormat
			Druckausgabe = CLSAusgabeFormat.Designveranlassung
			If CB_PDF.Checked = True Then
				Druckausgabe = CLSAusgabeFormat.DruckerPDF
			ElseIf CB_VOR.Checked = True Then
				Druckausgabe = CLSAusgabeFormat.DruckerVorgabe
			ElseIf CB_EXL.Checked = True Then
				'DO NOTHING!
			ElseIf CB_DRW.Checked = True Then
				Druckausgabe = CLSAusgabeFormat.Draftview
			Else
				Druckausgabe = CLSAusgabeFormat.Druckeranzeige
			End If

			' The template folder is handed to the shared print library before any template path
			' is built.
			GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
			Dim LLTabelle() As String
			' DD_DV holds the template name in front of a "-->" separator. For example,
			' "ABC-->text" gives the template DRUCKVORLAGEN\ABC.LST.
			LLTabelle = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

			Dim Dateiname As String
			Dateiname = DRUCKVORLAGEN & "\" & LLTabelle(0) & ".LST"

			Dim DateinameEXPORT As String
			DateinameEXPORT = ""

			' A per-user temp PDF is used when no project file folder is set or CB_BA is off.
			' Otherwise a timestamped name is built inside BAUAKTE_PROJEKT.
			If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then

				' The temp name is the same for every run by the same user and distributor. A PDF
				' left open from an earlier run therefore blocks the new one.
				DateinameEXPORT = TMPDIR & "KAL370_" & Verteiler_Name & "_" & AppVar.BENUTZER & ".PDF"

				' The delete is tried twice. A failed first attempt offers to close the viewer,
				' and a failed second attempt ends the print.
				If System.IO.File.Exists(DateinameEXPORT) Then

					'Datei existiert bereits, also evtl. löschen 
					Try

						' Ensure that the target does not exist.
						System.IO.File.Delete(DateinameEXPORT)

					Catch ex As Exception

						' Checken, ob Acrobat momentan aktiv?
						Dim Prozess As Process
						' Only processes with a main window are checked. A process matches if its
						' name contains "acrord32" or appears within the PDFVIEWER or
						' PDFVIEWER_USER strings.
						For Each Prozess In System.Diagnostics.Process.GetProcesses()
							'Eine Anzeige ist noch aktiv (Nur dann wird das Hauptfenster angezeigt).
							If Prozess.MainWindowHandle <> IntPtr.Zero Then
								'Wenn es nun "Acrord32" also Acrobat Reader ist, oder der eigetragene PDF-VIEWER, dann fragen ob Killen
								If Prozess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(Prozess.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(Prozess.ProcessName.ToLower) >= 0 Then
									'Soll der Acrobat Reader terminiert werden?
									ASKText = ""
									' ASK reads the T lines as message text, the B lines as
									' buttons and BI as the icon. It returns the choice in
									' DollarStatus, which is cleared to 0 first.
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
									' Only DollarStatus 1 kills the viewer. Any other answer
									' leaves the method without printing.
									If DollarStatus = 1 Then
										Prozess.Kill()
										' The pause gives the killed process time to release the
										' file before the second delete. Only the first matching
										' viewer is killed.
										Thread.Sleep(500)
										Exit For
									Else
										Exit Sub
									End If
								End If
							End If
						Next

					End Try


					'Jetzt noch einmal Test, ob auch wirklich gelöscht
					Try

						' Ensure that the target does not exist.
						System.IO.File.Delete(DateinameEXPORT)

					Catch ex As Exception
						' Reaching this point means the file is still locked, so the user is told
						' and printing is abandoned.
						ASKText = ""
						PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv!")
						PutItemID(ASKText, "T1", "Programmabbruch!")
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
						Exit Sub

					End Try
				End If
			Else

				'PDF als Zielausgabe(nur bei WORD, nicht beim EXPORT) 
				Dim ZeitStr As String
				Dim ZeichenzahlMonat As Integer
				Dim ZeichenzahlTag As Integer
				Dim ZeitStrMonat As String
				Dim ZeitStrTag As String
				Dim ZeitStrStunde As String
				Dim ZeitStrMinute As String
				Dim ZeitStrSekunden As String
				Dim ZeitStrJahr As String

				' Each date part is read from the clock and left-padded to two digits. For
				' example, month 3 becomes "03" and a time of 9:05:07 becomes "09_05_07".
				ZeichenzahlMonat = 0
				ZeitStrMonat = System.DateTime.Now.Month
				ZeichenzahlMonat = ZeitStrMonat.Length() 'Zeichenzahl ermitteln
				If ZeichenzahlMonat = 1 Then
					ZeitStrMonat = "0" & ZeitStrMonat
				End If

				ZeichenzahlTag = 0
				ZeitStrTag = System.DateTime.Now.Day
				ZeichenzahlTag = ZeitStrTag.Length() 'Zeichenzahl ermitteln
				If ZeichenzahlTag = 1 Then
					ZeitStrTag = "0" & ZeitStrTag
				End If

				Dim ZeichenzahlStunde As Integer = 0
				ZeitStrStunde = System.DateTime.Now.Hour
				ZeichenzahlStunde = ZeitStrStunde.Length() 'Zeichenzahl ermitteln
				If ZeichenzahlStunde = 1 Then
					ZeitStrStunde = "0" & ZeitStrStunde
				End If

				Dim ZeichenzahlMinute As Integer = 0
				ZeitStrMinute = System.DateTime.Now.Minute
				ZeichenzahlMinute = ZeitStrMinute.Length() 'Zeichenzahl ermitteln
				If ZeichenzahlMinute = 1 Then
					ZeitStrMinute = "0" & ZeitStrMinute
				End If

				Dim ZeichenzahlSekunden As Integer = 0
				ZeitStrSekunden = System.DateTime.Now.Second
				ZeichenzahlSekunden = ZeitStrSekunden.Length() 'Zeichenzahl ermitteln
				If ZeichenzahlSekunden = 1 Then
					ZeitStrSekunden = "0" & ZeitStrSekunden
				End If

				ZeitStrJahr = System.DateTime.Now.Year

				' The stamp has the form year_month_day__hour_minute_second. Names built this way
				' sort by time.
				ZeitStr = ZeitStrJahr & "_" & ZeitStrMonat & "_" & ZeitStrTag & "__" & ZeitStrStunde & "_" & ZeitStrMinute & "_" & ZeitStrSekunden

				' This name has no extension. The Word step further down therefore appends ".pdf"
				' when it opens it.
				DateinameEXPORT = BAUAKTE_PROJEKT & "\" & ZeitStr & "_Mengenermittlung_[370]_" & Verteiler_Name & "_[" & AppVar.BENUTZER & "]" 'BAUAKTE\ZEITSTEMPEL.PDF

				' The project file folder is created if missing, so the report can write into it.
				If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
					System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
				End If

			End If

			' The Excel path never starts List & Label. It rebuilds the positions into a flat
			' table, exports that table through the grid and returns.
			If CB_EXL.Checked Then

				'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
				'Tabelle nach Excel ausgeben-------------------------------------------------------------------
				'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
				iBS_SetStatusText("Tabellenaufbereitung für Excel aktiv...")
				Me.Refresh()
				' ERG, HER and EP_ are Decimal columns, so Excel gets numbers. The text columns
				' stay strings.
				dtPOS = New DataTable("POS")
				dtPOS.Columns.Add("GRU", GetType(String))
				dtPOS.Columns.Add("DOZ", GetType(String))
				dtPOS.Columns.Add("BNR", GetType(String))
				dtPOS.Columns.Add("BEZ", GetType(String))
				dtPOS.Columns.Add("ME_", GetType(String))
				dtPOS.Columns.Add("EP_", GetType(Decimal))
				dtPOS.Columns.Add("ERG", GetType(Decimal))
				dtPOS.Columns.Add("HER", GetType(Decimal))
				dtPOS.Columns.Add("ADR", GetType(String))

				Dim Dateiname_ALT As String
				Dim DateinameXLS As String
				Dateiname_ALT = TMPDIR + AppVar.BENUTZER
				DateinameXLS = Dateiname_ALT + ".xls"
				' The grid is unbound while dtPOS is filled and rebound once the table is
				' complete.
				DRANZ.DataSource = Nothing

				' The first row is a title row. It joins the project number, the first KUBEZ1 of
				' dtKABPRO and today's date. An empty dtKABPRO throws here, and the outer handler
				' catches it.
				drPOS = dtPOS.NewRow
				drPOS("GRU") = "100"
				drPOS("BEZ") = GLModule.iBSStr(PROJEKT_NR).Trim & " / " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " / " & (DateTime.Today()).ToString("dd.MM.yyyy")
				dtPOS.Rows.Add(drPOS)

				' Only GRUPPE 100, 200, 280, 290, 205, 210 and 220 are carried over. Summary,
				' total and signature rows such as 410, 450 and 455 are left out of the Excel
				' table.
				For Z As Integer = 0 To LLDRUCK.Tables("POSITION").Rows.Count - 1
					If GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "100" Then
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "100"
						drPOS("DOZ") = LLDRUCK.Tables("POSITION").Rows(Z).Item("OZ")
						drPOS("BEZ") = LLDRUCK.Tables("POSITION").Rows(Z).Item("KURZTEXT")
						drPOS("ME_") = LLDRUCK.Tables("POSITION").Rows(Z).Item("ME")
						drPOS("EP_") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("EP")))
						dtPOS.Rows.Add(drPOS)
						' The current position number is remembered, so the following 290 sum row
						' can show it in DOZ.
						OZ_Aktuell_OZ = drPOS("DOZ")
					ElseIf GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "200" Then
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "200"
						drPOS("BNR") = LLDRUCK.Tables("POSITION").Rows(Z).Item("OZ")
						drPOS("BEZ") = LLDRUCK.Tables("POSITION").Rows(Z).Item("KURZTEXT")
						drPOS("ME_") = "  "
						dtPOS.Rows.Add(drPOS)
					ElseIf GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "280" Then
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "280"
						drPOS("BNR") = LLDRUCK.Tables("POSITION").Rows(Z).Item("OZ")
						drPOS("BEZ") = "Σ Blatt:"
						drPOS("ME_") = "  "
						drPOS("ERG") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("MENGE")))
						dtPOS.Rows.Add(drPOS)
					ElseIf GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "290" Then
						' Position sums reuse the OZ of the latest 100 row, because the 290 row
						' itself is not read for one.
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "290"
						drPOS("DOZ") = OZ_Aktuell_OZ
						drPOS("BEZ") = "Σ Position: "
						drPOS("ME_") = "  "
						drPOS("ERG") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("MENGE")))
						dtPOS.Rows.Add(drPOS)
					ElseIf GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "205" Then
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "205"
						drPOS("BEZ") = LLDRUCK.Tables("POSITION").Rows(Z).Item("KOM_56")
						drPOS("ADR") = GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("ADRESSE")).Trim
						drPOS("ME_") = "  "
						dtPOS.Rows.Add(drPOS)
					ElseIf GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "210" Then
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "210"
						drPOS("BEZ") = LLDRUCK.Tables("POSITION").Rows(Z).Item("TERM")

						' A factor of 0 or 1 leaves the term unchanged. Any other factor wraps it.
						' For example, 2.5 and "3*4" give "2,500*(3*4)".
						If GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("FAKTOR")) = 0 Or GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("FAKTOR")) = 1 Then
							'Nothing todo....
						Else
							drPOS("BEZ") = GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("FAKTOR")).ToString("###,###,##0.000") & "*(" & drPOS("BEZ") & ")"
						End If
						' A non-empty KOM_9 is put in front of the term, separated by " | ".
						If GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("KOM_9")) <> "" Then
							drPOS("BEZ") = GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("KOM_9")).Trim & " | " & drPOS("BEZ")
						End If

						' Rows marked KZ "H" put their value in the helper column HER, and all
						' other rows use ERG. Zero results are skipped, so the cell stays empty.
						If GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("KZ")).Trim = "H" Then
							If GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Hilfsergebnis")) <> 0 Then
								drPOS("HER") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Hilfsergebnis")))
							End If
						Else
							If GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Ergebnis")) <> 0 Then
								drPOS("ERG") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Ergebnis")))
							End If
						End If

						drPOS("ADR") = GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("ADRESSE")).Trim
						drPOS("ME_") = "  "
						dtPOS.Rows.Add(drPOS)
					ElseIf GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("GRUPPE")).Trim = "220" Then
						drPOS = dtPOS.NewRow
						drPOS("GRU") = "220"
						drPOS("BEZ") = LLDRUCK.Tables("POSITION").Rows(Z).Item("WERTE")
						' Value rows use the same factor rule as term rows, but with spaces around
						' the multiplication sign.
						If GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("FAKTOR")) = 0 Or GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("FAKTOR")) = 1 Then
							'Nothing todo....
						Else
							drPOS("BEZ") = GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("FAKTOR")).ToString("###,###,##0.000") & " * (" & drPOS("BEZ") & ")"
						End If
						If GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("KOM_9")) <> "" Then
							drPOS("BEZ") = GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("KOM_9")).Trim & " | " & drPOS("BEZ")
						End If

						If GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("KZ")).Trim = "H" Then
							If GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Hilfsergebnis")) <> 0 Then
								drPOS("HER") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Hilfsergebnis")))
							End If
						Else
							If GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Ergebnis")) <> 0 Then
								drPOS("ERG") = (GLModule.iBSDec(LLDRUCK.Tables("POSITION").Rows(Z).Item("Ergebnis")))
							End If
						End If

						' The formula in FORMEL is put in brackets in front of the value text,
						' after the factor and KOM_9 have been applied.
						drPOS("BEZ") = "(" & GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("FORMEL")).Trim & ") " & drPOS("BEZ")

						drPOS("ADR") = GLModule.iBSStr(LLDRUCK.Tables("POSITION").Rows(Z).Item("ADRESSE")).Trim
						drPOS("ME_") = "  "
						dtPOS.Rows.Add(drPOS)
					End If
				Next

				' The exporter works from the grid, so dtPOS has to be bound before Export is
				' called.
				DRANZ.DataSource = dtPOS

				Try
					iBS_SetStatusText("Starten von Excel aktiv...[-->" & DateinameXLS & "]")
					Me.Refresh()
					' The workbook is written to TMPDIR plus the user name with ".xls",
					' overwriting the previous export. Excel is then started with that file.
					UltraGridExcelExporter.Export(DRANZ, DateinameXLS)
					' A failed write or start, for example because the workbook is still open in
					' Excel, is only shown as a message.
					Process.Start("excel.exe", DateinameXLS)

				Catch ex As Exception
					ASKText = ""
					PutItemID(ASKText, "T0", "Die Datei '" & DateinameXLS & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
				End Try

				' L_ENDE runs after the export, and the method returns early, so kabmed_zeilen is
				' not reset on this path.
				L_ENDE()
				Exit Sub
			Else

				'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
				'LL-Ausgabe mehrfach starten möglich machen.........
				'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

				'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
				'PDF-Ausgabe vorhanden? Dann löschen per Application Instance!!!----------------------------------------------
				'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
				If CB_PFAD.Checked = True And BA_ANZ.Value <> "" Then

					'Datei existiert bereits, also löschen 
					If System.IO.File.Exists(BA_ANZ.Value & ".pdf") Then
						' If CB_PFAD is checked and BA_ANZ names a target, an existing PDF there
						' has to be deleted first. If it is locked, the print is cancelled.
						Try

							' Ensure that the target does not exist.
							System.IO.File.Delete(BA_ANZ.Value & ".pdf")

						Catch ex As Exception
							ASKText = ""
							PutItemID(ASKText, "T0", "Die Ausgabendatei existiert bereits und konnte nicht gelöscht werden (Anzeige aktiv?).")
							PutItemID(ASKText, "T1", "Löschen Sie die Datei bitte manuell oder beenden Sie die Anzeige.")
							PutItemID(ASKText, "T2", "")
							PutItemID(ASKText, "T3", "Dateiname: " & BA_ANZ.Value & ".PDF")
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
							Exit Sub

						End Try
					End If
					' The BA_ANZ target replaces any name chosen earlier.
					DateinameEXPORT = BA_ANZ.Value & ".PDF"
				End If
			End If

			'Datei existiert schon, also löschen? Wird auch, wenn vorhanden im Exportverzeichnis auf PDF-Format überschrieben!
			'Besser wäre: Ausgabe als PDF nicht verwendung als Zwischenausgabeformat aber ok...

			'Mauszeiger "Warten" einstellen
			Windows.Forms.Cursor.Current = Cursors.WaitCursor

			iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
			Me.Refresh()

			' In designer mode the template opens in the List & Label designer instead of
			' printing. The tables and the dataset are disposed of afterwards.
			If LLDesignerAufrufen = True Then

				L_LLDESIGNER("", Dateiname)

				dtKOPF.Dispose()
				dtPOSI.Dispose()
				LLDRUCK.Dispose()
			Else
				iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
				Me.Refresh()

				Dim LLObjekt As LLAufruf
				LLObjekt = New LLAufruf

				' The e-mail option only shows an information message. The print still goes ahead
				' without sending.
				If CB_EM.Checked Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Sie haben 'eMailversand' aktiviert!")
					PutItemID(ASKText, "T1", "Diese Funktion ist momentan für den 'Druck der Mengenermittlung' nicht verfügbar.")
					PutItemID(ASKText, "T2", "")
					PutItemID(ASKText, "T3", "Wenden Sie sich bitte an Ihren Softwareberater!")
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
				End If
				' KOPF is the master table, and positions are reached through the relation built
				' above. A False return is reported with the target file name, and no viewer is
				' opened.
				If Not LLObjekt.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, Dateiname, LLDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsFields, Druckausgabe, DateinameEXPORT) Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
					PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
					PutItemID(ASKText, "T2", DateinameEXPORT)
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
					' After a successful run, the produced file is shown through PDF_Anzeige with
					' mode "A".
					PDF_Anzeige("A", DateinameEXPORT)
					' The Word prompt appears only for PDF output and when WORD_Aufruf is set.
					' DollarStatus 2 corresponds to the "Ja" button.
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
								' The path is quoted so that folders with spaces reach Word as one
								' argument. The extension is added only when the name lacks
								' ".pdf".
								If DateinameEXPORT.ToLower.IndexOf(".pdf") >= 0 Then
									Dim text2Speak As String
									text2Speak = ("""" + DateinameEXPORT + """")
									Process.Start("WINWORD.EXE", (text2Speak))
								Else

									Dim text2Speak As String
									text2Speak = ("""" + DateinameEXPORT + ".pdf""")
									Process.Start("WINWORD.EXE", (text2Speak))


								End If

							Catch ex As Exception
								Dim st As New StackTrace()
								Dim LLFehler As New Fehlermeldung(st, ex, False)
							End Try
						End If
					End If
				End If
			End If

		Catch ex As Exception
			' Errors are logged through Fehlermeldung without a re-throw, so the method still goes
			' on to reset kabmed_zeilen.
			Dim st As New StackTrace()
			Dim LLFehler As New Fehlermeldung(st, ex, False)
		End Try

		' The line counter is cleared only on paths that reach the end of the method.
		kabmed_zeilen = 0

	End Sub


#End Region

End Class
