' Lists the current company's projects from KABPRO in a grid, lets the user mark rows, and writes
' one chosen status into every marked project. F3_Click loads the table, turns each stored status
' code into display text through the DD_STATUS combo, and builds a search helper column. It binds
' a DataView to PRANZ and reselects the row matching PROJEKT_NR. B_MARK sets the MARK cell of all
' grid rows at once, and B_KTR runs L_STA_UEB, which confirms through the shared
' ASKText/DollarStatus dialog, updates the marked rows and reloads the grid through F3. The hover
' handlers share one lazily created bold font.
Imports GL

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub F3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F3.Click
		SUEIN.Value = ""
		Dim cmdx As New Odbc.OdbcCommand()
		cmdx.Parameters.Clear()
		Dim i As Int32
		Dim zaehler As Int32
		Dim z2 As String

		Dim Z As Int32
		Dim Psp As String
		Dim j As Int32

		Dim zkey As Int32
		Dim zkey1 As String
		' The loop below overwrites DD_STATUS.Value for every row, so the user's selection is
		' saved here and put back in Finally.
		Dim selStatus As Object = DD_STATUS.Value

		Try
			cmdx.Connection = cnnPGMKAIBS
			' NUMMER is bound as Char, so "> '0'" is a text comparison and ORDER BY NUMMER sorts
			' the numbers as text.
			cmdx.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
			cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
			cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
			cmdx.CommandType = CommandType.Text

			daKABPRO.SelectCommand = cmdx
			dtKABPRO = New DataTable()
			daKABPRO.Fill(dtKABPRO)

			' On an empty result only an info dialog is shown; Exit Sub still runs Finally but
			' skips the row reselection below.
			If dtKABPRO.Rows.Count = 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Keine Projekte gefunden")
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
				Call ASK()
				Exit Sub

			End If
			Call L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
			HITS = dtKABPRO.Rows.Count

			zaehler = 0
			z2 = ""

			zkey = 0
			zkey1 = ""

			' Spalten hinzufügen
			dtKABPRO.Columns.Add("KALKA", GetType(String))
			dtKABPRO.Columns.Add("KALKN", GetType(Decimal))
			dtKABPRO.Columns.Add("ALL", GetType(String))
			dtKABPRO.Columns.Add("MARK", GetType(Boolean))

			For Z = 0 To dtKABPRO.Rows.Count - 1

				' Picks the progress step interval from the row count. Under 50 rows zaehler is
				' always 0, so every row after the first steps and repaints; with 250 rows Z Mod
				' 50 steps at Z = 50, 100, 150 and 200.
				If dtKABPRO.Rows.Count < 50 Then
					zaehler = 0
				ElseIf dtKABPRO.Rows.Count < 100 Then
					zaehler = Z Mod 10
				ElseIf dtKABPRO.Rows.Count < 500 Then
					zaehler = Z Mod 50
				ElseIf dtKABPRO.Rows.Count < 1000 Then
					zaehler = Z Mod 100
				ElseIf dtKABPRO.Rows.Count < 2000 Then
					zaehler = Z Mod 200
				ElseIf dtKABPRO.Rows.Count < 3000 Then
					zaehler = Z Mod 300
				ElseIf dtKABPRO.Rows.Count < 4000 Then
					zaehler = Z Mod 400
				ElseIf dtKABPRO.Rows.Count < 5000 Then
					zaehler = Z Mod 500
				Else
					zaehler = Z Mod 1000
				End If

				If zaehler = 0 And Z > 0 Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Projekte ['" & CStr(Z) & "' von'" & dtKABPRO.Rows.Count & "'] aktiv...")
					Refresh()
				End If

				Dim R As DataRow = dtKABPRO.Rows(Z)

				' The combo turns the stored status code into its display text. The user's
				' selection is put back in the Finally block.
				Psp = Trim(iBSStr(dtKABPRO.Rows(Z).Item("STATUS")))
				DD_STATUS.Value = Trim(iBSStr(dtKABPRO.Rows(Z).Item("STATUS")))
				' An empty code is left empty instead of taking whatever text the combo shows for
				' an empty value.
				If Trim(iBSStr(dtKABPRO.Rows(Z).Item("STATUS"))) <> "" Then
					R("STATUS") = DD_STATUS.Text
				End If
				' Each reload starts with no row marked.
				R("MARK") = False

				' The trimmed values are written back into the same row they were read from.
				R("NUMMER") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("NUMMER")))
				R("KUBEZ1") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("KUBEZ1")))
				R("KUBEZ2") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("KUBEZ2")))
				R("KUBEZ3") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("KUBEZ3")))
				R("KALKULATOR") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("KALKULATOR")))
				R("BAUFUEHRER") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("BAUFUEHRER")))

				Try
					' A null or non-date SUBMISSION throws on the conversion to Date; the empty
					' Catch then leaves that cell as it was read.
					Dim dat As Date = dtKABPRO.Rows(Z).Item("SUBMISSION")
					R("SUBMISSION") = dat
				Catch ex As Exception

				Finally

				End Try
				' The format uses the current culture's separators; with German settings 1234567.5
				' becomes "1.234.567,50".
				R("KALKA") = iBSDec(dtKABPRO.Rows(Z).Item("KALKULIERT")).ToString("###,###,###,##0.00")
				R("KALKN") = iBSDec(dtKABPRO.Rows(Z).Item("KALKULIERT"))

				' When the menu item is unchecked, BAUHERR keeps its value as read, untrimmed.
				If tsm_BAUHERR.Checked Then
					R("BAUHERR") = Trim(iBSStr(dtKABPRO.Rows(Z).Item("BAUHERR")))
				End If
				' Hilfsspalte
				R("ALL") = R("NUMMER") & R("KUBEZ1") & R("KUBEZ2") & R("KUBEZ3") & R("KALKULATOR") & R("BAUFUEHRER") & R("BAUHERR")

			Next
			' A new view is made on each reload, and the empty filter shows all rows.
			dvKABPRO = New DataView(dtKABPRO)
			dvKABPRO.RowFilter = ""

			PRANZ.DataSource = dvKABPRO
			iBS_SetStatusText("Fertig")
			Refresh()
			PRANZ.Focus()

		Catch ex As Exception
			' The error is passed with its stack trace to GL.Fehlermeldung; Exit Sub skips the
			' reselection, but Finally still runs.
			Dim st As New Diagnostics.StackTrace(CType(ex, Exception), True)
			Dim m_Fehlermeldung As New GL.Fehlermeldung(st, CType(ex, Exception), False, "")
			Exit Sub
		Finally
			cmdx.Dispose()
			DD_STATUS.Value = selStatus
			Cursor.Current = Cursors.Arrow
			Call L_PB_ANZ("AUS", 0)
		End Try

		' Rows are deselected until the first one whose NUMMER equals PROJEKT_NR; it is activated
		' and scrolled into view, and rows after it are not touched.
		For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
			If iBSStr(row.Cells("NUMMER").Value) = PROJEKT_NR Then
				row.Activated = True
				row.Selected = True
				PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
				Exit For
			Else
				row.Activated = False
				row.Selected = False
			End If
		Next

		ScrollenAktiv = False

	End Sub
	Private Sub B_MARK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_MARK.Click

		' The caption holds the state: a click flips it first, then MARK follows it, so after a
		' click showing "Alle Demarkieren" every row is marked.
		If B_MARK.Text = "Alle Demarkieren" Then
			B_MARK.Text = "Alle Markieren"
		Else
			B_MARK.Text = "Alle Demarkieren"
		End If

		For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
			If B_MARK.Text = "Alle Markieren" Then
				Zeile.Cells("MARK").Value = False
			Else
				Zeile.Cells("MARK").Value = True
			End If
		Next

	End Sub
	Private Sub B_KTR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_KTR.Click
		L_STA_UEB()
	End Sub
	''' <summary>
	''' Checks run in order: a status must be chosen, then at least one row must be marked, and only
	''' then is the user asked to confirm.
	''' </summary>
	Private Sub L_STA_UEB()
		ASKText = ""
		If DD_STATUS.Text = "" Then
			PutItemID(ASKText, "T0", "Sie haben keinen Projektstatus ausgewählt!")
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
			PutItemID(ASKText, "BI", "?")
			Call ASK()
			DD_STATUS.Focus()
		Else
			Dim MARK_ZAEHLER As Integer = 0
			Dim MARK_NUMMER As String = ""
			' MARK_NUMMER ends as the last marked number and is shown only when exactly one row is
			' marked.
			For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
				If Zeile.Cells("MARK").Value = True Then
					MARK_ZAEHLER = MARK_ZAEHLER + 1
					MARK_NUMMER = Trim(iBSStr(Zeile.Cells("NUMMER").Value))
				End If
			Next
			If MARK_ZAEHLER = 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Sie haben keine Projekte für die 'Statusübernahme' markiert!")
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
				Call ASK()
			Else


				ASKText = ""
				PutItemID(ASKText, "T0", "Soll der Projektstatus:")
				PutItemID(ASKText, "T1", "'" & DD_STATUS.Text & "'")
				PutItemID(ASKText, "T2", "in die '" & CStr(MARK_ZAEHLER) & "' markierten Projekte übernommen werden?")

				If MARK_ZAEHLER = 1 Then
					PutItemID(ASKText, "T3", "Markiertes Projekt=" & MARK_NUMMER)
				Else
					PutItemID(ASKText, "T3", "")
				End If

				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "OK")
				PutItemID(ASKText, "B1", "Abbruch und markierte Projekte entfernen")
				PutItemID(ASKText, "B2", "Abbruch und markierte Projekte 'nicht' entfernen")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "?")
				Dim aktualisierung As Int32 = 0
				Call ASK()
				' DollarStatus 2 clears both the selection and MARK of the marked rows, and 3
				' clears only the selection; any other result runs the update.
				If DollarStatus = 2 Then
					For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
						If Zeile.Cells("MARK").Value = True Then
							Zeile.Selected = False
							Zeile.Cells("MARK").Value = False
						End If
					Next
				ElseIf DollarStatus = 3 Then
					For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
						If Zeile.Cells("MARK").Value = True Then
							Zeile.Selected = False
						End If
					Next
				Else
					Call L_PB_ANZ("EIN", MARK_ZAEHLER)
					iBS_SetStatusText("Projektstatusübernahme aktiv...")
					Refresh()

					' From here the counter counts only marked rows whose update succeeded.
					MARK_ZAEHLER = 0
					' The form is disabled while updating; DoEvents keeps it repainting between
					' rows.
					Me.Enabled = False
					For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
						Application.DoEvents()
						If Zeile.Cells("MARK").Value = True Then
							UPB.PerformStep()
							Dim cmdx As New Odbc.OdbcCommand()
							Try
								cmdx.Connection = cnnPGMKAIBS
								cmdx.Parameters.Clear()
								cmdx.CommandText = "UPDATE KABPRO SET STATUS = ? WHERE FIRMA = ? AND NUMMER = ?"
								' The stored code from DD_STATUS.Value is written, not the display
								' text the grid shows.
								cmdx.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = DD_STATUS.Value
								cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
								cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Trim(iBSStr(Zeile.Cells("NUMMER").Value))
								cmdx.CommandType = CommandType.Text
								cmdx.ExecuteNonQuery()
								' Reached only after ExecuteNonQuery returns; a failing row shows
								' its own dialog and the loop goes on with the next row.
								MARK_ZAEHLER = MARK_ZAEHLER + 1
							Catch ex As Exception
								ASKText = ""
								PutItemID(ASKText, "T0", "Übernahme von '" & Trim(iBSStr(Zeile.Cells("NUMMER").Value)) & "' fehlgeschlagen!")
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
								Call ASK()
							Finally
								If Not cmdx Is Nothing Then
									cmdx.Dispose()
								End If
							End Try
						End If
					Next
					Me.Enabled = True
					Call L_PB_ANZ("AUS", 0)
					ASKText = ""
					PutItemID(ASKText, "T0", "Der Projektstatus wurde in '" & CStr(MARK_ZAEHLER) & "' Projekte übernommen!")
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
					Call ASK()
					' The reload shows the new statuses and clears all marks, but the B_MARK
					' caption keeps its last text.
					F3.PerformClick()
				End If

			End If
		End If
	End Sub

	''' <summary>
	''' Built on the first hover and then reused by every button's MouseEnter.
	''' </summary>
	Private m_HoverFont As Font

	Private Function L_HoverFont() As Font
		If m_HoverFont Is Nothing Then
			m_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		End If
		Return m_HoverFont
	End Function

	''' <summary>
	''' Entering also moves focus to the button; MouseLeave restores the FTAbi colour and the FTAf0
	''' font.
	''' </summary>
	Private Sub B_MARK_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles B_MARK.MouseEnter
		B_MARK.ForeColor = FTAbs
		B_MARK.Font = L_HoverFont()
		B_MARK.Focus()
	End Sub

	Private Sub B_MARK_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles B_MARK.MouseLeave
		B_MARK.ForeColor = FTAbi
		B_MARK.Font = FTAf0
	End Sub

	Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F2.MouseEnter
		F2.ForeColor = FTAbs
		F2.Font = L_HoverFont()
		F2.Focus()
	End Sub

	Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F2.MouseLeave
		F2.ForeColor = FTAbi
		F2.Font = FTAf0
	End Sub

	Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F3.MouseEnter
		F3.ForeColor = FTAbs
		F3.Font = L_HoverFont()
		F3.Focus()
	End Sub

	Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F3.MouseLeave
		F3.ForeColor = FTAbi
		F3.Font = FTAf0
	End Sub

	Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F7.MouseEnter
		F7.ForeColor = FTAbs
		F7.Font = L_HoverFont()
		F7.Focus()
	End Sub

	Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F7.MouseLeave
		F7.ForeColor = FTAbi
		F7.Font = FTAf0
	End Sub

End Class
