' Exports six tables of the program database into the shared writer sw, writing one text line per
' row, and records each step as a TEXT row in dtPROTO. Every L_EXPORT_ method follows the same
' path. It shows a wait cursor and status text, then fills its DataTable through its adapter with
' either the current company's rows (CB_FNR checked) or all companies' rows, and falls back to the
' current company if that read throws. It then walks every row and column, building liste with
' PutItemID, and writes it. The methods share the form fields liste, spalte, satz, drPROTO, sw and
' UPB, so one export must finish before another starts, and sw must be writable before any of them
' runs.
Imports System.Data.Odbc
Imports VS
Imports GL

Partial Friend Class KABIE790
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

#Region "Export KASSDA"
	''' <summary>
	''' Exports KASSDA rows ordered by NUMMER, or by FIRMA then NUMMER when all companies are read.
	''' When no rows come back, nothing is written to sw and the protocol gets a note instead of a
	''' count.
	''' </summary>
	Private Sub L_EXPORT_KASSDA()

		' The wait cursor, status text and Refresh make the form show its busy state before the
		' blocking query starts; all three are reset at the end of the method.
		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		iBS_SetStatusText("Datenbankabfrage Stammdatenarten aktiv...")
		Refresh()

		' One command object serves both the first query and, on failure, the retry; Finally
		' disposes it whichever path ran.
		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Try
			' Checked limits the export to AppVar.FIRMA. Unchecked reads every company, so the
			' ORDER BY puts FIRMA first to keep each company's rows together.
			If CB_FNR.Checked = True Then
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? ORDER BY NUMMER"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASSDA.SelectCommand = cmd
				' Assigning a fresh DataTable before Fill keeps rows from an earlier run of this
				' export out of the result, since Fill appends to a table that already holds rows.
				dtKASSDA = New DataTable
				dtKASSDA.Clear()
				daKASSDA.Fill(dtKASSDA)
			Else
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASSDA ORDER BY FIRMA, NUMMER"
				cmd.CommandType = CommandType.Text
				daKASSDA.SelectCommand = cmd
				dtKASSDA = New DataTable
				dtKASSDA.Clear()
				daKASSDA.Fill(dtKASSDA)
			End If
		Catch ex As Exception
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammdatenarten [KASSDA]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
			dtPROTO.Rows.Add(drPROTO)
			' Clear matters because the filtered branch may already have added FIRMA before
			' failing; without it the command would carry two parameters for its single
			' placeholder.
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? ORDER BY NUMMER"
			cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
			cmd.CommandType = CommandType.Text
			daKASSDA.SelectCommand = cmd
			dtKASSDA = New DataTable
			dtKASSDA.Clear()
			daKASSDA.Fill(dtKASSDA)
		Finally
			cmd.Dispose()
		End Try

		' With zero rows only the note is logged and the progress bar is never started, but the
		' cleanup after this If still runs.
		If dtKASSDA.Rows.Count = 0 Then
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammdatenarten [KASSDA]: Keine Datensätze vorhanden."
			dtPROTO.Rows.Add(drPROTO)
		Else
			iBS_SetStatusText("Export Stammdatenarten aktiv...")
			Refresh()
			' The bar is sized to the row count, and PerformStep advances it once per row, so it
			' is full when the last row is written.
			L_PB_ANZ("EIN", dtKASSDA.Rows.Count)
			For datensatzanz As Integer = 0 To dtKASSDA.Rows.Count - 1
				' liste is a shared field; resetting it for each row keeps the previous row's
				' items out of this line.
				liste = ""
				UPB.PerformStep()
				For Each spaltenname As DataColumn In dtKASSDA.Columns
					' A column that throws is skipped silently; the loop goes on with the
					' remaining columns, and the row's line is still written.
					Try
						spalte = spaltenname.ToString
						' FIRMA is written under the key IBS_KASSDA:FIRMA instead of its column
						' name and is only trimmed, with no line-break replacement; every other
						' column uses its own name as the key.
						If spalte = "FIRMA" Then
							PutItemID(liste, "IBS_KASSDA:FIRMA", iBSStr(dtKASSDA.Rows(datensatzanz).Item(spaltenname)).Trim)
						Else
							' Trim runs before the replace. CR LF becomes "|" so a multi-line
							' value stays on the record's single line, e.g. "A" CR LF "B" is
							' written as "A|B". A lone CR or LF becomes "|" too.
							satz = iBSStr(dtKASSDA.Rows(datensatzanz).Item(spaltenname)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
							PutItemID(liste, spalte, satz)
						End If
					Catch ex As Exception
					End Try
				Next
				' Each row produces exactly one WriteLine call, so the output holds one line per
				' exported row.
				sw.WriteLine(liste)
			Next
			' The logged count is the number of rows read, which equals the number of lines
			' written.
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammdatenarten mit '" & CStr(dtKASSDA.Rows.Count) & "' Datensätzen."
			dtPROTO.Rows.Add(drPROTO)
		End If

		' This cleanup runs whether or not rows were found; L_PB_ANZ is called with "AUS" and 0
		' even when the bar was never started.
		iBS_SetStatusText("")
		Refresh()
		Windows.Forms.Cursor.Current = Cursors.Arrow
		L_PB_ANZ("AUS", 0)

	End Sub
#End Region

#Region "Export KASPST"
	''' <summary>
	''' Same flow as L_EXPORT_KASSDA, applied to KASPST and ordered by STATUS, with FIRMA first when
	''' all companies are read.
	''' </summary>
	Private Sub L_EXPORT_KASPST()

		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		iBS_SetStatusText("Datenbankabfrage Projektstati aktiv...")
		Refresh()

		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Try
			If CB_FNR.Checked = True Then
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASPST.SelectCommand = cmd
				dtKASPST = New DataTable
				dtKASPST.Clear()
				daKASPST.Fill(dtKASPST)
			Else
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASPST ORDER BY FIRMA, STATUS"
				cmd.CommandType = CommandType.Text
				daKASPST.SelectCommand = cmd
				dtKASPST = New DataTable
				dtKASPST.Clear()
				daKASPST.Fill(dtKASPST)
			End If
		Catch ex As Exception
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Projektstati [KASPST]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
			dtPROTO.Rows.Add(drPROTO)
			' As in the KASSDA export, clearing drops any FIRMA parameter left over from a failed
			' filtered attempt before it is added again.
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"
			cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
			cmd.CommandType = CommandType.Text
			daKASPST.SelectCommand = cmd
			dtKASPST = New DataTable
			dtKASPST.Clear()
			daKASPST.Fill(dtKASPST)
		Finally
			cmd.Dispose()
		End Try

		If dtKASPST.Rows.Count = 0 Then
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Projektstati [KASPST]: Keine Datensätze vorhanden."
			dtPROTO.Rows.Add(drPROTO)
		Else
			iBS_SetStatusText("Export Projektstati aktiv...")
			Refresh()
			L_PB_ANZ("EIN", dtKASPST.Rows.Count)
			For datensatzanz As Integer = 0 To dtKASPST.Rows.Count - 1
				liste = ""
				UPB.PerformStep()
				For Each spaltenname As DataColumn In dtKASPST.Columns
					Try
						spalte = spaltenname.ToString
						If spalte = "FIRMA" Then
							PutItemID(liste, "IBS_KASPST:FIRMA", iBSStr(dtKASPST.Rows(datensatzanz).Item(spaltenname)).Trim)
						Else
							' Because Trim runs first, line breaks at the start or end disappear
							' instead of becoming "|": CR LF "X" CR LF yields "X". CR LF is
							' replaced before lone CR and LF, so one break gives one "|" and not
							' "||".
							satz = iBSStr(dtKASPST.Rows(datensatzanz).Item(spaltenname)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
							PutItemID(liste, spalte, satz)
						End If
					Catch ex As Exception
					End Try
				Next
				sw.WriteLine(liste)
			Next
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Projektstati mit '" & CStr(dtKASPST.Rows.Count) & "' Datensätzen."
			dtPROTO.Rows.Add(drPROTO)
		End If

		iBS_SetStatusText("")
		Refresh()
		Windows.Forms.Cursor.Current = Cursors.Arrow
		L_PB_ANZ("AUS", 0)

	End Sub
#End Region

#Region "Export KASKAT"
	''' <summary>
	''' Same flow for KASKAT, ordered by NUMMER, or by FIRMA then NUMMER when all companies are
	''' read.
	''' </summary>
	Private Sub L_EXPORT_KASKAT()

		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		iBS_SetStatusText("Datenbankabfrage Kataloge aktiv...")
		Refresh()

		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Try
			If CB_FNR.Checked = True Then
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? ORDER BY NUMMER"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASKAT.SelectCommand = cmd
				dtKASKAT = New DataTable
				dtKASKAT.Clear()
				daKASKAT.Fill(dtKASKAT)
			Else
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASKAT ORDER BY FIRMA, NUMMER"
				cmd.CommandType = CommandType.Text
				daKASKAT.SelectCommand = cmd
				dtKASKAT = New DataTable
				dtKASKAT.Clear()
				daKASKAT.Fill(dtKASKAT)
			End If
		Catch ex As Exception
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Kataloge [KASKAT]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
			dtPROTO.Rows.Add(drPROTO)
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? ORDER BY NUMMER"
			cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
			cmd.CommandType = CommandType.Text
			daKASKAT.SelectCommand = cmd
			dtKASKAT = New DataTable
			dtKASKAT.Clear()
			daKASKAT.Fill(dtKASKAT)
		Finally
			cmd.Dispose()
		End Try

		' An empty KASKAT logs only the note and writes nothing to sw; any later export still runs
		' normally.
		If dtKASKAT.Rows.Count = 0 Then
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Kataloge [KASKAT]: Keine Datensätze vorhanden."
			dtPROTO.Rows.Add(drPROTO)
		Else
			iBS_SetStatusText("Export Kataloge aktiv...")
			Refresh()
			L_PB_ANZ("EIN", dtKASKAT.Rows.Count)
			For datensatzanz As Integer = 0 To dtKASKAT.Rows.Count - 1
				liste = ""
				UPB.PerformStep()
				For Each spaltenname As DataColumn In dtKASKAT.Columns
					Try
						spalte = spaltenname.ToString
						If spalte = "FIRMA" Then
							PutItemID(liste, "IBS_KASKAT:FIRMA", iBSStr(dtKASKAT.Rows(datensatzanz).Item(spaltenname)).Trim)
						Else
							' The last two Replace calls catch breaks that are not CR LF pairs,
							' e.g. "A" CR "B" LF "C" becomes "A|B|C".
							satz = iBSStr(dtKASKAT.Rows(datensatzanz).Item(spaltenname)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
							PutItemID(liste, spalte, satz)
						End If
					Catch ex As Exception
					End Try
				Next
				sw.WriteLine(liste)
			Next
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Kataloge mit '" & CStr(dtKASKAT.Rows.Count) & "' Datensätzen."
			dtPROTO.Rows.Add(drPROTO)
		End If

		iBS_SetStatusText("")
		Refresh()
		Windows.Forms.Cursor.Current = Cursors.Arrow
		L_PB_ANZ("AUS", 0)

	End Sub
#End Region

#Region "Export KASBKR"
	''' <summary>
	''' Exports KASBKR ordered by JAHR then BKR within a company, with FIRMA leading the sort when
	''' all companies are read.
	''' </summary>
	Private Sub L_EXPORT_KASBKR()

		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		iBS_SetStatusText("Datenbankabfrage Belegkreise aktiv...")
		Refresh()

		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Try
			If CB_FNR.Checked = True Then
				cmd.Connection = cnnPGMKAIBS
				' Here the filtered sort uses two keys, JAHR and BKR, rather than the single key
				' used by the other tables.
				cmd.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR, BKR"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASBKR.SelectCommand = cmd
				dtKASBKR = New DataTable
				dtKASBKR.Clear()
				daKASBKR.Fill(dtKASBKR)
			Else
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASBKR ORDER BY FIRMA, JAHR, BKR"
				cmd.CommandType = CommandType.Text
				daKASBKR.SelectCommand = cmd
				dtKASBKR = New DataTable
				dtKASBKR.Clear()
				daKASBKR.Fill(dtKASBKR)
			End If
		Catch ex As Exception
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Belegkreise [KASBKR]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
			dtPROTO.Rows.Add(drPROTO)
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR, BKR"
			cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
			cmd.CommandType = CommandType.Text
			daKASBKR.SelectCommand = cmd
			dtKASBKR = New DataTable
			dtKASBKR.Clear()
			daKASBKR.Fill(dtKASBKR)
		Finally
			cmd.Dispose()
		End Try

		If dtKASBKR.Rows.Count = 0 Then
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Belegkreise [KASBKR]: Keine Datensätze vorhanden."
			dtPROTO.Rows.Add(drPROTO)
		Else
			iBS_SetStatusText("Export Belegkreise aktiv...")
			Refresh()
			L_PB_ANZ("EIN", dtKASBKR.Rows.Count)
			For datensatzanz As Integer = 0 To dtKASBKR.Rows.Count - 1
				liste = ""
				UPB.PerformStep()
				For Each spaltenname As DataColumn In dtKASBKR.Columns
					Try
						spalte = spaltenname.ToString
						If spalte = "FIRMA" Then
							PutItemID(liste, "IBS_KASBKR:FIRMA", iBSStr(dtKASBKR.Rows(datensatzanz).Item(spaltenname)).Trim)
						Else
							satz = iBSStr(dtKASBKR.Rows(datensatzanz).Item(spaltenname)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
							PutItemID(liste, spalte, satz)
						End If
					Catch ex As Exception
					End Try
				Next
				' The KASBKR line is written only after every column has been offered to
				' PutItemID, so a line never holds a partial row except for columns that threw.
				sw.WriteLine(liste)
			Next
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Belegkreise mit '" & CStr(dtKASBKR.Rows.Count) & "' Datensätzen."
			dtPROTO.Rows.Add(drPROTO)
		End If

		iBS_SetStatusText("")
		Refresh()
		Windows.Forms.Cursor.Current = Cursors.Arrow
		L_PB_ANZ("AUS", 0)

	End Sub
#End Region

#Region "Export KASTL"
	''' <summary>
	''' Exports KASTL and then always calls L_EXPORT_KASEKT, so the KASEKT lines follow the KASTL
	''' lines in the same output. Unlike the other filtered queries, this one keeps FIRMA in its
	''' ORDER BY, which changes nothing because only one company is read.
	''' </summary>
	Private Sub L_EXPORT_KASTL()

		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		iBS_SetStatusText("Datenbankabfrage Stammteilleistungen [KASTL] aktiv...")
		Refresh()

		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Try
			If CB_FNR.Checked = True Then
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? ORDER BY FIRMA, KATALOG, NUMMER"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASTL.SelectCommand = cmd
				dtKASTL = New DataTable
				dtKASTL.Clear()
				daKASTL.Fill(dtKASTL)
			Else
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASTL ORDER BY FIRMA, KATALOG, NUMMER"
				cmd.CommandType = CommandType.Text
				daKASTL.SelectCommand = cmd
				dtKASTL = New DataTable
				dtKASTL.Clear()
				daKASTL.Fill(dtKASTL)
			End If
		Catch ex As Exception
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stamm-TL [KASTL]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
			dtPROTO.Rows.Add(drPROTO)
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? ORDER BY FIRMA, KATALOG, NUMMER"
			cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
			cmd.CommandType = CommandType.Text
			daKASTL.SelectCommand = cmd
			dtKASTL = New DataTable
			dtKASTL.Clear()
			daKASTL.Fill(dtKASTL)
		Finally
			cmd.Dispose()
		End Try

		If dtKASTL.Rows.Count = 0 Then
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammteilleistungen [KASTL]: Keine Datensätze vorhanden."
			dtPROTO.Rows.Add(drPROTO)
		Else
			iBS_SetStatusText("Export Stammteilleistungen [KASTL] aktiv...")
			Refresh()
			L_PB_ANZ("EIN", dtKASTL.Rows.Count)
			For datensatzanz As Integer = 0 To dtKASTL.Rows.Count - 1
				liste = ""
				UPB.PerformStep()
				For Each spaltenname As DataColumn In dtKASTL.Columns
					Try
						spalte = spaltenname.ToString
						If spalte = "FIRMA" Then
							' The company key follows the same IBS_<table>:FIRMA pattern, here
							' IBS_KASTL:FIRMA.
							PutItemID(liste, "IBS_KASTL:FIRMA", iBSStr(dtKASTL.Rows(datensatzanz).Item(spaltenname)).Trim)
						Else
							satz = iBSStr(dtKASTL.Rows(datensatzanz).Item(spaltenname)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
							PutItemID(liste, spalte, satz)
						End If
					Catch ex As Exception
					End Try
				Next
				sw.WriteLine(liste)
			Next
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammteilleistungen [KASTL] mit '" & CStr(dtKASTL.Rows.Count) & "' Datensätzen."
			dtPROTO.Rows.Add(drPROTO)
		End If

		iBS_SetStatusText("")
		Refresh()
		Windows.Forms.Cursor.Current = Cursors.Arrow
		L_PB_ANZ("AUS", 0)

		' The call comes after the KASTL cleanup, so each table shows its own status text, cursor
		' and progress bar in turn; within this file KASEKT is exported only from here.
		L_EXPORT_KASEKT()

	End Sub
#End Region

#Region "Export KASEKT"
	''' <summary>
	''' Exports KASEKT sorted by FIRMA, KATALOG, NUMMER and then EKT. These are KASTL's sort keys
	''' plus EKT, so its lines come in the same key order as the KASTL lines written just before.
	''' </summary>
	Private Sub L_EXPORT_KASEKT()

		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		iBS_SetStatusText("Datenbankabfrage Stammteilleistungen [KASEKT] aktiv...")
		Refresh()

		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Try
			If CB_FNR.Checked = True Then
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? ORDER BY FIRMA, KATALOG, NUMMER, EKT"
				cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
				cmd.CommandType = CommandType.Text
				daKASEKT.SelectCommand = cmd
				dtKASEKT = New DataTable
				dtKASEKT.Clear()
				daKASEKT.Fill(dtKASEKT)
			Else
				cmd.Connection = cnnPGMKAIBS
				cmd.CommandText = "SELECT * FROM KASEKT ORDER BY FIRMA, KATALOG, NUMMER, EKT"
				cmd.CommandType = CommandType.Text
				daKASEKT.SelectCommand = cmd
				dtKASEKT = New DataTable
				dtKASEKT.Clear()
				daKASEKT.Fill(dtKASEKT)
			End If
		Catch ex As Exception
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stamm-TL [KASEKT]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
			dtPROTO.Rows.Add(drPROTO)
			' The retry reuses the single command object, which is why its parameters are cleared
			' before FIRMA is bound again.
			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? ORDER BY FIRMA, KATALOG, NUMMER, EKT"
			cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
			cmd.CommandType = CommandType.Text
			daKASEKT.SelectCommand = cmd
			dtKASEKT = New DataTable
			dtKASEKT.Clear()
			daKASEKT.Fill(dtKASEKT)
		Finally
			cmd.Dispose()
		End Try

		If dtKASEKT.Rows.Count = 0 Then
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammteilleistungen [KASEKT]: Keine Datensätze vorhanden."
			dtPROTO.Rows.Add(drPROTO)
		Else
			iBS_SetStatusText("Export Stammteilleistungen [KASEKT] aktiv...")
			Refresh()
			L_PB_ANZ("EIN", dtKASEKT.Rows.Count)
			For datensatzanz As Integer = 0 To dtKASEKT.Rows.Count - 1
				liste = ""
				UPB.PerformStep()
				For Each spaltenname As DataColumn In dtKASEKT.Columns
					Try
						spalte = spaltenname.ToString
						If spalte = "FIRMA" Then
							' The KASEKT company value is stored under IBS_KASEKT:FIRMA, trimmed
							' but with its line breaks left as they are.
							PutItemID(liste, "IBS_KASEKT:FIRMA", iBSStr(dtKASEKT.Rows(datensatzanz).Item(spaltenname)).Trim)
						Else
							satz = iBSStr(dtKASEKT.Rows(datensatzanz).Item(spaltenname)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
							PutItemID(liste, spalte, satz)
						End If
					Catch ex As Exception
					End Try
				Next
				sw.WriteLine(liste)
			Next
			drPROTO = dtPROTO.NewRow
			drPROTO.Item("TEXT") = "Export Stammteilleistungen [KASEKT] mit '" & CStr(dtKASEKT.Rows.Count) & "' Datensätzen."
			dtPROTO.Rows.Add(drPROTO)
		End If

		iBS_SetStatusText("")
		Refresh()
		Windows.Forms.Cursor.Current = Cursors.Arrow
		' Closing the bar here finishes the KASEKT export; control then returns to L_EXPORT_KASTL,
		' which has already completed its own cleanup.
		L_PB_ANZ("AUS", 0)

	End Sub
#End Region

End Class
