' This partial form class keeps its output-format checkboxes exclusive, handles several toolbar
' and menu actions, and drives keyboard and focus movement through the "VON" range fields and on
' into the "BIS" fields. Focus runs from ST5 down through ST4, ST3, ST2 and ST1 to POS and IND,
' and from IND on to the first level that is in use among the BIS fields. Each level's length
' comes from a G_OZ value. On entering a field, a zero length sends focus one field further down,
' so unused levels are skipped. On leaving a field, its value is left-padded with zeros to that
' length and, in the VON fields, copied into an empty matching BIS field. The INFO action reads
' the global settings row from KAVOR over ODBC, builds PROGRAMM_INFO from it, then opens an
' ANZINFO window owned by this form.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL373
	Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Controls_Click"
	''' <summary>
	''' A box that reads as unchecked here is checked again, so a click can never leave it cleared.
	''' When it is checked, the other format boxes are cleared and CB_BA is disabled, so only one
	''' format stays selected.
	''' </summary>
	Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
		If Not CB_DRW.Checked Then
			CB_DRW.Checked = True
		Else
			CB_DRD.Checked = False
			CB_PDF.Checked = False
			CB_VOR.Checked = False
			CB_EXL.Checked = False
			CB_XPS.Checked = False
			CB_BA.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Same exclusive pattern as CB_DRW_Click; CB_EXL is kept checked while the other format boxes
	''' are cleared.
	''' </summary>
	Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
		If Not CB_EXL.Checked Then
			CB_EXL.Checked = True
		Else
			CB_PDF.Checked = False
			CB_VOR.Checked = False
			CB_DRD.Checked = False
			CB_DRW.Checked = False
			CB_XPS.Checked = False
			CB_BA.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Same exclusive pattern again, with CB_XPS as the box that stays selected.
	''' </summary>
	Private Sub CB_XPS_Click(sender As Object, e As EventArgs) Handles CB_XPS.Click
		If Not CB_XPS.Checked Then
			CB_XPS.Checked = True
		Else
			CB_PDF.Checked = False
			CB_VOR.Checked = False
			CB_DRD.Checked = False
			CB_DRW.Checked = False
			CB_EXL.Checked = False
			CB_BA.Enabled = False
		End If
	End Sub
#End Region

