' Event handlers and setup for the ASKMESS form, covering its tool-strip menus, colour pickers,
' password box, tax-key dropdown and function keys. Each sound menu item is kept as a
' one-of-a-group choice, plays its sound when it is picked, and then reopens its drop-down.
' L_HOLE_MW reads a company parameter record to pick the company and group, loads the matching tax
' rows and binds them to DD_UST, whose layout and ValueChanged handlers shape the list and copy
' the chosen key into UST_300. TFarbe, HFarbe and UST_300 are the shared state written here, and
' StartMerker blocks the colour handlers while it is True.
Imports GL

Partial Public Class ASKMESS
	Inherits System.Windows.Forms.Form

#Region "Wahl Sounds"
	''' <summary>
	''' Each W handler relies on Checked having already flipped when Click fires: if the item is now
	''' checked, all ten siblings are cleared and its sound is played; if the click unchecked it, it
	''' is checked again, so the group can never end up with no choice.
	''' </summary>
	Private Sub tsmi_W_03_Click(sender As Object, e As EventArgs) Handles tsmi_W_03.Click
		If tsmi_W_03.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_09.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("plop", 0)
		Else
			tsmi_W_03.Checked = True
		End If
		' Reopens the sound drop-down, which the click closed, so the user can hear and compare
		' further sounds without opening the menu again.
		Me.tssb_W.ShowDropDown()
	End Sub
	''' <summary>
	''' Same one-of-a-group pattern as the handler above; only the sound name passed to KASOUT.SOUND
	''' differs between the W handlers.
	''' </summary>
	Private Sub tsmi_W_04_Click(sender As Object, e As EventArgs) Handles tsmi_W_04.Click
		If tsmi_W_04.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_09.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("Blop", 0)
		Else
			tsmi_W_04.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
	Private Sub tsmi_W_05_Click(sender As Object, e As EventArgs) Handles tsmi_W_05.Click
		If tsmi_W_05.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_09.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("Throw_Knife", 0)
		Else
			tsmi_W_05.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
	Private Sub tsmi_W_06_Click(sender As Object, e As EventArgs) Handles tsmi_W_06.Click
		If tsmi_W_06.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_09.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("Reload", 0)
		Else
			tsmi_W_06.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
	Private Sub tsmi_W_07_Click(sender As Object, e As EventArgs) Handles tsmi_W_07.Click
		If tsmi_W_07.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_09.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("Tick", 0)
		Else
			tsmi_W_07.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
	Private Sub tsmi_W_08_Click(sender As Object, e As EventArgs) Handles tsmi_W_08.Click
		If tsmi_W_08.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_09.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("Flyby", 0)
		Else
			tsmi_W_08.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
	Private Sub tsmi_W_09_Click(sender As Object, e As EventArgs) Handles tsmi_W_09.Click
		If tsmi_W_09.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_10.Checked = False
			KASOUT.SOUND("Woosh", 0)
		Else
			tsmi_W_09.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
	''' <summary>
	''' Last item of the W group; clears items 00 to 09 and plays the click-off sound.
	''' </summary>
	Private Sub tsmi_W_10_Click(sender As Object, e As EventArgs) Handles tsmi_W_10.Click
		If tsmi_W_10.Checked Then
			tsmi_W_00.Checked = False
			tsmi_W_01.Checked = False
			tsmi_W_02.Checked = False
			tsmi_W_03.Checked = False
			tsmi_W_04.Checked = False
			tsmi_W_05.Checked = False
			tsmi_W_06.Checked = False
			tsmi_W_07.Checked = False
			tsmi_W_08.Checked = False
			tsmi_W_09.Checked = False
			KASOUT.SOUND("Button_Click_Off", 0)
		Else
			tsmi_W_10.Checked = True
		End If
		Me.tssb_W.ShowDropDown()
	End Sub
#End Region

