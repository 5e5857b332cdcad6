' Loads cost types and position-type defaults for the KABDT111 form over the shared ODBC
' connection cnnPGMKAIBS. L_HOLE_KA reads the group A cost types of the current firm and project
' into dtKABKOA. It binds one KEY/DAT table to both drop-downs DD_KA and DD_KN, whose
' InitializeLayout handlers reduce it to a single visible, read-only DAT column. L_HOLE_PE reads
' the packed default string from KAVOR, creating an empty entry when none is stored, and unpacks
' it into the PA fields. It then checks the text-only position types and makes sure a position
' type with KURZ "HT" exists, inserting one if needed. Errors are handed to Fehlermeldung instead
' of being rethrown.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABDT111
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen deklarieren"

#End Region 'Variablen deklarieren

#Region "Controls deklarieren"
#End Region 'Controls deklarieren

	''' <summary>
	''' Liest die Kostenartenliste aus der Datenbank KABKOA, um diese dann dem Benutzer zur Auswahl zur Verfügung zu stellen.
	''' </summary>
	Private Sub L_HOLE_KA()
		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()

		Try
			With cmd
				.Connection = cnnPGMKAIBS

				'Kostenartentabelle einlesen
				.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"

				' ODBC binds the ? placeholders by position, not by name, so these Add calls must
				' stay in the order FIRMA, PROJEKT, GRUPPE used in the SQL text.
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
				.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"

				.CommandType = CommandType.Text
			End With

			'***********************************
			'Kostenartenliste initialisieren
			'***********************************
			daKABKOA.SelectCommand = cmd

			' A new table is created on each call, so rows from an earlier load are not kept.
			dtKABKOA = New DataTable
			'Einlesen
			daKABKOA.Fill(dtKABKOA)
			''#############################


			'Kombobox für Ziel- und Quellkostenart laden

			Dim dt As DataTable = New DataTable
			' KEY holds the bare cost type number used as the drop-down value; DAT is the text the
			' user sees.
			With dt
				.Columns.Add("KEY", GetType(System.String))
				.Columns.Add("DAT", GetType(System.String))
			End With

			For iDS As Integer = 0 To dtKABKOA.Rows.Count - 1

				' Both parts are trimmed before joining: NUMMER " 12" and KBEZ "Lohn " give KEY
				' "12" and DAT "12 Lohn".
				Dim strDSKA As String = iBSStr(dtKABKOA.Rows(iDS).Item("NUMMER")).Trim
				Dim strDSKAB As String = iBSStr(dtKABKOA.Rows(iDS).Item("KBEZ")).Trim

				dt.Rows.Add(strDSKA, strDSKA & " " & strDSKAB)
			Next
			' DD_KA and DD_KN are bound to the very same DataTable instance, so they always list
			' identical entries.
			DD_KA.DataSource = dt
			DD_KA.DisplayMember = "DAT"
			DD_KA.ValueMember = "KEY"

			'Vorgabe Kostenart wählen
			If vorgabe_ka = "" Then
				' With no stored default the preselection is key "2", which matches an entry only
				' when group A contains a cost type whose trimmed NUMMER is "2".
				DD_KA.Value = "2"
			Else
				DD_KA.Value = vorgabe_ka
			End If

			DD_KN.DataSource = dt
			DD_KN.DisplayMember = "DAT"
			DD_KN.ValueMember = "KEY"

			'Vorgabe Kostenart wählen
			If vorgabe_kn = "" Then
				' Same rule as for DD_KA but driven by vorgabe_kn, so the two drop-downs can start
				' on different cost types.
				DD_KN.Value = "2"
			Else
				DD_KN.Value = vorgabe_kn
			End If

		Catch ex As Exception
			Dim st As New StackTrace()
			' Errors are only reported and the method returns normally, so the drop-downs stay as
			' they were if the failure happened before they were bound.
			Dim fm As New Fehlermeldung(st, ex, False, "")
		Finally
			If Not cmd Is Nothing Then cmd.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Sorgt dafür, dass die Kostenartenübersicht in Ziel- und Quellfeld auch vernünftig aussieht. Mehrere Bänder werden hier auf eines reduziert.
	''' </summary>
	Private Sub DD_KA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout
		Try
			' The bound KEY/DAT table has no relations, so band 0 holds both of its columns.
			Dim band As UltraGridBand = e.Layout.Bands(0)
			DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
			DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

			'Zweites Band entfernen
			band.LevelCount = 1
			band.GroupHeadersVisible = False

			Dim i As Integer

			Try
				' An exception from adding group T1 is swallowed so the layout can still be
				' finished; the column loop below reads band.Groups("T1") and relies on that group
				' being present.
				Dim group As UltraGridGroup = band.Groups.Add("T1")
			Catch exG As Exception
			End Try
			CType(e.Layout.GroupByBox, SpecialBoxBase).Hidden = True

			e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

			e.Layout.EmptyRowSettings.ShowEmptyRows = True

			Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

			For Each column In band.Columns

				column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
				column.Group = band.Groups("T1")

				' Keys are compared in lower case, so column DAT matches "dat"; every other
				' column, here KEY, is hidden but still serves as the value member.
				Select Case column.Key.ToLower
					Case "dat"
						column.Header.Caption = "Kostenart"
						column.Header.ToolTipText = "In diese Kostenart werden die EP's eingelesen."
						column.Width = 140
						column.Header.Appearance.TextHAlign = HAlign.Left
						column.Header.Appearance.BackColor = HeaderFarbe
						column.CellAppearance.TextHAlign = HAlign.Left
						column.AllowRowFiltering = DefaultableBoolean.False
						column.Level = 0
					Case Else
						column.Hidden = True
				End Select
			Next

			'Vom Key die erste Spalte mit VisiblePosition = 0 belegen
			i = 0
			e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = i
			i = i + 1

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
		End Try
	End Sub

	''' <summary>
	''' Sorgt dafür, dass die Kostenartenübersicht in Ziel- und Quellfeld auch vernünftig aussieht. Mehrere Bänder werden hier auf eines reduziert.
	''' </summary>
	Private Sub DD_KN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KN.InitializeLayout
		Try
			' Mirrors DD_KA_InitializeLayout step for step for DD_KN; a change to one layout needs
			' the same change in the other to keep both drop-downs alike.
			Dim band As UltraGridBand = e.Layout.Bands(0)
			DD_KN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
			DD_KN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

			'Zweites Band entfernen
			band.LevelCount = 1
			band.GroupHeadersVisible = False

			Dim i As Integer

			Try
				Dim group As UltraGridGroup = band.Groups.Add("T1")
			Catch exG As Exception
			End Try
			CType(e.Layout.GroupByBox, SpecialBoxBase).Hidden = True

			e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

			e.Layout.EmptyRowSettings.ShowEmptyRows = True

			Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

			For Each column In band.Columns

				column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
				column.Group = band.Groups("T1")

				Select Case column.Key.ToLower
					Case "dat"
						column.Header.Caption = "Kostenart"
						column.Header.ToolTipText = "In diese Kostenart werden die EP's eingelesen."
						column.Width = 140
						column.Header.Appearance.TextHAlign = HAlign.Left
						column.Header.Appearance.BackColor = HeaderFarbe
						column.CellAppearance.TextHAlign = HAlign.Left
						column.AllowRowFiltering = DefaultableBoolean.False
						column.Level = 0
					Case Else
						column.Hidden = True
				End Select
			Next

			'Vom Key die erste Spalte mit VisiblePosition = 0 belegen
			i = 0
			e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = i
			i = i + 1

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
		End Try
	End Sub

	''' <summary>
	''' Prüfen der Vorgabewerte der Positionsartenersetzung
	''' </summary>
	''' <remarks>Fehlt die Vorgabeliste KAVOR, wird diese mit Vorgabewerten angelegt.</remarks>
	Private Sub L_HOLE_PE()
		Dim cmd As New OdbcCommand
		cmd.Parameters.Clear()
		Dim dr As DataRow
		Dim Vorgaben As String

		Try
			With cmd
				.Connection = cnnPGMKAIBS
				.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
				' The list is stored under KABDT111/PAEL, where KABPE111 writes it.
				.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABDT111"
				.Parameters.Add("BENUTZER", OdbcType.Char).Value = "PAEL"

				.CommandType = CommandType.Text
			End With

			'***********************************
			'Vorgaben abrufen, ist keine vorhanden
			'fehlerbehandeln und anlegen und abrufen
			'***********************************
			daKAVOR.SelectCommand = cmd

			'Aktuelle Vorgabenliste freischalten
			dtKAVOR.Clear()
			' Clearing first keeps a repeated call from appending to rows of an earlier load.
			daKAVOR.Fill(dtKAVOR)

			'Standardwerte anlegen, wenn nichts gefunden wurde
			Dim KAVORUpdater As New OdbcCommandBuilder(daKAVOR)

			' The command builder derives insert, update and delete statements from the select
			' above, with parameter names taken from the column names; the insert is needed by the
			' Update call when a default row is added.
			daKAVOR.InsertCommand = KAVORUpdater.GetInsertCommand(True)
			daKAVOR.UpdateCommand = KAVORUpdater.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = KAVORUpdater.GetDeleteCommand(True)

			Vorgaben = ""
			' The count returned by this second Fill decides the branch: zero means the query
			' found no stored list.
			If daKAVOR.Fill(dtKAVOR) = 0 Then
				'******************************************************************
				'es wurde keine Liste gefunden
				'******************************************************************

				ASKText = ""

				' ASKText is built as a packed set of items before ASK() is called: T0 to T5 carry
				' the message lines, B0 to B5 the button captions (only B0 is filled) and BI the
				' icon kind.
				PutItemID(ASKText, "T0", "Die Positionsartenersetzungsliste fehlt und wird mit Vorgaben jetzt angelegt.")
				PutItemID(ASKText, "T1", "")
				PutItemID(ASKText, "T2", "Diese Vorgaben dann mit Ihren Daten weiter bearbeiten.")
				PutItemID(ASKText, "T3", "")
				PutItemID(ASKText, "T4", "")
				PutItemID(ASKText, "T5", "")

				PutItemID(ASKText, "B0", "OK")
				PutItemID(ASKText, "B1", "")
				PutItemID(ASKText, "B2", "")
				PutItemID(ASKText, "B3", "")
				PutItemID(ASKText, "B4", "")
				PutItemID(ASKText, "B5", "")

				PutItemID(ASKText, "BI", "W") 'Warnung

				ASK()

				dr = dtKAVOR.NewRow()
				' Vorgaben is still empty here, so the new row stores an empty default string and
				' all PA values below are unpacked from that empty string.
				dr.Item("DRVOR") = Vorgaben
				' The row is stored under Me.Name while the query above looks for the literal
				' "KABDT111", so later calls find this row only when the form name equals that
				' literal.
				dr.Item("PROGRAMM") = Me.Name
				dr.Item("BENUTZER") = "PAEL"
				dtKAVOR.Rows.Add(dr)
				daKAVOR.Update(dtKAVOR)
			Else
				'******************************************************************
				'es wurde eine Liste gefunden
				'******************************************************************
				Vorgaben = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))

			End If
			'noch auspacken

			PA01 = iBSInt(GetItemID(Vorgaben, "PA01")) 'Niveau 0 oder 1
			' Each PA value is pulled from Vorgaben by its item key; PA01 to PA12 are read as
			' integers, and the PA13 and PA14 pairs as a string (_XML) plus an integer (_BAR).
			PA02 = iBSInt(GetItemID(Vorgaben, "PA02")) 'Niveau 0 oder 1
			PA03 = iBSInt(GetItemID(Vorgaben, "PA03")) 'Niveau 0 oder 1
			PA04 = iBSInt(GetItemID(Vorgaben, "PA04")) 'Niveau 0 oder 1
			PA05 = iBSInt(GetItemID(Vorgaben, "PA05")) 'Niveau 0 oder 1
			PA06 = iBSInt(GetItemID(Vorgaben, "PA06")) 'Niveau 0 oder 1
			PA07 = iBSInt(GetItemID(Vorgaben, "PA07")) 'Niveau 0 oder 1
			PA08 = iBSInt(GetItemID(Vorgaben, "PA08")) 'Niveau 0 oder 1
			PA09 = iBSInt(GetItemID(Vorgaben, "PA09")) 'Niveau 0 oder 1
			PA10 = iBSInt(GetItemID(Vorgaben, "PA10")) 'Niveau 0 oder 1
			PA11 = iBSInt(GetItemID(Vorgaben, "PA11")) 'Niveau 0 oder 1
			PA12 = iBSInt(GetItemID(Vorgaben, "PA12")) 'Niveau 0 oder 1
			PA13_XML = iBSStr(GetItemID(Vorgaben, "PA13_XML")) 'neue Positionsart
			PA13_BAR = iBSInt(GetItemID(Vorgaben, "PA13_BAR")) 'alte Positionsart
			PA14_XML = iBSStr(GetItemID(Vorgaben, "PA14_XML")) 'neue Positionsart
			PA14_BAR = iBSInt(GetItemID(Vorgaben, "PA14_BAR")) 'alte Positionsart

		Catch ex As Exception
			' Any failure while loading the defaults is reported and ends the method here, so
			' the text position type checks below do not run.
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
			Exit Sub
		Finally
			If Not cmd Is Nothing Then cmd.Dispose()
		End Try

		' HTPositionsart is reset before the lookup so the message below appears when the loop
		' finds no suitable text position type.
		HTPositionsart = ""
		Dim cmd1 As New OdbcCommand
		Try
			With cmd1
				.Connection = cnnPGMKAIBS

				'Textpositionsarten einlesen
				.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NURTEXT = ?"

				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
				' The NURTEXT flag is passed as Bit when DBIBS_DBTYP is "MSS" and as Char
				' otherwise; in both cases the value comes from iBSDBBool(True).
				If AppVar.DBIBS_DBTYP = "MSS" Then
					.Parameters.Add("NURTEXT", OdbcType.Bit).Value = iBSDBBool(True)
				Else
					.Parameters.Add("NURTEXT", OdbcType.Char).Value = iBSDBBool(True)
				End If

				.CommandType = CommandType.Text
			End With

			'***********************************
			'Positionsartenliste initialisieren
			'***********************************
			daKABPOA.SelectCommand = cmd1

			dtKABPOA = New DataTable
			'Einlesen
			Dim z As Integer = daKABPOA.Fill(dtKABPOA)
			'#############################

			If dtKABPOA.Rows.Count = 0 Then
				' With no text-only position type the method ends here, so the HT check further
				' down does not run; the Finally block still disposes cmd1.
				MessageBox.Show("Keine Textpositionsart für Hinweistexte gefunden!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			Dim NEP As String
			' Rows with KURZ "ENF" are skipped, and the loop stops at the first "HT" row, keeping
			' its NUMMER in HTPositionsart_Nr. HTPositionsart holds the NUMMER of the last other
			' row seen before that. Example: KURZ "T", "ENF", "HT" with NUMMER 5, 6, 7 give
			' HTPositionsart "5" and HTPositionsart_Nr "7"; if "HT" comes first, HTPositionsart
			' stays empty.
			For iDS As Integer = 0 To dtKABPOA.Rows.Count - 1

				NEP = iBSStr(dtKABPOA.Rows(iDS).Item("KURZ")).Trim

				If NEP = "ENF" Then Continue For

				If NEP = "HT" Then
					HTPositionsart_Nr = iBSStr(dtKABPOA.Rows(iDS).Item("NUMMER")).Trim
					Exit For
				End If

				HTPositionsart = iBSStr(dtKABPOA.Rows(iDS).Item("NUMMER")).Trim

			Next

			If HTPositionsart = "" Then
				MessageBox.Show("Keine Textpositionsart für Hinweistexte gefunden!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
		Finally
			If Not cmd1 Is Nothing Then cmd1.Dispose()
		End Try

		Try

			' cmd1 is reused with its parameters cleared, because the positional ? markers must
			' line up with only this query's three values.
			cmd1.Parameters.Clear()

			With cmd1
				.Connection = cnnPGMKAIBS

				'Positionsart für Hinweistexte einlesen
				.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND KURZ = ?"

				' This lookup decides whether a position type with KURZ "HT" exists for the firm
				' and project, regardless of its NURTEXT flag.
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
				.Parameters.Add("KURZ", OdbcType.Char).Value = "HT"

				.CommandType = CommandType.Text
			End With

			'***********************************
			'Positionsartenliste initialisieren
			'***********************************
			daKABPOA.SelectCommand = cmd1

			dtKABPOA = New DataTable
			'Einlesen
			Dim z As Integer = daKABPOA.Fill(dtKABPOA)
			'#############################

			If dtKABPOA.Rows.Count = 0 Then
				'Positionsartentabelle einlesen

				Try
					cmd1.Parameters.Clear()

					With cmd1
						.Connection = cnnPGMKAIBS

						'Alle Positionsarten einlesen
						.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"

						' Fallback when no HT row exists: all position types of the project are
						' loaded to find the next free number.
						.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
						.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

						.CommandType = CommandType.Text
					End With

					'***********************************
					'Positionsartenliste initialisieren
					'***********************************
					daKABPOA.SelectCommand = cmd1

					dtKABPOA = New DataTable
					'Einlesen
					z = daKABPOA.Fill(dtKABPOA)
					'#############################
				Catch ex1 As Exception
					Dim st As New StackTrace()
					Dim fm As New Fehlermeldung(st, ex1, False, "")
				Finally
					If Not cmd1 Is Nothing Then cmd1.Dispose()
				End Try

				If dtKABPOA.Rows.Count > 0 Then

					Dim MAXNUMMER As Integer = 0

					' MAXNUMMER ends as the NUMMER of the last row, which the ORDER BY makes the
					' greatest in the column's sort order; with numbers 1, 2, 5 the new row gets
					' NUMMER 6.
					For iDS As Integer = 0 To dtKABPOA.Rows.Count - 1

						MAXNUMMER = iBSInt(dtKABPOA.Rows(iDS).Item("NUMMER"))

					Next

					' The new HT row is a text-only position type: NURTEXT is the only flag set to
					' True, all others False.
					Dim newdr As DataRow = dtKABPOA.NewRow()
					newdr.Item("FIRMA") = PR_FIRMA
					newdr.Item("PROJEKT") = PROJEKT_NR
					newdr.Item("NUMMER") = MAXNUMMER + 1
					newdr.Item("BEZEICHNUNG") = "Hinweistexte"
					newdr.Item("KURZ") = "HT"
					newdr.Item("DRUCKBEZ") = iBSDBBool(False)
					newdr.Item("DRBEZ_MAS") = iBSDBBool(False)
					newdr.Item("NEP") = iBSDBBool(False)
					newdr.Item("NACHTRAG") = iBSDBBool(False)
					newdr.Item("ENTFAELLT") = iBSDBBool(False)
					newdr.Item("ZULAGE") = iBSDBBool(False)
					newdr.Item("STAFFEL") = iBSDBBool(False)
					newdr.Item("FIKTIV") = iBSDBBool(False)
					newdr.Item("NICHT_UM") = iBSDBBool(False)
					newdr.Item("NEP_UM") = iBSDBBool(False)
					newdr.Item("VORUMLAGE") = iBSDBBool(False)
					newdr.Item("NURTEXT") = iBSDBBool(True)
					newdr.Item("PAUSCHAL") = iBSDBBool(False)
					newdr.Item("REGIE") = iBSDBBool(False)

					Try
						dtKABPOA.Rows.Add(newdr)
						' An insert failure is only reported; HTPositionsart is still set to "OK"
						' afterwards.
						daKABPOA.Update(dtKABPOA)
					Catch ex99 As Exception
						Dim st As New StackTrace()
						Dim fm As New Fehlermeldung(st, ex99, False, "")
					End Try
					' Whenever an HT row exists or an insert was attempted, HTPositionsart is
					' overwritten with "OK", replacing any number the earlier loop stored.
					HTPositionsart = "OK"
				Else
					' With no position types at all nothing is inserted and HTPositionsart keeps
					' the value from the earlier loop.
					Exit Sub
				End If
			Else
				HTPositionsart = "OK"
			End If

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, ex, False, "")
		Finally
			If Not cmd1 Is Nothing Then cmd1.Dispose()
		End Try

	End Sub

End Class