#Region "TASTENFUNKTIONEN"
	Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

		' The command is created before the Try so the Finally block can dispose it on every path.
		Dim COMMON_DB_CMD As New OdbcCommand
		COMMON_DB_CMD.Parameters.Clear()

		' The empty Catch swallows any error in this block, such as a failed query or a value that
		' cannot be read as a string. Control then still reaches the code that opens the info
		' window, with PROGRAMM_INFO left at its earlier value.
		Try
			COMMON_DB_CMD.Connection = cnnPGMKAIBS
			' ODBC placeholders are positional, so the two parameters must be added in the same
			' order as the ? marks: PROGRAMM first, then BENUTZER.
			COMMON_DB_CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			COMMON_DB_CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
			COMMON_DB_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
			COMMON_DB_CMD.CommandType = CommandType.Text
			daKAVOR.SelectCommand = COMMON_DB_CMD
			' The table is cleared before filling so rows from an earlier call cannot affect the
			' row count below.
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)
			Dim PARAM1 As String = ""


			' With no GLOBAL/ALLE row there is no INFO directory. The message is built as keyed
			' items in ASKText, with text T0 and the single OK button B0, and shown through ASK.
			' The method then returns without opening the info window.
			If dtKAVOR.Rows.Count = 0 Then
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
				' Only the first matching row is used; its DRVOR column holds the keyed settings
				' string that is searched below.
				PARAM1 = dtKAVOR.Rows(0).Item("DRVOR")
			End If
			' The fixed subpath is appended to the trimmed INFO directory. For example, a
			' directory of "X:\Info" gives "X:\Info\373 Mengen Soll/Istvergleich".
			PROGRAMM_INFO = iBSStr(GetItemID(PARAM1, "INFO")).Trim & "\373 Mengen Soll/Istvergleich"
		Catch ex As Exception

		Finally
			If COMMON_DB_CMD IsNot Nothing Then COMMON_DB_CMD.Dispose()
		End Try
		Dim sm As New ANZINFO
		' As an owned form, the info window stays above this form and is minimized and closed
		' together with it.
		Me.AddOwnedForm(sm)
		sm.ShowInTaskbar = True
		sm.Text = Me.Text

		Try
			sm.Show()
			sm.Activate()
		Catch ex As Exception
			' Failures while showing the window are passed to Fehlermeldung together with the
			' current stack trace.
			Dim st As New Diagnostics.StackTrace
			Dim objFehler As New Fehlermeldung(st, ex)
			Exit Try

		Finally
		End Try
	End Sub

	Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
		KAS111.KAS111_FASTVIEWER_CLIENT()
	End Sub


	''' <summary>
	''' This item and the two after it only reopen the Optionen dropdown, so the menu stays open
	''' after the click.
	''' </summary>
	Private Sub tsm_MIT_BT_Click(sender As Object, e As EventArgs) Handles tsm_MIT_BT.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_SS_Click(sender As Object, e As EventArgs) Handles tsm_SS.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_Meldung_Click(sender As Object, e As EventArgs) Handles tsm_Meldung.Click
		tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
		' The toolbar button reuses the menu item's handler, so both run the same reset code.
		tsm_NORM.PerformClick()
	End Sub

	Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
		' The window is reset to the top-left of the desktop at 1200 by 600. WindowState is set to
		' Normal before SetDesktopBounds so the bounds apply to a restored window and not a
		' maximized one.
		x_pos = 0
		y_pos = 0
		Me.Width = 1200
		Me.Height = 600
		Me.WindowState = FormWindowState.Normal
		Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
	End Sub

#End Region

#Region "SCHRIFT"
	Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
		' While StartMerker is set, check changes are ignored, so setting the option in code does
		' not run L_SCHRIST or open the menu.
		If StartMerker Then Return
		L_SCHRIST()
		tsm_OPTIONEN.ShowDropDown()
	End Sub

#End Region

#Region "ST5_VON"
	Private Sub L_SCHALTEN()
	End Sub


	Private Sub ST5_VON_Enter(sender As Object, e As EventArgs) Handles ST5_VON.Enter

		L_SCHALTEN()

		' A length of zero means this level is not used, so focus passes down to ST4_VON. The
		' chain ST5 to ST4 to ST3 to ST2 to ST1 to POS therefore skips every unused level in turn.
		If G_OZST5 = 0 Then
			ST4_VON.Focus()
			Exit Sub
		End If

		iBS_SetStatusText("Positionsnummer")
		ST5_VON.Appearance.ForeColor = FARBE_AKT_V
		ST5_VON.Appearance.BackColor = FARBE_AKT_H
		' MaxLength is taken from the level's configured length, so no more digits can be typed
		' than the padding in Leave expects.
		ST5_VON.MaxLength = G_OZST5

	End Sub

	Private Sub ST5_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_VON.KeyDown

		' ST5_VON is the top field, so Up keeps focus here. Down and Enter move to ST4_VON, and
		' F16 triggers the F7 button as in every field of this chain.
		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				ST5_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				ST4_VON.Focus()

			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				ST4_VON.Focus()

			Case Keys.F16
				F7.PerformClick()
		End Select
	End Sub

	Private Sub ST5_VON_Leave(sender As Object, e As EventArgs) Handles ST5_VON.Leave
		iBS_SetStatusText("")
		ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
		ST5_VON.Appearance.BackColor = FARBE_ANZ_H

		' The value is left-padded with zeros, one character per loop pass, until it reaches
		' G_OZST5. For example, with G_OZST5 = 4 an entry of "7" becomes "0007". An empty value is
		' left empty.
		If ST5_VON.Value <> "" Then
			Do While ST5_VON.TextLength < G_OZST5
				ST5_VON.Value = 0 & ST5_VON.Value
			Loop
		End If
		' An empty upper bound is given the padded lower bound, so entering only the VON value
		' selects a single number.
		If ST5_BIS.Value = "" Then ST5_BIS.Value = ST5_VON.Value
	End Sub
