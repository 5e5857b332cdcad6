' Loads the device catalogue (KASGER) for this form over the shared ODBC connection and prepares
' it for display, along with font switching, the layout of the H_ME grid and the black-and-white
' export option. L_GE_TREE is the entry point. It reads the stored structure settings from KAVOR,
' creating a default row on first use. It then either builds a group-to-device hierarchy through
' L_GE_GRU, or loads the flat device list through L_GE_EIN and hands off to a tree builder chosen
' by how many structure levels are set. Form fields such as gest1 to gest5, getre, gezae,
' dtKASGER_ALL and ASKText carry state between these methods. User messages are built in ASKText
' with PutItemID and shown with ASK(), and caught exceptions are passed to GL.Fehlermeldung with a
' stack trace.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc
Partial Friend Class KASGE022
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Applies the font setting. Me.Controls covers only the form's direct children, so controls
	''' nested in containers are not changed here. If SCHRIST is neither "Bold" nor "Regular" and
	''' the menu item is unchecked, no font changes.
	''' </summary>
	Private Sub L_SCHRIST()

		' An explicit "Bold" setting wins over the menu check, and only this branch enlarges
		' H_NUMMER to 9pt.
		If SCHRIST = "Bold" Then
			For Each objctl As Control In Me.Controls
				objctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
			Next
			H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
		ElseIf tsm_SCHRIST.Checked Then
			For Each objctl As Control In Me.Controls
				objctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
			Next
		ElseIf SCHRIST = "Regular" Then
			For Each objctl As Control In Me.Controls
				objctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
			Next
			' H_NUMMER stays bold even in regular mode, so the number field still stands out.
			H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		End If

	End Sub
	''' <summary>
	''' Sets up the H_ME grid so that only ME__, BEZ_ and KZME are shown, in that order, with fixed
	''' captions, widths and colours. Any exception, such as one of those keys missing from the
	''' band, is reported rather than thrown.
	''' </summary>
	Private Sub H_ME_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles H_ME.InitializeLayout
		Try

			Dim band As UltraGridBand = e.Layout.Bands(0)


			With Me.H_ME.DisplayLayout
				.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
				.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
			End With
			band.ColHeadersVisible = True

			' set appearance settings for all columns
			Dim column As UltraGridColumn
			For Each column In band.Columns

				column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
				column.Header.Appearance.BackColor = HeaderFarbe
				column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

				' The key is lower-cased, so the Case labels must be written in lower case. Every
				' column not listed here is hidden.
				Select Case column.Key.ToLower
					Case "me__"
						column.Header.Caption = "ME"
						column.Width = 60
						column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
						column.CellAppearance.ForeColor = FARBE_ANZ_V
						column.CellAppearance.BackColor = FARBE_ANZ_H

					Case "bez_"
						column.Header.Caption = "Bezeichnung"
						column.Width = 100
						column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
						column.CellAppearance.ForeColor = FARBE_ANZ_V
						column.CellAppearance.BackColor = FARBE_ANZ_H

					Case "kzme"
						column.Header.Caption = "Nr"
						column.Width = 30
						column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
						column.CellAppearance.ForeColor = FARBE_ANZ_V
						column.CellAppearance.BackColor = FARBE_ANZ_H
					Case Else
						column.Hidden = True
				End Select


			Next

			' ND starts at -1 and is incremented before each use, giving the positions 0, 1 and 2.
			Dim ND As Integer = -1

			ND = ND + 1
			e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = ND

			ND = ND + 1
			e.Layout.Bands(0).Columns("BEZ_").Header.VisiblePosition = ND

			ND = ND + 1
			e.Layout.Bands(0).Columns("KZME").Header.VisiblePosition = ND

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
		End Try
	End Sub
	''' <summary>
	''' Runs after the click has toggled the checkmark. The notice is shown only when the option
	''' becomes checked.
	''' </summary>
	Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

		If tsm_SW.Checked = True Then
			ASKText = ""
			' In ASKText, T0 to T5 are the text lines and B0 to B5 the button captions; empty
			' entries are left unused. BI takes a one-letter code, which is I, W or F in this
			' form.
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
		' Reopens the options menu, which the click closed, so the user can go on setting options.
		tsm_OPTIONEN.ShowDropDown()

	End Sub
	''' <summary>
	''' Reads the shared structure settings for program STAUF and user ALLE, then decides how the
	''' device list is shown. Group mode goes to L_GE_GRU. No levels gives a warning. Four or five
	''' levels give a notice. One to three levels lead to the matching tree builder.
	''' </summary>
	Public Sub L_GE_TREE()

		Dim cmdX As OdbcCommand = New OdbcCommand

		cmdX.Parameters.Clear()

		Try

			cmdX.Connection = cnnPGMKAIBS
			cmdX.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmdX.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
			cmdX.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
			cmdX.CommandType = CommandType.Text

			daKAVOR.SelectCommand = cmdX

			dtKAVOR.Clear()

			daKAVOR.Fill(dtKAVOR)

			Dim cmdBLD As OdbcCommandBuilder
			' The command builder generates insert, update and delete commands from the select
			' above. These commands are needed for the daKAVOR.Update call that saves a new
			' default row.
			cmdBLD = New OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = cmdBLD.GetInsertCommand(True)
			daKAVOR.UpdateCommand = cmdBLD.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = cmdBLD.GetDeleteCommand(True)

			Dim kavorX As String = ""

			' On first use, a settings string is written in which every group flag is "F" and
			' every level count is "0". Those zeros always lead to the "no structure defined"
			' warning further down.
			If dtKAVOR.Rows.Count = 0 Then

				Dim drvor As DataRow = dtKAVOR.NewRow

				PutItemID(kavorX, "TL_GRU", "F")
				PutItemID(kavorX, "MA_GRU", "F")
				PutItemID(kavorX, "GE_GRU", "F")
				PutItemID(kavorX, "LO_GRU", "F")

				PutItemID(kavorX, "TL_ST5", "0")
				PutItemID(kavorX, "TL_ST4", "0")
				PutItemID(kavorX, "TL_ST3", "0")
				PutItemID(kavorX, "TL_ST2", "0")
				PutItemID(kavorX, "TL_ST1", "0")
				PutItemID(kavorX, "MA_ST5", "0")
				PutItemID(kavorX, "MA_ST4", "0")
				PutItemID(kavorX, "MA_ST3", "0")
				PutItemID(kavorX, "MA_ST2", "0")
				PutItemID(kavorX, "MA_ST1", "0")
				PutItemID(kavorX, "GE_ST5", "0")
				PutItemID(kavorX, "GE_ST4", "0")
				PutItemID(kavorX, "GE_ST3", "0")
				PutItemID(kavorX, "GE_ST2", "0")
				PutItemID(kavorX, "GE_ST1", "0")
				PutItemID(kavorX, "LO_ST5", "0")
				PutItemID(kavorX, "LO_ST4", "0")
				PutItemID(kavorX, "LO_ST3", "0")
				PutItemID(kavorX, "LO_ST2", "0")
				PutItemID(kavorX, "LO_ST1", "0")

				PutItemID(kavorX, "X_POS", "0")
				PutItemID(kavorX, "Y_POS", "0")

				drvor("DRVOR") = kavorX
				drvor("PROGRAMM") = "STAUF"
				drvor("BENUTZER") = "ALLE"
				dtKAVOR.Rows.Add(drvor)

				daKAVOR.Update(dtKAVOR)

			Else

				' Only the first matching row is used.
				kavorX = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

			End If

			gest5 = iBSInt(GetItemID(kavorX, "GE_ST5"))
			gest4 = iBSInt(GetItemID(kavorX, "GE_ST4"))
			gest3 = iBSInt(GetItemID(kavorX, "GE_ST3"))
			gest2 = iBSInt(GetItemID(kavorX, "GE_ST2"))
			gest1 = iBSInt(GetItemID(kavorX, "GE_ST1"))

			Dim gr_bo As String = iBSStr(GetItemID(kavorX, "GE_GRU"))

			' "T" in GE_GRU selects the grouped view, and the level counts are then ignored.
			If gr_bo = "T" Then
				L_GE_GRU()
				Exit Sub
			End If

			' Without a first level there is nothing to build. getre is cleared so that later
			' checks see no result.
			If gest1 = 0 Then
				getre = False
				ASKText = ""
				PutItemID(ASKText, "T0", "Es ist keine Struktur definiert [-->Stammdatenmasken]!")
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

			L_GE_EIN()

			' The tree is built only when getre is True after the list is loaded.
			If getre = True Then

				' Four or five levels are not built as a tree; the user gets a notice and the
				' method stops.
				If gest5 > 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Die GE Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
				End If

				If gest4 > 0 Then
					ASKText = ""
					PutItemID(ASKText, "T0", "Die GE Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
				End If
				' The deepest set level decides the builder. For example, GE_ST1=2, GE_ST2=3 and
				' GE_ST3=0 lead to L_GE_TREE2(2, 3).
				If gest3 > 0 Then
					L_GE_TREE3(gest1, gest2, gest3)
				ElseIf gest2 > 0 Then
					L_GE_TREE2(gest1, gest2)
				ElseIf gest1 > 0 Then
					L_GE_TREE1(gest1)
				End If

			End If

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
			Exit Sub

		Finally

			If cmdX IsNot Nothing Then cmdX.Dispose()

		End Try

	End Sub
	''' <summary>
	''' Builds a two-table DataSet: the groups from KASGEW, plus an "Ohne Gruppe" entry, as parents,
	''' and the devices from KASGER as children, linked on GNR. It then binds this DataSet to XXANZ.
	''' gegru is set to mark that group mode is active.
	''' </summary>
	Private Sub L_GE_GRU()

		iBS_SetStatusText("Einlesen Geräte aktiv...")
		' Refreshes the form so the status text is painted before the database reads start.
		Me.Refresh()

		gegru = True

		Dim mk As String
		Dim og As String
		Dim bzx As String
		Dim mex As String

		Dim secDS As DataSet = New DataSet

		Dim GRU As DataTable = New DataTable()
		GRU.TableName = "GRU"
		GRU.Columns.Add("GNR", GetType(System.String))
		GRU.Columns.Add("BEZ", GetType(System.String))
		secDS.Tables.Add(GRU)

		Dim TL As DataTable = New DataTable()
		TL.TableName = "TL"
		TL.Columns.Add("GNR", GetType(System.String))
		TL.Columns.Add("TNR", GetType(System.String))
		TL.Columns.Add("BEZ", GetType(System.String))
		' DIM receives each device's ME value.
		TL.Columns.Add("DIM", GetType(System.String))
		secDS.Tables.Add(TL)

		Dim cmdX As OdbcCommand = New OdbcCommand

		cmdX.Parameters.Clear()

		Try

			cmdX.Connection = cnnPGMKAIBS
			cmdX.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
			cmdX.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
			cmdX.Parameters.Add("TYP", OdbcType.Char).Value = "G"
			' NUMMER is bound as text, so "> 0" is a character comparison done by the database.
			cmdX.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
			cmdX.CommandType = CommandType.Text

			daKASGEW.SelectCommand = cmdX

			dtKASGEW = New DataTable
			dtKASGEW.Clear()

			daKASGEW.Fill(dtKASGEW)

			If dtKASGEW.Rows.Count = 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Keine Gerätegruppen vorhanden!")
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
				gezae = 0
				GEANZ.Hide()
				' Exit Sub inside the Try still runs the Finally, so the command is disposed.
				Exit Sub
			End If

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
			Exit Sub

		Finally

			If cmdX IsNot Nothing Then cmdX.Dispose()

		End Try

		' Group "0" is the parent for devices whose GRUPPE is empty. Without it, the relation
		' below would find children with no parent.
		GRU.Rows.Add("0", "Ohne Gruppe")

		For x As Integer = 0 To dtKASGEW.Rows.Count - 1
			mk = iBSStr(dtKASGEW.Rows(x).Item("NUMMER")).Trim()
			bzx = iBSStr(dtKASGEW.Rows(x).Item("BEZ1")).Trim()
			' Shown group labels put the number first. For example, NUMMER "12 " and BEZ1 "Pumpen"
			' become GNR "12" and BEZ "12 Pumpen".
			bzx = mk & " " & bzx
			GRU.Rows.Add(mk, bzx)
		Next

		Dim cmdY As OdbcCommand = New OdbcCommand

		cmdY.Parameters.Clear()

		Try

			cmdY.Connection = cnnPGMKAIBS
			cmdY.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, BEZ ASC"
			cmdY.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
			cmdY.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
			cmdY.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
			cmdY.CommandType = CommandType.Text

			daKASGER_ALL.SelectCommand = cmdY

			dtKASGER_ALL = New DataTable
			dtKASGER_ALL.Clear()

			daKASGER_ALL.Fill(dtKASGER_ALL)

			' An empty device list hides GEANZ without a message and leaves XXANZ unbound.
			If dtKASGER_ALL.Rows.Count = 0 Then
				gezae = 0
				GEANZ.Hide()
				Exit Sub
			End If

			gezae = dtKASGER_ALL.Rows.Count

			' Starts the progress display sized to the device count. Each row then advances it by
			' one step, and it is closed with "AUS" after the loop.
			L_PB_ANZ("EIN", gezae)

			For x As Integer = 0 To (dtKASGER_ALL.Rows.Count - 1)

				UPB.PerformStep()

				og = iBSStr(dtKASGER_ALL.Rows(x).Item("GRUPPE")).Trim()
				mk = iBSStr(dtKASGER_ALL.Rows(x).Item("NUMMER")).Trim()
				bzx = iBSStr(dtKASGER_ALL.Rows(x).Item("BEZ")).Trim()
				mex = iBSStr(dtKASGER_ALL.Rows(x).Item("ME")).Trim()

				bzx = mk & " " & bzx

				' An empty GRUPPE is mapped to "0" so the device falls under "Ohne Gruppe".
				If og = "" Then
					TL.Rows.Add("0", mk, bzx, mex)
				Else
					TL.Rows.Add(og, mk, bzx, mex)
				End If

			Next

			L_PB_ANZ("AUS", 0)

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
			Exit Sub

		Finally

			If cmdY IsNot Nothing Then cmdY.Dispose()

		End Try

		' DataTableCollection finds "gru" and "tl" by name without regard to case, so these match
		' GRU and TL.
		Dim column1 As DataColumn() = {secDS.Tables("gru").Columns("GNR")}
		Dim column2 As DataColumn() = {secDS.Tables("tl").Columns("GNR")}

		Dim relation As DataRelation = New DataRelation("GNR_TNR", column1, column2)

		Try
			' By default, adding the relation also creates constraints. It fails if a device
			' refers to a group number that is not in GRU, or if a group number occurs twice. In
			' that case the user is told, and the data is bound without the relation.
			secDS.Relations.Add(relation)
		Catch ex As Exception
			ASKText = ""
			PutItemID(ASKText, "T0", "Fehlende Gerätegruppe(n) gefunden!")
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
		End Try

		' XXANZ receives the whole DataSet. With the relation in place, each group's devices are
		' available as its child rows.
		XXANZ.DataSource = secDS
		XXANZ.Show()

		GEANZ.Hide()

	End Sub
	''' <summary>
	''' Reloads all devices of catalogue uk_ge for company GE_FIRMA into dtKASGER_ALL, ordered by
	''' number. It adds the display columns OZ, BZ and EK and fills them with trimmed values. gezae
	''' holds the row count, or 0 when nothing is found.
	''' </summary>
	Private Sub L_GE_EIN()

		iBS_SetStatusText("Einlesen Geräte aktiv...")
		Me.Refresh()

		Dim cmdX As OdbcCommand = New OdbcCommand

		cmdX.Parameters.Clear()

		Try

			cmdX.Connection = cnnPGMKAIBS
			cmdX.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
			cmdX.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
			cmdX.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
			cmdX.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
			cmdX.CommandType = CommandType.Text

			daKASGER_ALL.SelectCommand = cmdX

			' A new table is created for each call, so columns added below do not build up across
			' calls.
			dtKASGER_ALL = New DataTable
			dtKASGER_ALL.Clear()

			daKASGER_ALL.Fill(dtKASGER_ALL)

			If dtKASGER_ALL.Rows.Count = 0 Then
				gezae = 0
				GEANZ.Hide()
				Exit Sub
			End If

			gezae = dtKASGER_ALL.Rows.Count

			L_PB_ANZ("EIN", gezae)

			' OZ, BZ and EK are added after the fill because they are not KASGER columns.
			dtKASGER_ALL.Columns.Add("OZ", GetType(System.String))
			dtKASGER_ALL.Columns.Add("BZ", GetType(System.String))
			dtKASGER_ALL.Columns.Add("EK", GetType(System.String))

			Dim myIND As Integer = 0

			For y As Integer = 0 To (dtKASGER_ALL.Rows.Count - 1)

				UPB.PerformStep()

				Dim DR As DataRow = dtKASGER_ALL.Rows(y)

				Dim gesamt As Integer = dtKASGER_ALL.Rows.Count

				' OZ and BZ are trimmed copies of NUMMER and BEZ, and ME is trimmed in place.
				DR("OZ") = iBSStr(dtKASGER_ALL.Rows(y).Item("NUMMER")).Trim()
				DR("BZ") = iBSStr(dtKASGER_ALL.Rows(y).Item("BEZ")).Trim()
				DR("ME") = iBSStr(dtKASGER_ALL.Rows(y).Item("ME")).Trim()

				' KA is not added in this method, so it must already come from the KASGER query.
				' Otherwise this write throws, and the catch reports the error.
				DR("KA") = ""
				DR("EK") = ""

			Next

			L_PB_ANZ("AUS", 0)

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
			Exit Sub

		Finally

			If cmdX IsNot Nothing Then cmdX.Dispose()

		End Try

	End Sub


End Class
