' Builds a two-level listing of the GLADKLW rows ("Tätigkeiten") and the addresses linked to each
' through GLADKLZW, then shows or exports it. A DataSet with a parent table GWANZ and a child
' table ADANZ is filled row by row, joined by a relation on I__, and bound to the grid DRANZ. A
' first dialog decides the path. In edit mode the grid panel is shown and output is left to F8.
' Otherwise the grid is exported to a PDF and/or Excel file in TMPDIR and opened. ASKText is
' filled through PutItemID before each ASK, and DollarStatus is read both after ASK and after the
' L_LESE_* readers.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Class KABPR111
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Code, das vom Windows Form Designer generiert wurde "

	Private Sub tsm_AD_GEW_Click(sender As Object, e As EventArgs) Handles tsm_AD_GEW.Click

		' DRANZ_MERKER becomes True only when the dialog returns status 2. Status 1 continues with
		' direct export, and any other status leaves without touching the grid.
		DRANZ_MERKER = False
		DRANZ_AUSGABE = "GEW"

		ASKText = ""
		' Every text slot T0–T5 and button slot B0–B5 is set, even when empty, so that each dialog
		' states its full layout in the shared ASKText.
		Call PutItemID(ASKText, "T0", "Soll die Ausgabe anschließend bearbeitet werden?")
		Call PutItemID(ASKText, "T1", "")
		Call PutItemID(ASKText, "T2", "")
		Call PutItemID(ASKText, "T3", "")
		Call PutItemID(ASKText, "T4", "")
		Call PutItemID(ASKText, "T5", "")
		Call PutItemID(ASKText, "B0", "Nein")
		Call PutItemID(ASKText, "B1", "Ja")
		Call PutItemID(ASKText, "B2", "Abbruch")
		Call PutItemID(ASKText, "B3", "")
		Call PutItemID(ASKText, "B4", "")
		Call PutItemID(ASKText, "B5", "")
		Call PutItemID(ASKText, "BI", "?")
		' DollarStatus is reset before ASK so that the branch below reads only this dialog's
		' answer.
		DollarStatus = 0
		Call ASK()
		If DollarStatus = 1 Then
		ElseIf DollarStatus = 2 Then
			DRANZ_MERKER = True
		Else
			Exit Sub
		End If
		'----------

		Dim AUSDataSet As New DataSet
		' GWANZ holds one row per activity. I__ is the running counter GWZ (1, 2, 3, …) in name
		' order, not the database key LFDNR.
		Dim AUSTableGW As New DataTable : AUSTableGW.TableName = "GWANZ"
		AUSTableGW.Columns.Add("I__", GetType(Integer))
		AUSTableGW.Columns.Add("BEZ", GetType(String))
		AUSDataSet.Tables.Add(AUSTableGW)

		' ADANZ holds one row per linked address. I__ points to the parent GWANZ row, IDT keeps
		' the address IDENT, and MA1–MA5 take up to five contact lines.
		Dim AUSTableAD As New DataTable : AUSTableAD.TableName = "ADANZ"
		AUSTableAD.Columns.Add("I__", GetType(Integer))
		AUSTableAD.Columns.Add("IDT", GetType(Integer))

		AUSTableAD.Columns.Add("BEZ", GetType(String))
		AUSTableAD.Columns.Add("TEL", GetType(String))
		AUSTableAD.Columns.Add("EM1", GetType(String))
		AUSTableAD.Columns.Add("BEM", GetType(String))

		AUSTableAD.Columns.Add("MA1", GetType(String))
		AUSTableAD.Columns.Add("MA2", GetType(String))
		AUSTableAD.Columns.Add("MA3", GetType(String))
		AUSTableAD.Columns.Add("MA4", GetType(String))
		AUSTableAD.Columns.Add("MA5", GetType(String))
		AUSDataSet.Tables.Add(AUSTableAD)

		'---------

		Dim cmd As New Odbc.OdbcCommand
		Try
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMDBIBS
			' Sorting by BEZ here fixes the order of GWZ numbers and therefore the order of the
			' parent rows in the grid.
			cmd.CommandText = "SELECT * FROM GLADKLW ORDER BY BEZ"
			cmd.CommandType = CommandType.Text
			dtGLADKLW.Clear()
			daGLADKLW.SelectCommand = cmd
			daGLADKLW.Fill(dtGLADKLW)
			' With no activities, the user is told so and the handler ends before the grid or the
			' progress bar is touched.
			If dtGLADKLW.Rows.Count = 0 Then
				ASKText = ""
				Call PutItemID(ASKText, "T0", "Es sind keine Tätigkeiten vorhanden!")
				Call PutItemID(ASKText, "T1", "")
				Call PutItemID(ASKText, "T2", "")
				Call PutItemID(ASKText, "T3", "")
				Call PutItemID(ASKText, "T4", "")
				Call PutItemID(ASKText, "T5", "")
				Call PutItemID(ASKText, "B0", "OK")
				Call PutItemID(ASKText, "B1", "")
				Call PutItemID(ASKText, "B2", "")
				Call PutItemID(ASKText, "B3", "")
				Call PutItemID(ASKText, "B4", "")
				Call PutItemID(ASKText, "B5", "")
				Call PutItemID(ASKText, "BI", "I")
				DollarStatus = 0
				Call ASK()
				Exit Sub
			End If
		Catch anyEx As Exception
			' Fehlermeldung reports a failed read of the activity list, and the handler stops
			' because dtGLADKLW may be incomplete.
			Dim objST As New StackTrace()
			Dim objFehler As New Fehlermeldung(objST, anyEx, False, "")
			Exit Sub
		Finally
			cmd.Dispose()
			If cmd IsNot Nothing Then cmd.Dispose()
		End Try

		' The progress bar is prepared for one step per activity; UPB.PerformStep runs once per
		' loop pass and "AUS" closes it after the loop.
		Call L_PB_ANZ("EIN", dtGLADKLW.Rows.Count)

		'---------
		Dim LFD_AD As Integer = 0
		Dim GWZ As Integer = 0
		Dim ADR1 As String = ""
		Dim ADR2 As String = ""
		Dim ADR3 As String = ""
		Dim ADR4 As String = ""
		Dim ADR5 As String = ""

		Dim ADR16 As String = ""
		Dim ADR17 As String = ""
		Dim ADR18 As String = ""
		Dim ADR19 As String = ""
		Dim ADR20 As String = ""
		' Any error inside one activity is reported by the Catch. That activity can end up
		' with only some of its addresses, and the loop goes on with the next one.
		For X As Integer = 0 To dtGLADKLW.Rows.Count - 1
			UPB.PerformStep()
			Dim cmd4 As New Odbc.OdbcCommand
			Try
				cmd4.Parameters.Clear()
				cmd4.Connection = cnnPGMDBIBS
				cmd4.CommandText = "SELECT * FROM GLADKLZW WHERE NR_GLADKLW = ? ORDER BY IDENT"
				' ODBC binds the "?" placeholder by position, so this single parameter supplies
				' the activity's LFDNR.
				cmd4.Parameters.Add("NR_GLADKLW", Odbc.OdbcType.Int).Value = iBSInt(dtGLADKLW.Rows(X).Item("LFDNR"))
				cmd4.CommandType = CommandType.Text
				dtGLADKLZW.Clear()
				daGLADKLZW.SelectCommand = cmd4
				daGLADKLZW.Fill(dtGLADKLZW)

				ADR1 = iBSStr(dtGLADKLW.Rows(X).Item("BEZ")).Trim
				' X is zero-based, so the first activity shows as "0 von N". Line breaks in BEZ
				' are flattened so that the status line stays on one row.
				iBS_SetStatusText(X & " von " & dtGLADKLW.Rows.Count & " : " & ADR1.Replace(vbNewLine, " "))
				Call Me.Refresh()
				' GWZ is raised before the parent row is added, and every child row below reuses
				' that same value. For example, the third activity gets GWZ 3, and each of its
				' addresses gets I__ = 3.
				GWZ += 1
				AUSTableGW.Rows.Add(New Object() {GWZ, ADR1})
				If dtGLADKLZW.Rows.Count > 0 Then
					For Y As Integer = 0 To dtGLADKLZW.Rows.Count - 1
						LFD_AD = iBSInt(dtGLADKLZW.Rows(Y).Item("IDENT"))

						' L_LESE_ADI fills dtGLADRES for this IDENT, and DollarStatus 0 is taken
						' to mean its row 0 can be read.
						Call L_LESE_ADI(LFD_AD)
						If DollarStatus = 0 Then
							ADR2 = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
							ADR3 = iBSStr(dtGLADRES.Rows(0).Item("TEL")).Trim
							ADR4 = iBSStr(dtGLADRES.Rows(0).Item("E_MAIL1")).Trim
							ADR5 = ""

							Call L_LESE_BM(LFD_AD)
							' Any error while reading the remark is swallowed, so a missing remark
							' leaves ADR5 as "" instead of dropping the address.
							Try
								If DollarStatus = 0 Then
									ADR5 = iBSStr(dtGLADBEM.Rows(0).Item("DATEN")).Trim
								End If
							Catch anyEx As Exception
							End Try

							Call L_LESE_MA(LFD_AD)

							' These slots are cleared for each address; without this, contacts of
							' the previous address would be written into this row.
							ADR16 = ""
							ADR17 = ""
							ADR18 = ""
							ADR19 = ""
							ADR20 = ""


							' DollarStatus now comes from L_LESE_MA. Each contact fills the first
							' empty slot, and the composed text always contains its separators, so
							' it is never empty and never refilled. With seven contacts, the first
							' five land in MA1–MA5 and the last two are not shown.
							If DollarStatus = 0 Then
								For XXX As Integer = 0 To dtGLADAP.Rows.Count - 1

									If ADR16 = "" Then
										ADR16 = iBSStr(dtGLADAP.Rows(XXX).Item("NAME")).Trim & " " & iBSStr(dtGLADAP.Rows(XXX).Item("TEL")).Trim & "  " & iBSStr(dtGLADAP.Rows(XXX).Item("EMAIL1")).Trim
									ElseIf ADR17 = "" Then
										ADR17 = iBSStr(dtGLADAP.Rows(XXX).Item("NAME")).Trim & " " & iBSStr(dtGLADAP.Rows(XXX).Item("TEL")).Trim & "  " & iBSStr(dtGLADAP.Rows(XXX).Item("EMAIL1")).Trim
									ElseIf ADR18 = "" Then
										ADR18 = iBSStr(dtGLADAP.Rows(XXX).Item("NAME")).Trim & " " & iBSStr(dtGLADAP.Rows(XXX).Item("TEL")).Trim & "  " & iBSStr(dtGLADAP.Rows(XXX).Item("EMAIL1")).Trim
									ElseIf ADR19 = "" Then
										ADR19 = iBSStr(dtGLADAP.Rows(XXX).Item("NAME")).Trim & " " & iBSStr(dtGLADAP.Rows(XXX).Item("TEL")).Trim & "  " & iBSStr(dtGLADAP.Rows(XXX).Item("EMAIL1")).Trim
									ElseIf ADR20 = "" Then
										ADR20 = iBSStr(dtGLADAP.Rows(XXX).Item("NAME")).Trim & " " & iBSStr(dtGLADAP.Rows(XXX).Item("TEL")).Trim & "  " & iBSStr(dtGLADAP.Rows(XXX).Item("EMAIL1")).Trim
									End If
								Next
							End If

							' The array order must match the ADANZ column order: I__, IDT, BEZ,
							' TEL, EM1, BEM, MA1–MA5.
							AUSTableAD.Rows.Add(New Object() {GWZ, LFD_AD, ADR2, ADR3, ADR4, ADR5,
								ADR16, ADR17, ADR18, ADR19, ADR20})

						Else
							' An IDENT with no readable address still gets a row, with "Adresse
							' fehlt" and its IDENT, so that the link stays visible in the listing.
							AUSTableAD.Rows.Add(New Object() {GWZ, LFD_AD, "Adresse fehlt", "", "", "",
								"", "", "", "", ""})

						End If
					Next
				End If
			Catch anyEx As Exception
				Dim objST As New StackTrace()
				Dim objFehler As New Fehlermeldung(objST, anyEx, False, "")
			Finally
				If cmd4 IsNot Nothing Then cmd4.Dispose()
			End Try
		Next

		' The progress bar is closed once the loop has finished.
		Call L_PB_ANZ("AUS", 0)

		'-----------------
		Try
			Dim GW_BB() As DataColumn = {AUSDataSet.Tables("GWANZ").Columns("I__")}
			Dim GW_B() As DataColumn = {AUSDataSet.Tables("ADANZ").Columns("I__")}
			' The relation links GWANZ.I__ to ADANZ.I__ and requires every child I__ to exist in
			' the parent table. This holds because each parent row is added before its children.
			' The grid then shows addresses nested under their activity.
			Dim GW_GE As New DataRelation("S2_S1", GW_BB, GW_B)

			AUSDataSet.Relations.Add(GW_GE)

			Me.DRANZ.DataSource = AUSDataSet

			' With tsm_SW checked, cell colors are forced to black on white.
			If tsm_SW.Checked Then
				'Set the foreground and background colors of the cells
				For Each w As UltraGridRow In DRANZ.Rows
					For Each elem As UltraGridCell In w.Cells
						elem.Appearance.ForeColor = Color.Black
						elem.Appearance.BackColor = Color.White
					Next
				Next
			End If

		Catch ex As Exception
			' A failure while binding or coloring ends the handler before any output dialog or
			' export.
			Dim objST As New StackTrace()
			Dim objFehler As New Fehlermeldung(objST, ex, False, "")
			Exit Sub
		Finally

		End Try

		' In edit mode nothing is written here. The panel is widened and shown, the user is told
		' to edit the grid, and F8 is enabled for the later output.
		If DRANZ_MERKER Then

			' The current splitter position is saved in RSplitter_VER before it is moved to 800.
			RSplitter_VER = SPLITTER_VER.SplitterDistance
			SPLITTER_VER.SplitterDistance = 800
			DRANZ_PANEL.Show()
			DRANZ.Show()
			Call Me.Refresh()

			DRANZ_PANEL.Width = 800
			DRANZ_PANEL.Height = 419
			DRANZ_PANEL.Location = New System.Drawing.Point(0, 0)

			ASKText = ""
			Call PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
			Call PutItemID(ASKText, "T1", "")
			Call PutItemID(ASKText, "T2", "")
			Call PutItemID(ASKText, "T3", "")
			Call PutItemID(ASKText, "T4", "")
			Call PutItemID(ASKText, "T5", "")
			Call PutItemID(ASKText, "B0", "OK")
			Call PutItemID(ASKText, "B1", "")
			Call PutItemID(ASKText, "B2", "")
			Call PutItemID(ASKText, "B3", "")
			Call PutItemID(ASKText, "B4", "")
			Call PutItemID(ASKText, "B5", "")
			Call PutItemID(ASKText, "BI", "I")
			DollarStatus = 0
			Call ASK()

			F8.Enabled = True

		Else

			' An empty TMPDIR is reported as a missing directory, and no file is written.
			If TMPDIR = "" Then
				ASKText = ""
				Call PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
				Call PutItemID(ASKText, "T1", "")
				Call PutItemID(ASKText, "T2", "")
				Call PutItemID(ASKText, "T3", "")
				Call PutItemID(ASKText, "T4", "")
				Call PutItemID(ASKText, "T5", "")
				Call PutItemID(ASKText, "B0", "OK")
				Call PutItemID(ASKText, "B1", "")
				Call PutItemID(ASKText, "B2", "")
				Call PutItemID(ASKText, "B3", "")
				Call PutItemID(ASKText, "B4", "")
				Call PutItemID(ASKText, "B5", "")
				Call PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				Call ASK()
			Else
				' The user name is appended directly to TMPDIR with no separator added, so TMPDIR
				' has to end with one. For example, "C:\Temp\" with user "U1" gives
				' "C:\Temp\U1.pdf" or "C:\Temp\U1.xls".
				Dim DATEINAME As String = TMPDIR & AppVar.BENUTZER
				Dim DATEINAMELST As String = ""

				Dim DATEINEMPDF As String = ""

				Cursor.Current = Cursors.WaitCursor

				If tsm_EXART_PDF.Checked Then

					DATEINEMPDF = DATEINAME & ".pdf"

					Try
						' An older file from a previous run is deleted first. If the delete fails,
						' the user is told, and the export still goes ahead.
						If IO.File.Exists(DATEINEMPDF) Then IO.File.Delete(DATEINEMPDF)
					Catch ex As Exception
						ASKText = ""
						Call PutItemID(ASKText, "T0", "Die Datei '" & DATEINEMPDF & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
						Call PutItemID(ASKText, "T1", "")
						Call PutItemID(ASKText, "T2", "")
						Call PutItemID(ASKText, "T3", "")
						Call PutItemID(ASKText, "T4", "")
						Call PutItemID(ASKText, "T5", "")
						Call PutItemID(ASKText, "B0", "OK")
						Call PutItemID(ASKText, "B1", "")
						Call PutItemID(ASKText, "B2", "")
						Call PutItemID(ASKText, "B3", "")
						Call PutItemID(ASKText, "B4", "")
						Call PutItemID(ASKText, "B5", "")
						Call PutItemID(ASKText, "BI", "F")
						DollarStatus = 0
						Call ASK()
					End Try

					' nichts_machen is held True while the PDF is built and published, and reset
					' once that branch completes.
					nichts_machen = True

					iBS_SetStatusText("Export-->PDF aktiv...[-->" & DATEINEMPDF & "]")
					Call Me.Refresh()

					Dim l_report As New Infragistics.Documents.Reports.Report.Report
					Dim section As Infragistics.Documents.Reports.Report.Section.ISection = l_report.AddSection()

					Dim numbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering
					' Date.Today is fixed into the template at export time, so each page header
					' shows the day the file was made.
					numbering.Template =
						"Tätigkeiten-->Adressen - Seite [Page #] von [TotalPages] - " & Date.Today
					numbering.SkipFirst = False
					numbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
					numbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
					numbering.First = 1

					' The exporter lays the grid out on A4, with the orientation taken from
					' tsm_QUER.
					UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

					If tsm_QUER.Checked Then
						UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
					Else
						UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
					End If

					' The grid, including its nested address rows, is rendered into the section
					' before the report is published to file.
					UltraGridDocumentExporter.Export(DRANZ, section)

					Try
						iBS_SetStatusText("Starten von PDF aktiv...[-->" & DATEINEMPDF & "]")
						Call Me.Refresh()

						l_report.Publish(DATEINEMPDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
						' A short pause comes between writing the file and handing it to the
						' viewer.
						Threading.Thread.Sleep(100)

						Call PDF_Anzeige("A", DATEINEMPDF)
						' Word is offered only when WORD_Aufruf is set, and only status 2 from the
						' dialog starts it. A Word start error is reported but does not end the
						' handler.
						If WORD_Aufruf Then
							ASKText = ""
							Call PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
							Call PutItemID(ASKText, "T1", "")
							Call PutItemID(ASKText, "T2", "")
							Call PutItemID(ASKText, "T3", "")
							Call PutItemID(ASKText, "T4", "")
							Call PutItemID(ASKText, "T5", "")
							Call PutItemID(ASKText, "B0", "Nein")
							Call PutItemID(ASKText, "B1", "Ja")
							Call PutItemID(ASKText, "B2", "")
							Call PutItemID(ASKText, "B3", "")
							Call PutItemID(ASKText, "B4", "")
							Call PutItemID(ASKText, "B5", "")
							Call PutItemID(ASKText, "BI", "?")
							DollarStatus = 0
							Call ASK()
							If DollarStatus = 2 Then
								Try
									If Not DATEINEMPDF.ToLower.IndexOf(".pdf") < 0 Then
										Process.Start("WINWORD.EXE", """" & DATEINEMPDF & """")
									Else
										Call Process.Start("WINWORD.EXE", """" & DATEINEMPDF & ".pdf""")
									End If
								Catch anyEx As Exception
									Dim objST As New StackTrace()
									Dim objFehler As New Fehlermeldung(objST, anyEx, False, "")
								Finally

								End Try
							End If
						End If
					Catch ex As Exception
						' If publishing or showing through PDF_Anzeige throws, the file is opened
						' directly with AcroRd32.exe, and the same Word question follows.
						Try
							Call Process.Start("AcroRd32.exe", """" & DATEINEMPDF & """")
							If WORD_Aufruf Then
								ASKText = ""
								Call PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
								Call PutItemID(ASKText, "T1", "")
								Call PutItemID(ASKText, "T2", "")
								Call PutItemID(ASKText, "T3", "")
								Call PutItemID(ASKText, "T4", "")
								Call PutItemID(ASKText, "T5", "")
								Call PutItemID(ASKText, "B0", "Nein")
								Call PutItemID(ASKText, "B1", "Ja")
								Call PutItemID(ASKText, "B2", "")
								Call PutItemID(ASKText, "B3", "")
								Call PutItemID(ASKText, "B4", "")
								Call PutItemID(ASKText, "B5", "")
								Call PutItemID(ASKText, "BI", "?")
								DollarStatus = 0
								Call ASK()
								If DollarStatus = 2 Then
									Try
										If Not DATEINEMPDF.ToLower.IndexOf(".pdf") < 0 Then
											Call Process.Start("WINWORD.EXE", """" & DATEINEMPDF & """")
										Else
											Call Process.Start("WINWORD.EXE", """" & DATEINEMPDF & ".pdf""")
										End If
									Catch anyEx As Exception
										Dim objST As New StackTrace()
										Dim objFehler As New Fehlermeldung(objST, anyEx, False, "")
									Finally

									End Try

								End If
							End If
						Catch
							' If the direct viewer start also fails, the message names the file
							' and the configured PDFVIEWER, and the handler ends here.
							ASKText = ""
							Call PutItemID(ASKText, "T0", "Die Datei '" & DATEINEMPDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine &
														  PDFVIEWER & vbNewLine & "eingestellt!")
							Call PutItemID(ASKText, "T1", "")
							Call PutItemID(ASKText, "T2", "")
							Call PutItemID(ASKText, "T3", "")
							Call PutItemID(ASKText, "T4", "")
							Call PutItemID(ASKText, "T5", "")
							Call PutItemID(ASKText, "B0", "OK")
							Call PutItemID(ASKText, "B1", "")
							Call PutItemID(ASKText, "B2", "")
							Call PutItemID(ASKText, "B3", "")
							Call PutItemID(ASKText, "B4", "")
							Call PutItemID(ASKText, "B5", "")
							Call PutItemID(ASKText, "BI", "F")
							DollarStatus = 0
							Call ASK()
							Exit Sub
						End Try
					End Try

					nichts_machen = False

				End If

				' With neither format chosen, Excel becomes the default and its menu item is
				' checked. With both checked, a PDF and an Excel file are produced in turn.
				If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then
					tsm_EXART_EXCEL.Checked = True
				End If

				If tsm_EXART_EXCEL.Checked Then

					DATEINAMELST = DATEINAME & ".xls"

					Try
						' As for the PDF, a leftover file is deleted, and a failed delete is
						' reported without stopping the export.
						If IO.File.Exists(DATEINAMELST) Then IO.File.Delete(DATEINAMELST)
					Catch ex As Exception
						ASKText = ""
						Call PutItemID(ASKText, "T0", "Die Datei '" & DATEINAMELST & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
						Call PutItemID(ASKText, "T1", "")
						Call PutItemID(ASKText, "T2", "")
						Call PutItemID(ASKText, "T3", "")
						Call PutItemID(ASKText, "T4", "")
						Call PutItemID(ASKText, "T5", "")
						Call PutItemID(ASKText, "B0", "OK")
						Call PutItemID(ASKText, "B1", "")
						Call PutItemID(ASKText, "B2", "")
						Call PutItemID(ASKText, "B3", "")
						Call PutItemID(ASKText, "B4", "")
						Call PutItemID(ASKText, "B5", "")
						Call PutItemID(ASKText, "BI", "F")
						DollarStatus = 0
						Call ASK()
					End Try

					Try
						iBS_SetStatusText("Starten von Excel aktiv...[-->" & DATEINAMELST & "]")
						Call Me.Refresh()

						' Export and launch errors for Excel are reported with a message.
						Call UltraGridExcelExporter.Export(DRANZ, DATEINAMELST)
						' The path is quoted so that spaces in TMPDIR or the user name do not
						' split the argument.
						Process.Start("excel.exe", """" & DATEINAMELST & """")
					Catch ex As Exception
						Dim objST As New StackTrace()
						Dim objFehler As New Fehlermeldung(objST, ex, False, "")
					End Try

				End If
				iBS_SetStatusText("")
				Call Me.Refresh()
				' The status text and the cursor are reset only on paths that reach this point.
				Cursor.Current = Cursors.Arrow
			End If
		End If
	End Sub

#End Region

End Class