#End Region

#Region "ST4_VON"
	Private Sub ST4_VON_Enter(sender As Object, e As EventArgs) Handles ST4_VON.Enter

		L_SCHALTEN()

		' A zero G_OZST4 sends focus on to ST3_VON; that field's own Enter check continues the
		' skip if it is also unused.
		If G_OZST4 = 0 Then
			ST3_VON.Focus()
			Exit Sub
		End If

		iBS_SetStatusText("Positionsnummer")
		ST4_VON.Appearance.ForeColor = FARBE_AKT_V
		ST4_VON.Appearance.BackColor = FARBE_AKT_H
		ST4_VON.MaxLength = G_OZST4


	End Sub

	Private Sub ST4_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_VON.KeyDown

		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				ST5_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				ST3_VON.Focus()

			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				ST3_VON.Focus()

			Case Keys.F16
				F7.PerformClick()
		End Select

	End Sub

	Private Sub ST4_VON_Leave(sender As Object, e As EventArgs) Handles ST4_VON.Leave
		iBS_SetStatusText("")
		ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
		ST4_VON.Appearance.BackColor = FARBE_ANZ_H

		If ST4_VON.Value <> "" Then
			Do While ST4_VON.TextLength < G_OZST4
				ST4_VON.Value = 0 & ST4_VON.Value
			Loop
		End If
		If ST4_BIS.Value = "" Then ST4_BIS.Value = ST4_VON.Value
	End Sub

#End Region

#Region "ST3_VON"
	''' <summary>
	''' Same enter, key and leave pattern as ST4_VON, one level lower, with G_OZST3 and neighbours
	''' ST4_VON and ST2_VON.
	''' </summary>
	Private Sub ST3_VON_Enter(sender As Object, e As EventArgs) Handles ST3_VON.Enter

		L_SCHALTEN()

		If G_OZST3 = 0 Then
			ST2_VON.Focus()
			Exit Sub
		End If
		iBS_SetStatusText("Positionsnummer")
		ST3_VON.Appearance.ForeColor = FARBE_AKT_V
		ST3_VON.Appearance.BackColor = FARBE_AKT_H
		ST3_VON.MaxLength = G_OZST3

	End Sub

	Private Sub ST3_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_VON.KeyDown

		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				ST4_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				ST2_VON.Focus()
			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				ST2_VON.Focus()
			Case Keys.F16
				F7.PerformClick()
		End Select

	End Sub

	Private Sub ST3_VON_Leave(sender As Object, e As EventArgs) Handles ST3_VON.Leave
		iBS_SetStatusText("")
		ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
		ST3_VON.Appearance.BackColor = FARBE_ANZ_H

		If ST3_VON.Value <> "" Then
			Do While ST3_VON.TextLength < G_OZST3
				ST3_VON.Value = 0 & ST3_VON.Value
			Loop
		End If
		If ST3_BIS.Value = "" Then ST3_BIS.Value = ST3_VON.Value
	End Sub

#End Region

#Region "ST2_VON"
	Private Sub ST2_VON_Enter(sender As Object, e As EventArgs) Handles ST2_VON.Enter
		L_SCHALTEN()

		If G_OZST2 = 0 Then
			ST1_VON.Focus()
			Exit Sub
		End If

		iBS_SetStatusText("Positionsnummer")
		ST2_VON.Appearance.ForeColor = FARBE_AKT_V
		ST2_VON.Appearance.BackColor = FARBE_AKT_H
		ST2_VON.MaxLength = G_OZST2
		' Unlike the other Enter handlers, this one also repaints the whole form after
		' highlighting the field.
		Me.Refresh()
	End Sub

	Private Sub ST2_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_VON.KeyDown

		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				ST3_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				ST1_VON.Focus()

			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				ST1_VON.Focus()

			Case Keys.F16
				F7.PerformClick()
		End Select
	End Sub

	Private Sub ST2_VON_Leave(sender As Object, e As EventArgs) Handles ST2_VON.Leave
		iBS_SetStatusText("")
		ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
		ST2_VON.Appearance.BackColor = FARBE_ANZ_H

		If ST2_VON.Value <> "" Then
			Do While ST2_VON.TextLength < G_OZST2
				ST2_VON.Value = 0 & ST2_VON.Value
			Loop
		End If
		If ST2_BIS.Value = "" Then ST2_BIS.Value = ST2_VON.Value
	End Sub