#Region "Exclamtion Sounds"
	''' <summary>
	''' Item 00 of the exclamation group clears its siblings like the others but plays no sound, so
	''' picking it previews nothing.
	''' </summary>
	Private Sub tsmi_E_00_Click(sender As Object, e As EventArgs) Handles tsmi_E_00.Click
		If tsmi_E_00.Checked Then
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
		Else
			tsmi_E_00.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	''' <summary>
	''' Same pattern as the W handlers, applied to the E items and the tssb_E drop-down; items 03 to
	''' 10 use the same sound names as W 03 to 10.
	''' </summary>
	Private Sub tsmi_E_01_Click(sender As Object, e As EventArgs) Handles tsmi_E_01.Click
		If tsmi_E_01.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("pfft", 0)
		Else
			tsmi_E_01.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_02_Click(sender As Object, e As EventArgs) Handles tsmi_E_02.Click
		If tsmi_E_02.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Big_door_closed", 0)
		Else
			tsmi_E_02.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_03_Click(sender As Object, e As EventArgs) Handles tsmi_E_03.Click
		If tsmi_E_03.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("plop", 0)
		Else
			tsmi_E_03.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_04_Click(sender As Object, e As EventArgs) Handles tsmi_E_04.Click
		If tsmi_E_04.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Blop", 0)
		Else
			tsmi_E_04.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_05_Click(sender As Object, e As EventArgs) Handles tsmi_E_05.Click
		If tsmi_E_05.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Throw_Knife", 0)
		Else
			tsmi_E_05.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_06_Click(sender As Object, e As EventArgs) Handles tsmi_E_06.Click
		If tsmi_E_06.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Reload", 0)
		Else
			tsmi_E_06.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_07_Click(sender As Object, e As EventArgs) Handles tsmi_E_07.Click
		If tsmi_E_07.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Tick", 0)
		Else
			tsmi_E_07.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_08_Click(sender As Object, e As EventArgs) Handles tsmi_E_08.Click
		If tsmi_E_08.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_09.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Flyby", 0)
		Else
			tsmi_E_08.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_09_Click(sender As Object, e As EventArgs) Handles tsmi_E_09.Click
		If tsmi_E_09.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_10.Checked = False
			KASOUT.SOUND("Woosh", 0)
		Else
			tsmi_E_09.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
	Private Sub tsmi_E_10_Click(sender As Object, e As EventArgs) Handles tsmi_E_10.Click
		If tsmi_E_10.Checked Then
			tsmi_E_00.Checked = False
			tsmi_E_01.Checked = False
			tsmi_E_02.Checked = False
			tsmi_E_03.Checked = False
			tsmi_E_04.Checked = False
			tsmi_E_05.Checked = False
			tsmi_E_06.Checked = False
			tsmi_E_07.Checked = False
			tsmi_E_08.Checked = False
			tsmi_E_09.Checked = False
			KASOUT.SOUND("Button_Click_Off", 0)
		Else
			tsmi_E_10.Checked = True
		End If
		Me.tssb_E.ShowDropDown()
	End Sub
