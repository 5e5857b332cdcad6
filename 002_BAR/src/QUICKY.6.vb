' Shows the user's ten favourite project slots in the PVANZ grid and lets a slot switch the
' current project. L_HOLE_PV reads the user's KAUSERZ row into dtKAUSERZ, builds one text per slot
' into the BauFav table and binds it to PVANZ. Activating a cell, or pressing Enter in the grid,
' splits the slot text back into company and project and asks through ASK what to do. Depending on
' the answer it makes that project current via PROJEKT_NR and L_ANZ_PR, clears the slot, or stores
' the currently shown project in it. Both handlers parse the text format "FIRMA/PROJEKT · BEZEICH"
' that L_HOLE_PV builds, so a change to that format must be matched in the parsing.
Imports GL

Partial Public Class QUICKY
	Inherits CYLARIA.ENTW.iBS.iBSForm




#Region "==Quicky=Projektauswahl=="
	''' <summary>
	''' Fills PVANZ from the user's favourites; in a modal form the grid is hidden instead and
	''' nothing is read.
	''' </summary>
	Private Sub L_HOLE_PV()
		If Me.Modal = True Then
			PVANZ.Hide()
			Return
		End If

		' The grid stays unbound until BauFav is complete at the end of this Sub.
		PVANZ.DataSource = Nothing

		Dim cmdKAUSERZ As Odbc.OdbcCommand = New Odbc.OdbcCommand
		Try
			cmdKAUSERZ.Connection = cnnPGMKAIBS
			' The user name is bound to the "?" placeholder as a positional ODBC parameter; later
			' code reads only row 0 of the result.
			cmdKAUSERZ.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
			cmdKAUSERZ.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
			cmdKAUSERZ.CommandType = CommandType.Text
			daKAUSERZ.SelectCommand() = cmdKAUSERZ
			' Clearing before Fill keeps rows from an earlier call out of dtKAUSERZ; on a query
			' error the message is shown and the grid stays unbound.
			dtKAUSERZ.Clear()
			daKAUSERZ.Fill(dtKAUSERZ)
		Catch ex As Exception
			Dim msg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
			Return
		Finally
			If cmdKAUSERZ IsNot Nothing Then cmdKAUSERZ.Dispose()
		End Try

		Dim FIRMA As Integer = 0
		Dim PROJEKT As String = ""
		Dim BEZEICH As String = ""

		' The single string column PRO is the column both handlers read back by name.
		BauFav.TableName = "PROFAV"
		BauFav.Columns.Add("PRO", GetType(String))

		Dim PFAV As String = iBSStr(dtKAUSERZ.Rows(0)("DATEN")).Trim

		Dim FarbTitel As System.Drawing.Color = System.Drawing.Color.Black
		Dim FarbHZ As System.Drawing.Color = System.Drawing.Color.Blue
		Dim sKuBez1 As String = ""
		Dim sKuBez2 As String = ""
		Dim lfNr As Int16 = 0

		' Grid rows 1 to 9 come from columns P1 to P9 and row 10 from P0. An empty slot shows only
		' its two-digit position, e.g. i = 4 with blank P5_PROJEKT gives "05"; a filled one gives
		' e.g. "12/4711 · Name".
		For i As Integer = 0 To 9
			If i = 0 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P1_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P1_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P1_PROJEKT")).Trim
					' BEZEICH is not reset between slots, so the text after the dot is whatever
					' L_LESE_PF leaves in it for this company and project.
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 1 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P2_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P2_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P2_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 2 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P3_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P3_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P3_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 3 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P4_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P4_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P4_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 4 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P5_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P5_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P5_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 5 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P6_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P6_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P6_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 6 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P7_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P7_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P7_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 7 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P8_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P8_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P8_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 8 Then
				If iBSStr(dtKAUSERZ.Rows(0)("P9_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P9_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P9_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			ElseIf i = 9 Then
				' The tenth slot reads the P0 columns, not P10, while its placeholder text is
				' "10".
				If iBSStr(dtKAUSERZ.Rows(0)("P0_PROJEKT")).Trim = "" Then
					BauFav.Rows.Add(New Object() {(1 + i).ToString("00")})
				Else
					FIRMA = iBSInt(dtKAUSERZ.Rows(0)("P0_FIRMA"))
					PROJEKT = iBSStr(dtKAUSERZ.Rows(0)("P0_PROJEKT")).Trim
					L_LESE_PF(FIRMA, PROJEKT, BEZEICH)
					BauFav.Rows.Add(New Object() {FIRMA & "/" & PROJEKT & " · " & BEZEICH})
				End If
			End If
		Next i

		PVANZ.DataSource = BauFav
		PVANZ.Show()
	End Sub
	''' <summary>
	''' Handles activation of a slot. An empty cell or a placeholder like "03" leads to the shown
	''' project being written into the slot; a filled slot opens a dialog whose answer decides
	''' between switching, clearing or overwriting.
	''' </summary>
	Private Sub PVANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles PVANZ.AfterCellActivate
		KASOUT.SOUND(TonProgrammFavorit, 0)

		Dim keySPLIT() As String
        Dim FirmaProjekt() As String
        Dim FIRMA As Integer = AppVar.FIRMA
        ' pNAME keeps the project shown before any switch, for the dialog text and for storing it
        ' in the slot.
        Dim pNAME As String = PROJEKT_NR

        Try
            ' For "12/4711 · Name" keySPLIT becomes {"12/4711 ", " Name"} and FirmaProjekt {"12",
            ' "4711 "}; a cell holding Nothing makes this late-bound call throw.
            keySPLIT = PVANZ.ActiveRow.Cells("PRO").Value.split("·")
            FirmaProjekt = keySPLIT(0).Split("/")
        Catch ex As Exception
            Try
                ' Writes the current company, project and KuBez1 in the same format L_HOLE_PV
                ' builds; a failure here is ignored.
                PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & pNAME & " · " & KuBez1
            Catch ex2 As Exception
            End Try
            'Quit Sub
            Return
        End Try

        Try
            ' A placeholder such as "05" has no dot, so keySPLIT(1) throws and the catch below
            ' stores the shown project in that slot. If the text after the dot is empty, the
            ' dialog is skipped and the switch happens directly.
            If keySPLIT(1) <> "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll das Projekt:")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", FirmaProjekt(1) & " · " & keySPLIT(1))
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "zum aktuellen Projekt gemacht werden?")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Nein, Projekt aus der Auswahl entfernen")
                PutItemID(ASKText, "B2", "Das momentan angezeigte Projekt" & vbNewLine & "'" & pNAME & "' hier ablegen")
                PutItemID(ASKText, "B3", "Abbruch")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ' DollarStatus 1 falls through to the switch, 2 empties the slot, 3 stores the
                ' shown project, and any other value, including this 0 if ASK leaves it, exits
                ' without change.
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then
                    'Gibt Es noch nicht
                ElseIf DollarStatus = 2 Then
                    ' An emptied slot fails the split on its next activation and is then refilled
                    ' with the shown project.
                    PVANZ.ActiveRow.Cells("PRO").Value = Nothing

                    Exit Sub
                ElseIf DollarStatus = 3 Then
                    Try
                        PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & pNAME & " · " & KuBez1
                    Catch ex As Exception
                    End Try
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Any error while preparing or showing the dialog, including the missing dot of a
            ' placeholder, stores the shown project in the slot.
            PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & pNAME & " · " & KuBez1
            Exit Sub
        End Try

        ' Only the project part is taken; the company part FirmaProjekt(0) is not used for the
        ' switch.
        PROJEKT_NR = iBSStr(FirmaProjekt(1)).Trim
        'PROJEKT_NR and PROJEKT_AKT dauerhaft ändern
        PROJEKT_AKT = PROZUF_NR

        ' Called after PROJEKT_NR and PROJEKT_AKT are set, so it works with the new project.
        L_ANZ_PR()

        Try
            ' Deactivating the active row and then every row clears the old highlight before the
            ' matching row is marked below; errors on single rows are ignored.
            PVANZ.ActiveRow.Activated = False
        Catch ex As Exception
        End Try

        'HighLight 
        For i As Int32 = 0 To PVANZ.Rows.Count - 1
            Try
                PVANZ.Rows(i).Activated = False
                PVANZ.Rows(i).Selected = False
            Catch ex As Exception
            End Try
        Next i

        'HighLight 
        For i As Int32 = 0 To PVANZ.Rows.Count - 1
            Try
                ' The project part between "/" and the dot must equal PROJEKT_NR; an empty slot
                ' has no "/" and is skipped by the catch.
                If iBSStr(PVANZ.Rows(i).Cells("PRO").Value).Split("·"c)(0).Split("/"c)(1).Trim = PROJEKT_NR Then
                    PVANZ.Rows(i).Activated = True
                    PVANZ.Rows(i).Selected = True
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next i

	End Sub
	''' <summary>
	''' Enter (key value 13) runs the same parse, dialog and switch as a cell activation, but
	''' without re-highlighting the matching row, and then moves focus to PFANZ.
	''' </summary>
	Private Sub PVANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PVANZ.KeyDown
		Select Case e.KeyValue
			Case 13
				KASOUT.SOUND(TonProgrammFavorit, 0)

				Dim keySPLIT() As String
				Dim FirmaProjekt() As String
				Dim FIRMA As Integer = AppVar.FIRMA
				Dim pNAME As String = PROJEKT_NR

				Try
                    ' Same split as on activation; a failure stores the shown project in the slot
                    ' and leaves.
                    keySPLIT = PVANZ.ActiveRow.Cells("PRO").Value.split("·")
                    FirmaProjekt = keySPLIT(0).Split("/")
                Catch ex As Exception
                    Try
                        PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & pNAME & " · " & KuBez1
                    Catch ex2 As Exception
                    End Try
                    Exit Sub
				End Try

				Try
					' As on activation, a placeholder without a dot throws here and its slot gets
					' the shown project in the catch.
					If keySPLIT(1) <> "" Then
                        ASKText = ""
						PutItemID(ASKText, "T0", "Soll das Projekt:")
						PutItemID(ASKText, "T1", "")
						PutItemID(ASKText, "T2", FirmaProjekt(1) & " · " & keySPLIT(1))
						PutItemID(ASKText, "T3", "")
						PutItemID(ASKText, "T4", "zum aktuellen Projekt gemacht werden?")
						PutItemID(ASKText, "T5", "")
						PutItemID(ASKText, "B0", "OK")
						PutItemID(ASKText, "B1", "Nein, Projekt aus der Auswahl entfernen")
						PutItemID(ASKText, "B2", "Das momentan angezeigte Projekt" & vbNewLine & "'" & pNAME & "' hier ablegen")
						PutItemID(ASKText, "B3", "Abbruch")
						PutItemID(ASKText, "B4", "")
						PutItemID(ASKText, "B5", "")
						PutItemID(ASKText, "BI", "?")
						DollarStatus = 0
						ASK()
						If DollarStatus = 1 Then
							'Gibt Es noch nicht
						ElseIf DollarStatus = 2 Then
							PVANZ.ActiveRow.Cells("PRO").Value = Nothing

							Exit Sub
						ElseIf DollarStatus = 3 Then
							Try
								PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & pNAME & " · " & KuBez1
							Catch ex As Exception
							End Try
							Exit Sub
						Else
							Exit Sub
						End If
					End If
                Catch ex As Exception
                    PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & pNAME & " · " & KuBez1
                    Exit Sub
				End Try

				PROJEKT_NR = iBSStr(FirmaProjekt(1)).Trim
				'PROJEKT_NR and PROJEKT_AKT dauerhaft ändern
				PROJEKT_AKT = PROZUF_NR

				L_ANZ_PR()

				Try
					PVANZ.ActiveRow.Activated = False
				Catch ex As Exception
				End Try
				' Reached only after a completed switch; every other dialog outcome has already
				' left the Sub.
				PFANZ.Focus()
			' These keys have empty cases, so they do nothing here and the event is not marked
			' handled.
			Case System.Windows.Forms.Keys.Tab
			Case System.Windows.Forms.Keys.Home
			Case System.Windows.Forms.Keys.Up
				'********************************************Cursor Pfeil Tasten oben
			Case System.Windows.Forms.Keys.End
			Case System.Windows.Forms.Keys.Down
			Case System.Windows.Forms.Keys.Left
			Case System.Windows.Forms.Keys.Right
			Case System.Windows.Forms.Keys.PageDown
		End Select
	End Sub
#End Region	'==Quicky=Projektauswahl==

End Class
