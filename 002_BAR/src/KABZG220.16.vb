' Exports two Infragistics grids (ZFANZ and KAANZ) to Excel and/or PDF, shows an info window,
' keeps the options menu open while it is being used, and prepares the print panel. L_EXCEL picks
' the base file path first. With no _ba, files go to TMPDIR under the user's name and are
' overwritten on each run; otherwise they get a timestamped name in BAUAKTE_PROJEKT. The export
' then reads the tsm_ check items for format, black-and-white output and landscape. Dialogs all
' use the same protocol: ASKText is filled with T0–T5 text lines, B0–B5 button captions and a BI
' code, DollarStatus is reset to 0, ASK() is called, and DollarStatus is read afterwards.
Imports System
Imports System.IO
Imports System.Data
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Environment
Imports System.Drawing.Color
Imports SD = System.Drawing
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports bw = System.ComponentModel.BackgroundWorker
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Every export from one call shares LWB_Dest as its base path. The grid exports add
	''' ".xls"/".pdf" and the sums exports add "SUM.xls"/"SUM.pdf".
	''' </summary>
	Private Sub L_EXCEL(ByVal _ba As String)
		Dim LWB_Dest As String = TMPDIR & AppVar.BENUTZER
		Dim ExcelDest As String = ""
		Dim PDFDest As String = ""

		If _ba = "" Then

		Else
			iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
			Me.Refresh()
			Dim u As Integer = 0
			' Month, day, hour, minute and second are turned into strings and zero-padded to two
			' digits. For example, hour 9 becomes "09", while minute 45 stays "45". This keeps the
			' timestamp a fixed width so names sort in time order.
			Dim zeit As String = System.DateTime.Now.Month
			u = zeit.Length
			If u = 1 Then
				zeit = "0" & zeit
			End If
			Dim tag As String = System.DateTime.Now.Day
			u = tag.Length
			If u = 1 Then
				tag = "0" & tag
			End If
			Dim stunde As String = System.DateTime.Now.Hour
			u = stunde.Length
			If u = 1 Then
				stunde = "0" & stunde
			End If
			Dim minute As String = System.DateTime.Now.Minute
			u = minute.Length
			If u = 1 Then
				minute = "0" & minute
			End If
			Dim sekunde As String = System.DateTime.Now.Second
			u = sekunde.Length
			If u = 1 Then
				sekunde = "0" & sekunde
			End If
			' The format is Year_MM_DD__HH_MM_SS, with a double underscore between the date and
			' the time. Each part is read from a separate DateTime.Now call.
			Dim ZB As String = System.DateTime.Now.Year & "_" & zeit & "_" & tag & "__" & stunde & "_" & minute & "_" & sekunde

			' LWB_Dest has no extension at this point. The user name in square brackets keeps
			' files from different users apart inside the same folder.
			LWB_Dest = BAUAKTE_PROJEKT & "\" & ZB & "_Projektsumme_[" & AppVar.BENUTZER & "]"

			' Directory.CreateDirectory also creates any missing parent folders, so a deep
			' BAUAKTE_PROJEKT path needs no other preparation.
			If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
				System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
			End If

		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' In black-and-white mode, every cell of both grids is set to black text on white before
		' export. The colours are not put back afterwards, so the on-screen grids stay monochrome.
		' nichts_machen is held True while the appearances change.
		If tsm_SW.Checked Then
			nichts_machen = True
			Dim rowbc As RowEnumerator = ZFANZ.Rows.GetEnumerator()
			Dim rowxc As UltraGridRow
			Dim cellbc As CellEnumerator
			Dim cellbx As UltraGridCell
			While rowbc.MoveNext()
				rowxc = rowbc.Current
				cellbc = rowxc.Cells.GetEnumerator()
				While cellbc.MoveNext()
					cellbx = cellbc.Current
					cellbx.Appearance.ForeColor = Color.Black
					cellbx.Appearance.BackColor = Color.White
				End While
			End While

			Dim rowa As RowEnumerator = KAANZ.Rows.GetEnumerator()
			While rowa.MoveNext()
				Dim row As UltraGridRow = rowa.Current
				Dim cella As CellEnumerator = row.Cells.GetEnumerator()
				While cella.MoveNext()
					Dim cell As UltraGridCell = cella.Current
					cell.Appearance.ForeColor = Color.Black
					cell.Appearance.BackColor = Color.White
				End While
			End While
			nichts_machen = False
		End If

		' At least one format must be active. If the user has cleared both, Excel is forced on and
		' stays checked in the menu.
		If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
			tsm_EXART_EXCEL.Checked = True
		End If

		If tsm_EXART_EXCEL.Checked = True Then
			ExcelDest = LWB_Dest & ".xls"
			Try
				' The old file is deleted first. If deletion fails, for example because the file
				' is open in Excel, the user is warned, but the export below is still attempted.
				If File.Exists(ExcelDest) Then
					File.Delete(ExcelDest)
				End If
			Catch ex As Exception
				' The F code in BI together with a single "OK" button makes this a plain notice.
				' DollarStatus is not checked afterwards.
				ASKText = ""
				PutItemID(ASKText, "T0", "Die Datei '" & ExcelDest & "'kann nicht geöffnet werden!")
				PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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

			Try
				iBS_SetStatusText("Starten von Excel aktiv...[-->" & ExcelDest & "]")
				Me.Refresh()
				' The detail grid is exported and opened first, then the sums grid goes to a
				' second file. The path is wrapped in quotes so paths with spaces reach excel.exe
				' as one argument. Any failure here is swallowed silently, and a failure on the
				' first file also skips the sums file.
				UltraGridExcelExporter.Export(ZFANZ, ExcelDest)
				System.Diagnostics.Process.Start("excel.exe", """" & ExcelDest & """")

				ExcelDest = LWB_Dest & "SUM.xls"
				UltraGridExcelExporter.Export(KAANZ, ExcelDest)
				System.Diagnostics.Process.Start("excel.exe", """" & ExcelDest & """")
			Catch ex As Exception

			End Try
		End If

		If tsm_EXART_PDF.Checked = True Then
			PDFDest = LWB_Dest & ".pdf"

			Try
				If File.Exists(PDFDest) Then
					File.Delete(PDFDest)
				End If
			Catch ex As Exception
				ASKText = ""
				PutItemID(ASKText, "T0", "Die Datei '" & PDFDest & "'kann nicht geöffnet werden!")
				PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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

			' nichts_machen stays True through both PDF exports. Every exit path from this branch
			' clears it.
			nichts_machen = True
			iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDest & "]")
			Me.Refresh()

			Dim _REPORT As New Infragistics.Documents.Reports.Report.Report
			Dim _Section As Infragistics.Documents.Reports.Report.Section.ISection
			Dim _PageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering

			_Section = _REPORT.AddSection()
			_PageNumbering = _Section.PageNumbering

			' [Page #] and [TotalPages] are left for the report engine to fill in at publish time.
			' The date is turned into text with the current culture's format.
			_PageNumbering.Template = "Zuschlagsfaktoren - Seite [Page #] von [TotalPages] - " & System.DateTime.Today & " - " & A_PROJEKT.Value
			_PageNumbering.SkipFirst = False
			_PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
			_PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Near
			_PageNumbering.First = 1

			' Paper size and orientation are exporter settings, so they are set again before each
			' Export call. tsm_QUER selects landscape.
			UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
			If tsm_QUER.Checked = True Then
				UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
			Else
				UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
			End If
			UltraGridDocumentExporter.Export(ZFANZ, _Section)
			Try
				' If publishing or PDF_Anzeige throws, the catch below tries AcroRd32.exe with the
				' same path. If that also fails, a message naming the configured PDFVIEWER is
				' shown and the sub exits, so the sums PDF is not produced.
				_REPORT.Publish(PDFDest, Infragistics.Documents.Reports.Report.FileFormat.PDF)
				PDF_Anzeige("A", PDFDest)

				If WORD_Aufruf = True Then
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
					' Word is started only when ASK leaves DollarStatus at 2. Any other answer
					' skips it.
					If DollarStatus = 2 Then
						Try
							' PDFDest always contains ".pdf" here, so the first Process.Start call
							' is the one taken.
							If PDFDest.ToLower().IndexOf(".pdf") >= 0 Then
								System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDest & """")
							Else
								System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDest & ".pdf" & """")
							End If
						Catch ex As Exception
							' A failure to start Word is handed to Fehlermeldung with the current
							' stack trace, and the export carries on.
							Dim st As New System.Diagnostics.StackTrace
							Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
						End Try
					End If
				End If

			Catch ex As Exception
				Try
					' This fallback repeats the Word prompt, so the user gets the same choice when
					' the external reader is used instead of PDF_Anzeige.
					System.Diagnostics.Process.Start("AcroRd32.exe", """" & PDFDest & """")
					If WORD_Aufruf = True Then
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
								If PDFDest.ToLower().IndexOf(".pdf") >= 0 Then
									System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDest & """")
								Else
									System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDest & ".pdf" & """")
								End If
							Catch ex1 As Exception
								Dim st As New System.Diagnostics.StackTrace
								Dim f As Fehlermeldung = New Fehlermeldung(st, ex1, False, "")
							End Try
						End If
					End If
				Catch ex3 As Exception
					ASKText = ""
					' VB.Chr(13) & VB.Chr(10) put PDFVIEWER on its own line in the message.
					PutItemID(ASKText, "T0", "Die Datei '" & PDFDest & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & VB.Chr(13) & VB.Chr(10) & PDFVIEWER & VB.Chr(13) & VB.Chr(10) & "eingestellt!")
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
					' This exit returns early, so it has to undo the flag, the status text and the
					' wait cursor itself.
					nichts_machen = False
					iBS_SetStatusText("")
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
					Exit Sub
				End Try
			End Try


			' A new Report and Section are built so the sums PDF holds only the KAANZ grid and its
			' own footer title.
			_REPORT = New Infragistics.Documents.Reports.Report.Report
			_Section = _REPORT.AddSection()
			_PageNumbering = _Section.PageNumbering

			_PageNumbering.Template = "Projektsummen - Seite [Page #] von [TotalPages] - " & System.DateTime.Today & " - " & A_PROJEKT.Value
			_PageNumbering.SkipFirst = False
			_PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
			_PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Near
			_PageNumbering.First = 1

			' PDFDest is switched to the sums file before export. Any later message or viewer call
			' therefore refers to this file.
			PDFDest = LWB_Dest & "SUM.pdf"
			UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
			If tsm_QUER.Checked = True Then
				UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
			Else
				UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
			End If
			UltraGridDocumentExporter.Export(KAANZ, _Section)

			' The second publish follows the same viewer fallback, but without the Word prompt.
			Try
				_REPORT.Publish(PDFDest, Infragistics.Documents.Reports.Report.FileFormat.PDF)
				PDF_Anzeige("A", PDFDest)

			Catch ex As Exception
				Try
					System.Diagnostics.Process.Start("AcroRd32.exe", """" & PDFDest & """")
				Catch ex2 As Exception
					ASKText = ""
					PutItemID(ASKText, "T0", "Die Datei '" & PDFDest & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & VB.Chr(13) & VB.Chr(10) & PDFVIEWER & VB.Chr(13) & VB.Chr(10) & "eingestellt!")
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
					nichts_machen = False
					iBS_SetStatusText("")
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
					Exit Sub
				End Try
			End Try

			nichts_machen = False
		End If

		' Status text and cursor are reset only on the normal path. The early exits above do this
		' themselves.
		iBS_SetStatusText("")
		Me.Refresh()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
	End Sub

#Region "AUSWAHL bGK, sGK, sFAKTOR"
	Private Sub tsm_INFO_Click(ByVal sender As Object, _
							   ByVal e As EventArgs) Handles tsm_INFO.Click
		' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR into
		' dtKAVOR through daKAVOR. It then takes the INFO entry out of the DRVOR field with
		' GetItemID and sets PROGRAMM_INFO to that folder plus the form caption.
		Dim cmdKAVOR As New OdbcCommand
		cmdKAVOR.Parameters.Clear()
		Try
			cmdKAVOR.Connection = cnnPGMKAIBS
			cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
			cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
			cmdKAVOR.CommandType = CommandType.Text
			daKAVOR.SelectCommand = cmdKAVOR
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)
			Dim DRVOR As String = ""
			' If no global row exists, the user is told and the info window is not opened.
			If dtKAVOR.Rows.Count = 0 Then
				' Keine Globalen Einstellungen gefunden!
				ASKText = ""
				PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
				Exit Sub
			Else
				' Only the first matching row is used if several exist.
				DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
			End If
			' If the query throws, the empty catch leaves PROGRAMM_INFO with its previous value,
			' and the info window still opens.
			PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & Me.Text
		Catch ex As Exception

		Finally
			' Ressourcen wieder freigeben
			If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
		End Try

		Dim dlg As New ANZINFO
		' As an owned form, ANZINFO stays in front of this form and is minimized and closed along
		' with it. Show() keeps it non-modal.
		Me.AddOwnedForm(dlg)
		dlg.ShowInTaskbar = True
		dlg.Text = Me.Text

		Try
			dlg.Show()
			dlg.Activate()
		Catch ex As Exception
			Dim st As New System.Diagnostics.StackTrace
			Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
			Exit Sub

		End Try

	End Sub

	''' <summary>
	''' Delegates straight to KAS111, with no state from this form.
	''' </summary>
	Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FAVI.Click
		KAS111.KAS111_FASTVIEWER_CLIENT()
	End Sub

	''' <summary>
	''' These option handlers reopen the Optionen dropdown after a click, so the user can toggle
	''' several items without the menu closing.
	''' </summary>
	Private Sub tsm_BGK_Click(ByVal sender As Object, _
							  ByVal e As EventArgs) Handles tsm_BGK.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_AGK_Click(ByVal sender As Object, _
							  ByVal e As EventArgs) Handles tsm_AGK.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_WUG_Click(ByVal sender As Object, _
							  ByVal e As EventArgs) Handles tsm_WUG.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_KFAK_Click(ByVal sender As Object, _
							   ByVal e As EventArgs) Handles tsm_KFAK.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	''' <summary>
	''' Reloads the data with L_HOLE_KA before the menu reopens. Only the displays whose checkbox
	''' (CB_HKA, CB_KA0) is ticked are refreshed.
	''' </summary>
	Private Sub tsm_KFAKTOR_Click(ByVal sender As Object, _
								  ByVal e As EventArgs) Handles tsm_KFAKTOR.Click
		L_HOLE_KA()
		If CB_HKA.Checked = True Then L_HKA_ANZ()
		If CB_KA0.Checked = True Then L_KA0_ANZ()
		tsm_OPTIONEN.ShowDropDown()
	End Sub

#End Region

	''' <summary>
	''' The parent Optionen menu is reopened before the tsm_EXART submenu, because the submenu can
	''' only show under a visible parent.
	''' </summary>
	Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object,
								 ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
		tsm_OPTIONEN.ShowDropDown()
		tsm_EXART.ShowDropDown()
	End Sub
	Private Sub tsm_QUER_Click(ByVal sender As Object,
								 ByVal e As System.EventArgs) Handles tsm_QUER.Click
		tsm_OPTIONEN.ShowDropDown()
		tsm_EXART.ShowDropDown()
	End Sub

	Private Sub tsm_SW_Click(ByVal sender As Object,
						   ByVal e As System.EventArgs) Handles tsm_SW.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	''' <summary>
	''' The toolbar button and F11 both open the print panel through L_DRUCKEN.
	''' </summary>
	Private Sub tsb_DRUCK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_DRUCK.Click
		L_DRUCKEN()
	End Sub

	Private Sub F11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F11.Click
		L_DRUCKEN()
	End Sub

	''' <summary>
	''' Lays PANEL_DRUCK over the KAANZ grid area, locks the other function keys, loads print data
	''' and fills the printer list.
	''' </summary>
	Private Sub L_DRUCKEN()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		PANEL_DRUCK.Location = New System.Drawing.Point(0, 0)
		PANEL_DRUCK.Height = KAANZ.Height
		PANEL_DRUCK.Width = 0
		PANEL_DRUCK.Show()

		' Widens the panel in 100-pixel steps with a Refresh after each one. The loop can stop
		' short of the full width; for example, with a width of 950 the last step is 900, so the
		' exact width is set afterwards.
		For z As Integer = 0 To KAANZ.Width Step 100
			PANEL_DRUCK.Width = z
			Me.Refresh()
		Next
		PANEL_DRUCK.Width = KAANZ.Width
		PANEL_DRUCK.Height = KAANZ.Height
		PANEL_DRUCK.Location = New System.Drawing.Point(0, 0)

		' While the panel is open, F7 becomes cancel, and F11, F5 and F2 are disabled so no second
		' print or other action can start.
		F7.Text = "F7: Abbruch"
		F11.Enabled = False
		F5.Enabled = False
		F2.Enabled = False

		' The progress bar is switched on with 2 passed. The two PerformStep calls below bracket
		' the L_HOLE_DV load.
		L_PB_DRU("EIN", 2)

		UPB_DRUCK.PerformStep()
		L_HOLE_DV()
		UPB_DRUCK.PerformStep()

		Dim pd As New Printing.PrintDocument()
		Dim s_drucker As String
		Dim default_drucker As String = pd.PrinterSettings.PrinterName
		For Each s_drucker In Printing.PrinterSettings.InstalledPrinters
			DD_DRU.Items.Add(s_drucker)
			' default_drucker is the system default printer, else the first one enumerated.
			If default_drucker = "" Then default_drucker = s_drucker
		Next s_drucker

		DD_DRU.ForeColor = FARBE_ANZ_V
		DD_DRU.BackColor = FARBE_ANZ_H

		' An existing selection in DD_DRU is kept. The default printer is filled in only when the
		' field is empty.
		If DD_DRU.Text = "" Then
			DD_DRU.Text = default_drucker
		End If

		L_PB_DRU("AUS", 0)

		' With no BAUAKTE configured, the CB_BA option cannot be chosen.
		If BAUAKTE = "" Then
			CB_BA.Enabled = False
		End If

		CB_PDF.Focus()

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub


End Class
