' Manages a user-maintenance form: it loads the ADUSER schema and the user list, builds the
' process-to-company assignment grid, reads ELO settings and switches buttons and menus between
' display, edit/new and search levels. InitPGM must run first; it fills dsPGM, wires daADUSER's
' insert, update and delete commands and calls Init_ugZuordnung and InitPGM_ErmittleELODaten.
' After that, LadeHIUSER refills dtHIUSER by reusing daADUSER with a new select, and EndeSuchen
' returns to level 1 through InitSuchen and Ebene. Every method catches its own exceptions and
' hands them to Fehlermeldung, so callers see no exception; the two functions return False
' instead.
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Public Class GLBENUTZER
	Inherits CYLARIA.ENTW.iBS.iBSForm

	' Datenbanken

	' Datasets

	' Dataadapter

	' Datatables

	' Ausgelagerte Tabellen

	' Extra für die Projektkunden
	' ELO-Daten

	Private Sub Ebene()
		' Drives the enabled state of grid, buttons, toolbar and menu entries from iBSEbene: 1 is
		' display, 2 is edit or new entry, 99 is search. Any other level only moves focus to the
		' user key field.
		Try
			If iBSEbene = 1 Then
				iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.ANZEIGE
				ugAnzeige.Enabled = True
				uteELO_RunAs.ButtonsRight.Item("CHECK").Enabled = True

				btnNeu.Enabled = True
				tsbNeu.Enabled = True
				tsmiMaskeNeuerSatz.Enabled = True
				tsbLoeschen.Enabled = True
				tsmiMaskeLoeschen.Enabled = True

				btnSpeichern.Enabled = False
				tsbSpeichern.Enabled = False
				tsmiMaskeSpeichern.Enabled = False

				tsmiBenutzer.Enabled = True

				uteBENUTZER.ReadOnly = True

				btnEnde.Text = "Ende"
				btnSpeichern.Text = "OK"
			ElseIf iBSEbene = 2 Then  ' Änderung/Neuanlage
				' A variant of 0 at level 2 is treated as a change; a variant set beforehand, such
				' as NEUANLAGE, is kept.
				If iBSVariante = 0 Then
					iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.AENDERUNG
				End If


				btnNeu.Enabled = False
				tsbNeu.Enabled = False
				tsmiMaskeNeuerSatz.Enabled = False
				ugAnzeige.Enabled = False
				uteELO_RunAs.ButtonsRight.Item("CHECK").Enabled = False


				btnSpeichern.Enabled = True
				tsbSpeichern.Enabled = True
				tsmiMaskeSpeichern.Enabled = True

				tsmiBenutzer.Enabled = False

				btnEnde.Text = "Abbruch"
				btnSpeichern.Text = "OK"

				' Only in variant NEUANLAGE is the user key editable and delete switched off. In
				' every other variant the key stays locked.
				If iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.NEUANLAGE Then
					tsbLoeschen.Enabled = False
					tsmiMaskeLoeschen.Enabled = False

					uteBENUTZER.ReadOnly = False
					uteBENUTZER.Focus()
				Else
					tsbLoeschen.Enabled = True
					tsmiMaskeLoeschen.Enabled = True

					uteBENUTZER.ReadOnly = True
				End If
			ElseIf iBSEbene = 99 Then
				iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.READ

				uteELO_RunAs.ButtonsRight.Item("CHECK").Enabled = True
				ugAnzeige.Enabled = False

				btnNeu.Enabled = False
				tsbNeu.Enabled = False
				tsmiMaskeNeuerSatz.Enabled = False
				tsbSpeichern.Enabled = False
				tsmiMaskeSpeichern.Enabled = False
				tsmiBenutzer.Enabled = False

				btnSpeichern.Enabled = True
				' At search level the OK button is relabelled and acts as the search trigger, and
				' the user key field opens for entering a search term.
				btnSpeichern.Text = "Suchen"
				tsbLoeschen.Enabled = False
				tsmiMaskeLoeschen.Enabled = False

				btnEnde.Text = "Abbruch"

				uteBENUTZER.ReadOnly = False

				Normiere_ugZuordnung()
			Else
				uteBENUTZER.Focus()
			End If

		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
		End Try

	End Sub


	Private Sub InitAdressFelder()
		Try
			uneREF_ADR.Value = Nothing
			uteAdresseNAME1.Text = ""
			uteAdresseSTR.Text = ""
			uteAdressePLZ_STR.Text = ""
			uteAdresseORT.Text = ""
		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
		End Try
	End Sub


	Private Sub EndeSuchen(ue_SucheEinstellen As Boolean)

		Try

			' With no hits the form stays in search mode; if ue_SucheEinstellen is True, the
			' search toolbar button is clicked again to restart the search.
			If dtHIUSER.Rows.Count = 0 Then
				If ue_SucheEinstellen = True Then
					tsbSuchen.PerformClick()
				End If
				Exit Sub
			End If

			' "ABBRUCH" is any value other than "SUCHEN", so InitSuchen resets the field colour to
			' the window colour before the form drops back to display level.
			InitSuchen("ABBRUCH")
			iBSEbene = 1
			Ebene()

			If ugAnzeige.Rows.Count > 0 Then
				' The sort is reapplied to the freshly filled rows, then the first row is
				' activated and selected.
				ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(True)

				ugAnzeige.Rows.CollapseAll(False)

				ugAnzeige.Rows(0).Activated = True
				ugAnzeige.ActiveRow.Selected = True
			End If
			MacheStatistik()
		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
		End Try

	End Sub


	Private Function InitPGM() As Boolean

		Dim odbCmd As OdbcCommand = Nothing
		Dim odbDAdapt As OdbcDataAdapter = Nothing
		Dim Zeile As Integer = 0

		Try
			' Kopfdaten
			utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
			utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel

			udteGUELTIG_VON.Value = Nothing
			udteGUELTIG_BIS.Value = Nothing


			odbCmd = New OdbcCommand()
			odbCmd.Connection = cnnPGMDBIBS
			' The IS NULL filter returns only rows without a user key. What the checks below read
			' is the column set, which decides which optional tabs and groups are shown.
			odbCmd.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER IS NULL"
			odbCmd.CommandType = CommandType.Text

			daADUSER.SelectCommand = odbCmd

			Dim myCmdB0 As OdbcCommandBuilder = New OdbcCommandBuilder(daADUSER)
			' These commands are generated from the SELECT * FROM ADUSER command. They stay
			' assigned after SelectCommand is later swapped for dvHIUSER_Select queries.
			daADUSER.InsertCommand = myCmdB0.GetInsertCommand(True)
			daADUSER.UpdateCommand = myCmdB0.GetUpdateCommand(True)
			daADUSER.DeleteCommand = myCmdB0.GetDeleteCommand(True)

			daADUSER.Fill(dsPGM, "ADUSER")
			dtADUSER = dsPGM.Tables("ADUSER")

			If dtADUSER.Columns.Contains("BEARBEITER") = True Then
				MitBearbeiterDaten = True
				utcPGM.Tabs("BEARBEITER").Visible = True
			Else
				MitBearbeiterDaten = False
				utcPGM.Tabs("BEARBEITER").Visible = False
			End If

			If dtADUSER.Columns.Contains("SYSTEM_BENUTZER") = True Then
				MitSystemBenutzer = True
				lblSystemBenutzer.Visible = True
				uteSystemBenutzer.Visible = True
			Else
				MitSystemBenutzer = False
				lblSystemBenutzer.Visible = False
				uteSystemBenutzer.Visible = False
			End If

			If dtADUSER.Columns.Contains("ELO_RUNAS") = True Then
				MitELO = True
				grpELO.Visible = True
			Else
				MitELO = False
				grpELO.Visible = False
			End If

			If dtADUSER.Columns.Contains("SMTP_BENUTZER") = True Then
				MitSMTP = True
				grpSMTP.Visible = True
			Else
				MitSMTP = False
				grpSMTP.Visible = False
			End If

			odbCmd.Dispose()


			odbCmd = New OdbcCommand()
			odbCmd.Connection = cnnPGMDBIBS
			odbCmd.CommandText = dvHIUSER_Select & " WHERE BENUTZER IS NULL"
			odbCmd.CommandType = CommandType.Text

			daADUSER.SelectCommand = odbCmd

			' The same adapter fills the separate "Benutzer" table, which backs ugAnzeige and is
			' refilled by LadeHIUSER.
			daADUSER.Fill(dsPGM, "Benutzer")
			dtHIUSER = dsPGM.Tables("Benutzer")


			' DataView erzeugen
			dvHIUSER = New DataView(dtHIUSER)

			odbCmd.Dispose()


			' Liste mit "nicht"-zugeordneten Adressen aufbauen ...
			odbCmd = New OdbcCommand()
			odbCmd.Connection = cnnPGMDBIBS
			odbCmd.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER IS NULL"
			odbCmd.CommandType = CommandType.Text

			daADFAUSER.SelectCommand = odbCmd

			Dim myCmdB2 As OdbcCommandBuilder = New OdbcCommandBuilder(daADFAUSER)
			daADFAUSER.InsertCommand = myCmdB2.GetInsertCommand(True)
			daADFAUSER.UpdateCommand = myCmdB2.GetUpdateCommand(True)
			daADFAUSER.DeleteCommand = myCmdB2.GetDeleteCommand(True)

			daADFAUSER.Fill(dsPGM, "ADFAUSER")
			dtADFAUSER = dsPGM.Tables("ADFAUSER")


			' ... und den funktionalen Zuordnungs-Datentabellen ...
			dtZuVERF.Columns.Add("XZU", GetType(Boolean))
			dtZuVERF.Columns.Add("VERFAHREN", GetType(String))
			dtZuVERF.Columns.Add("T_VERFAHREN", GetType(String))
			' DATAROW holds a DataRow object per line; Init_ugZuordnung fills it with DBNull.
			dtZuVERF.Columns.Add("DATAROW", GetType(DataRow))
			dsPGM.Tables.Add(dtZuVERF)

			dtZuFIRMA.Columns.Add("XZU", GetType(Boolean))
			dtZuFIRMA.Columns.Add("VERFAHREN", GetType(String))
			dtZuFIRMA.Columns.Add("FIRMA", GetType(Integer))
			dtZuFIRMA.Columns.Add("T_FIRMA", GetType(String))
			dtZuFIRMA.Columns.Add("USERLEVEL", GetType(String))
			dtZuFIRMA.Columns.Add("MENNAME", GetType(String))
			dtZuFIRMA.Columns.Add("MENNAME_DOTNET", GetType(String))
			dtZuFIRMA.Columns.Add("DATAROW", GetType(DataRow))
			dsPGM.Tables.Add(dtZuFIRMA)

			odbCmd.Dispose()

			odbCmd = New OdbcCommand()
			odbCmd.Connection = cnnPGMDBIBS
			odbCmd.CommandText = "SELECT DISTINCT VERFAHREN, NAME FROM ADMEN ORDER BY VERFAHREN, NAME"
			odbCmd.CommandType = CommandType.Text

			odbDAdapt = New OdbcDataAdapter(odbCmd)

			odbDAdapt.Fill(dtMENNAME)

			' Tabellenbeziehung aufbauen und DataSource der Anzeigen zuordnen
			dsPGM.Relations.Add("Zuordnung", dtZuVERF.Columns("VERFAHREN"), dtZuFIRMA.Columns("VERFAHREN"))

			ugAnzeige.DataSource = dtHIUSER

			' Init_ugZuordnung runs after the relation exists, so its rows are checked against the
			' constraints.
			Init_ugZuordnung()

			InitPGM_ErmittleELODaten()

			Return True
		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
			Return False
		Finally
			If odbDAdapt Is Nothing = False Then
				odbDAdapt.Dispose()
			End If
			If odbCmd Is Nothing = False Then
				odbCmd.Dispose()
			End If
		End Try

	End Function


	Private Sub InitPGM_ErmittleELODaten()

		Try
			' If no ELO parameter row exists, the three ELO fields keep whatever value they
			' already had.
			Dim dr As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "#")
			If dr Is Nothing = False Then
				' All three values are read by key from the same DATEN text of one parameter row.
				ELO_IndexserverURL = UFModule.GetItemID(iBSStr(dr.Item("DATEN")), "ELO_INDEXSERVERURL")
				ELO_Benutzer = UFModule.GetItemID(iBSStr(dr.Item("DATEN")), "ELO_BENUTZER")
				ELO_Passwort = UFModule.GetItemID(iBSStr(dr.Item("DATEN")), "ELO_PASSWORT")
			End If

		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")

		End Try

	End Sub

	''' <summary>
	''' Builds one parent row per process from GLPARAM in SO_NR order and, under each, one child row
	''' per company with a number above 0, ordered by FIRMA. For example, processes AD, FI and LO
	''' with companies 0, 1 and 2 give 3 parent rows and 4 child rows: FI-1, FI-2, LO-1 and LO-2.
	''' </summary>
	Private Function Init_ugZuordnung() As Boolean

		Dim odbCmd As OdbcCommand = Nothing
		Dim odbDAdapter As OdbcDataAdapter = Nothing

		Dim dt_ADMEN As New DataTable
		Dim dt_ADFIRMA As New DataTable

		Try
			odbCmd = New OdbcCommand
			odbCmd.Connection = cnnPGMDBIBS
			odbCmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = 0  " & _
								 " AND IDENT = 'VERFAHREN' ORDER BY SO_NR ASC"
			odbDAdapter = New OdbcDataAdapter(odbCmd)
			odbDAdapter.Fill(dt_ADMEN)
			odbCmd.Dispose()

			dt_ADFIRMA = DBZugriff.GetGLFIRMA()
			' Iteration goes through DefaultView, not Rows, so the sort applies.
			dt_ADFIRMA.DefaultView.Sort = "FIRMA ASC"

			For Each zeile As DataRow In dt_ADMEN.Rows

				Dim zeileAusn As DataRow = dtZuVERF.NewRow

				zeileAusn.Item("XZU") = False
				' The trimmed SO_NR becomes the relation key, so trailing blanks in the database
				' do not break the parent-child match.
				zeileAusn.Item("VERFAHREN") = zeile.Item("SO_NR").ToString.TrimEnd
				zeileAusn.Item("T_VERFAHREN") = zeile.Item("DATEN").ToString.TrimEnd
				zeileAusn.Item("DATAROW") = DBNull.Value
				dtZuVERF.Rows.Add(zeileAusn)


				' "AV" und "AD" werden keine Firmen zugeordnet, da der Benutzer hier unabhängig von einer Firma verfahren wird
				If zeile.Item("SO_NR").ToString.TrimEnd = "AD" OrElse _
					zeile.Item("SO_NR").ToString.TrimEnd = "AV" Then
					Continue For
				End If


				For i_FA As Integer = 0 To dt_ADFIRMA.DefaultView.Count - 1

					' Company 0 never gets an assignment row.
					If iBSInt(dt_ADFIRMA.DefaultView(i_FA).Item("FIRMA")) > 0 Then
						Dim zeileFirma As DataRow = dtZuFIRMA.NewRow

						' USERLEVEL, MENNAME and MENNAME_DOTNET stay empty here; only the XZU
						' flag, key and label are set.
						zeileFirma.Item("XZU") = False
						zeileFirma.Item("VERFAHREN") = zeileAusn.Item("VERFAHREN").ToString

						zeileFirma.Item("FIRMA") = iBSInt(dt_ADFIRMA.DefaultView(i_FA).Item("FIRMA"))
						zeileFirma.Item("T_FIRMA") = iBSStr(dt_ADFIRMA.DefaultView(i_FA).Item("BEZ1")).TrimEnd

						zeileFirma.Item("DATAROW") = DBNull.Value
						dtZuFIRMA.Rows.Add(zeileFirma)
					End If

				Next	' Firma
			Next	' Verfahren

			' Binding the parent table lets the grid show the child rows through the "Zuordnung"
			' relation.
			ugZuordnung.DataSource = dtZuVERF

			Return True
		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
			Return False
		Finally
			dt_ADMEN.Dispose()
			dt_ADFIRMA.Dispose()

			If odbDAdapter Is Nothing = False Then
				odbDAdapter.Dispose()
			End If
			If odbCmd Is Nothing = False Then
				odbCmd.Dispose()
			End If
		End Try

	End Function

	Private Sub InitSuchen(ue_Funktion As String)

		Try
			Dim myColor As Drawing.Color

			' Only "SUCHEN" yields the search colour; any other argument restores the window
			' colour for all fields of ugrpHaupt.
			If ue_Funktion = "SUCHEN" Then
				myColor = Drawing.Color.FromName("Yellow")
			Else
				myColor = Drawing.Color.FromKnownColor(KnownColor.Window)
			End If

			Farbe_ModAllg(ugrpHaupt, myColor)

		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
		End Try

	End Sub

	Private Sub LadeHIUSER()

		Dim cmdSQL As OdbcCommand = Nothing
		Dim selectSQL As String = ""
		Dim whereSQL As String = ""

		Try
			' Rows are cleared first because Fill appends to the existing rows of dtHIUSER.
			If dsPGM.Tables.Contains("Benutzer") = True Then
				dsPGM.Tables("Benutzer").Rows.Clear()
			End If

			cmdSQL = New OdbcCommand
			cmdSQL.Connection = cnnPGMDBIBS

			selectSQL = dvHIUSER_Select

			'--------------------------------------------------------------------------------------------------
			'Felder in den Tabellen
			' 					ADUSER				ADFAUSER				ADGRP				ADGUSER
			'					----------			-----------			----------			----------
			'					BENUTZER							GRUPPE			BENUTZER
			'					NAME									GRPNAME			GRUPPE
			'					REF_ADR
			'SUNUM																SUNUM				SUNUM
			'--------------------------------------------------------------------------------------------------
			If uteBENUTZER.Text.TrimEnd <> "" Then
				whereSQL &= " AND BENUTZER = ?"
				cmdSQL.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = uteBENUTZER.Text
			Else
				If uteNAME.Text.Trim <> "" Then
					whereSQL &= " AND UPPER(NAME) LIKE ?"
					' The name is upper-cased and passed through LikeWert, then compared against
					' UPPER(NAME), so the match ignores case.
					cmdSQL.Parameters.Add("NAME", Odbc.OdbcType.Char).Value = LikeWert(UCase(uteNAME.Value.ToString.TrimEnd))
				End If
			End If

			If whereSQL.Trim <> "" Then
				' Mid from position 5 drops "AND" from the leading " AND ", so " AND BENUTZER = ?"
				' becomes " BENUTZER = ?". With no criteria, no WHERE is appended and every row of
				' the base select is loaded.
				selectSQL &= " WHERE " & Mid(whereSQL, 5)
			End If

			cmdSQL.CommandText = selectSQL
			cmdSQL.CommandType = CommandType.Text

			' This replaces the adapter's select command left by InitPGM; the insert, update and
			' delete commands built there are kept.
			daADUSER.SelectCommand = cmdSQL


			'---CONNECTION öffnen an der aufrufenden Stelle---

			daADUSER.Fill(dtHIUSER)

			'---CONNECTION offen lassen an der aufrufenden Stelle---

		Catch ex As Exception
			Dim myST As StackTrace = New StackTrace
			Dim myEX As Exception = ex
			Dim myB As Boolean = False
			Dim myE As Fehlermeldung = New Fehlermeldung(myST, myEX, myB, "")
		End Try

	End Sub

End Class
