' Handles the menu items and the entry of five level numbers on this form, each level having the
' digit count held in G_OZST1 to G_OZST5. The INFO item reads the global settings row from KAVOR,
' builds the BAR_Global.PROGRAMM_INFO path from it and then opens an ANZINFO window. The level
' fields run from H_ST5 down to H_ST1 and then to B_NN: Enter highlights a field and shows its
' digit count in the status bar, Up/Down/Enter move along the chain, and Leave left-pads the value
' with zeros or rejects it. Every error message is built by filling the T0–T5, B0–B5 and BI items
' of the shared ASKText before calling ASK().
#Region "Imports"

Imports System.Windows
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL


#End Region


Partial Friend Class KABGL113
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Members"

#End Region

	''' <summary>
	''' Loads the global settings, derives the INFO path into BAR_Global.PROGRAMM_INFO and then
	''' opens ANZINFO; the dialog opens only after that path has been set without error.
	''' </summary>
	Private Sub tsm_INFO_Click(sender As Object, e As System.EventArgs) Handles tsm_INFO.Click
		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()

		Try
			cmd.Connection = cnnPGMKAIBS
			' ODBC binds "?" placeholders by position, not by name, so the two Parameters.Add
			' calls must stay in the same order as PROGRAMM and BENUTZER in the SQL.
			cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
			cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
			cmd.CommandType = CommandType.Text
			daKAVOR.SelectCommand = cmd
			' Fill adds rows to whatever the table already holds, so the table is cleared first;
			' otherwise rows from an earlier click would remain and Rows(0) could be stale.
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)

			Dim sDRVOR As String = ""

			' With no global row there is no INFO directory, so only the message is shown and the
			' sub returns; the Finally block still disposes cmd on this early exit.
			If dtKAVOR.Rows.Count = 0 Then

				BAR_Global.ASKText = ""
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

				' Only the first matching row is used. The INFO item of the DRVOR text is trimmed
				' and joined with the fixed folder name, for example " D:\Info " becomes
				' "D:\Info\Globaländerung Positionen".
				sDRVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
				BAR_Global.PROGRAMM_INFO = iBSStr(GetItemID(sDRVOR, "INFO")).Trim + "\" + "Globaländerung Positionen"

			End If

		Catch ex As System.Exception
			Dim st As New System.Diagnostics.StackTrace()
			Dim fmld As New GL.Fehlermeldung(st, ex, False, "")
			' Leaving here after the error report keeps the dialog from opening with an unset or
			' outdated PROGRAMM_INFO.
			Exit Sub
		Finally
			If Not cmd Is Nothing Then cmd.Dispose()
		End Try

		Dim Dia As New ANZINFO
		' As an owned form, the dialog is minimized and closed together with this form and stays
		' in front of it.
		AddOwnedForm(Dia)
		Dia.ShowInTaskbar = True
		Dia.Text = Me.Text

		Try
			' Show is non-modal, so this handler returns at once and the user can keep working on
			' the form while the dialog is open.
			Dia.Show()
			Dia.Activate()

		Catch ex As Exception
			Dim st As New System.Diagnostics.StackTrace()
			Dim fmld As New GL.Fehlermeldung(st, ex, False, "")
		Finally
		End Try
	End Sub


    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
		KAS111.KAS111_FASTVIEWER_CLIENT()
	End Sub


    '*****************************************************************************************************************
	Private Sub tsm_EXART_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_EXCEL.Click

		' Reopening the options menu and then its nested export menu leaves the menu expanded
		' after this item is clicked, since a click normally closes the drop-down.
		tsm_OPTIONEN.ShowDropDown()
		tsm_EXART.ShowDropDown()

	End Sub


    '*****************************************************************************************************************
	Private Sub tsm_QUER_Click(sender As System.Object, e As System.EventArgs) Handles tsm_QUER.Click

		tsm_OPTIONEN.ShowDropDown()
		tsm_EXART.ShowDropDown()

	End Sub


    '*****************************************************************************************************************
	Private Sub H_ST5_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST5.Enter

		' Entering level 5 clears level 4, so the lower level has to be typed again after the
		' higher one is changed.
		H_ST4.Value = ""

		H_ST5.Appearance.ForeColor = FARBE_AKT_V
		H_ST5.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Stufe 5: Stellenanzahl=" & G_OZST5 & " Stelle(n)")
		Me.Refresh()

	End Sub


	''' <summary>
	''' Down moves on to level 4, while Up and Enter keep focus on this field; Right, Left,
	''' PageDown, Home and End have empty cases and do nothing here.
	''' </summary>
	Private Sub H_ST5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_ST5.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				H_ST5.Focus()

			Case Keys.Down
				H_ST4.Focus()

			Case Keys.Right

			Case Keys.Left

			Case Keys.PageDown

			Case Keys.Home

			Case Keys.Enter
				H_ST5.Focus()

			Case Keys.End

		End Select

	End Sub


	''' <summary>
	''' On leaving, colours and status text are reset first, so the display is restored even when
	''' validation then fails and focus is forced back.
	''' </summary>
	Private Sub H_ST5_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST5.Leave

		H_ST5.Appearance.ForeColor = FARBE_ANZ_V
		H_ST5.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Me.Refresh()

		' An empty field is accepted without padding or length checks.
		If H_ST5.Value = "" Then Exit Sub

		Dim bytI As Integer = 0

		' IndexOf returns -1 when there is no dot, so any value >= 0 means a '.' is present
		' somewhere in the text.
		bytI = H_ST5.Text.IndexOf(".")
		If bytI >= 0 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' beinhalten.")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST5.Focus()
			Exit Sub

		End If

		' Pads with leading zeros up to the required length; for example, with G_OZST5 = 3, "7"
		' becomes "07" and then "007", and bytI ends at 3.
		bytI = H_ST5.Text.Length
		If bytI < G_OZST5 Then
			Do While bytI < G_OZST5
				H_ST5.Text = "0" & H_ST5.Text
				bytI = bytI + 1

			Loop
		End If


		' Padding only ever brings bytI up to G_OZST5, so this branch is reached only when the
		' typed text was already longer than allowed; for example "1234" with 3 digits fails here.
		If bytI > G_OZST5 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST5 & "' Stellen lang sein!")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST5.Focus()
			Exit Sub

		End If

	End Sub


    '*****************************************************************************************************************
	Private Sub H_ST4_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST4.Enter

		H_ST4.Appearance.ForeColor = FARBE_AKT_V
		H_ST4.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Stufe 4: Stellenanzahl=" & G_OZST4 & " Stelle(n)")
		Me.Refresh()

	End Sub


	''' <summary>
	''' Up clears this level before going back to level 5, so no lower value stays behind when the
	''' user returns to a higher level.
	''' </summary>
	Private Sub H_ST4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_ST4.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				H_ST4.Value = ""
				H_ST5.Focus()

			Case Keys.Down
				H_ST3.Focus()

			Case Keys.Right

			Case Keys.Left

			Case Keys.PageDown

			Case Keys.Home

			Case Keys.Enter
				H_ST3.Focus()

			Case Keys.End

		End Select

	End Sub


	''' <summary>
	''' Uses the same checks as the level 5 field (empty allowed, no dot, zero-pad, too long
	''' rejected), but against G_OZST4.
	''' </summary>
	Private Sub H_ST4_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST4.Leave

		H_ST4.Appearance.ForeColor = FARBE_ANZ_V
		H_ST4.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Me.Refresh()

		If H_ST4.Value = "" Then Exit Sub

		Dim bytI As Integer = 0

		bytI = H_ST4.Text.IndexOf(".")
		If bytI >= 0 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' beinhalten.")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST4.Focus()

			Exit Sub

		End If

		' Example: with G_OZST4 = 2, "5" is padded to "05"; "123" is left unchanged and then fails
		' the length check below.
		bytI = H_ST4.Text.Length
		If bytI < G_OZST4 Then
			Do While bytI < G_OZST4
				H_ST4.Text = "0" & H_ST4.Text
				bytI = bytI + 1

			Loop
		End If

		If bytI > G_OZST4 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST4 & "' Stellen lang sein!")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST4.Focus()
			Exit Sub

		End If
	End Sub


    '*****************************************************************************************************************
	Private Sub H_ST3_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST3.Enter

		H_ST3.Appearance.ForeColor = FARBE_AKT_V
		H_ST3.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Stufe 3: Stellenanzahl=" & G_OZST3 & " Stelle(n)")
		Me.Refresh()

	End Sub


	''' <summary>
	''' Same navigation pattern as level 4: Up clears this field and returns to level 4, while Down
	''' and Enter advance to level 2.
	''' </summary>
	Private Sub H_ST3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_ST3.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				H_ST3.Value = ""
				H_ST4.Focus()

			Case Keys.Down
				H_ST2.Focus()

			Case Keys.Right

			Case Keys.Left

			Case Keys.PageDown

			Case Keys.Home

			Case Keys.Enter
				H_ST2.Focus()

			Case Keys.End

		End Select

	End Sub


	''' <summary>
	''' Same rules as the other level fields, here against G_OZST3; focus is sent back to H_ST3
	''' after either error.
	''' </summary>
	Private Sub H_ST3_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST3.Leave

		H_ST3.Appearance.ForeColor = FARBE_ANZ_V
		H_ST3.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Me.Refresh()

		If H_ST3.Value = "" Then Exit Sub

		Dim bytI As Integer = 0
		bytI = H_ST3.Text.IndexOf(".")

		If bytI >= 0 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' beinhalten.")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST3.Focus()
			Exit Sub

		End If

		' bytI is reused here, first holding the dot position and now the text length, and
		' afterwards the padded length that the next check compares.
		bytI = H_ST3.Text.Length
		If bytI < G_OZST3 Then
			Do While bytI < G_OZST3
				H_ST3.Text = "0" & H_ST3.Text
				bytI = bytI + 1

			Loop
		End If

		If bytI > G_OZST3 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST3 & "' Stellen lang sein!")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST3.Focus()
			Exit Sub

		End If
	End Sub


    '*****************************************************************************************************************
	Private Sub H_ST2_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST2.Enter

		H_ST2.Appearance.ForeColor = FARBE_AKT_V
		H_ST2.Appearance.BackColor = FARBE_AKT_H
		' Unlike levels 3 to 5, the status text for levels 2 and 1 also gives an example of what
		' the level stands for.
		iBS_SetStatusText("Stufe 2 [z.B. Los]: Stellenanzahl=" & G_OZST2 & " Stelle(n)")
		Me.Refresh()

	End Sub


	Private Sub H_ST2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_ST2.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				H_ST2.Value = ""
				H_ST3.Focus()

			Case Keys.Down
				H_ST1.Focus()

			Case Keys.Right

			Case Keys.Left

			Case Keys.PageDown

			Case Keys.Home

			Case Keys.Enter
				H_ST1.Focus()

			Case Keys.End

		End Select

	End Sub


	''' <summary>
	''' Same rules as the other level fields, here against G_OZST2.
	''' </summary>
	Private Sub H_ST2_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST2.Leave

		H_ST2.Appearance.ForeColor = FARBE_ANZ_V
		H_ST2.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Me.Refresh()

		If H_ST2.Value = "" Then Exit Sub

		Dim bytI As Integer = 0

		bytI = H_ST2.Text.IndexOf(".")
		If bytI >= 0 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' beinhalten.")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST2.Focus()
			Exit Sub

		End If

		bytI = H_ST2.Text.Length
		If bytI < G_OZST2 Then
			Do While bytI < G_OZST2
				H_ST2.Text = "0" & H_ST2.Text
				bytI = bytI + 1

			Loop
		End If


		' Reached only for text longer than G_OZST2, because shorter text has already been padded
		' to exactly that length.
		If bytI > G_OZST2 Then
			BAR_Global.ASKText = ""
			PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST2 & "' Stellen lang sein!")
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
			BAR_Global.DollarStatus = 0

			ASK()
			H_ST2.Focus()
			Exit Sub

		End If

	End Sub


    '*****************************************************************************************************************
	Private Sub H_ST1_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST1.Enter

		H_ST1.Appearance.ForeColor = FARBE_AKT_V
		H_ST1.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Stufe 1 [z.B. Titel]: Stellenanzahl=" & G_OZST1 & " Stelle(n)")
		Me.Refresh()

	End Sub


	''' <summary>
	''' As the last level field, Down and Enter move on to B_NN, and Up clears this field and goes
	''' back to level 2.
	''' </summary>
	Private Sub H_ST1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_ST1.KeyDown

		Select Case e.KeyValue

			Case Keys.Up
				H_ST1.Value = ""
				H_ST2.Focus()

			Case Keys.Down
				B_NN.Focus()

			Case Keys.Right

			Case Keys.Left

			Case Keys.PageDown

			Case Keys.Home

			Case Keys.Enter
				B_NN.Focus()

			Case Keys.End

		End Select
	End Sub


End Class