#End Region

#Region "ST1_VON"
	Private Sub ST1_VON_Enter(sender As Object, e As EventArgs) Handles ST1_VON.Enter
		L_SCHALTEN()

		' A zero G_OZST1 sends focus on to POS_VON, which is the end of the skip chain.
		If G_OZST1 = 0 Then
			POS_VON.Focus()
			Exit Sub
		End If

		iBS_SetStatusText("Positionsnummer")
		ST1_VON.Appearance.ForeColor = FARBE_AKT_V
		ST1_VON.Appearance.BackColor = FARBE_AKT_H
		ST1_VON.MaxLength = G_OZST1


	End Sub

	Private Sub ST1_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_VON.KeyDown

		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				ST2_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				POS_VON.Focus()

			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				POS_VON.Focus()

			Case Keys.F16
				F7.PerformClick()
		End Select

	End Sub

	Private Sub ST1_VON_Leave(sender As Object, e As EventArgs) Handles ST1_VON.Leave
		iBS_SetStatusText("")
		ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
		ST1_VON.Appearance.BackColor = FARBE_ANZ_H

		If ST1_VON.Value <> "" Then
			Do While ST1_VON.TextLength < G_OZST1
				ST1_VON.Value = 0 & ST1_VON.Value
			Loop
		End If
		If ST1_BIS.Value = "" Then ST1_BIS.Value = ST1_VON.Value


	End Sub

#End Region

#Region "POS_VON"
	''' <summary>
	''' POS_VON has no zero-length check, so the position field is always used and always receives
	''' focus.
	''' </summary>
	Private Sub POS_VON_Enter(sender As Object, e As EventArgs) Handles POS_VON.Enter
		L_SCHALTEN()
		iBS_SetStatusText("Positionsnummer")
		POS_VON.Appearance.ForeColor = FARBE_AKT_V
		POS_VON.Appearance.BackColor = FARBE_AKT_H
		POS_VON.MaxLength = G_OZPOS
	End Sub

	Private Sub POS_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_VON.KeyDown

		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				ST1_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				IND_VON.Focus()

			Case Keys.Right
				' Springe zum Feld rechts 
			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				IND_VON.Focus()

			Case Keys.F16
				F7.PerformClick()
		End Select

	End Sub

	Private Sub POS_VON_Leave(sender As Object, e As EventArgs) Handles POS_VON.Leave
		iBS_SetStatusText("")
		POS_VON.Appearance.ForeColor = FARBE_ANZ_V
		POS_VON.Appearance.BackColor = FARBE_ANZ_H

		' Padding to G_OZPOS works as in the level fields; for example, with G_OZPOS = 3 an entry
		' of "12" becomes "012".
		If POS_VON.Value <> "" Then
			Do While POS_VON.TextLength < G_OZPOS
				POS_VON.Value = 0 & POS_VON.Value
			Loop
		End If
		If POS_BIS.Value = "" Then POS_BIS.Value = POS_VON.Value
	End Sub

#End Region