#End Region
	''' <summary>
	''' Keeps the options drop-down open after this entry is clicked, so more options can be set in
	''' one visit.
	''' </summary>
	Private Sub tsm_MAUTO_Click(sender As Object, e As EventArgs) Handles tsm_MAUTO.Click
		Me.tssb_OPT.ShowDropDown()
	End Sub
	''' <summary>
	''' The fast-viewer button hands off directly to KAS111 with no checks or state changes on this
	''' form.
	''' </summary>
	Private Sub tsb_FV_Click(sender As Object, e As EventArgs) Handles tsb_FV.Click
		KAS111.KAS111_FASTVIEWER_CLIENT()
	End Sub
	Private Sub tsm_LINKS_Click(sender As Object, e As EventArgs) Handles tsm_LINKS.Click
		Me.tssb_OPT.ShowDropDown()
	End Sub

	''' <summary>
	''' Maps the German colour name in the combo to the text colour TFarbe; while StartMerker is
	''' True the change is ignored, so filling the combo at start-up does not overwrite the stored
	''' colour.
	''' </summary>
	Private Sub tscb_TFARBE_TextChanged(sender As Object, e As EventArgs) Handles tscb_TFARBE.TextChanged
		If StartMerker = True Then
			Exit Sub
		End If

		If tscb_TFARBE.Text = "Blau" Then
			TFarbe = Color.DarkBlue
		ElseIf tscb_TFARBE.Text = "Schwarz" Then
			TFarbe = Color.Black
		ElseIf tscb_TFARBE.Text = "Rot" Then
			TFarbe = Color.Red
		ElseIf tscb_TFARBE.Text = "Grün" Then
			TFarbe = Color.DarkGreen
		End If

		' Runs for any text, including one that matches no branch, in which case the combo simply
		' shows the previous TFarbe.
		tscb_TFARBE.ForeColor = TFarbe
	End Sub
	''' <summary>
	''' Same mapping for the background colour HFarbe, all light tones; unlike the text colour
	''' handler it does not recolour the combo, and unknown text leaves HFarbe unchanged.
	''' </summary>
	Private Sub tscb_HFARBE_TextChanged(sender As Object, e As EventArgs) Handles tscb_HFARBE.TextChanged
		If StartMerker = True Then
			Exit Sub
		End If

		If tscb_HFARBE.Text = "Weiß" Then
			HFarbe = Color.White
		ElseIf tscb_HFARBE.Text = "Grau" Then
			HFarbe = Color.LightGray
		ElseIf tscb_HFARBE.Text = "Grün" Then
			HFarbe = Color.LightGreen
		ElseIf tscb_HFARBE.Text = "Gelb" Then
			HFarbe = Color.LightYellow
		ElseIf tscb_HFARBE.Text = "Blau" Then
			HFarbe = Color.LightBlue
		ElseIf tscb_HFARBE.Text = "Rot" Then
			HFarbe = Color.LightPink
		End If

	End Sub
	''' <summary>
	''' On entry the password box masks its input with asterisks and switches to the active colours
	''' FARBE_AKT_V and FARBE_AKT_H.
	''' </summary>
	Private Sub PASSWORT_Enter(sender As Object, e As EventArgs) Handles PASSWORT.Enter
		PASSWORT.PasswordChar = "*"c
		PASSWORT.ForeColor = FARBE_AKT_V
		PASSWORT.BackColor = FARBE_AKT_H
	End Sub
	''' <summary>
	''' When the value reads "ELSE" it is replaced with "OK", DollarStatus is set to 301 and L_ENDE
	''' runs; replacing the value first also stops the handler firing a second time on the same
	''' text.
	''' </summary>
	Private Sub PASSWORT_TextChanged(sender As Object, e As EventArgs) Handles PASSWORT.TextChanged
		If PASSWORT.Value = "ELSE" Then
			PASSWORT.Value = "OK"        '??? BUG_FIX weil sonst beim 1. TastenDruck nix kommt
			DollarStatus = 301
			L_ENDE()
		End If
	End Sub
	''' <summary>
	''' Of the listed keys only Enter does anything: it runs the same "ELSE" check as the
	''' TextChanged handler; every other case, including 127, is empty, so those keys fall through
	''' unhandled.
	''' </summary>
	Private Sub PASSWORT_KeyDown(sender As Object, e As KeyEventArgs) Handles PASSWORT.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
			Case Keys.Down
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				If PASSWORT.Value = "ELSE" Then
					PASSWORT.Value = "OK"        '??? BUG_FIX weil sonst beim 1. TastenDruck nix kommt
					DollarStatus = 301
					L_ENDE()
				End If
			Case 127
			Case Keys.End
		End Select
	End Sub
	''' <summary>
	''' On leaving, the box returns to the display colours FARBE_ANZ_V and FARBE_ANZ_H and
	''' PasswordChar is reset.
	''' </summary>
	Private Sub PASSWORT_Leave(sender As Object, e As EventArgs) Handles PASSWORT.Leave
		PASSWORT.ForeColor = FARBE_ANZ_V
		PASSWORT.BackColor = FARBE_ANZ_H
		PASSWORT.PasswordChar = ""
	End Sub
	''' <summary>
	''' Works in two stages: stage one picks the company number and tax group, stage two loads the
	''' tax keys for them and binds DD_UST. Example: with US_FIRMA 5, GLOBAL "T", SL_UST "G" and
	''' SL_UST_GRP "A", GLSL_UST is read for company 0 and group "A"; if any of these fails, it is
	''' read for company 5 and group "GLOBAL".
	''' </summary>
	Public Sub L_HOLE_MW()
		Dim MwStOpti As Boolean = False
		Dim MwStGrupp As String = ""

		Dim Gruppe As String = "GLOBAL"

		Dim dateiname As String
		Dim benutzer As String

		Dim iUSFIRMA As Integer = US_FIRMA

		Dim cmdFISTAMM As New Odbc.OdbcCommand
		' Errors in this stage are swallowed, so the defaults, group "GLOBAL" and company
		' US_FIRMA, carry into the second query.
		Try
			cmdFISTAMM.Parameters.Clear()
			cmdFISTAMM.Connection = cnnPGMDBIBS
			cmdFISTAMM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"

			cmdFISTAMM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iUSFIRMA
			cmdFISTAMM.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
			cmdFISTAMM.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
			cmdFISTAMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
			cmdFISTAMM.CommandType = CommandType.Text

			daFISTAMM.SelectCommand = cmdFISTAMM

			dtFISTAMM = New DataTable
			daFISTAMM.Fill(dtFISTAMM)

			If dtFISTAMM.Rows.Count > 0 Then
				' Only the first matching row is used; its DATEN field holds the items read below
				' with GetItemID.
				dateiname = dtFISTAMM.Rows(0).Item("DATEN")

				benutzer = iBSStr(GetItemID(dateiname, "GLOBAL")).Trim
				If benutzer = "T" Then
					MwStOpti = True
				Else
					MwStOpti = False
				End If
				MwStGrupp = iBSStr(GetItemID(dateiname, "SL_UST")).Trim

				' Shared group keys apply only when both conditions hold; company 0 is then
				' queried in place of the user's own company.
				If MwStOpti = True And MwStGrupp = "G" Then
					Gruppe = iBSStr(GetItemID(dateiname, "SL_UST_GRP")).Trim
					iUSFIRMA = 0
				End If
			End If

		Catch ex As Exception

		Finally
			If IsNothing(cmdFISTAMM) = False Then cmdFISTAMM.Dispose()
		End Try

		Dim cmdGLSL_UST As New Odbc.OdbcCommand

		Try
			cmdGLSL_UST.Parameters.Clear()
			cmdGLSL_UST.Connection = cnnPGMDBIBS
			cmdGLSL_UST.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"

			cmdGLSL_UST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iUSFIRMA
			cmdGLSL_UST.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = Gruppe
			cmdGLSL_UST.CommandType = CommandType.Text

			daGLSL_UST.SelectCommand = cmdGLSL_UST

			dtGLSL_UST = New DataTable
			daGLSL_UST.Fill(dtGLSL_UST)

			' With no tax rows the user sees a one-button message built from ASKText keys T0 to
			' T5, B0 to B5 and BI, DD_UST is hidden and the method returns before binding.
			If dtGLSL_UST.Rows.Count = 0 Then

				ASKText = ""
				PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & CStr(iUSFIRMA) & "'gefunden!")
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

				DD_UST.Hide()

				Exit Sub
			End If
		Catch ex As Exception
			' Query errors are reported through GL.Fehlermeldung and the method stops, so DD_UST
			' keeps whatever source it had before.
			Dim EM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
			Exit Sub
		Finally
			If IsNothing(cmdGLSL_UST) = False Then cmdGLSL_UST.Dispose()
		End Try

		Dim dtUST As New DataTable
		dtUST.Clear()
		dtUST.Columns.Clear()
		dtUST.Columns.Add("KEY", GetType(String))
		dtUST.Columns.Add("TEX", GetType(String))

		' A blank first row lets the dropdown show no selection.
		dtUST.Rows.Add("", "")

		' Each tax row becomes KEY = SL_UST and TEX = "SL_UST · BEZ · (SATZ %)"; for example,
		' SL_UST "1", BEZ "Voll" and SATZ 19 give the text "1 · Voll · (19 %)" with key "1".
		For L As Integer = 0 To dtGLSL_UST.Rows.Count - 1
			dtUST.Rows.Add(iBSStr(dtGLSL_UST.Rows(L).Item("SL_UST")).Trim, iBSStr(dtGLSL_UST.Rows(L).Item("SL_UST")).Trim & " · " & iBSStr(dtGLSL_UST.Rows(L).Item("BEZ")).Trim & " · (" & iBSInt(dtGLSL_UST.Rows(L).Item("SATZ")) & " %)")
		Next L

		' The visible text comes from TEX while the value handed to ValueChanged comes from KEY.
		DD_UST.DataSource = dtUST
		DD_UST.DisplayMember = "TEX"
		DD_UST.ValueMember = "KEY"

		DD_UST.Appearance.ForeColor = FARBE_ANZ_V
		DD_UST.Appearance.BackColor = FARBE_ANZ_H

	End Sub
	''' <summary>
	''' Stores the chosen key as an integer in UST_300 through iBSInt.
	''' </summary>
	Private Sub DD_UST_ValueChanged(sender As Object, e As EventArgs) Handles DD_UST.ValueChanged
		UST_300 = iBSInt(DD_UST.Value)
	End Sub
	''' <summary>
	''' Lays out the dropdown grid: one group "T1", with group-by box and column headers hidden,
	''' only the TEX column visible, and cells disabled so rows can be picked but not edited. Layout
	''' errors are reported through GL.Fehlermeldung instead of being raised.
	''' </summary>
	Private Sub DD_UST_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_UST.InitializeLayout
		Try
			Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
			band.LevelCount = 1
			band.GroupHeadersVisible = False
			band.Groups.Add("T1")

			e.Layout.GroupByBox.Hidden = True
			band.ColHeadersVisible = False

			e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

			e.Layout.EmptyRowSettings.ShowEmptyRows = True

			DD_UST.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
			DD_UST.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

			For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
				column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
				column.Group = band.Groups("T1")
				' Column keys are compared in lower case, so "TEX" from L_HOLE_MW lands in the
				' "tex" case; every other column, including KEY, is hidden.
				Select Case column.Key.ToLower
					Case "tex"
						column.Header.Caption = "Wählen Sie den Umsatzsteuerschlüssel."
						column.Header.ToolTipText = ""
						column.Width = 250
						column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
						column.Header.Appearance.BackColor = HeaderFarbe
						column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
						column.CellAppearance.ForeColor = OZANZ_FARBE_V
						column.CellAppearance.BackColor = OZANZ_FARBE_H
						column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
						column.Level = 0
					Case Else
						column.Hidden = True
				End Select
			Next

			Dim lfdNr As Integer = 0

			' TEX is placed first among the visible columns.
			e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = lfdNr
			lfdNr += 1

			Dim PruefungAktivieren As Boolean = False
			Dim c As Color = Color.Red

			For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In DD_UST.Rows
				If PruefungAktivieren = True Then
					row.Cells("TYP").Appearance.ForeColor = c
				End If
			Next
		Catch ex As Exception
			Dim EM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
		End Try
	End Sub

#Region "Form1 | Key-Steuerung"

	''' <summary>
	''' F1 to F6 focus and click the buttons of the same name, and returning True marks the key as
	''' handled so it goes no further; all other keys go to the base dialog-key handling.
	''' </summary>
	Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
		If Keys.F1 = keyData Then
			' Focus comes before PerformClick, so the button is the active control when its click
			' handler runs.
			F1.Focus()
			F1.PerformClick()
			Return True
		End If
		If Keys.F2 = keyData Then
			F2.Focus()
			F2.PerformClick()
			Return True
		End If
		If Keys.F3 = keyData Then
			F3.Focus()
			F3.PerformClick()
			Return True
		End If
		If Keys.F4 = keyData Then
			F4.Focus()
			F4.PerformClick()
			Return True
		End If
		If Keys.F5 = keyData Then
			F5.Focus()
			F5.PerformClick()
			Return True
		End If
		If Keys.F6 = keyData Then
			F6.Focus()
			F6.PerformClick()
			Return True
		End If

		Return MyBase.ProcessDialogKey(keyData)
	End Function

#End Region


End Class
