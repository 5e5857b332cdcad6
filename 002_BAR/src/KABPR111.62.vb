' Handles right-clicks on the first two program-favourite toolbar buttons. A dialog built in
' ASKText offers to remove the favourite or move it one slot, and the answer comes back in
' DollarStatus. Each action loads the current user's KAUSERZ row through daKAUSERZ into dtKAUSERZ.
' It then edits the PROG_Nxx and PROG_Bxx items inside that row's DATEN string with GetItemID and
' PutItemID, and writes the row back with commands from an OdbcCommandBuilder. A removal adjusts
' the toolbar and menu controls directly, while a move calls L_HOLE_PF afterwards.
Imports System.Linq
Imports System.String
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.CompilerServices
Imports GL

Partial Class KABPR111
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' A left click falls through the empty Left case and does nothing; only the right button opens
	''' the favourite dialog.
	''' </summary>
	Private Sub tsb_P01_MouseDown(sender As Object, e As MouseEventArgs) Handles tsb_P01.MouseDown
		Select Case e.Button
			Case MouseButtons.Left
			Case MouseButtons.Right
				Dim dbCmd As Odbc.OdbcCommand
				' Alles aus ==> gewähltes Programm favorit kann nur einfach sein
				tsb_P01.Checked = False
				tsb_P02.Checked = False
				tsb_P03.Checked = False
				tsb_P04.Checked = False
				tsb_P05.Checked = False
				tsb_P06.Checked = False
				tsb_P07.Checked = False
				tsb_P08.Checked = False
				tsb_P09.Checked = False
				tsb_P10.Checked = False

				' ASKText is emptied first so the dialog holds only the items set below: T0 is the
				' question and B0 to B2 the captions. Slot 1 leaves B3 empty because there is no
				' slot to its left.
				ASKText = ""

				PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=1) entfernt werden?")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "Abbruch")
				PutItemID(ASKText, "B1", "OK")
				PutItemID(ASKText, "B2", "Nach rechts verschieben")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "?")
				' DollarStatus is zeroed before ASK so a stale value cannot pick a branch.
				' Afterwards 2 runs the removal and 3 the move right; any other value changes
				' nothing here.
				DollarStatus = 0
				ASK()
				If DollarStatus = 2 Then
					dbCmd = New Odbc.OdbcCommand
					Try
						dbCmd.Connection = cnnPGMKAIBS
						' The row is selected by user name alone, and later code reads Rows(0), so
						' the query must return at least one row for AppVar.BENUTZER.
						dbCmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
						dbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
						dbCmd.CommandType = CommandType.Text

						daKAUSERZ.SelectCommand = dbCmd
						daKAUSERZ.Fill(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						' A failed load leaves the Select at once, so nothing is edited or saved.
						Exit Select
					Finally
					End Try

					' The builder derives its INSERT, UPDATE and DELETE statements from the
					' SelectCommand assigned above, so that assignment has to come first; True
					' makes the parameters take their names from the columns.
					Dim cbKAUSERZ As New Odbc.OdbcCommandBuilder(daKAUSERZ)
					daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
					daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
					daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

					Dim DATEN As String
					Dim dr As DataRow
					DATEN = CType(dtKAUSERZ.Rows(0)("DATEN"), String)
					dr = dtKAUSERZ.Rows(0)

					' Blanking both the name item and the B item empties slot 1 inside DATEN;
					' every other PROG_ item keeps its value.
					PutItemID(DATEN, "PROG_N01", "")
					PutItemID(DATEN, "PROG_B01", "")
					dr("DATEN") = DATEN
					dr("BENUTZER") = AppVar.BENUTZER
					Try
						daKAUSERZ.Update(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						' Exit Select here still runs the Finally block, so dbCmd is disposed
						' before the handler ends.
						Exit Select
					Finally
						dbCmd.Dispose()
					End Try
					' A removal updates only this button, its separator and its menu text instead
					' of reloading. This runs only if Update succeeded.
					tsb_P01.Visible = False
					tss_P01.Visible = False
					tsm_SSL_01.Text = "Programm 01"
				ElseIf DollarStatus = 3 Then
					dbCmd = New Odbc.OdbcCommand
					Try
						dbCmd.Connection = cnnPGMKAIBS
						dbCmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
						dbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
						dbCmd.CommandType = CommandType.Text

						daKAUSERZ.SelectCommand = dbCmd
						daKAUSERZ.Fill(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						Exit Select
					Finally
					End Try

					Dim cbKAUSERZ As New Odbc.OdbcCommandBuilder(daKAUSERZ)
					daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
					daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
					daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

					Dim DATEN As String
					Dim dr As DataRow
					Dim Z1 As String
					Dim Z2 As String
					DATEN = CType(dtKAUSERZ.Rows(0)("DATEN"), String)
					dr = dtKAUSERZ.Rows(0)
					' Z1 and Z2 keep slot 1's values before they can be overwritten, so they can
					' be written into slot 2 afterwards.
					Z1 = iBSStr(GetItemID(DATEN, "PROG_N01"))
					Z2 = iBSStr(GetItemID(DATEN, "PROG_B01"))

					' Whether slot 2 is free is judged by PROG_B02 only. Example: N01=A, B01=a,
					' N02=B, B02=b swaps to N01=B, B01=b, N02=A, B02=a. If B02 is empty, A and a
					' move into slot 2 and slot 1 is cleared.
					If iBSStr(GetItemID(DATEN, "PROG_B02")) = "" Then
						PutItemID(DATEN, "PROG_N02", Z1)
						PutItemID(DATEN, "PROG_B02", Z2)
						PutItemID(DATEN, "PROG_N01", "")
						PutItemID(DATEN, "PROG_B01", "")
					Else
						PutItemID(DATEN, "PROG_N01", iBSStr(GetItemID(DATEN, "PROG_N02")))
						PutItemID(DATEN, "PROG_B01", iBSStr(GetItemID(DATEN, "PROG_B02")))
						PutItemID(DATEN, "PROG_N02", Z1)
						PutItemID(DATEN, "PROG_B02", Z2)
					End If
					dr("DATEN") = DATEN
					dr("BENUTZER") = AppVar.BENUTZER
					' Unlike the removal branch, a failed save here does not leave the Select, so
					' L_HOLE_PF is still called after the error is reported.
					Try
						daKAUSERZ.Update(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
					Finally
						dbCmd.Dispose()
					End Try
					' After a move the toolbar controls are not changed directly here; L_HOLE_PF
					' is called instead, as two slots may have changed.
					L_HOLE_PF()
				End If
		End Select
	End Sub
	''' <summary>
	''' Same flow as the slot 1 handler, with slot 2 as the source and an extra choice that moves
	''' the favourite one slot left.
	''' </summary>
	Private Sub tsb_P02_MouseDown(sender As Object, e As MouseEventArgs) Handles tsb_P02.MouseDown
		Select Case e.Button
			Case MouseButtons.Left
			Case MouseButtons.Right
				Dim dbCmd As Odbc.OdbcCommand
				' Alles aus ==> gewähltes Programm favorit kann nur einfach sein
				tsb_P01.Checked = False
				tsb_P02.Checked = False
				tsb_P03.Checked = False
				tsb_P04.Checked = False
				tsb_P05.Checked = False
				tsb_P06.Checked = False
				tsb_P07.Checked = False
				tsb_P08.Checked = False
				tsb_P09.Checked = False
				tsb_P10.Checked = False

				ASKText = ""

				PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=2) entfernt werden?")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")
				PutItemID(ASKText, "B0", "Abbruch")
				PutItemID(ASKText, "B1", "OK")
				PutItemID(ASKText, "B2", "Nach rechts verschieben")
				' Slot 2 has a neighbour on both sides, so B3 adds the move-left choice that slot
				' 1 leaves empty.
				PutItemID(ASKText, "B3", "Nach links verschieben")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")
				PutItemID(ASKText, "BI", "?")
				DollarStatus = 0
				ASK()
				If DollarStatus = 2 Then
					dbCmd = New Odbc.OdbcCommand
					Try
						dbCmd.Connection = cnnPGMKAIBS
						dbCmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
						dbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
						dbCmd.CommandType = CommandType.Text

						daKAUSERZ.SelectCommand = dbCmd
						daKAUSERZ.Fill(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						Exit Select
					Finally
					End Try

					Dim cbKAUSERZ As New Odbc.OdbcCommandBuilder(daKAUSERZ)
					daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
					daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
					daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

					Dim DATEN As String
					Dim dr As DataRow
					DATEN = CType(dtKAUSERZ.Rows(0)("DATEN"), String)
					dr = dtKAUSERZ.Rows(0)

					' Only slot 2's items are cleared; slots 1 and 3 stay where they are, so the
					' toolbar keeps a gap at position 2.
					PutItemID(DATEN, "PROG_N02", "")
					PutItemID(DATEN, "PROG_B02", "")
					dr("DATEN") = DATEN
					dr("BENUTZER") = AppVar.BENUTZER
					Try
						daKAUSERZ.Update(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						Exit Select
					Finally
						dbCmd.Dispose()
					End Try
					tsb_P02.Visible = False
					tss_P02.Visible = False
					tsm_SSL_02.Text = "Programm 02"
				ElseIf DollarStatus = 3 Then
					dbCmd = New Odbc.OdbcCommand
					Try
						dbCmd.Connection = cnnPGMKAIBS
						dbCmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
						dbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
						dbCmd.CommandType = CommandType.Text

						daKAUSERZ.SelectCommand = dbCmd
						daKAUSERZ.Fill(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						Exit Select
					Finally
					End Try

					Dim cbKAUSERZ As New Odbc.OdbcCommandBuilder(daKAUSERZ)
					daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
					daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
					daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

					Dim DATEN As String
					Dim dr As DataRow
					Dim Z1 As String
					Dim Z2 As String
					DATEN = CType(dtKAUSERZ.Rows(0)("DATEN"), String)
					dr = dtKAUSERZ.Rows(0)
					' Z1 and Z2 save slot 2's values before slot 2 may be overwritten from slot 3.
					Z1 = iBSStr(GetItemID(DATEN, "PROG_N02"))
					Z2 = iBSStr(GetItemID(DATEN, "PROG_B02"))

					' Moving right compares with slot 3: if PROG_B03 is empty, slot 2 moves there
					' and is cleared, otherwise the two slots swap.
					If iBSStr(GetItemID(DATEN, "PROG_B03")) = "" Then
						PutItemID(DATEN, "PROG_N03", Z1)
						PutItemID(DATEN, "PROG_B03", Z2)
						PutItemID(DATEN, "PROG_N02", "")
						PutItemID(DATEN, "PROG_B02", "")
					Else
						PutItemID(DATEN, "PROG_N02", iBSStr(GetItemID(DATEN, "PROG_N03")))
						PutItemID(DATEN, "PROG_B02", iBSStr(GetItemID(DATEN, "PROG_B03")))
						PutItemID(DATEN, "PROG_N03", Z1)
						PutItemID(DATEN, "PROG_B03", Z2)
					End If
					dr("DATEN") = DATEN
					dr("BENUTZER") = AppVar.BENUTZER
					Try
						daKAUSERZ.Update(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
					Finally
						dbCmd.Dispose()
					End Try
					L_HOLE_PF()
				ElseIf DollarStatus = 4 Then
					dbCmd = New Odbc.OdbcCommand
					Try
						dbCmd.Connection = cnnPGMKAIBS
						dbCmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
						dbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
						dbCmd.CommandType = CommandType.Text

						daKAUSERZ.SelectCommand = dbCmd
						daKAUSERZ.Fill(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
						Exit Select
					Finally
					End Try

					Dim cbKAUSERZ As New Odbc.OdbcCommandBuilder(daKAUSERZ)
					daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
					daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
					daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

					Dim DATEN As String
					Dim dr As DataRow
					Dim Z1 As String
					Dim Z2 As String
					DATEN = CType(dtKAUSERZ.Rows(0)("DATEN"), String)
					dr = dtKAUSERZ.Rows(0)
					Z1 = iBSStr(GetItemID(DATEN, "PROG_N02"))
					Z2 = iBSStr(GetItemID(DATEN, "PROG_B02"))

					' Example: with PROG_B01 empty and N02=B, B02=b, the result is N01=B, B01=b
					' and slot 2 cleared. Otherwise slots 1 and 2 exchange their name and B items.
					If iBSStr(GetItemID(DATEN, "PROG_B01")) = "" Then
						PutItemID(DATEN, "PROG_N01", Z1)
						PutItemID(DATEN, "PROG_B01", Z2)
						PutItemID(DATEN, "PROG_N02", "")
						PutItemID(DATEN, "PROG_B02", "")
					Else
						PutItemID(DATEN, "PROG_N02", iBSStr(GetItemID(DATEN, "PROG_N01")))
						PutItemID(DATEN, "PROG_B02", iBSStr(GetItemID(DATEN, "PROG_B01")))
						PutItemID(DATEN, "PROG_N01", Z1)
						PutItemID(DATEN, "PROG_B01", Z2)
					End If
					dr("DATEN") = DATEN
					dr("BENUTZER") = AppVar.BENUTZER
					Try
						' As in the move-right branch, a save error is reported but does not skip
						' the call to L_HOLE_PF below.
						daKAUSERZ.Update(dtKAUSERZ)
					Catch ex As Exception
						Dim SF As New StackTrace
						Dim F As New GL.Fehlermeldung(SF, ex, False, "")
					Finally
						dbCmd.Dispose()
					End Try
					L_HOLE_PF()
				End If
		End Select
	End Sub

End Class