#Region "IND_VON"
	Private Sub IND_VON_Enter(sender As Object, e As EventArgs) Handles IND_VON.Enter
		L_SCHALTEN()

		iBS_SetStatusText("Index")
		IND_VON.Appearance.ForeColor = FARBE_AKT_V
		IND_VON.Appearance.BackColor = FARBE_AKT_H
		IND_VON.MaxLength = G_OZIND

	End Sub

	Private Sub IND_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_VON.KeyDown

		Select Case e.KeyValue
			Case Keys.Up
				' Springe zum Feld oberhalb
				POS_VON.Focus()

			' Down moves to the first BIS field whose level is used, from top to bottom, with
			' POS_BIS as the fallback. For example, with G_OZST5 and G_OZST4 both 0 and G_OZST3 =
			' 2, focus goes to ST3_BIS.
			Case Keys.Down
				' Springe zum Feld unterhalb
				If G_OZST5 > 0 Then
					ST5_BIS.Focus()
				ElseIf G_OZST4 > 0 Then
					ST4_BIS.Focus()
				ElseIf G_OZST3 > 0 Then
					ST3_BIS.Focus()
				ElseIf G_OZST2 > 0 Then
					ST2_BIS.Focus()
				ElseIf G_OZST1 > 0 Then
					ST1_BIS.Focus()
				Else
					POS_BIS.Focus()
				End If

			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				' Enter uses the same choice as Down.
				If G_OZST5 > 0 Then
					ST5_BIS.Focus()
				ElseIf G_OZST4 > 0 Then
					ST4_BIS.Focus()
				ElseIf G_OZST3 > 0 Then
					ST3_BIS.Focus()
				ElseIf G_OZST2 > 0 Then
					ST2_BIS.Focus()
				ElseIf G_OZST1 > 0 Then
					ST1_BIS.Focus()
				Else
					POS_BIS.Focus()
				End If

			Case Keys.F16
				F7.PerformClick()
		End Select

	End Sub

	''' <summary>
	''' The index field gets no zero padding and is not copied into a BIS field.
	''' </summary>
	Private Sub IND_VON_Leave(sender As Object, e As EventArgs) Handles IND_VON.Leave
		iBS_SetStatusText("")
		IND_VON.Appearance.ForeColor = FARBE_ANZ_V
		IND_VON.Appearance.BackColor = FARBE_ANZ_H

	End Sub

#End Region

#Region "ST5_BIS"
	Private Sub ST5_BIS_Enter(sender As Object, e As EventArgs) Handles ST5_BIS.Enter

		L_SCHALTEN()

		' A zero G_OZST5 passes focus on to ST4_BIS, so the BIS chain skips unused levels the same
		' way as the VON chain.
		If G_OZST5 = 0 Then
			ST4_BIS.Focus()
			Exit Sub
		End If

		iBS_SetStatusText("Positionsnummer")
		ST5_BIS.Appearance.ForeColor = FARBE_AKT_V
		ST5_BIS.Appearance.BackColor = FARBE_AKT_H
		ST5_BIS.MaxLength = G_OZST5

	End Sub

	Private Sub ST5_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_BIS.KeyDown

		Select Case e.KeyValue
			' Up from the top BIS field goes back to POS_VON, not to IND_VON.
			Case Keys.Up
				' Springe zum Feld oberhalb
				POS_VON.Focus()

			Case Keys.Down
				' Springe zum Feld unterhalb
				ST4_BIS.Focus()
			Case Keys.Right
				' Springe zum Feld rechts 

			Case Keys.Left
				' Springe zum Feld links

			Case Keys.PageDown

			Case Keys.Home
				' Erste Text / Erste Zelle innerhalb des Feldes

			Case Keys.End
				' Letzte Text / Letzte Zelle innerhalb des Feldes

			Case Keys.Enter
				ST4_BIS.Focus()

			Case Keys.F16
				F7.PerformClick()
		End Select

	End Sub

	Private Sub ST5_BIS_Leave(sender As Object, e As EventArgs) Handles ST5_BIS.Leave
		iBS_SetStatusText("")
		ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
		ST5_BIS.Appearance.BackColor = FARBE_ANZ_H

		' The BIS value is padded to G_OZST5 just like the VON field, but nothing is copied back
		' into ST5_VON.
		If ST5_BIS.Value <> "" Then
			Do While ST5_BIS.TextLength < G_OZST5
				ST5_BIS.Value = 0 & ST5_BIS.Value
			Loop
		End If
	End Sub

#End Region


End Class
