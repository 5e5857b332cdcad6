' Exports the items listed in the FOANZ grid to an Excel workbook, a PDF report or both, and keeps
' a group of menu options mutually exclusive. The export walks the rows of FOANZ and loads each
' item into the form through H_NUMMER and L_ANZ. It copies the first row of dtKASFOR into a new
' table and binds that table to DRANZ, which the Infragistics exporters write to a per-user file
' in TMPDIR. The originally shown item is restored afterwards, also when loading fails. Messages
' go through the shared ASKText/PutItemID/ASK dialog, whose answer comes back in DollarStatus.
Imports System.IO
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section

Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

	''' <summary>
	''' If the item reads as unchecked when the handler runs, it is only set back to checked and the
	''' menu reopened, without clearing the other options or reloading. Only when it reads as
	''' checked are the other options among tsm_08 to tsm_12 cleared and the data reloaded through
	''' L_HOLE_FO.
	''' </summary>
	Private Sub tsm_09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_09.Click
		If tsm_09.Checked = True Then

		Else
			tsm_09.Checked = True
			' Reopening the parent tsm_OPTIONEN before tsm_GRAD keeps the submenu in view, so the
			' user can go on choosing without opening the menu again.
			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Return
		End If
		tsm_08.Checked = False
		tsm_10.Checked = False
		tsm_11.Checked = False
		tsm_12.Checked = False
		L_HOLE_FO()
		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()
	End Sub

	''' <summary>
	''' Same pattern as tsm_09_Click, with tsm_10 as the option that is kept.
	''' </summary>
	Private Sub tsm_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_10.Click
		If tsm_10.Checked = True Then

		Else
			tsm_10.Checked = True
			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Return
		End If
		tsm_08.Checked = False
		tsm_09.Checked = False
		tsm_11.Checked = False
		tsm_12.Checked = False
		L_HOLE_FO()
		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()
	End Sub

	''' <summary>
	''' Same pattern as tsm_09_Click, with tsm_11 as the option that is kept.
	''' </summary>
	Private Sub tsm_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_11.Click
		If tsm_11.Checked = True Then

		Else
			tsm_11.Checked = True
			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Return
		End If
		tsm_08.Checked = False
		tsm_09.Checked = False
		tsm_10.Checked = False
		tsm_12.Checked = False
		L_HOLE_FO()
		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()
	End Sub

	''' <summary>
	''' Same pattern as tsm_09_Click, with tsm_12 as the option that is kept.
	''' </summary>
	Private Sub tsm_12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_12.Click
		If tsm_12.Checked = True Then

		Else
			tsm_12.Checked = True
			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Return
		End If
		tsm_08.Checked = False
		tsm_09.Checked = False
		tsm_10.Checked = False
		tsm_11.Checked = False
		L_HOLE_FO()
		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()
	End Sub

	''' <summary>
	''' Renames the export item each time the menu is entered so it names the checked formats. With
	''' neither format checked the previous caption stays, and L_EXCEL then falls back to Excel.
	''' </summary>
	Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
		If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
			tsm_EXCEL.Text = "Export --> Excel+PDF"
		ElseIf tsm_EXART_PDF.Checked = True Then
			tsm_EXCEL.Text = "Export --> PDF"
		ElseIf tsm_EXART_EXCEL.Checked = True Then
			tsm_EXCEL.Text = "Export --> Excel"
		End If

	End Sub

	''' <summary>
	''' Routes the toolbar button through B_EXCEL, so this trigger also ends in L_EXCEL.
	''' </summary>
	Private Sub tsb_380_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_380.Click
		B_EXCEL.PerformClick()
	End Sub

	Private Sub F11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F11.Click
		L_EXCEL()
	End Sub

	Private Sub tsm_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_EXCEL.Click
		L_EXCEL()
	End Sub

	Private Sub B_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_EXCEL.Click
		L_EXCEL()
	End Sub

	''' <summary>
	''' Failed file deletions and a failed Excel export are reported and the method goes on. A
	''' failed load, a failed PDF publish or a failed PDF viewer ends it early.
	''' </summary>
	Private Sub L_EXCEL()
		' All five columns hold strings, and their names are the headers that DRANZ shows and the
		' exporters write.
		Dim dtUGRID As New DataTable
		dtUGRID.TableName = "FOANZ"
		dtUGRID.Columns.Add("FNR", GetType(String))
		dtUGRID.Columns.Add("BEZ", GetType(String))
		dtUGRID.Columns.Add("HFO", GetType(String))
		dtUGRID.Columns.Add("NFO", GetType(String))
		dtUGRID.Columns.Add("NEG", GetType(String))

		' Without a temp directory no file path can be built, so the user is told and nothing is
		' loaded or exported.
		If TMPDIR = "" Then
			ASKText = ""
			' T0 to T5 carry message lines and B0 to B5 button captions, with empty entries left
			' unused. BI carries a one-letter code, "F" here and "?" for questions. DollarStatus
			' is reset to 0 before ASK so an older answer is not read.
			PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" + TMPDIR + "' existiert nicht!")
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
		End If

		' The user name is appended directly, so any path separator must already end TMPDIR; e.g.
		' "C:\tmp\" and "abc" give "C:\tmp\abc", then "C:\tmp\abc.xls" or "C:\tmp\abc.pdf".
		Dim TMPFILE As String = (TMPDIR + AppVar.BENUTZER)
		Dim TMPXLS As String = ""
		Dim TMPPDF As String = ""

		Cursor.Current = Cursors.WaitCursor

		' Remembers the item shown now, because the loop below overwrites H_NUMMER for each grid
		' row.
		Dim FORMNR As String = CStr(H_NUMMER.Value)

		Dim FO_NR As String = ""
		Dim FO_NR_BEZ As String = ""
		Dim FO_NR_NEU As String = ""
		Dim FO_NR_ALT As String = ""
		Dim FO_GRAD As String = ""

		Try
			' Each pass loads one item through L_ANZ and then reads only the first row of
			' dtKASFOR. If that table has no row, the access throws and control lands in the
			' Catch.
			For Each r As UltraGridRow In FOANZ.Rows
				H_NUMMER.Value = iBSStr(r.Cells("FNR").Value).Trim
				L_ANZ()

				FO_NR = iBSStr(dtKASFOR.Rows(0)("NUMMER")).Trim
				FO_NR_BEZ = iBSStr(dtKASFOR.Rows(0)("BEZ")).Trim
				FO_NR_NEU = iBSStr(dtKASFOR.Rows(0)("HFOR")).Trim
				FO_NR_ALT = iBSStr(dtKASFOR.Rows(0)("NFOR")).Trim
				FO_GRAD = iBSStr(dtKASFOR.Rows(0)("NERG")).Trim

				' Values follow the column order of dtUGRID, so NUMMER, BEZ, HFOR, NFOR and NERG
				' become FNR, BEZ, HFO, NFO and NEG.
				dtUGRID.Rows.Add(FO_NR, FO_NR_BEZ, FO_NR_NEU, FO_NR_ALT, FO_GRAD)

			Next
		Catch ex As Exception
			' A failure here aborts the whole export with no file written, and the form reloads
			' the item it showed before.
			Dim MSGTXT As String = ""
			Dim FORM As New Fehlermeldung(New StackTrace, ex, False, MSGTXT)
			H_NUMMER.Value = FORMNR
			L_ANZ()
			Cursor.Current = Cursors.Arrow
			Exit Sub
		End Try

		' Reloads the originally shown item, so the form ends up as it was before the loop.
		H_NUMMER.Value = FORMNR
		L_ANZ()

		' The exporters below read DRANZ, not FOANZ, so this binding decides what ends up in the
		' files.
		DRANZ.DataSource = dtUGRID

		' Overrides each cell's colours with black on white, so the export carries none of the
		' grid's colour appearance.
		If tsm_SW.Checked = True Then
			For Each ROW As UltraGridRow In DRANZ.Rows
				For Each ZEL As UltraGridCell In ROW.Cells
					ZEL.Appearance.ForeColor = Color.Black
					ZEL.Appearance.BackColor = Color.White
				Next
			Next
		End If

		' With no format chosen, Excel becomes the default, and it stays checked in the menu for
		' later exports.
		If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
			tsm_EXART_EXCEL.Checked = True
		End If

		' Excel runs before PDF, so when both are checked both files are produced.
		If tsm_EXART_EXCEL.Checked Then

			TMPXLS = TMPFILE + ".xls"
			Try
				' An old file is removed first. If that fails, the warning is shown but the export
				' still runs, and a failure there goes to the error dialog.
				If File.Exists(TMPXLS) Then File.Delete(TMPXLS)
			Catch ex As Exception
				ASKText = ""
				PutItemID(ASKText, "T0", "Die Datei '" + TMPXLS + "'kann nicht geöffnet werden!")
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
			' Errors from the export or from starting Excel are shown in the error dialog.
			Try

				iBS_SetStatusText("Starten von Excel aktiv...[-->" + TMPXLS + "]")
				Me.Refresh()
				UltraGridExcelExporter.Export(DRANZ, TMPXLS)
				' Excel is started only when Export returned without an exception.
				Process.Start("excel.exe", TMPXLS)
			Catch ex As Exception
				Dim MSGTXT As String = ""
				Dim FORM As New Fehlermeldung(New StackTrace, ex, False, MSGTXT)
			End Try

		End If

		If tsm_EXART_PDF.Checked Then

			TMPPDF = TMPFILE + ".pdf"
			Try
				If File.Exists(TMPPDF) Then File.Delete(TMPPDF)
			Catch ex As Exception
				ASKText = ""
				PutItemID(ASKText, "T0", "Die Datei '" + TMPPDF + "'kann nicht geöffnet werden!")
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

			' nichts_machen stays True during the PDF stage and is set back to False on the
			' publish failure, viewer failure and normal exits below.
			nichts_machen = True
			iBS_SetStatusText("Export-->PDF aktiv...[-->" + TMPPDF + "]")
			Me.Refresh()

			Dim report As New Report
			' Create a section & set its PageNumbering
			Dim section As ISection = report.AddSection()
			Dim pageNumbers As PageNumbering = section.PageNumbering
			' The page numbering fills in [Page #] and [TotalPages] on each page, followed by
			' today's date and PROJEKT_ANZ.
			pageNumbers.Template = "Formelbausteine - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ

			pageNumbers.SkipFirst = False

			' Set the vertical alignment of the page numbers
			pageNumbers.Alignment.Vertical = Alignment.Middle

			' Set the horizontal alignment of the page numbers
			pageNumbers.Alignment.Horizontal = Alignment.Left

			' Show the first page number as 1
			pageNumbers.First = 1

			' The paper is always A4, and tsm_QUER chooses landscape over portrait; both are set
			' before Export renders the grid.
			UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4
			If tsm_QUER.Checked Then
				UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
			Else
				UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
			End If
			' Renders DRANZ into the section. An exception from this call is not caught inside
			' this method.
			UltraGridDocumentExporter.Export(DRANZ, section)
			Try
				' Publish writes the file. If it fails there is nothing to open, so the method
				' resets its state and leaves.
				report.Publish(TMPPDF, FileFormat.PDF)
			Catch ex As Exception
				Dim MSGTXT As String = ""
				Dim FORM As New Fehlermeldung(New StackTrace, ex, False, MSGTXT)
				nichts_machen = False
				iBS_SetStatusText("")
				Cursor.Current = Cursors.Arrow
				Exit Sub
			End Try
			Try
				' If the viewer call throws, the Catch tries to open the same path
				' in Acrobat Reader and asks the Word question again.
				PDF_Anzeige("A", TMPPDF)
				' WORD_Aufruf decides whether the user is offered Word. The question shows Nein as
				' B0 and Ja as B1, and DollarStatus 2 is taken as the yes answer.
				If WORD_Aufruf Then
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
							If TMPPDF.ToLower.IndexOf(".pdf") >= 0 Then
								' The path is wrapped in quotes so that a path containing spaces
								' reaches Word as one argument.
								Process.Start("WINWORD.EXE", """" + TMPPDF + """")
							Else
								Process.Start("WINWORD.EXE", """" + TMPPDF + ".pdf" + """")
							End If

						Catch ex As Exception
							Dim MSGTXT As String = ""
							Dim FORM As New Fehlermeldung(New StackTrace, ex, False, MSGTXT)

						End Try
					End If
				End If
			Catch ex As Exception
				Try
					Process.Start("AcroRd32.exe", TMPPDF)
					If WORD_Aufruf Then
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

								If TMPPDF.ToLower.IndexOf(".pdf") >= 0 Then
									Process.Start("WINWORD.EXE", """" + TMPPDF + """")
								Else
									Process.Start("WINWORD.EXE", """" + TMPPDF + ".pdf" + """")
								End If

							Catch ex2 As Exception
								Dim MSGTXT As String = ""
								Dim FORM As New Fehlermeldung(New StackTrace, ex2, False, MSGTXT)

							End Try
						End If
					End If
				Catch ex2 As Exception
					ASKText = ""
					' Reached when starting Acrobat Reader also fails. The message names the
					' configured PDFVIEWER, and the method then resets its state and leaves.
					PutItemID(ASKText, "T0", "Die Datei '" + TMPPDF + "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + vbNewLine + PDFVIEWER + vbNewLine + "eingestellt!")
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
					Cursor.Current = Cursors.Arrow
					Exit Sub
				End Try
			End Try
			nichts_machen = False
		End If
		iBS_SetStatusText("")
		Me.Refresh()

		Cursor.Current = Cursors.Arrow

		' When tsm_SW is checked, L_HOLE_FO runs after the export, the same reload the option
		' handlers use.
		If tsm_SW.Checked Then L_HOLE_FO()

	End Sub

End Class
