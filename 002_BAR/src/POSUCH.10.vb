' Works the settings of the POSUCH form: L_HOLE_VG reads the per-program, per-user settings string
' from KAVOR and applies it to the window, the menu checks, the splitter and the filter dropdown,
' and L_SETZE_VG writes the current state back into the same row. The settings live as key/value
' items in the DRVOR column, read with GetItemID and written with PutItemID. The two methods must
' use the same keys, and L_SETZE_VG relies on the row that L_HOLE_VG creates. The key overrides
' close the form on Enter in the OZANZ grid, leaving the chosen OZ__ value in POSUCH_OZ.
Imports System.Math
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports Infragistics.Win.Misc
Imports combit.ListLabel27
Imports GL

Partial Public Class POSUCH
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Loads or creates the settings row and applies it in a fixed order: window size and position
	''' first, then the menu checks, the row height and font, the splitter, and finally the filter
	''' list, which is filled before L_HOLE_KA is called.
	''' </summary>
	Private Sub L_HOLE_VG()

		' The title needs at least one row in dtKABPRO, because the OZ_MASKE value is read from
		' row 0.
		Me.Text = Me_Text & "[" & PROJEKT_ANZ & "][" & iBSStr(dtKABPRO.Rows(0)("OZ_MASKE")).Trim & "]"
		Me.iBS_SetStatusTextWidth(9999)
		Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
		Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
		' When the form is taller than the screen, it is shrunk to 50 pixels less than SCREEN_VER,
		' and Panel1 loses its bottom anchor so that it keeps its size.
		If SCREEN_VER < Height Then
			Me.Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
			Height = SCREEN_VER - 50
		End If
		' The OZANZ grid is bound to firm, program, user and the STANDARD layout before any data
		' is loaded.
		OZANZ.iBSFirma = FIRMA
		OZANZ.iBSProgramm = Name
		OZANZ.iBSBenutzer = BENUTZER
		OZANZ.iBSLayoutName = "STANDARD"
		OZANZ.iBSConnectionString = cnnStrgDBIBS
		OZANZ.iBSLayoutVerwalten = LayoutVerwalten

		Dim cmdDB As New Odbc.OdbcCommand

		Try
			cmdDB.Parameters.Clear()
			cmdDB.Connection = cnnPGMKAIBS
			cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
			cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
			cmdDB.CommandType = CommandType.Text


			daKAVOR.SelectCommand = cmdDB
			dtKAVOR.Clear()

			dtKAVOR = New DataTable
			daKAVOR.Fill(dtKAVOR)
			Dim daCB1 As New Odbc.OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = daCB1.GetInsertCommand(True)
			daKAVOR.UpdateCommand = daCB1.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = daCB1.GetDeleteCommand(True)
			Dim vorgabe As String = ""
			' The row count from this Fill decides between the two paths: 0 means this program and
			' user have no settings yet, so a row of defaults is built and saved at once.
			If daKAVOR.Fill(dtKAVOR) = 0 Then
				Dim dr As DataRow
				dr = dtKAVOR.NewRow
				PutItemID(vorgabe, "tsm_TT", "T")
				PutItemID(vorgabe, "GRAD", "8")
				PutItemID(vorgabe, "PDF_QUER", "F")
				PutItemID(vorgabe, "SCHWARZ_WEISS", "F")
				PutItemID(vorgabe, "OZANZ_ZH", "25")
				PutItemID(vorgabe, "EXART_EXCEL", "T")
				PutItemID(vorgabe, "EXART_PDF", "F")
				PutItemID(vorgabe, "SUNA_TYP", "01")
				PutItemID(vorgabe, "SPLITTER_VER", "775")
				PutItemID(vorgabe, "X_POS", "0")
				PutItemID(vorgabe, "Y_POS", "0")
				PutItemID(vorgabe, "ME_X", "1100")
				PutItemID(vorgabe, "ME_Y", "600")
				PutItemID(vorgabe, "MERKER_MAX", "F")
				' PROGRAMM and BENUTZER must match the query keys so that the next load and
				' L_SETZE_VG find this row.
				dr("DRVOR") = vorgabe
				dr("PROGRAMM") = Name
				dr("BENUTZER") = BENUTZER
				dtKAVOR.Rows.Add(dr)
				daKAVOR.Update(dtKAVOR)
			Else
				vorgabe = dtKAVOR.Rows(0).Item("DRVOR")
			End If
			If iBSStr(GetItemID(vorgabe, "MERKER_MAX")) = "T" Then
				Me.WindowState = FormWindowState.Maximized
			Else
				' These values are kept when reading fails. Widths or heights under 200 are also
				' replaced, so a stored ME_X of 150 gives a width of 1100.
				Dim x_ As Integer = 1100
				Dim y_ As Integer = 600
				Try
					x_ = iBSInt(GetItemID(vorgabe, "ME_X"))
					y_ = iBSInt(GetItemID(vorgabe, "ME_Y"))
					If x_ < 200 Then x_ = 1100
					If y_ < 200 Then y_ = 600
				Catch ex As Exception
					x_ = 1100
					y_ = 600
				End Try
				x_pos = iBSInt(GetItemID(vorgabe, "X_POS"))
				y_pos = iBSInt(GetItemID(vorgabe, "Y_POS"))
				' A stored X_POS of 0, which the default row contains, centers the form. Any other
				' value places it at X_POS/Y_POS with size x_ by y_.
				If x_pos = 0 Then
					Me.StartPosition = FormStartPosition.CenterScreen
				Else
					Me.SetDesktopBounds(x_pos, y_pos, x_, y_)
				End If
			End If
			Dim screens() = Screen.AllScreens
			Dim ok As Boolean = False
			Dim w As String = ""
			Dim cc As Integer
			Dim ch As Integer
			' The position counts as on-screen when it is not beyond the right and bottom edge of
			' at least one screen, so screens placed beside the primary one are included.
			For Each scr As Screen In screens
				w = w & scr.DeviceName
				cc = CType(scr.Bounds.Right, Integer)
				ch = CType(scr.Bounds.Bottom, Integer)
				If x_pos <= cc AndAlso y_pos <= ch Then
					ok = True
					Exit For
				End If
			Next
			If ok = False Then
				' StartMerker is False only while tsm_NORM is clicked here, and it is True again
				' afterwards.
				StartMerker = False
				tsm_NORM.PerformClick()
				StartMerker = True
			End If
			' For each flag, a missing key leaves the default and only "T" checks the item. All
			' flags except tsm_TT and EXART_EXCEL default to unchecked.
			If iBSStr(GetItemID(vorgabe, "tsm_SCHRIST")) = "" Then
				tsm_SCHRIST.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_SCHRIST")) = "T" Then
					tsm_SCHRIST.Checked = True
					L_SCHRIST()
				Else
					tsm_SCHRIST.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_MAKRO")) = "" Then
				tsm_MAKRO.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_MAKRO")) = "T" Then
					tsm_MAKRO.Checked = True
				Else
					tsm_MAKRO.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_DRUZ")) = "" Then
				tsm_DRUZ.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_DRUZ")) = "T" Then
					tsm_DRUZ.Checked = True
				Else
					tsm_DRUZ.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_TT")) = "" Then
				tsm_TT.Checked = True
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_TT")) = "T" Then
					tsm_TT.Checked = True
				Else
					tsm_TT.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "PDF_QUER")) = "" Then
				tsm_QUER.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "PDF_QUER")) = "T" Then
					tsm_QUER.Checked = True
				Else
					tsm_QUER.Checked = False
				End If
			End If
			' Only 9, 10, 11 or 12 select their own size. Any other value, including a missing
			' key, checks tsm_08.
			If iBSStr(GetItemID(vorgabe, "GRAD")) = "9" Then
				tsm_09.Checked = True
			ElseIf iBSStr(GetItemID(vorgabe, "GRAD")) = "10" Then
				tsm_10.Checked = True
			ElseIf iBSStr(GetItemID(vorgabe, "GRAD")) = "11" Then
				tsm_11.Checked = True
			ElseIf iBSStr(GetItemID(vorgabe, "GRAD")) = "12" Then
				tsm_12.Checked = True
			Else
				tsm_08.Checked = True
			End If
			' A missing or zero OZANZ_ZH becomes 50. The default row stores 25, so a new user gets
			' 25. L_OZANZ_FONT runs after the value is set.
			ozanz_zh = iBSInt(GetItemID(vorgabe, "OZANZ_ZH"))
			If ozanz_zh = 0 Then
				ozanz_zh = 50
			End If
			L_OZANZ_FONT()
			SUNA_TYP = iBSStr(GetItemID(vorgabe, "SUNA_TYP"))
			If iBSStr(GetItemID(vorgabe, "SCHWARZ_WEISS")) = "" Then
				tsm_SW.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "SCHWARZ_WEISS")) = "T" Then
					tsm_SW.Checked = True
				Else
					tsm_SW.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "EXART_EXCEL")) = "" Then
				tsm_EXART_EXCEL.Checked = True
			Else
				If iBSStr(GetItemID(vorgabe, "EXART_EXCEL")) = "T" Then
					tsm_EXART_EXCEL.Checked = True
				Else
					tsm_EXART_EXCEL.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "EXART_PDF")) = "" Then
				tsm_EXART_PDF.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "EXART_PDF")) = "T" Then
					tsm_EXART_PDF.Checked = True
				Else
					tsm_EXART_PDF.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_LT")) = "" Then
				tsm_LT.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_LT")) = "T" Then
					tsm_LT.Checked = True
				Else
					tsm_LT.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_MARK")) = "" Then
				tsm_MARK.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_MARK")) = "T" Then
					tsm_MARK.Checked = True
				Else
					tsm_MARK.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_KASU")) = "" Then
				tsm_KASU.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_KASU")) = "T" Then
					tsm_KASU.Checked = True
				Else
					tsm_KASU.Checked = False
				End If
			End If
			' The stored key is tsm_KAVD, but the menu item is tsm_KA225B. L_SETZE_VG uses the
			' same pairing, as it does for tsm_KAVD_FM and tsm_KA225B_FM.
			If iBSStr(GetItemID(vorgabe, "tsm_KAVD")) = "" Then
				tsm_KA225B.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_KAVD")) = "T" Then
					tsm_KA225B.Checked = True
				Else
					tsm_KA225B.Checked = False
				End If
			End If
			If iBSStr(GetItemID(vorgabe, "tsm_KAVD_FM")) = "" Then
				tsm_KA225B_FM.Checked = False
			Else
				If iBSStr(GetItemID(vorgabe, "tsm_KAVD_FM")) = "T" Then
					tsm_KA225B_FM.Checked = True
				Else
					tsm_KA225B_FM.Checked = False
				End If
			End If
			L_CHECK_F8()
			Dim sv As Integer = 0
			Try
				' A stored 0 gives 630. If setting the distance throws, 775 is used and the method
				' ends here, so the filter list, L_HOLE_KA and the colors below are skipped. The
				' Finally block still disposes the command.
				sv = iBSInt(GetItemID(vorgabe, "SPLITTER_VER"))
				If sv = 0 Then sv = 630
				SPLITTER_VER.SplitterDistance = sv
			Catch ex As Exception
				SPLITTER_VER.SplitterDistance = 775
				Exit Sub
			End Try
			LANG.Width = SPLITTER_VER.SplitterDistance
			' Columns are cleared and rebuilt so that repeated calls do not add KEY and TYP twice.
			' KEY is the value stored as SUNA_TYP, and TYP is the text shown.
			dtSUNA.Clear()
			dtSUNA.Columns.Clear()
			dtSUNA.Columns.Add("KEY", GetType(String))
			dtSUNA.Columns.Add("TYP", GetType(String))
			dtSUNA.Rows.Add("00", "Alle Positionen anzeigen")
			dtSUNA.Rows.Add("20", "Nur Stufen [Lose, Titel...] anzeigen")
			dtSUNA.Rows.Add("04", "Nur Positionen ohne Preise anzeigen")
			dtSUNA.Rows.Add("05", "Nur Positionen mit kalkulierten Preisen anzeigen")
			dtSUNA.Rows.Add("06", "Nur Positionen mit Festpreisen anzeigen")
			dtSUNA.Rows.Add("02", "Nur Positionen mit kalkulierten EP's ungleich Festpreisen (=Ziel-EP) anzeigen")
			dtSUNA.Rows.Add("07", "Nur Wiedervorlagepositionen anzeigen")
			dtSUNA.Rows.Add("10", "Nur Positionen mit negativen Preisen anzeigen")
			dtSUNA.Rows.Add("11", "Nur Positionen mit abweichenden VA Mengen")
			dtSUNA.Rows.Add("PV", "Positionen mit Projektvariablen anzeigen")
			dtSUNA.Rows.Add("12", "Nur Positionen mit EP (kalkuliert) ungleich EP (Faktura) anzeigen")
			dtSUNA.Rows.Add("13", "Nur Positionen mit EP (Ziel) ungleich EP (Faktura) anzeigen")
			L_HOLE_KA()
			DD_SUNA.DataSource = dtSUNA
			DD_SUNA.DisplayMember = "TYP"
			DD_SUNA.ValueMember = "KEY"
			DD_SUNA.Value = SUNA_TYP
			DD_SUNA.Appearance.ForeColor = FARBE_AKT_V
			DD_SUNA.Appearance.BackColor = FARBE_AKT_H
			DD_SUNA.Value = "00"

			SUEIN.Appearance.ForeColor = FARBE_AKT_V
			SUEIN.Appearance.BackColor = FARBE_AKT_H
			LANG.Appearance.ForeColor = Color.Black
			LANG.Appearance.BackColor = Color.White

			F7.ForeColor = F7_FARBE_V
			F7.BackColor = F7_FARBE_H
			F8.ForeColor = F8_FARBE_V
			F8.BackColor = F8_FARBE_H
			F12.ForeColor = F12_FARBE_V
			F12.BackColor = F12_FARBE_H
		Catch ex As Exception
			' Any error while loading is passed with the stack trace to Fehlermeldung. No settings
			' after the failing step are applied.
			Dim f As New Fehlermeldung(New StackTrace, ex, False, "")
		Finally
			If Not cmdDB Is Nothing Then
				cmdDB.Dispose()
				cmdDB = Nothing
			End If
		End Try
	End Sub

	''' <summary>
	''' Moves the window 10 pixels right and down 21 times, because i runs from 0 until it exceeds
	''' 20. With a 50 ms sleep on the UI thread each time, it ends 210 pixels away after about a
	''' second.
	''' </summary>
	Private Sub Button2_Click(sender As Object, e As EventArgs)
		Dim i As Integer
		i = 0
		Do
			Me.SetDesktopBounds(Me.Location.X + 10, Me.Location.Y + 10, Me.Width, Me.Height)
			System.Threading.Thread.Sleep(50)
			i = i + 1
		Loop Until i > 20
	End Sub

	''' <summary>
	''' Saves the current window and menu state into the row loaded by L_HOLE_VG. If that row is
	''' missing, Rows(0) throws and the error dialog below is shown.
	''' </summary>
	Private Sub L_SETZE_VG()
		Dim CMD As New Odbc.OdbcCommand
		CMD.Parameters.Clear()
		Try
			CMD.Connection = cnnPGMKAIBS
			CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
			CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
			CMD.CommandType = CommandType.Text

			daKAVOR.SelectCommand = CMD
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)

			Dim daCB1 As New Odbc.OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = daCB1.GetInsertCommand(True)
			daKAVOR.UpdateCommand = daCB1.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = daCB1.GetDeleteCommand(True)

			Dim vorgabe As String = ""
			vorgabe = dtKAVOR.Rows(0).Item("DRVOR")

			Dim dr As DataRow = dtKAVOR.Rows(0)
			' The maximized flag is saved in every case. The position and size below are also
			' taken while maximized, so the maximized bounds are stored.
			If Me.WindowState = FormWindowState.Maximized Then
				PutItemID(vorgabe, "MERKER_MAX", "T")
			Else
				PutItemID(vorgabe, "MERKER_MAX", "F")
			End If
			' A saved X of 0 makes the next opening centered. A minimized window keeps the saved
			' position and size.
			If Me.WindowState <> FormWindowState.Minimized Then
				PutItemID(vorgabe, "X_POS", Me.Location.X)
				PutItemID(vorgabe, "Y_POS", Me.Location.Y)
				PutItemID(vorgabe, "ME_X", Me.Width)
				PutItemID(vorgabe, "ME_Y", Me.Height)
			End If
			PutItemID(vorgabe, "SUNA_TYP", DD_SUNA.Value)
			If tsm_SCHRIST.Checked Then
				PutItemID(vorgabe, "tsm_SCHRIST", "T")
			Else
				PutItemID(vorgabe, "tsm_SCHRIST", "F")
			End If
			If tsm_MAKRO.Checked Then
				PutItemID(vorgabe, "tsm_MAKRO", "T")
			Else
				PutItemID(vorgabe, "tsm_MAKRO", "F")
			End If
			If tsm_DRUZ.Checked Then
				PutItemID(vorgabe, "tsm_DRUZ", "T")
			Else
				PutItemID(vorgabe, "tsm_DRUZ", "F")
			End If
			If tsm_TT.Checked Then
				PutItemID(vorgabe, "tsm_TT", "T")
			Else
				PutItemID(vorgabe, "tsm_TT", "F")
			End If
			If tsm_QUER.Checked Then
				PutItemID(vorgabe, "PDF_QUER", "T")
			Else
				PutItemID(vorgabe, "PDF_QUER", "F")
			End If
			If tsm_09.Checked Then
				PutItemID(vorgabe, "GRAD", "9")
			ElseIf tsm_10.Checked Then
				PutItemID(vorgabe, "GRAD", "10")
			ElseIf tsm_11.Checked Then
				PutItemID(vorgabe, "GRAD", "11")
			ElseIf tsm_12.Checked Then
				PutItemID(vorgabe, "GRAD", "12")
			Else
				PutItemID(vorgabe, "GRAD", "8")
			End If

			Try
				' Takes the height of the active grid row. With no active row the exception is
				' swallowed, and the stored OZANZ_ZH stays as it was.
				PutItemID(vorgabe, "OZANZ_ZH", iBSInt(Me.OZANZ.ActiveRow.Height))
			Catch ex As Exception
			End Try
			If tsm_LT.Checked Then
				PutItemID(vorgabe, "tsm_LT", "T")
			Else
				PutItemID(vorgabe, "tsm_LT", "F")
			End If
			If tsm_MARK.Checked Then
				PutItemID(vorgabe, "tsm_MARK", "T")
			Else
				PutItemID(vorgabe, "tsm_MARK", "F")
			End If
			If tsm_KASU.Checked Then
				PutItemID(vorgabe, "tsm_KASU", "T")
			Else
				PutItemID(vorgabe, "tsm_KASU", "F")
			End If
			If tsm_KA225B.Checked Then
				PutItemID(vorgabe, "tsm_KAVD", "T")
			Else
				PutItemID(vorgabe, "tsm_KAVD", "F")
			End If
			If tsm_KA225B_FM.Checked Then
				PutItemID(vorgabe, "tsm_KAVD_FM", "T")
			Else
				PutItemID(vorgabe, "tsm_KAVD_FM", "F")
			End If


			Dim SPV As Integer
			SPV = 0
			' Stored in pixels. On load, a 0 would be read as 630.
			SPV = SPLITTER_VER.SplitterDistance
			PutItemID(vorgabe, "SPLITTER_VER", SPV)
			If tsm_SW.Checked Then
				PutItemID(vorgabe, "SCHWARZ_WEISS", "T")
			Else
				PutItemID(vorgabe, "SCHWARZ_WEISS", "F")
			End If
			If tsm_EXART_EXCEL.Checked Then
				PutItemID(vorgabe, "EXART_EXCEL", "T")
			Else
				PutItemID(vorgabe, "EXART_EXCEL", "F")
			End If
			If tsm_EXART_PDF.Checked Then
				PutItemID(vorgabe, "EXART_PDF", "T")
			Else
				PutItemID(vorgabe, "EXART_PDF", "F")
			End If

			dr.Item("DRVOR") = vorgabe
			dr.Item("PROGRAMM") = Name
			dr.Item("BENUTZER") = BENUTZER

			' Writes through the commands built from daCB1. Only the DRVOR, PROGRAMM and BENUTZER
			' values of row 0 are changed.
			daKAVOR.Update(dtKAVOR)
		Catch ex As Exception
			' Builds the message text for BAR_Subs.ASK as items: T0 holds the heading, B0 is the
			' only button label, all other text and button slots are empty, and DollarStatus is
			' reset to 0 before the call.
			ASKText = ""
			PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
			BAR_Subs.ASK()

		Finally
			If Not CMD Is Nothing Then
				CMD.Dispose()
				CMD = Nothing
			End If
		End Try

	End Sub

	''' <summary>
	''' F2, F7, F8 and F12 trigger their buttons and report the key as handled. Escape acts like F7.
	''' Any other key goes to the base class.
	''' </summary>
	Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
		If keyData = Keys.Control Then
		ElseIf keyData = Keys.F2 Then
			Me.F2.PerformClick()
			Return True
		ElseIf keyData = Keys.F7 Then
			' While UEBERALL is shown, F7 only hides it. Exit Function returns False and skips the
			' base handler, so F7 is not clicked.
			If Me.UEBERALL.Visible Then
				Me.UEBERALL.Visible = False
				Exit Function
			End If
			Me.F7.PerformClick()
			Return True
		ElseIf keyData = Keys.Escape Then
			If Me.UEBERALL.Visible Then
				Me.UEBERALL.Visible = False
				Exit Function
			End If
			Me.F7.PerformClick()
			Return True
		ElseIf keyData = Keys.F8 Then
			Me.F8.PerformClick()
			Return True
		ElseIf keyData = Keys.F12 Then
			Me.F12.PerformClick()
			Return True
		ElseIf keyData = Keys.Enter Then
			' While UEBERALL is shown, Enter is not handled here and returns False.
			If Me.UEBERALL.Visible Then
				Exit Function
			End If
			' Enter in the OZANZ grid with an active row stores that row's OZ__ value in
			' POSUCH_OZ, where the caller can read it after the form closes. Without an active
			' row, the key falls through to the base handler.
			If AKFE = "OZANZ" AndAlso OZANZ.ActiveRow IsNot Nothing Then
				POSUCH_OZ = OZANZ.ActiveRow.Cells("OZ__").Value
				Me.Close()
				Return True
			End If
		End If
		Return MyBase.ProcessDialogKey(keyData)
	End Function

	Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
		If keyData = Keys.Enter Then
			' Only an Enter message whose LParam equals this specific value is turned into a Tab
			' keystroke. Every other Enter keeps its normal handling.
			If msg.LParam = 20080415 Then
				SendKeys.Send("{TAB}")
				Return True
			End If
		End If

		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function

End Class
