' Form logic for a wage-group screen (the form that declares LOANZ, KAANZ, WGANZ and XXANZ).
' L_START runs the start-up: it checks access, opens two ODBC connections, loads the lookup data
' through the L_HOLE_* calls and prepares the KASLON adapter with generated commands. The event
' handlers then let the user jump to a wage group by number (WG) or search incrementally (SUEIN).
' L_LO_TREE reads or creates the shared KAVOR settings row and picks a tree builder by how many
' levels are defined. The methods share the form fields ASKText/DollarStatus for message boxes,
' StartMerker to mute keyboard handling during start-up, and lost1..lost5/lotre for the level
' layout.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisse"
	''' <summary>
	''' Resets WG's colours and status text, then tries to find the typed number among the WGANZ
	''' rows and activate that row; if nothing matches, the user is told and kept in the field.
	''' </summary>
	Private Sub WG_Leave(sender As Object, e As EventArgs) Handles WG.Leave
        WG.Appearance.ForeColor = FARBE_ANZ_V
        WG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

		' If the comparison itself throws, the field is reset to an empty string and the handler
		' leaves without searching.
		Try
			If WG.Value = Nothing Then
				Exit Sub
			End If
		Catch ex As Exception
			WG.Value = ""
			Exit Sub
		End Try

		' Only the grid cell is trimmed, so a cell holding " 12 " matches an entry of "12"; the
		' first matching row is activated.
		Dim ROW As UltraGridRow
		For Each ROW In WGANZ.Rows
			If iBSStr(ROW.Cells("NUMMER").Value).Trim = WG.Value Then
				ROW.Activated = True
				Exit Sub
			End If
		Next

		' ASKText is rebuilt from scratch for every message; the T0 text and the B0 button caption
		' are the only non-empty items.
		ASKText = ""
		PutItemID(ASKText, "T0", "Die eingegebene Lohngruppe ist nicht vorhanden!")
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

		' Clearing and refocusing keeps the user in the wage-group field until a valid number is
		' entered or the field is left empty.
		WG.Value = Nothing
		WG.Focus()
	End Sub
	Private Sub tsm_N_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_N.Click
		LOANZ.Focus()
	End Sub

	Private Sub tsm_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F.Click
		SUEIN.Visible = True
		SUEIN.Focus()
	End Sub
	Private Sub tsm_X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_X.Click
		H_NUMMER.Focus()
	End Sub
#End Region
#Region " SUEIN.....: Eingabe und Suche "
	''' <summary>
	''' Runs SUCHEN on dvKASLON for every keystroke. A leading '#' is stripped and sets bEnthaelt to
	''' True; otherwise bEnthaelt is False. For example, "#mai" searches "mai" with True, "mai"
	''' searches with False, and an empty box or a lone "#" does nothing. L_START sets the box to
	''' lower case.
	''' </summary>
	Private Sub SUEIN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
		Dim SuchName As String
		Dim bEnthaelt As Boolean
		SuchName = iBSStr(SUEIN.Value).Trim
		bEnthaelt = True
		If SuchName = "" Then Exit Sub
		If SuchName.Substring(0, 1) = "#" Then
			Dim Laenge As Integer = SuchName.Length
			If Laenge = 1 Then
				Exit Sub
			Else
				bEnthaelt = True
				SuchName = SuchName.Substring(1, Laenge - 1)
			End If
		Else
			bEnthaelt = False
		End If
		Call SUCHEN(dvKASLON, SuchName, bEnthaelt)
	End Sub
	Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
		iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
		Me.Refresh()
	End Sub
	''' <summary>
	''' Ignored while StartMerker is set during L_START. Only Down and Enter act: they move focus to
	''' LOANZ and hide the search box. The other listed keys and Case Else do nothing.
	''' </summary>
	Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
		If StartMerker Then Exit Sub
		Select Case e.KeyValue
			Case Keys.Up
			Case Keys.Down
				LOANZ.Focus()
				SUEIN.Visible = False
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.PageUp
			Case Keys.Home
			Case Keys.Enter
				LOANZ.Focus()
				SUEIN.Visible = False
			Case Keys.End
			Case Else
				Exit Sub
		End Select
	End Sub
	Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
	End Sub
