Imports System.Data.Odbc
Imports GL

Partial Friend Class KASFT001
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub L_HOLE_VG()
		FAANZ.iBSFirma = AppVar.FIRMA
		FAANZ.iBSProgramm = Me.Name
		FAANZ.iBSBenutzer = AppVar.BENUTZER
		FAANZ.iBSLayoutName = "STANDARD"
		FAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
		FAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


		' öffnen KAVOR 
		Dim da1 As OdbcDataAdapter

		Dim dt1 As New DataTable
		Dim dr1 As DataRow
		Dim SQL As String
		Dim cmd As New OdbcCommand
		Dim anz_KAVOR As Integer

		cmd.Parameters.Clear()

		Try
			cmd.Connection = cnnPGMKAIBS
			SQL = "SELECT * " &
				  "FROM KAVOR " &
				  "WHERE PROGRAMM = ? and BENUTZER = ?"
			cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
			cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
			cmd.CommandText = SQL

			cmd.CommandType = CommandType.Text

			da1 = New OdbcDataAdapter
			da1.SelectCommand = cmd
			dt1.Clear()
			da1.Fill(dt1)

			Dim cb1 As New OdbcCommandBuilder(da1)
			da1.InsertCommand = cb1.GetInsertCommand(True)
			da1.UpdateCommand = cb1.GetUpdateCommand(True)
			da1.DeleteCommand = cb1.GetDeleteCommand(True)

			Dim DrVorStr As String = ""

			anz_KAVOR = da1.Fill(dt1)

			If anz_KAVOR = 0 Then

				dr1 = dt1.NewRow
				PutItemID(DrVorStr, "tsm_TT", "T")  '8.3.18
				PutItemID(DrVorStr, "GRAD", "8")
				PutItemID(DrVorStr, "TXANZ_ZH", "25")
				PutItemID(DrVorStr, "PDF_QUER", "F")
				PutItemID(DrVorStr, "SCHWARZ_WEISS", "F")
				PutItemID(DrVorStr, "EXART_EXCEL", "T")
				PutItemID(DrVorStr, "EXART_PDF", "F")
				PutItemID(DrVorStr, "SPLITTER_VER", "550")
				PutItemID(DrVorStr, "X_POS", "0")
				PutItemID(DrVorStr, "Y_POS", "0")
				PutItemID(DrVorStr, "ME_X", "1280")
				PutItemID(DrVorStr, "ME_Y", "750")
				PutItemID(DrVorStr, "MERKER_MAX", "F")

				dr1("DRVOR") = DrVorStr
				dr1("PROGRAMM") = Me.Name
				dr1("BENUTZER") = AppVar.BENUTZER
				dt1.Rows.Add(dr1)

				da1.Update(dt1)

			Else

				DrVorStr = dt1.Rows(0)("DRVOR")

			End If

			''Ab hier werden die Werte aus der KAVOR gelesen 

			Dim ME_X As Integer
			Dim ME_Y As Integer


			If iBSStr(GetItemID(DrVorStr, "MERKER_MAX")) = "T" Then
				Me.WindowState = FormWindowState.Maximized 'Maximiert Form
			Else

				ME_X = 1280
				ME_Y = 750

				Try
					ME_X = iBSInt(GetItemID(DrVorStr, "ME_X"))
					ME_Y = iBSInt(GetItemID(DrVorStr, "ME_Y"))
					If ME_X < 200 Then ME_X = 1280
					If ME_Y < 200 Then ME_Y = 750
				Catch ex As Exception
					ME_X = 1000
					ME_Y = 750
				End Try

				X_POS = iBSInt(GetItemID(DrVorStr, "X_POS"))
				Y_POS = iBSInt(GetItemID(DrVorStr, "Y_POS"))

				If X_POS = Nothing Then
					Me.StartPosition = FormStartPosition.CenterScreen
				Else
					Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
				End If

			End If

			'get all available screens
			Dim allScreens As Screen() = Screen.AllScreens
			Dim sichtbar As Boolean = False
			Dim hoehe As Integer
			Dim breite As Integer
			Dim ta As String = ""

			For Each aktScreen As Screen In allScreens
				ta = ta & aktScreen.DeviceName
				breite = aktScreen.Bounds.Right
				hoehe = aktScreen.Bounds.Bottom
				If X_POS <= breite AndAlso Y_POS <= hoehe Then
					sichtbar = True
					Exit For
				End If
			Next

			If Not sichtbar Then
				StartMerker = False
				tsm_NORM.PerformClick()
				StartMerker = True
			End If

			txanz_zh = iBSInt(GetItemID(DrVorStr, "TXANZ_ZH"))
			If txanz_zh = 0 Then txanz_zh = 25

			''Hier werden die Werte des Drops Ansichten aufgefrischt

			If iBSStr(GetItemID(DrVorStr, "tsm_SCHRIST")) = "" Then
				tsm_SCHRIST.Checked = False
			Else
				If iBSStr(GetItemID(DrVorStr, "tsm_SCHRIST")) = "T" Then
					tsm_SCHRIST.Checked = True
					L_SCHRIST()
				Else
					tsm_SCHRIST.Checked = False
				End If
			End If

			''8.3.18
			If iBSStr(GetItemID(DrVorStr, "tsm_TT")) = "" Then
				tsm_TT.Checked = True
			Else
				If iBSStr(GetItemID(DrVorStr, "tsm_TT")) = "T" Then
					tsm_TT.Checked = True
				Else
					tsm_TT.Checked = False
				End If
			End If

			If iBSStr(GetItemID(DrVorStr, "PDF_QUER")) = "" Then
				tsm_QUER.Checked = False
			Else
				If iBSStr(GetItemID(DrVorStr, "PDF_QUER")) = "T" Then
					tsm_QUER.Checked = True
				Else
					tsm_QUER.Checked = False
				End If
			End If

			''8.3.18
			If iBSStr(GetItemID(DrVorStr, "GRAD")) = "9" Then
				tsm_09.Checked = True
			ElseIf iBSStr(GetItemID(DrVorStr, "GRAD")) = "10" Then
				tsm_10.Checked = True
			ElseIf iBSStr(GetItemID(DrVorStr, "GRAD")) = "11" Then
				tsm_11.Checked = True
			ElseIf iBSStr(GetItemID(DrVorStr, "GRAD")) = "12" Then
				tsm_12.Checked = True
			Else
				tsm_08.Checked = True
			End If

			'Schwarz/ Weiß
			If iBSStr(GetItemID(DrVorStr, "SCHWARZ_WEISS")) = "" Then
				tsm_SW.Checked = False
			Else
				If iBSStr(GetItemID(DrVorStr, "SCHWARZ_WEISS")) = "T" Then
					tsm_SW.Checked = True
				Else
					tsm_SW.Checked = False
				End If
			End If

			If iBSStr(GetItemID(DrVorStr, "EXART_EXCEL")) = "" Then
				tsm_EXART_EXCEL.Checked = True
			Else
				If iBSStr(GetItemID(DrVorStr, "EXART_EXCEL")) = "T" Then
					tsm_EXART_EXCEL.Checked = True
				Else
					tsm_EXART_EXCEL.Checked = False
				End If
			End If

			If iBSStr(GetItemID(DrVorStr, "EXART_PDF")) = "" Then
				tsm_EXART_PDF.Checked = False
			Else
				If iBSStr(GetItemID(DrVorStr, "EXART_PDF")) = "T" Then
					tsm_EXART_PDF.Checked = True
				Else
					tsm_EXART_PDF.Checked = False
				End If
			End If

			''Hier wird die Ansicht nach Panel-Rechts/Links oder Links/Rechts festgelegt.

			If iBSStr(GetItemID(DrVorStr, "PanReLi")) = "" Then
				PanReLi = 0
			Else

				If iBSInt(GetItemID(DrVorStr, "PanReLi")) = 1 Then

					SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
					SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
					SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
					SPLITTER_VER.Panel1.Controls.Add(Panel_RE)
					PanReLi = 1
					tsb_PANRELI.Checked = True
				End If

			End If

			''Hier wird die Richtige Position für den SPLITTER_VER gesetzt.

			Dim intSplitterVer As Integer = 0

			Try
				intSplitterVer = iBSInt(GetItemID(DrVorStr, "SPLITTER_VER"))
				If intSplitterVer = 0 Then intSplitterVer = 550
				SPLITTER_VER.SplitterDistance = intSplitterVer
			Catch ex As Exception
				SPLITTER_VER.SplitterDistance = 550
			End Try

			SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

		Catch ex As Exception

		Finally


			If cmd IsNot Nothing Then cmd.Dispose()

		End Try

		F7.ForeColor = F7_FARBE_V
		F7.BackColor = F7_FARBE_H
		F8.ForeColor = F8_FARBE_V
		F8.BackColor = F8_FARBE_H

		H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
		H_NUMMER.Appearance.BackColor = FARBE_WIF_H


	End Sub

	Private Sub L_SETZE_VG()
		' Modul setzt die verschiedenen Vorgaben


		' öffnen KAVOR
		Dim da1 As OdbcDataAdapter

		Dim dt1 As New DataTable
		Dim dr1 As DataRow
		Dim SQL As String
		Dim cmd As New OdbcCommand

		cmd.Parameters.Clear()

		Try
			cmd.Connection = cnnPGMKAIBS
			SQL = "SELECT * " &
				  "FROM KAVOR " &
				  "WHERE PROGRAMM = ? and BENUTZER = ?"
			cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
			cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
			cmd.CommandText = SQL

			cmd.CommandType = CommandType.Text

			da1 = New OdbcDataAdapter
			da1.SelectCommand = cmd
			dt1.Clear()
			da1.Fill(dt1)

			Dim cb1 As New OdbcCommandBuilder(da1)
			da1.InsertCommand = cb1.GetInsertCommand(True)
			da1.UpdateCommand = cb1.GetUpdateCommand(True)
			da1.DeleteCommand = cb1.GetDeleteCommand(True)

			Dim DrVorStr As String = ""

			DrVorStr = dt1.Rows(0)("DRVOR")

			dr1 = dt1.Rows(0)

			'''' MERKER_MAX wird verwendet um festzustellen ob die Form maximiert bzw. im Normal-Zustand geschlossen wurde
			If Me.WindowState = FormWindowState.Maximized Then
				PutItemID(DrVorStr, "MERKER_MAX", "T")
			Else
				PutItemID(DrVorStr, "MERKER_MAX", "F")
			End If

			'' Hier merken wir uns die letzte Position beim Schließen
			PutItemID(DrVorStr, "X_POS", CStr(Me.Location.X))
			PutItemID(DrVorStr, "Y_POS", CStr(Me.Location.Y))
			PutItemID(DrVorStr, "ME_X", CStr(Me.Width))
			PutItemID(DrVorStr, "ME_Y", CStr(Me.Height))

			''Hier merken wir uns die Position des Splitters
			Dim RZ As Integer = 0
			RZ = SPLITTER_VER.SplitterDistance

			PutItemID(DrVorStr, "SPLITTER_VER", CStr(RZ))

			''tsm-Drop-M schreiben
			If tsm_SCHRIST.Checked Then
				PutItemID(DrVorStr, "tsm_SCHRIST", "T")
			Else
				PutItemID(DrVorStr, "tsm_SCHRIST", "F")
			End If

			'8.3.18
			If tsm_TT.Checked Then
				PutItemID(DrVorStr, "tsm_TT", "T")
			Else
				PutItemID(DrVorStr, "tsm_TT", "F")
			End If

			'8.3.18
			If iBSStr(GetItemID(DrVorStr, "tsm_TT")) = "" Then
				tsm_TT.Checked = True
			Else
				If iBSStr(GetItemID(DrVorStr, "tsm_TT")) = "T" Then
					tsm_TT.Checked = True
				Else
					tsm_TT.Checked = False
				End If
			End If

			'14.10.19
			If tsm_EXART_EXCEL.Checked Then
				PutItemID(DrVorStr, "EXART_EXCEL", "T")
			Else
				PutItemID(DrVorStr, "EXART_EXCEL", "F")
			End If

			If tsm_SW.Checked Then
				PutItemID(DrVorStr, "SCHWARZ_WEISS", "T")
			Else
				PutItemID(DrVorStr, "SCHWARZ_WEISS", "F")
			End If

			If tsm_EXART_PDF.Checked Then
				PutItemID(DrVorStr, "EXART_PDF", "T")
			Else
				PutItemID(DrVorStr, "EXART_PDF", "F")
			End If

			If tsm_QUER.Checked Then
				PutItemID(DrVorStr, "PDF_QUER", "T")
			Else
				PutItemID(DrVorStr, "PDF_QUER", "F")
			End If

			If tsm_09.Checked Then
				PutItemID(DrVorStr, "GRAD", "9")
			ElseIf tsm_10.Checked Then
				PutItemID(DrVorStr, "GRAD", "10")
			ElseIf tsm_11.Checked Then
				PutItemID(DrVorStr, "GRAD", "11")
			ElseIf tsm_12.Checked Then
				PutItemID(DrVorStr, "GRAD", "12")
			Else
				PutItemID(DrVorStr, "GRAD", "8")
			End If

			Try

				PutItemID(DrVorStr, "TXANZ_ZH", iBSInt(FAANZ.ActiveRow.Height))
			Catch ex As Exception

			End Try

			''Hier wird gemerkt wenn man die Seiten-Blickrichtung von Links nach Rechts geändert hat.
			PutItemID(DrVorStr, "PanReLi", iBSStr(PanReLi).Trim)

			''Update auf KAVOR
			dr1("DRVOR") = DrVorStr
			dr1("PROGRAMM") = Me.Name
			dr1("BENUTZER") = AppVar.BENUTZER

			da1.Update(dt1)

		Catch ex As Exception

			ASKText = ""
			PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben.")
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
		Finally
			If cmd IsNot Nothing Then cmd.Dispose()
		End Try

	End Sub

	Private Sub KASFT001_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

		'Falls Nutzer Datenschutz-Rechte hat, wird er hier abgefangen

		If VerboteneVarianten.IndexOf("001") < 0 Then

			'''' Schreiben der Formgröße und ansichtsrichtung nach Links nach Rechts oder Rechts nach Links in KAVOR

			F7.BackColor = F7Farbe
			Me.Refresh()
			System.Threading.Thread.Sleep(100)
			F7.BackColor = F7_FARBE_H

			L_SETZE_VG()

			Me.Dispose()

			cnnPGMDBIBS.Close()
			cnnPGMKAIBS.Close()

		End If

		If Modal <> True Then
			If AppVar.MENU IsNot Nothing Then AppVar.MENU.PGMEnde(Me.Name)
		End If


	End Sub

	Private Sub KASFT001_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated

	End Sub

	Private Sub KASFT001_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

	End Sub

	Private Sub L_ENDE()

		'''' Schreiben der Formgröße und ansichtsrichtung nach Links nach Rechts oder rechts nach links

		L_SETZE_VG()
		Me.Dispose()

		cnnPGMDBIBS.Close()
		cnnPGMKAIBS.Close()

		Me.Close()

	End Sub

	Private Sub KASFT001_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		If StartMerker = False Then Exit Sub
		H_NUMMER.Focus()
		StartMerker = False
	End Sub

	Public Sub New()

		Me_Text = "001 Firmentabellen [11.11.2020]"


		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.


	End Sub

	Dim AppVar As New AppVariable
	Dim AppFarbe As New AppFarben

	'20170302
	Dim cnnPGMDBIBS As New OdbcConnection
	Dim cnnPGMKAIBS As New OdbcConnection


	Dim daKAVOR As New OdbcDataAdapter
	Dim dtKAVOR As New DataTable

	Dim daGLFIRMA As New OdbcDataAdapter
	Dim dtGLFIRMA As New DataTable

	Dim daKASFIT As New OdbcDataAdapter
	Dim dtKASFIT As New DataTable

	Dim cbKASFIT As New OdbcCommandBuilder


	' Tabellen von KASBAR

	Dim dtFA As New DataTable

	Dim letztesFeld As Boolean = False

	Dim P_TRE As Boolean = True
	Dim ma_1 As String = ""   '2.6.2011
	Dim StartMerker As Boolean = True
	Dim ebene As Integer = 1      ' 1 gibts auf Auswahl-Grid 2 gibts auf Bearbeitungs-Algemeine-Daten
	Dim nicht_da_pr As Boolean = True
	Dim AKT_FELD As String = ""
	Dim P_SORT As String = ""    'pdatumP oder PerledigtP

	' Variablen aus Projekt-Selektion
	Dim loe_projekt As String = ""
	Dim nichts_machen As Boolean = False

	Dim HITS As Integer = 0
	Dim hits_ba As Integer = 0
	Dim ADNR As Integer = 0
	Dim X_POS As Integer = 100
	Dim Y_POS As Integer = 100
	Dim rsplitter As Integer = 0
	Dim txanz_zh As Integer = 25
	Dim ProjektFirma As Integer = 0

	Dim PanReLi As Integer = 0        'Hier wird aufgezeichnet ob mit Referenzen nach Rechts oder nach Links gegangen wurde
	Public Bauakte_ORG As String = ""


	Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
		Process.Start("calc.exe")
	End Sub

	Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
		Process.Start("notepad.exe")
	End Sub

	Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

		F7.BackColor = F7Farbe
		Me.Refresh()
		System.Threading.Thread.Sleep(200)
		F7.BackColor = F7_FARBE_H
		Me.Refresh()
		If ebene = 2 Then
			ebene = 1
			L_SCHALTEN()
			L_ANZ()
			DollarStatus = 0
			H_NUMMER.Focus()

			Exit Sub
		Else
			Me.Close()
		End If

	End Sub

	Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

		F8.BackColor = F8Farbe
		Me.Refresh()
		System.Threading.Thread.Sleep(100)

		L_SPEICHERN()

		ebene = 1
		L_SCHALTEN()
		F8.BackColor = F8_FARBE_H
		Me.Refresh()

		H_NUMMER.Focus()

	End Sub

	Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

		Me.Close()

	End Sub

	Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

		RECHNER()

	End Sub

	Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click

		EDITOR()

	End Sub

	Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
		HardCopy(Me)
	End Sub

	Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
		tsm_NORM.PerformClick()
	End Sub

	Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
		If StartMerker = True Then Exit Sub

		X_POS = 0
		Y_POS = 0
		Me.Width = 1280
		Me.Height = 750
		SPLITTER_VER.SplitterDistance = 550    'Splitterfenster in der Mitte

		Me.WindowState = FormWindowState.Normal

		Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

		If PanReLi = 1 Then tsb_PANRELI.PerformClick()

		L_SETZE_VG()

	End Sub

	Private Sub KASFT001_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
		Dim x As Integer = Me.Location.X
		Dim y As Integer = Me.Location.Y
		iBS_SetStatusText("X=" & x & " Y=" & y)
		Me.Refresh()
	End Sub

	Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
		KASOUT.SOUND("Page_Turn", 0)
		FAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
	End Sub
	Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
		KASOUT.SOUND("Page_Turn", 0)
		FAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
	End Sub

	Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

		If tsm_08.Checked = False Then
			tsm_08.Checked = True

			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Exit Sub
		End If

		tsm_09.Checked = False
		tsm_10.Checked = False
		tsm_11.Checked = False
		tsm_12.Checked = False

		L_HOLE_FA()

		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()

	End Sub

	Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

		If tsm_09.Checked = False Then
			tsm_09.Checked = True

			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Exit Sub
		End If

		tsm_08.Checked = False
		tsm_10.Checked = False
		tsm_11.Checked = False
		tsm_12.Checked = False

		L_HOLE_FA()

		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()

	End Sub

	Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

		If tsm_10.Checked = False Then
			tsm_10.Checked = True

			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Exit Sub
		End If

		tsm_08.Checked = False
		tsm_09.Checked = False
		tsm_11.Checked = False
		tsm_12.Checked = False

		L_HOLE_FA()

		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()

	End Sub

	Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

		If tsm_11.Checked = False Then
			tsm_11.Checked = True

			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Exit Sub
		End If

		tsm_08.Checked = False
		tsm_09.Checked = False
		tsm_10.Checked = False
		tsm_12.Checked = False

		L_HOLE_FA()

		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()

	End Sub

	Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

		If tsm_12.Checked = False Then
			tsm_12.Checked = True

			tsm_OPTIONEN.ShowDropDown()
			tsm_GRAD.ShowDropDown()
			Exit Sub
		End If

		tsm_08.Checked = False
		tsm_09.Checked = False
		tsm_10.Checked = False
		tsm_11.Checked = False

		L_HOLE_FA()

		tsm_OPTIONEN.ShowDropDown()
		tsm_GRAD.ShowDropDown()

	End Sub

	Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

		If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
			tsm_EXCEL.Text = "Export --> Excel+PDF"
		ElseIf tsm_EXART_PDF.Checked = True Then
			tsm_EXCEL.Text = "Export --> PDF"
		ElseIf tsm_EXART_EXCEL.Checked = True Then
			tsm_EXCEL.Text = "Export --> Excel"
		End If

	End Sub

	Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
		B_EXCEL.PerformClick()
	End Sub

	Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
		B_EXCEL.PerformClick()
	End Sub

	Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
		B_EXCEL.PerformClick()
	End Sub
End Class
