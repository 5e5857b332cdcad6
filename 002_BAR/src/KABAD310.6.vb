' Grid event handling for the ADANZ address grid: activating a cell shows a status hint and stores
' that cell's current value, and leaving edit mode in the NAD column checks a new address and,
' once confirmed, renames the row's address in the KABMED table. The rename path normalises the
' entry and rejects it if it is implausible, if the row belongs to a multi-line Ansatz, or if the
' target address already exists. It then asks the user through ASK, runs an UPDATE over the ODBC
' connection cnnPGMKAIBS and copies the value into the ADR cell. Each rejection clears NAD and
' cancels leaving edit mode, so the user stays in the cell. The ScrollenAktiv flag lets one exit
' pass without checks.
Imports vb = Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports GL

Partial Class KABAD310
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Windows Form Designer generierter Code"

#End Region

#Region "Aktionen"

	''' <summary>
	''' Runs when a grid cell gains focus. For ADV, ADN and TEX it stores the cell's trimmed value
	''' in AdresseVor, AdresseNae or TermOrg, so these form fields hold the value as it stood before
	''' editing.
	''' </summary>
	Private Sub ADANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADANZ.AfterCellActivate

		'Merken des Termin und Ansatzes und der Adresse WICHTIG!
		Select Case ADANZ.ActiveCell.Column.Key
			Case "NAD"
				MyBase.iBS_SetStatusText("Neue Adresse hier eingeben...")
			Case "ADV"
				MyBase.iBS_SetStatusText("Vorige Adresse hier eingeben...")
				AdresseVor = iBSStr(ADANZ.ActiveRow.Cells("ADV").Value).Trim
			Case "ADN"
				MyBase.iBS_SetStatusText("Nächste Adresse hier eingeben...")
				AdresseNae = iBSStr(ADANZ.ActiveRow.Cells("ADN").Value).Trim
			Case "TEX"

				' A "*" in KZ_ only switches the status hint between Kommentar and Ansatz; TermOrg
				' is taken from TEX in both cases.
				If iBSStr(ADANZ.ActiveRow.Cells("KZ_").Value).Trim = "*" Then
					MyBase.iBS_SetStatusText("Kommentar")
					TermOrg = iBSStr(ADANZ.ActiveRow.Cells("TEX").Value).Trim
				Else
					MyBase.iBS_SetStatusText("Ansatz")
					TermOrg = iBSStr(ADANZ.ActiveRow.Cells("TEX").Value).Trim
				End If
		End Select

	End Sub

	''' <summary>
	''' Checks and applies a new address typed into NAD before the cell leaves edit mode; setting
	''' e.Cancel keeps the cell in edit mode after a rejection. Other columns pass through without
	''' checks.
	''' </summary>
	Private Sub ADANZ_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ADANZ.BeforeExitEditMode

		Dim NeueAdresse As String
		Dim AdresseOK As Boolean

		' A set ScrollenAktiv skips all checks for exactly one exit and is reset here, so the next
		' exit is checked again.
		If ScrollenAktiv = True Then

			'WICHTIG, verhindert "Datensatz nicht mehr vorhanden!"
			ScrollenAktiv = False

		Else

			'Test Active Cell = Nothing bei Verlassen aus Knopfzeile per Pfeiltasten! Dann kein Check nötig
			Try
				' When focus leaves the button bar by arrow keys there may be no active cell; the
				' property access then fails and the handler returns without checking.
				If ADANZ.ActiveCell.Column.Key = Nothing Then
					Exit Sub
				End If
			Catch ex As Exception
				Exit Sub
			End Try

			NeueAdresse = iBSStr(ADANZ.ActiveRow.Cells("NAD").Text).Trim
			AdresseOK = True

			Select Case ADANZ.ActiveCell.Column.Key
				Case "NAD"


					' An empty NAD means no change is wanted, and nothing happens.
					If NeueAdresse <> "" Then

						' Normalisation to six characters: a trailing letter gets a "0" appended,
						' then zeros are added on the left, so "12B" becomes "12B0" and then
						' "0012B0". Entries longer than six characters are not shortened.
						If (NeueAdresse.Substring(NeueAdresse.Length - 1, 1) >= "A" And _
							NeueAdresse.Substring(NeueAdresse.Length - 1, 1) <= "Z") Then
							NeueAdresse = NeueAdresse & "0"
						End If
						Do While NeueAdresse.Length < 6
							NeueAdresse = "0" & NeueAdresse
						Loop

						' The plausibility rules are: the first four characters must give a number
						' above zero, the fifth must be a letter from A to Z, and the sixth must
						' not be a letter. For "0012B0", 12 is above 0, "B" is a letter and "0" is
						' not, so the entry is accepted.
						If iBSInt(NeueAdresse.Substring(0, 4)) <= 0 Then AdresseOK = False
						If iBSStr(NeueAdresse.Substring(4, 1)).Trim < "A" Or _
							iBSStr(NeueAdresse.Substring(4, 1)).Trim > "Z" Then AdresseOK = False
						If iBSStr(NeueAdresse.Substring(5, 1)).Trim >= "A" And _
							iBSStr(NeueAdresse.Substring(5, 1)).Trim <= "Z" Then AdresseOK = False
						If iBSInt(NeueAdresse.Substring(5, 1)) < 0 Then AdresseOK = False

						If AdresseOK Then
							' The cell shows the padded form from here on, even if a later check
							' rejects it and clears the cell.
							ADANZ.ActiveRow.Cells("NAD").Value = NeueAdresse

							'Existiert Neue Adresse schon in Tabelle?
							' -----------------------------------------------------------------------

							Dim ODBCcmd As New OdbcCommand

							' The first query loads the KABMED rows of the row's current address
							' ADR, to find out whether that address belongs to a multi-line
							' Ansatz.
							ODBCcmd.Parameters.Clear()
							Try
								ODBCcmd.Connection = cnnPGMKAIBS
							ODBCcmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

							ODBCcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
							ODBCcmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
							ODBCcmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim
							ODBCcmd.CommandType = CommandType.Text

							daKABMED.SelectCommand = ODBCcmd

							dtKABMED = New DataTable

							daKABMED.Fill(dtKABMED)

								' Only the first returned row is inspected. A non-empty ADRNAE or
								' ADRVOR link marks a multi-line Ansatz, whose address must not be
								' renamed.
								If iBSStr(dtKABMED.Rows(0)("ADRNAE")).Trim <> "" Or iBSStr(dtKABMED.Rows(0)("ADRVOR")).Trim <> "" Then
									ASKText = ""
									PutItemID(ASKText, "T0", "Bei mehrzeiligen Ansätzen kann die Adresse nicht geändert werden!")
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
									ADANZ.ActiveRow.Cells("NAD").Value = ""
									e.Cancel = True
									Exit Sub
								End If

							Catch ex As Exception
								Dim objFM As New Fehlermeldung(New StackTrace, ex, False, "")
								Exit Sub
							Finally
								If ODBCcmd IsNot Nothing Then
									ODBCcmd.Dispose()
								End If
							End Try

							' The second query looks up the new address; any row found means the
							' target is already in use for this FIRMA and PROJEKT.
							ODBCcmd.Parameters.Clear()
							Try
								ODBCcmd.Connection = cnnPGMKAIBS
							ODBCcmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

							ODBCcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
							ODBCcmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
							ODBCcmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = NeueAdresse
							ODBCcmd.CommandType = CommandType.Text

							daKABMED.SelectCommand = ODBCcmd

							dtKABMED = New DataTable

							daKABMED.Fill(dtKABMED)

							Catch ex As Exception
								Dim objFM As New Fehlermeldung(New StackTrace, ex, False, "")
								Exit Sub
							Finally
								If ODBCcmd IsNot Nothing Then
									ODBCcmd.Dispose()
								End If
							End Try

							' The address is free, so the user must confirm the rename.
							' DollarStatus is reset before ASK, and the handler treats a value of
							' 1 afterwards as consent.
							If dtKABMED.Rows.Count = 0 Then
								ASKText = ""
								PutItemID(ASKText, "T0", "Soll die Adresse '" & iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim & "' durch die Adresse '" & NeueAdresse & "' ersetzt werden?")
								PutItemID(ASKText, "T1", "")
								PutItemID(ASKText, "T2", "")
								PutItemID(ASKText, "T3", "")
								PutItemID(ASKText, "T4", "")
								PutItemID(ASKText, "T5", "")
								PutItemID(ASKText, "B0", "Ja")
								PutItemID(ASKText, "B1", "Nein")
								PutItemID(ASKText, "B2", "")
								PutItemID(ASKText, "B3", "")
								PutItemID(ASKText, "B4", "")
								PutItemID(ASKText, "B5", "")
								PutItemID(ASKText, "BI", "?")
								DollarStatus = 0
								ASK()

								If DollarStatus = 1 Then   'Ersetzen Adresse

									Try
										ODBCcmd.Connection = cnnPGMKAIBS
										ODBCcmd.Parameters.Clear()
										' Renames every KABMED row of the old address within this
										' FIRMA and PROJEKT. The parameters are positional, so
										' their order must match the placeholders: new address
										' first, old address last.
										ODBCcmd.CommandText = "UPDATE KABMED SET ADRESSE = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

										ODBCcmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = NeueAdresse
										ODBCcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
										ODBCcmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
										ODBCcmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim
										ODBCcmd.CommandType = CommandType.Text
										ODBCcmd.ExecuteNonQuery()

									Catch ex As Exception
										' If the UPDATE fails, the error is reported, NAD is
										' cleared and the cell stays in edit mode.
										ASKText = ""
										PutItemID(ASKText, "T0", "Ändern der Adresse '" & iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim & "' fehlgeschlagen!")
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
										ADANZ.ActiveRow.Cells("NAD").Value = ""
										e.Cancel = True
										Exit Sub

									Finally
										If ODBCcmd IsNot Nothing Then
											ODBCcmd.Dispose()
										End If
									End Try

									' On success NAD is emptied and ADR takes the new value;
									' e.Cancel stays false, so edit mode ends normally.
									ADANZ.ActiveRow.Cells("NAD").Value = ""
									ADANZ.ActiveRow.Cells("ADR").Value = NeueAdresse

								Else
									' Declining leaves the database unchanged.
									ADANZ.ActiveRow.Cells("NAD").Value = ""
									e.Cancel = True
									Exit Sub

								End If

							Else

								ASKText = ""
								PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & NeueAdresse & "' ist bereits vorhanden!")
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
								ADANZ.ActiveRow.Cells("NAD").Value = ""
								e.Cancel = True
								Exit Sub

							End If

						Else

							' The message quotes the raw NAD text as the user typed it, not the
							' padded form.
							ASKText = ""
							PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & ADANZ.ActiveRow.Cells("NAD").Text & "' ist nicht plausibel!")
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

							ADANZ.ActiveRow.Cells("NAD").Value = ""
							e.Cancel = True
							Exit Sub

						End If
					End If

			End Select

		End If

	End Sub

#End Region
End Class
