' Saves edits to the current position back to the position tables KABPOS and KABPON, and every SQL
' statement here picks its row by PR_FIRMA, PROJEKT_NR and OZAktuell. L_UP_NO stores the position
' note. It can first evaluate lines starting with "#" as formulas whose sum becomes the LV or VA
' quantity, then inserts or updates the KABPON row. L_UP_OZ branches on AKT_FELD to save one
' changed field through dtKABPO1 and daKABPO1, recalculates GP_KAL after price or short-text
' changes, and refreshes the display with L_HOLE_PS and L_ANZ_OZ. L_UP_OZ_KT writes the short text
' straight to KABPOS. Errors are shown by filling ASKText with PutItemID and calling ASK, mostly
' with DollarStatus set to 0 first.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

#Region "Imports"
Imports System.Data.Odbc
Imports GL
#End Region

Partial Friend Class KABEN220
	Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "ODBC- Deklaration"
#End Region
#Region "Private Deklarationen"
#End Region

	''' <summary>
	''' Saves NOTIZ for OZAktuell: optionally turns formula lines into a quantity, then inserts a
	''' new KABPON row when notiz_nicht_da is set, and finally reloads the row and writes the note
	''' into it.
	''' </summary>
	Sub L_UP_NO()
		Dim cmdKABPO1 As OdbcCommand
		'jetzt Position eingeben
		KAS113_RSHIFT(OZAktuell, "", H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
		
		'---jetzt die LV- oder VA- Menge aktualisieren------
		If (LVMNotiz Or VAMNotiz) And NOTIZ.Value <> Nothing Then
			' The added line break makes the split array end in an empty element. That element
			' stops the scan below and is dropped again by the rebuild loop.
			NOTIZ.Value = NOTIZ.Value & vbNewLine
			Dim stelle As Integer
			Dim at() As String
			Dim a As String = ""
			Dim EP As Decimal = 0
			Dim ep_einzel As Decimal = 0
			' Example: "#2*3=5" + newline + "Text" splits into ["#2*3=5", "Text", ""]. If Eval
			' yields 6, the first line becomes "#2*3=6.000", "Text" is kept, the empty element
			' ends the scan, and EP is 6.
			at = NOTIZ.Value.Split(New String() {vbNewLine}, StringSplitOptions.None)
			Do
				Try
					' Reading past the array end throws and the catch ends the loop. The first
					' blank line also ends the scan, so lines after it are neither trimmed nor
					' evaluated, though the rebuild still keeps them.
					a = iBSStr(at(stelle)).Trim
					If a = "" Then Exit Do
					' Everything from "=" on is an earlier result and is cut off, so each save
					' evaluates the expression again: "#2*3=5" gives "2*3".
					If a.Substring(0, 1) = "#" Then
						If a.IndexOf("=") >= 0 Then
							a = a.Substring(1, CInt(a.IndexOf("=")) - 1)
						Else
							a = a.Substring(1, a.Length() - CInt(1))
						End If
						rechner1 = New rechnen
                        Try
                            ' Each formula is rounded to 3 places, halves away from zero, before
                            ' it is added to the running total EP.
                            ep_einzel = Math.Round(rechner1.Eval(a, GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
                            EP = decimal.Add(EP, ep_einzel)
                            at(stelle) = "#" & a & "=" & ep_einzel.ToString("#####0.000")
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler bei der Auswertung von:")
                            PutItemID(ASKText, "T1", a)
                            PutItemID(ASKText, "T2", "Bitte überprüfen!")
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
                            ' Leaving here saves neither the note nor any quantity.
                            Exit Sub
                        End Try
					Else
						' Lines without "#" are plain text and are stored back trimmed.
						at(stelle) = a
					End If
				Catch ex As Exception
                    Exit Do
				End Try
				stelle = stelle + 1
				' Caps the scan at 1000 lines.
				If stelle > 1000 Then Exit Do
			Loop

			NOTIZ.Value = Nothing
			stelle = 0
			Do
				Try
					' Stops before the last element, the empty one from the added line break. Line
					' breaks go between the kept lines but not after the last one.
					If stelle >= at.Length - 1 Then Exit Do
					NOTIZ.Value = NOTIZ.Value & at(stelle) & If(stelle < at.Length - 2, vbNewLine, "")
				Catch ex As Exception
					Exit Do
				End Try
				stelle = stelle + 1
				If stelle > 1000 Then Exit Do
			Loop
			' A total of zero leaves both quantity fields and the database untouched. This also
			' happens when formulas cancel out, such as 5 and -5.
			If EP = 0 Then
            Else
                ' If both LVMNotiz and VAMNotiz are set, the LV quantity wins, here and in the
                ' UPDATE below.
                If LVMNotiz Then
                    LV_MENGE.Value = EP.ToString("###,###,##0.000")
                Else
                    If VAMNotiz Then
                        VA_MENGE.Value = EP.ToString("###,###,##0.000")
                    End If
                End If
            End If
			If EP <> 0 Then
				Dim cmdKABPO_ As New OdbcCommand
				Try
					With cmdKABPO_
						.Connection = cnnPGMKAIBS
						.Parameters.Clear()
						If LVMNotiz Then
							.CommandText = "UPDATE KABPOS SET LV_MENGE = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
							.Parameters.Add("LV_MENGE", Odbc.OdbcType.Decimal).Value = EP
						Else
							.CommandText = "UPDATE KABPOS SET VA_MENGE = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
							.Parameters.Add("VA_MENGE", Odbc.OdbcType.Decimal).Value = EP
						End If
						.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
						.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
						.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
						.CommandType = CommandType.Text
						.ExecuteNonQuery()
					End With
				Catch ex As Exception
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler beim Speichern der Menge der Position!")
					PutItemID(ASKText, "T1", "Position: " & OZAktuell)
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
				Finally
					If Not cmdKABPO_ Is Nothing Then
						cmdKABPO_.Dispose()
					End If
				End Try
			End If
		End If

		' First save of a note for this position: a new KABPON row is added through the data table
		' and the adapter.
		If notiz_nicht_da Then
			KAS113_RSHIFT(OZAktuell, "", H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)

			'nur wenn ausgefüllt
			If H_POS.Value = "" Then Exit Sub

			'jetzt den neuen Datensatz eintragen
			'unterbinden, dass geänderte Felder überschrieben werden
			DollarStatus = 0
			Try
                With dtKABPON
                    Dim row As DataRow = dtKABPON.NewRow
                    row("FIRMA") = PR_FIRMA
                    row("PROJEKT") = PROJEKT_NR
                    row("OZ") = OZAktuell
                    row("NOTIZ") = NOTIZ.Value
                    row("P01") = Nothing
                    row("P02") = Nothing
                    row("U_VERSION") = Nothing
                    .Rows.Add(row)
                    daKABPON.Update(dtKABPON)
                End With
            Catch ex As System.Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen einer 'neuen' Positionsnotiz!")
                PutItemID(ASKText, "T1", "Es wird versucht die vorhandene zu ändern!")
                PutItemID(ASKText, "T2", "Position: " & OZAktuell)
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
                ASK()
                ' DollarStatus 1 marks the failed insert, so the code below falls through and
                ' updates the existing row instead of returning.
                DollarStatus = 1
            Finally
            End Try
            ' After a successful insert the method ends here. Only a failed insert goes on to the
            ' reload and update.
            If DollarStatus = 0 Then
                H_POS.Focus()
                Exit Sub
            Else
                DollarStatus = 0
            End If
        End If
		cmdKABPO1 = New OdbcCommand
		cmdKABPO1.Parameters.Clear()
        Try
            With cmdKABPO1
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                .CommandType = CommandType.Text
            End With
            ' Reloads into a fresh table so that Rows(0) is the stored row for this position.
            daKABPON.SelectCommand = cmdKABPO1
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
        Catch ex As System.Exception
            'Perfekter Error Report
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not cmdKABPO1 Is Nothing Then
                cmdKABPO1.Dispose()
            End If
        End Try
		'und Notiz aktualisieren
        Try
            ' If no note row exists, Rows(0) throws. The error is reported and the note is not
            ' saved.
            If iBSStr(dtKABPON.Rows(0).Item("HINWEIS")).Trim = "" Then
                dtKABPON.Rows(0).Item("NOTIZ") = NOTIZ.Value
            Else
                dtKABPON.Rows(0).Item("HINWEIS") = NOTIZ.Value
            End If
            daKABPON.Update(dtKABPON)
        Catch ex As System.Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern der Positionsnotiz!")
            PutItemID(ASKText, "T1", "Position: " & OZAktuell)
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
        Finally
        End Try
        H_POS.Focus()
    End Sub
	''' <summary>
	''' Saves the field named by AKT_FELD into row 0 of dtKABPO1. EP_ZIEL, EP_ZIEL2 and KURZ lead to
	''' the price recalculation at upd_zyklus, while other fields return earlier.
	''' </summary>
	Sub L_UP_OZ()
		Dim EPKundenzl As Decimal = 0
		Dim LVMenge As Decimal
		Dim EPKalk As Decimal

		If AKT_FELD = "VA_MENGE" Then
			Try
				' A failed assignment is ignored, so the update below still runs with the row as
				' it is.
				dtKABPO1.Rows(0).Item("VA_MENGE") = iBSDec(VA_MENGE.Value)
			Catch ex As System.Exception
			End Try
			Try
				daKABPO1.Update(dtKABPO1)
			Catch ex As Exception
				ASKText = ""
				PutItemID(ASKText, "T0", "Fehler beim Speichern der VA Menge der Position!")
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
                'Perfekter Error Report
                Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            End Try
            ASKText = ""
            PutItemID(ASKText, "T0", "Die VA Menge der Position wurde gespeichert!")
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

            ' After the confirmation the position is shown again. No GP_KAL recalculation happens
            ' for a VA quantity.
            L_ANZ_OZ()
            H_POS.Focus()
            Exit Sub
        End If

        If AKT_FELD = "EP_ZIEL" Then
			Try
				' If parsing fails EPKundenzl stays 0, and the target price is then written as 0.
				EPKundenzl = iBSDec(EP_ZIEL.Value)
			Catch ex As Exception
			End Try
		ElseIf AKT_FELD = "EP_ZIEL2" Then
			Try
				' Euro signs at either end are removed before parsing.
				EPKundenzl = iBSDec(EP_ZIEL2.Value.trim("€"))
			Catch ex As Exception

			End Try
		Else

			' A short-text change saves no new price. It only jumps to the recalculation.
			If AKT_FELD = "KURZ" Then GoTo upd_zyklus

			If AKT_FELD = "LANG" Then
				Try
					dtKABPO1.Rows(0).Item("RTF_LANG") = VerbindungsOffizier
				Catch ex As Exception
				End Try
				Try
					daKABPO1.Update(dtKABPO1)
				Catch ex As Exception
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler beim Speichern des Langtextes der Position!")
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
				H_POS.Focus()
				Exit Sub
			End If

			If AKT_FELD = "GEWERK" Then
				Try
					dtKABPO1.Rows(0).Item("GEWERK") = iBSStr(DD_GW.Value).Trim
				Catch ex As Exception
				End Try
				Try
					daKABPO1.Update(dtKABPO1)
				Catch ex As Exception
					ASKText = ""
					PutItemID(ASKText, "T0", "Fehler beim Speichern des Gewerkes der Position!")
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
				H_POS.Focus()
				' Only this branch clears AKT_FELD.
				AKT_FELD = ""
				Exit Sub
			End If


			' Any other field value saves nothing.
			Exit Sub
		End If

' Reached by falling out of the EP_ZIEL or EP_ZIEL2 branch, or by the jump for KURZ.
upd_zyklus:

		Try
			' For KURZ the stored target price is read back, so it is written again unchanged.
			If AKT_FELD = "KURZ" Then EPKundenzl = iBSDec(dtKABPO1.Rows(0).Item("EP_ZIEL"))
			dtKABPO1.Rows(0).Item("EP_ZIEL") = EPKundenzl
		Catch ex As System.Exception
			' After L_ANZ_OZ the same steps run once more. A second failure is not caught here and
			' leaves the method.
			L_ANZ_OZ()
			If AKT_FELD = "KURZ" Then EPKundenzl = iBSDec(dtKABPO1.Rows(0).Item("EP_ZIEL"))
			dtKABPO1.Rows(0).Item("EP_ZIEL") = EPKundenzl
		End Try

		'Gesamtpreis berechnen
		LVMenge = 0
		EPKalk = 0
		Try
			' For "NEP" positions the total is forced to 0.
			If H_NEP.Value = "NEP" Then
				dtKABPO1.Rows(0).Item("GP_KAL") = 0
			Else
				LVMenge = iBSDec(dtKABPO1.Rows(0).Item("LV_MENGE"))
				EPKundenzl = iBSDec(dtKABPO1.Rows(0).Item("EP_ZIEL"))
				EPKalk = iBSDec(dtKABPO1.Rows(0).Item("EP_KAL"))

				' A target price of 0 means the calculated unit price is used instead. Example:
				' LV_MENGE 10 and EP_KAL 1.2345 give 12.345, which rounds away from zero to 12.35.
				If EPKundenzl = 0 Then
					dtKABPO1.Rows(0).Item("GP_KAL") = Math.Round(EPKalk * LVMenge, 2, MidpointRounding.AwayFromZero)
				Else
					dtKABPO1.Rows(0).Item("GP_KAL") = Math.Round(EPKundenzl * LVMenge, 2, MidpointRounding.AwayFromZero)
				End If
			End If

			' Any failure in this block, a missing row included, shows the same message about the
			' position being in use elsewhere.
			daKABPO1.Update(dtKABPO1)
		Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Position!")
            PutItemID(ASKText, "T1", "Die Position ist bereits im Zugriff einer anderen Anwendung.")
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
        Finally
		End Try
		
		' The position is reloaded and shown even when the save failed.
		L_HOLE_PS()
		L_ANZ_OZ()
		H_POS.Focus()
		Exit Sub
	End Sub
	''' <summary>
	''' Writes the short text of the current position directly with an UPDATE, without going through
	''' dtKABPO1.
	''' </summary>
	Sub L_UP_OZ_KT()
		Dim cmdKABPOS As OdbcCommand
		cmdKABPOS = New OdbcCommand
		Try
			With cmdKABPOS
				.Connection = cnnPGMKAIBS
				.Parameters.Clear()
				.CommandText = "UPDATE KABPOS SET TEXT = ?  WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
				' The database gets KURZ.Text, while H_KURZ below is set from KURZ.Value.
				.Parameters.Add("TEXT", Odbc.OdbcType.Char).Value = KURZ.Text
				.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
				.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
				.CommandType = CommandType.Text
				.ExecuteNonQuery()
			End With
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern des Kurztextes der Position!")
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
            'Perfekter Error Report
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
			If Not cmdKABPOS Is Nothing Then
				cmdKABPOS.Dispose()
			End If
		End Try
		' H_KURZ is only updated after a successful UPDATE, because the error path returns first.
		H_KURZ.Value = KURZ.Value
		H_POS.Focus()
		Exit Sub
	End Sub
End Class
