' Maintains KASFOR records keyed by NUMMER through a number field, a detail form and the FOANZ
' grid bound to dtFOR. Pressing Enter or Tab in H_NUMMER loads the record. An unknown number is
' created by L_ANL_NEU as a copy of the previously shown record, or of a seeded "0" record from
' L_ANL_0; it is saved at once and slotted into the grid in numeric FNR order. Focus then moves to
' BEZ, and entering any detail field raises ebene from 1 to 2, where L_SCHALTEN locks the number
' field, grid and search. L_LOESCHEN confirms, deletes by number and drops the grid row.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL
Imports iBSGLModule
Imports System.Environment

Partial Friend Class KASFO080
	Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Creates the KASFOR record for the number typed in H_NUMMER by copying every column of record
    ''' _aka, then overwriting NUMMER and setting BEZ to the placeholder "????". The row is written
    ''' to the database at once, and a matching FNR/BEZ row is inserted into dtFOR so the grid shows
    ''' it without a reload. Does nothing while StartMerker is True.
    ''' </summary>
    Sub L_ANL_NEU(ByVal _aka As String)
		
		Dim cmd As OdbcCommand
		Dim row As DataRow
		Dim dr As DataRow
		
		If StartMerker = True Then
			Exit Sub
		End If
		
		cmd = New OdbcCommand
		Try
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
			cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _aka
			cmd.CommandType = CommandType.Text
			' dtKASFOR is replaced, so the table holds only the template record and the rows added
			' below.
			daKASFOR.SelectCommand = cmd
			dtKASFOR = New DataTable
			daKASFOR.Fill(dtKASFOR)
			' With no template record, L_ANL_0 adds a "0" record to dtKASFOR, so Rows(0) below is
			' that seed row.
			If dtKASFOR.Rows.Count = 0 Then
				L_ANL_0()
			End If
		Catch ex As Exception
			Dim st As New StackTrace(True)
			Dim ff As New Fehlermeldung(st, ex, False, "")
			' On a read error the method stops before Rows(0) is touched; no record is created and
			' the grid is left unchanged.
			Exit Sub
		Finally
			cmd.Dispose()
		End Try
		
		' Rows(0) is the template; the loop copies every column by name, so a column added to
		' KASFOR is carried into the new record with no change here.
		row = dtKASFOR.Rows(0)
		dr = dtKASFOR.NewRow
		
		Dim col As DataColumn
		For Each col In dtKASFOR.Columns
			dr(col.ColumnName) = row(col.ColumnName)
		Next col
		
		Try
			' The number is converted with iBSStr and trimmed, the same form the grid search in
			' L_LOESCHEN compares against.
			dr("NUMMER") = iBSStr(H_NUMMER.Value).Trim
			dr("BEZ") = "????"
			dtKASFOR.Rows.Add(dr)

			Try
				' If saving fails, the error is reported and the method returns before dtFOR and
				' the grid are touched, although the new row stays in dtKASFOR.
				daKASFOR.Update(dtKASFOR)
			Catch ex1 As Exception
				Dim st1 As New StackTrace(True)
				Dim ff1 As New Fehlermeldung(st1, ex1, False, "")
				Exit Sub
			End Try
			Exit Try
		Catch ex As Exception
			Dim st As New StackTrace(True)
			Dim ff As New Fehlermeldung(st, ex, False, "")
		Finally
		End Try

		' FNR values are compared as numbers, not text, so 10 sorts after 9. The first entry goes
		' into an empty list.
		If dtFOR.Rows.Count = 0 OrElse CDec(dtFOR.Rows(dtFOR.Rows.Count - 1).Item("FNR")) < H_NUMMER.Value Then
			Dim dr1 As DataRow
			dr1 = dtFOR.NewRow
			dr1("FNR") = iBSStr(H_NUMMER.Value).Trim
			dr1("BEZ") = "????"
			' Appended at the end because the new number is larger than the last FNR.
			dtFOR.Rows.InsertAt(dr1, dtFOR.Rows.Count)
		Else
			' Otherwise the row goes before the first FNR that is larger. Example: FNR 2, 9, 15
			' and new number 10: 15 is not below 10, so the loop stops at index 2 and the list
			' becomes 2, 9, 10, 15. If no FNR is larger, for instance when the number equals the
			' last FNR, no row is inserted.
			For i As Integer = 0 To dtFOR.Rows.Count - 1
				If CDec(dtFOR.Rows(i).Item("FNR")) > H_NUMMER.Value Then
					' dr1 einfügen an Position i
					Dim dr1 As DataRow
					dr1 = dtFOR.NewRow
					dr1("FNR") = iBSStr(H_NUMMER.Value).Trim
					dr1("BEZ") = "????"
					dtFOR.Rows.InsertAt(dr1, i)
					Exit For
				End If
			Next i
		End If
		
		'----Daten aufbereiten-----------------------------------------
		
		FOANZ.DataSource = dtFOR
		Call L_ANZ()
		' Activates the grid row whose FNR equals the new number; rows before it are deactivated,
		' and rows after the match are not visited.
		For Each activerow As UltraWinGrid.UltraGridRow In FOANZ.Rows
			If iBSStr(activerow.Cells("FNR").Value) = H_NUMMER.Value Then
				activerow.Activated = True
				Exit For
			Else
				activerow.Activated = False
			End If
		Next
		StartMerker = False
		' Focus returns to H_NUMMER here, but the KeyDown handler that calls this method moves it
		' on to BEZ afterwards.
		H_NUMMER.Focus()
	End Sub
	''' <summary>
	''' Seeds KASFOR with a record numbered "0" and BEZ "????" so that L_ANL_NEU has a template when
	''' the requested one is missing. A save error is reported and not passed on, so the row stays
	''' in dtKASFOR and the caller carries on with it.
	''' </summary>
	Sub L_ANL_0()
		
		Dim row0 As DataRow
		row0 = dtKASFOR.NewRow
		
		Try
			row0("NUMMER") = "0"
			row0("BEZ") = "????"
			dtKASFOR.Rows.Add(row0)
			Try
				daKASFOR.Update(dtKASFOR)
			Catch ex11 As Exception
				Dim st11 As New StackTrace(True)
				Dim ff11 As New Fehlermeldung(st11, ex11, False, "")
			End Try
			Exit Try
		Catch ex As Exception
			Dim st As New StackTrace(True)
			Dim ff As New Fehlermeldung(st, ex, False, "")
		Finally
		End Try
	End Sub
	''' <summary>
	''' Deletes the KASFOR record whose number is in H_NUMMER after a confirmation dialog, then
	''' triggers F5 and removes the row from the grid.
	''' </summary>
	Private Sub L_LOESCHEN()
		Dim cmd As OdbcCommand
		Dim eintrag As String
		eintrag = H_NUMMER.Value
		
		' The dialog is described by keyed items in ASKText: T0 to T2 form the question with the
		' number quoted, and B0 and B1 hold the two button captions.
		ASKText = ""
		PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
		PutItemID(ASKText, "T1", "'" & eintrag & "'")
		PutItemID(ASKText, "T2", "gelöscht werden?")
		PutItemID(ASKText, "T3", "")
		PutItemID(ASKText, "T4", "")
		PutItemID(ASKText, "T5", "")
		PutItemID(ASKText, "B0", "Abbrechen")
		PutItemID(ASKText, "B1", "Satz löschen")
		PutItemID(ASKText, "B2", "")
		PutItemID(ASKText, "B3", "")
		PutItemID(ASKText, "B4", "")
		PutItemID(ASKText, "B5", "")
		PutItemID(ASKText, "BI", "?")
		' DollarStatus is reset before ASK so that only the answer left by this dialog is tested;
		' a value of 1 ends the method without deleting.
		DollarStatus = 0
		ASK()
		
		If DollarStatus = 1 Then
			Exit Sub
		End If
		
		cmd = New OdbcCommand
		Try
			cmd.Connection = cnnPGMKAIBS
			cmd.Parameters.Clear()
			cmd.CommandText = "DELETE FROM KASFOR WHERE NUMMER = ?"
			' eintrag is H_NUMMER.Value as typed, without trimming, and is used both for the
			' DELETE parameter and for the grid lookup.
			cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = eintrag
			cmd.CommandType = CommandType.Text
			If cmd.ExecuteNonQuery = 0 Then
			End If
		Catch ex As Exception
			' Any database error shows a single-button failure dialog and returns, leaving the
			' grid untouched.
			ASKText = ""
			PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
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
			cmd.Dispose()
		End Try
		' F5 is the same action the Up key triggers in H_NUMMER; it runs before the grid row is
		' removed.
		F5.PerformClick()
		
		
		' The grid row is found by its trimmed FNR and removed with Delete(False), so the grid
		' shows no prompt of its own; only the first match is removed.
		For Each activerow As UltraWinGrid.UltraGridRow In FOANZ.Rows
			If iBSStr(activerow.Cells("FNR").Value).Trim = eintrag Then
				activerow.Delete(False)
				Exit For
			End If
		Next
		H_NUMMER.Focus()
	End Sub
	''' <summary>
	''' Sets controls for the current ebene. At 1 (browsing), number entry, grid, search and Excel
	''' export are available and F7 means end. At any other value (editing), those are locked, F7
	''' means cancel and F8 is enabled.
	''' </summary>
	Private Sub L_SCHALTEN()
		
		' Both are enabled first, so a return to ebene 1 re-enables what the else branch disabled.
		H_NUMMER.Enabled = True
		FOANZ.Enabled = True
		
		If ebene = 1 Then
			F7.Text = "F7: Ende"
			F1.Enabled = True
			F5.Enabled = True
			F6.Enabled = True
			F8.Enabled = False
			F11.Enabled = True
			F12.Enabled = True
			FOANZ.Show()
			SUEIN.Enabled = True
			B_SUCH.Enabled = True
			B_EXCEL.Enabled = True
		Else
			Call L_ANZ()
			FOANZ.Enabled = False
			SUEIN.Enabled = False
			B_SUCH.Enabled = False
			B_EXCEL.Enabled = False
			F7.Text = "F7: Abbruch"
			H_NUMMER.Enabled = False
			F1.Enabled = False
			F5.Enabled = False
			F6.Enabled = False
			F7.Enabled = True
			F8.Enabled = True
			F11.Enabled = False
			F12.Enabled = False
		End If
	End Sub
	
	''' <summary>
	''' DollarStatus is cleared on entering the number field, and the colours mark it as the active
	''' field.
	''' </summary>
	Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
		DollarStatus = 0
		With H_NUMMER
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
		Me.Refresh()
	End Sub
	Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
		
		Dim aka As String
		Dim cmd As OdbcCommand
		
		' Escape and F7 click the F7 button, then leave through Case Else without a lookup.
		If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then
			F7.PerformClick()
		End If
		
		Select Case e.KeyValue
			' Only Enter and Tab reach the lookup below. Any other key not listed returns without
			' setting e.Handled, so the field processes it normally.
			Case Keys.Enter, Keys.Tab
			Case Keys.Up ' geht eins hoch
				Call F5.PerformClick()
				e.Handled = True
				Exit Sub
			Case Keys.PageUp
				
				' PageUp and PageDown repeat the one-step F5/F6 action six times (0 to 5).
				For i As Integer = 0 To 5
					F5.PerformClick()
				Next
				e.Handled = True
				Exit Sub
			Case Keys.Down
				Call F6.PerformClick()
				e.Handled = True
				Exit Sub
			Case Keys.PageDown
				
				For i As Integer = 0 To 5
					F6.PerformClick()
				Next
				e.Handled = True
				Exit Sub
			Case Else
				Exit Sub
		End Select
		
		' The number of the entry shown before the lookup is read first, because dtKASFOR is
		' replaced below. If the typed number does not exist yet, that entry becomes the template
		' for L_ANL_NEU; with none shown (no entries yet), the placeholder "0" as in L_ANZ.
		aka = If(dtKASFOR.Rows.Count = 0, "0", iBSStr(dtKASFOR.Rows(0).Item("NUMMER")).Trim)
		
		cmd = New OdbcCommand
		cmd.Parameters.Clear()
		Try
			cmd.Connection = cnnPGMKAIBS
			cmd.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
			cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
			cmd.CommandType = CommandType.Text
			' dtKASFOR is replaced by the looked-up record. An empty result means the number is
			' new, and L_ANL_NEU creates it from the template number read above.
			daKASFOR.SelectCommand = cmd
			dtKASFOR = New DataTable
			dtKASFOR.Clear()
			daKASFOR.Fill(dtKASFOR)
			If dtKASFOR.Rows.Count = 0 Then
				Call L_ANL_NEU(aka)
			Else
				Call L_ANZ()
			End If
		Catch ex As Exception
			Dim st As New StackTrace(True)
			Dim ff As New Fehlermeldung(st, ex, False, "")
		Finally
			cmd.Dispose()
		End Try
		
		' Moving focus to BEZ fires BEZ_Enter, which switches ebene from 1 to 2; this also happens
		' when the lookup raised an error.
		BEZ.Focus()
		
	End Sub
	''' <summary>
	''' Leaving the number field applies the FARBE_WIF colours, whereas the detail fields fall back
	''' to the FARBE_ANZ colours.
	''' </summary>
	Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
		With H_NUMMER
			.Appearance.ForeColor = FARBE_WIF_V
			.Appearance.BackColor = FARBE_WIF_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	''' <summary>
	''' Entering any detail field while ebene is 1 switches to editing level 2 and locks the browse
	''' controls through L_SCHALTEN. AKT_FELD records which field has focus.
	''' </summary>
	Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "BEZ"
		With BEZ
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
		
	End Sub
	''' <summary>
	''' Down and Enter move to the next field in the chain BEZ, HFOR, NFOR, NERG, VAR01, VBE01,
	''' MAX01, MIN01, VAR02, and Up moves to the previous one. Key value 127 clicks F7, and the
	''' other listed keys do nothing.
	''' </summary>
	Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
		
		Select Case e.KeyValue
			
			Case Keys.Up
				' BEZ is first in the chain, so Up keeps focus here.
				BEZ.Focus()
			Case Keys.Down
				HFOR.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				HFOR.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	''' <summary>
	''' Leaving restores the display colours and clears the status text, the same pattern every
	''' detail field below follows.
	''' </summary>
	Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
		With BEZ
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	''' <summary>
	''' Same entry handling as BEZ, so whichever detail field is entered first triggers the switch
	''' to level 2.
	''' </summary>
	Private Sub HFOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFOR.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "HFOR"
		With HFOR
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	''' <summary>
	''' HFOR sits between BEZ and NFOR in the focus chain.
	''' </summary>
	Private Sub HFOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HFOR.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				BEZ.Focus()
			Case Keys.Down
				NFOR.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NFOR.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub HFOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFOR.Leave
		With HFOR
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	Private Sub NFOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFOR.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "NFOR"
		With NFOR
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Nebenformelbeispiel: Dreieck über drei Seiten zur Ermittlung von s = (a + b + c)/2")
		Me.Refresh()
	End Sub
	''' <summary>
	''' NFOR sits between HFOR and NERG in the focus chain.
	''' </summary>
	Private Sub NFOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NFOR.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				HFOR.Focus()
			Case Keys.Down
				NERG.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				NERG.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub NFOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFOR.Leave
		With NFOR
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	Private Sub NERG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NERG.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "NERG"
		With NERG
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Nebenformelvariable. Der Wert dieses Feldes fliesst mit in die Hauptformel ein.")
		Me.Refresh()
	End Sub
	''' <summary>
	''' NERG hands focus on to VAR01, the variable name field.
	''' </summary>
	Private Sub NERG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NERG.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				NFOR.Focus()
			Case Keys.Down
				VAR01.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				VAR01.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub NERG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NERG.Leave
		With NERG
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	Private Sub VAR01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR01.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "VAR01"
		With VAR01
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
		Me.Refresh()
	End Sub
	Private Sub VAR01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VAR01.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				NERG.Focus()
			Case Keys.Down
				VBE01.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				VBE01.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub VAR01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR01.Leave
		With VAR01
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	Private Sub VBE01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE01.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "VBE01"
		With VBE01
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
		Me.Refresh()
	End Sub
	Private Sub VBE01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VBE01.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				VAR01.Focus()
			Case Keys.Down
				MAX01.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				MAX01.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub VBE01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE01.Leave
		With VBE01
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	Private Sub MAX01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX01.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "MAX01"
		With MAX01
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
		Me.Refresh()
	End Sub
	Private Sub MAX01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAX01.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				VBE01.Focus()
			Case Keys.Down
				MIN01.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				MIN01.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub MAX01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX01.Leave
		With MAX01
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
	Private Sub MIN01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN01.Enter
		If ebene = 1 Then
			ebene = 2
			Call L_SCHALTEN()
		End If
		AKT_FELD = "MIN01"
		With MIN01
			.Appearance.ForeColor = FARBE_AKT_V
			.Appearance.BackColor = FARBE_AKT_H
		End With
		Call iBS_SetStatusText("Minimalwert dieser Variablen.")
		Me.Refresh()
	End Sub
	''' <summary>
	''' MIN01 is last in this part of the chain; Down and Enter hand focus on to VAR02.
	''' </summary>
	Private Sub MIN01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIN01.KeyDown
		Select Case e.KeyValue
			Case Keys.Up
				MAX01.Focus()
			Case Keys.Down
				VAR02.Focus()
			Case Keys.Right
			Case Keys.Left
			Case Keys.PageDown
			Case Keys.Home
			Case Keys.Enter
				VAR02.Focus()
			Case 127
				Call F7.PerformClick()
			Case Keys.End
		End Select
	End Sub
	Private Sub MIN01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN01.Leave
		With MIN01
			.Appearance.ForeColor = FARBE_ANZ_V
			.Appearance.BackColor = FARBE_ANZ_H
		End With
		Call iBS_SetStatusText("")
		Me.Refresh()
	End Sub
End Class