#End Region
#Region "Subs"
    ''' <summary>
    ''' ART "AUS" swaps the progress bar back for F1/F2. Any other value resets the bar to 0 and
    ''' stretches it over the combined width of F1 and F2, so V_MAX = 40 gives 40 steps of 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F1.Show()
            F2.Show()
        Else
            UPB.Value = 0
            UPB.Width = F1.Width + F2.Width
            F1.Hide()
            F2.Hide()
            UPB.Show()
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed look; otherwise the bar is drawn in
            ' UPB_FARBE_V/UPB_FARBE_H.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
	''' <summary>
	''' Stops at once, closing the form, when "024" occurs anywhere in VerboteneVarianten. Otherwise
	''' each later step relies on the one before it: fonts, connections, docking, lookup loads, then
	''' the KASLON adapter, and finally L_ANZ.
	''' </summary>
	Private Sub L_START()
		If VerboteneVarianten.IndexOf("024") >= 0 Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
			PutItemID(ASKText, "BI", "!")
			DollarStatus = 0
			ASK()
			Me.Close()
			Exit Sub
		End If

		KASOUT.START_INI()
		Call L_SCHRIST()

		Dim cmdKASLON As OdbcCommand
		Call PALAB(Me)

		StartMerker = True
		SUEIN.Visible = False

		SCHRITT.Height = 25
		SCHRITT.Value = 1

		' A failed open only sets DollarStatus to -999. That value is acted on after L_HOLE_VG,
		' which ends the form through L_ENDE.
		Try
			cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
			cnnPGMDBIBS.Open()
			cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
			cnnPGMKAIBS.Open()
		Catch ex As Exception
			DollarStatus = -999
		End Try

		LOANZ.Hide()
		LOANZ.Dock = DockStyle.Fill
		KAANZ.Hide()
		KAANZ.Dock = DockStyle.Fill
		WGANZ.Hide()
		WGANZ.Dock = DockStyle.Fill

		XXANZ.Hide()
		XXANZ.Dock = DockStyle.Fill

		Me.Text = "[" & LO_FIRMA & "] · " & Me_Text
		Me.AutoScroll = True

		iBS_SetStatusTextWidth(9999)
		iBS_StatusStrip.ForeColor = STATUS_FARBE_V
		iBS_StatusStrip.BackColor = STATUS_FARBE_H
		Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi


		L_HOLE_VG()
		If DollarStatus < 0 Then L_ENDE() : Exit Sub

		L_HOLE_SM()
		L_HOLE_KT()
		L_HOLE_KA()
		L_HOLE_WG()
		L_HOLE_LO()

        ' The FIRMA = -1 filter gives dtKASLON the KASLON column layout and fills only rows with
        ' that FIRMA. The command builder then derives the insert, update and delete commands from
        ' this select, and True names their parameters after the columns.
        cmdKASLON = New OdbcCommand
        cmdKASLON.Parameters.Clear()
		Try
			cmdKASLON.Connection = cnnPGMKAIBS
			cmdKASLON.CommandText = "SELECT * FROM KASLON WHERE FIRMA = -1"
			cmdKASLON.CommandType = CommandType.Text
			daKASLON.SelectCommand = cmdKASLON
			dtKASLON = New DataTable
			daKASLON.Fill(dtKASLON)
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
			Exit Sub
		Finally
		End Try
		Try
			cbKASLON = New OdbcCommandBuilder(daKASLON)
			daKASLON.InsertCommand = cbKASLON.GetInsertCommand(True)
			daKASLON.UpdateCommand = cbKASLON.GetUpdateCommand(True)
			daKASLON.DeleteCommand = cbKASLON.GetDeleteCommand(True)
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
			Exit Sub
		Finally
		End Try


		H_NUMMER.Value = ma_1
		SUEIN.Visible = False
		' Places the search box just to the right of the vertical splitter and makes it fill the
		' rest of the splitter's width.
		SUEIN.Location = New Point(SPLITTER_VER.SplitterDistance + 10, 25)
		SUEIN.Width = SPLITTER_VER.Width - SPLITTER_VER.SplitterDistance - 10
		SUEIN.Appearance.ForeColor = Color.Black
		SUEIN.Appearance.BackColor = Color.Wheat
		SUEIN.CharacterCasing = CharacterCasing.Lower

		UTOOLTIP.Enabled = TOOLTIP_EIN
		UTOOLTIP.InitialDelay = TT_DELAY

		' Tooltips end up enabled only when TOOLTIP_EIN is on and the tsm_TT menu item is checked.
		If TOOLTIP_EIN = False Then
			tsm_TT.Checked = False
			UTOOLTIP.Enabled = False
		Else
			If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
		End If

		L_ANZ()

		iBS_SetStatusText("")
		Me.Refresh()
		' Cleared last so SUEIN key handling stays off until the whole start-up has finished.
		StartMerker = False
	End Sub
	''' <summary>
	''' SCHRIST "Bold" makes every direct child control 8 pt bold and H_NUMMER 9 pt bold. Otherwise
	''' a checked tsm_SCHRIST forces 8 pt bold. Otherwise "Regular" applies regular 8 pt with
	''' H_NUMMER bold. Any other value leaves the fonts unchanged. Nested controls are not visited.
	''' </summary>
	Private Sub L_SCHRIST()
		If SCHRIST = "Bold" Then
			For Each ctl As Control In Me.Controls
				ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
			Next

			H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
		Else
			If tsm_SCHRIST.Checked Then
				For Each ctl As Control In Me.Controls
					ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
				Next
			Else
				If SCHRIST = "Regular" Then
					For Each ctl As Control In Me.Controls
						ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
					Next
					H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
				End If
			End If
		End If
	End Sub
	''' <summary>
	''' Shows the black-and-white hint only when the item becomes checked, then reopens the options
	''' menu so it stays visible after the click.
	''' </summary>
	Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
		If tsm_SW.Checked Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
		End If
		tsm_OPTIONEN.ShowDropDown()
	End Sub
#End Region
	''' <summary>
	''' Loads the single KAVOR settings row for PROGRAMM "STAUF" and BENUTZER "ALLE". If there is
	''' none, it first saves a default row with every group flag "F" and every level count "0".
	''' </summary>
	Public Sub L_LO_TREE()
		Dim cmdKAVOR As OdbcCommand
		cmdKAVOR = New OdbcCommand
		cmdKAVOR.Parameters.Clear()
		Try
			cmdKAVOR.Connection = cnnPGMKAIBS
			cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
			cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
			cmdKAVOR.CommandType = CommandType.Text
			daKAVOR.SelectCommand = cmdKAVOR
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)

			Dim cbKAVOR As OdbcCommandBuilder
			cbKAVOR = New OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
			daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

			Dim strDrvor As String = ""
			Dim rowKAVOR As DataRow
			' The default row is written back immediately through the generated insert command, so
			' later calls find it.
			If dtKAVOR.Rows.Count = 0 Then
				rowKAVOR = dtKAVOR.NewRow
				PutItemID(strDrvor, "TL_GRU", "F")
				PutItemID(strDrvor, "MA_GRU", "F")
				PutItemID(strDrvor, "GE_GRU", "F")
				PutItemID(strDrvor, "LO_GRU", "F")
				PutItemID(strDrvor, "TL_ST5", "0")
				PutItemID(strDrvor, "TL_ST4", "0")
				PutItemID(strDrvor, "TL_ST3", "0")
				PutItemID(strDrvor, "TL_ST2", "0")
				PutItemID(strDrvor, "TL_ST1", "0")
				PutItemID(strDrvor, "MA_ST5", "0")
				PutItemID(strDrvor, "MA_ST4", "0")
				PutItemID(strDrvor, "MA_ST3", "0")
				PutItemID(strDrvor, "MA_ST2", "0")
				PutItemID(strDrvor, "MA_ST1", "0")
				PutItemID(strDrvor, "GE_ST5", "0")
				PutItemID(strDrvor, "GE_ST4", "0")
				PutItemID(strDrvor, "GE_ST3", "0")
				PutItemID(strDrvor, "GE_ST2", "0")
				PutItemID(strDrvor, "GE_ST1", "0")
				PutItemID(strDrvor, "LO_ST5", "0")
				PutItemID(strDrvor, "LO_ST4", "0")
				PutItemID(strDrvor, "LO_ST3", "0")
				PutItemID(strDrvor, "LO_ST2", "0")
				PutItemID(strDrvor, "LO_ST1", "0")
				PutItemID(strDrvor, "X_POS", "0")
				PutItemID(strDrvor, "Y_POS", "0")
				rowKAVOR.Item("DRVOR") = strDrvor
				rowKAVOR.Item("PROGRAMM") = "STAUF"
				rowKAVOR.Item("BENUTZER") = "ALLE"
				dtKAVOR.Rows.Add(rowKAVOR)
				daKAVOR.Update(dtKAVOR)
			Else
				strDrvor = dtKAVOR.Rows(0).Item("DRVOR")
			End If

			lost5 = iBSInt(GetItemID(strDrvor, "LO_ST5"))
			lost4 = iBSInt(GetItemID(strDrvor, "LO_ST4"))
			lost3 = iBSInt(GetItemID(strDrvor, "LO_ST3"))
			lost2 = iBSInt(GetItemID(strDrvor, "LO_ST2"))
			lost1 = iBSInt(GetItemID(strDrvor, "LO_ST1"))

			' LO_GRU = "T" hands over to L_LO_GRU and skips the level logic entirely.
			If iBSStr(GetItemID(strDrvor, "LO_GRU")) = "T" Then
				L_LO_GRU()
				Exit Sub
			End If

			' With no first level defined, lotre is set to False and only a warning is shown.
			If lost1 = 0 Then
				lotre = False
				ASKText = ""
				PutItemID(ASKText, "T0", "Es ist keine Struktur definiert!")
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
				PutItemID(ASKText, "BI", "W")
				DollarStatus = 0
				ASK()
				Exit Sub
			End If

			L_LO_EIN()

			' The deepest non-zero level decides the path. Five or four levels only show a message
			' and return. Otherwise, for example, lost1 = 2, lost2 = 3, lost3 = 0 calls
			' L_LO_TREE2(2, 3).
			If lotre Then
				If lost5 > 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Die LO Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
					Exit Sub
				ElseIf lost4 > 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Die LO Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
					Exit Sub
				ElseIf lost3 > 0 Then
					L_LO_TREE3(lost1, lost2, lost3)
				ElseIf lost2 > 0 Then
					L_LO_TREE2(lost1, lost2)
				ElseIf lost1 > 0 Then
					L_LO_TREE1(lost1)
				End If
			End If
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
			Exit Sub
		Finally
			' The command is disposed on every path, including the early Exit Sub returns inside
			' the Try.
			If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
		End Try
	End Sub
End Class
