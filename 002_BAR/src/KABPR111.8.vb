' Creates a new project record by copying a source project chosen through DollarStatus: 1 selects
' the template project "0", and 2 to 4 take the first space-separated token of tst_VOR1, tst_VOR2
' or tst_VOR3. The source row is read from KABPRO. A missing template is created on the spot,
' while any other missing source aborts with a message. The copy gets the number in H_NUMMER, with
' its descriptions, dates and cost figures reset. The source number is then handed to the L_ANL_
' helpers, the user's current project is stored in KAUSER, and the project list and form are
' refreshed.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Shared
Imports Infragistics.Win

Partial Class KABPR111
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub L_ANL_NEU()
		Dim ID As String() = Nothing
		Try
			Dim ID1 As String = "0 X"
			' Splitting "0 X" on a space gives {"0", "X"}, so ID(0) becomes the template number
			' "0".
			If DollarStatus = 1 Then ID = ID1.Split(CType(" ", Char()))
		Catch ex As Exception
			ID(0) = ""
		End Try
		Try
			' For example, a text of "123 Rohbau" yields ID(0) = "123"; a leading space would make
			' ID(0) empty.
			If DollarStatus = 2 Then ID = tst_VOR1.Text.Split(CType(" ", Char()))
		Catch ex As Exception
			ID(0) = ""
		End Try
		Try
			If DollarStatus = 3 Then ID = tst_VOR2.Text.Split(CType(" ", Char()))
		Catch ex As Exception
			ID(0) = ""
		End Try
		Try
			If DollarStatus = 4 Then ID = tst_VOR3.Text.Split(CType(" ", Char()))
		Catch ex As Exception
			ID(0) = ""
		End Try
		Dim cdPRO As New OdbcCommand
		Try
			cdPRO.Parameters.Clear()
			cdPRO.Connection = cnnPGMKAIBS
			cdPRO.CommandText = "SELECT * FROM KABPRO " +
			 "WHERE FIRMA = ? AND NUMMER = ?"
			cdPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
			cdPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = ID(0)
			cdPRO.CommandType = CommandType.Text
			daKABPRO.SelectCommand = cdPRO
			' A fresh table is filled so that its columns follow the SELECT * result, which the
			' copy loop below relies on.
			dtKABPRO.Clear()
			dtKABPRO = New DataTable
			daKABPRO.Fill(dtKABPRO)
			' Built while the select is open: the copy below is inserted after it has been disposed.
			daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
			If dtKABPRO.Rows.Count = 0 Then
				' Only the template number "0" may be created automatically. Any other unknown
				' number ends the method without creating anything.
				If ID(0) = "0" Then
					' Das Vorlageprojekt ist noch nicht vorhanden
					Dim NEW1 As DataRow = dtKABPRO.NewRow
					NEW1("FIRMA") = PR_FIRMA
					NEW1("NUMMER") = "0"
					NEW1("KUBEZ1") = "<Vorlageprojekt>"
					dtKABPRO.Rows.Add(NEW1)
					Try
						daKABPRO.Update(dtKABPRO)
						ASKText = ""
						PutItemID(ASKText, "T0", "Das Vorlageprojekt '" + ID(0) + "' ist neu angelegt worden!")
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
						' DollarStatus is reset before each ASK call so that any value read
						' afterwards comes from that dialog and not from the source selection.
						DollarStatus = 0
						ASK()
					Catch myException As Exception
						Dim myStackTrace = New StackTrace
						Dim x = New Fehlermeldung(myStackTrace, myException, False, "")
						Exit Sub
					End Try
				Else
					' Das Vorlageprojekt ist nicht vorhanden
					ASKText = ""
					PutItemID(ASKText, "T0", "Das Vorlageprojekt '" + ID(0) + "' ist nicht vorhanden!")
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
					' Restores the previous project number on the form before leaving, because no
					' new project was created.
					H_NUMMER.Value = PROJEKT_NR
					Exit Sub
				End If
			End If
		Catch myException As Exception
			Dim myStackTrace = New StackTrace
			Dim x = New Fehlermeldung(myStackTrace, myException, False, "")
			Exit Sub
		Finally
			If Not cdPRO Is Nothing Then cdPRO.Dispose()
		End Try
		' At this point a row exists, either found or just inserted as the template. If several
		' rows match, only the first is copied.
		Dim roPRO As DataRow = dtKABPRO.Rows(0)
		Dim nrPRO As DataRow = dtKABPRO.NewRow
		' Copying by column name carries over every field, including the key columns, which are
		' overwritten below.
		For Each col As DataColumn In dtKABPRO.Columns
			nrPRO(col.ColumnName) = roPRO(col.ColumnName)
		Next
		Try
			nrPRO("NUMMER") = H_NUMMER.Value
			nrPRO("KUBEZ1") = "????"
			nrPRO("KUBEZ2") = ""
			nrPRO("KUBEZ3") = ""
			nrPRO("BAUHERR1") = "0"
			nrPRO("SUBMISSION") = DBNull.Value
			nrPRO("UHRZEIT") = DBNull.Value
			nrPRO("AUFTRAGVOM") = DBNull.Value
			nrPRO("BAUBEGINN") = DBNull.Value
			nrPRO("BAUENDE") = DBNull.Value
			nrPRO("DAT_ANL") = ZeitMarke()
			nrPRO("USER_ANL") = AppVar.BENUTZER
			nrPRO("USER_AEN") = ""
			nrPRO("KALKULIERT") = 0
			nrPRO("SOLLKOSTEN") = 0
			nrPRO("ISTKOSTEN") = 0
			nrPRO("LOESCHSPERRE") = "F"
			' When copying from the template, UPROVON keeps whatever value the template row holds.
			' Otherwise it records the source project number.
			If ID(0) = "0" Then
			Else
				Try
					nrPRO("UPROVON") = ID(0)
				Catch ex As Exception
					' Please do nothing...
				End Try
			End If
			dtKABPRO.Rows.Add(nrPRO)
			Try
				' If the insert fails, nothing else is copied and the error is reported.
				daKABPRO.Update(dtKABPRO)
			Catch ex As Exception
				Dim ErrMsg As New Fehlermeldung(New StackTrace, ex, False, "")
				Exit Sub
			End Try
		Catch myException As Exception
			Dim myStackTrace = New StackTrace
			Dim x = New Fehlermeldung(myStackTrace, myException, False, "")
			Exit Sub
		Finally
		End Try

		' Each helper receives the source number, not the new one. They run only after the project
		' row itself has been inserted successfully.
		L_ANL_KA(ID(0))
		L_ANL_PA(ID(0))
		L_ANL_PN(ID(0))
		L_ANL_PZ(ID(0))
		L_ANL_BG(ID(0))
		L_ANL_ML(ID(0))
		L_ANL_VB(ID(0))

		Try
			Try
				' Failures while saving the current project to KAUSER are swallowed, so project
				' creation still completes.
				PROJEKT_AKT = H_NUMMER.Value
				PROJEKT_NR = H_NUMMER.Value
				dtKAUSER.Rows(0)("FIRMA") = AppVar.FIRMA
				dtKAUSER.Rows(0)("PROJEKT") = H_NUMMER.Value
				daKAUSER.Update(dtKAUSER)
			Catch ex As Exception
				' Please do nothing...
			End Try
		Finally
		End Try

		' In list or grid view, a placeholder row is inserted into the displayed table and
		' re-sorted instead of reloading the list.
		If tsm_ANZ_LI.Checked Or tsm_ANZ_GR.Checked Then
			' Neues Projekt anzeigen
			Try
				Dim nrow As DataRow = orKABPRO.NewRow
				nrow("FIRMA") = PR_FIRMA
				nrow("NUMMER") = H_NUMMER.Value
				nrow("KUBEZ1") = "????"
				orKABPRO.Rows.Add(nrow)
				orKABPRO.DefaultView.Sort = "NUMMER ASC"
				PRANZ.DataSource = orKABPRO.DefaultView
			Catch myException As Exception
				' Please do nothing...
			End Try
			ProjektanlageMerker = True
		Else
			ASKText = ""
			PutItemID(ASKText, "T0", "Soll das neue Projekt jetzt im Projektgrid [=Projektdatenraster] neu angezeigt werden?")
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
			' Inside this branch the list and grid options were unchecked when the dialog opened,
			' so the list is normally reloaded via the ST or AG view.
			If DollarStatus = 1 Then
				If tsm_ANZ_LI.Checked Or tsm_ANZ_GR.Checked Then
					L_PR_LIST()
				ElseIf tsm_ANZ_ST.Checked Then
					L_PR_ST()
				ElseIf tsm_ANZ_AG.Checked Then
					L_PR_AG()
				End If
			End If
		End If

		' Switches the form to the number stored in PROJEKT_NR. If the KAUSER block above
		' succeeded, that is the new project.
		H_NUMMER.Value = PROJEKT_NR

		L_ANZ_PRO(H_NUMMER.Value)

		' A pending H_BAUAKTE value forces a save and a redisplay of the new project.
		If H_BAUAKTE.Value = "" Then
		Else
			H_BAUAKTE.Value = ""
			L_SPEICHERN_PRO()
			L_ANZ_PRO(H_NUMMER.Value)
		End If

		'alles auf "Neu" zurückzusetzen, sofern aus dem Bereich nicht herausgesprungen wurde
		If tst_NEU.Text <> "" And ProjektNeu = H_NUMMER.Value Then
			tst_NEU.Text = ProjektNeu
			Try
				' For firm 78, a leading "F" is removed, so "F1234" shows as "1234". An empty
				' ProjektNeu makes Substring throw, which is ignored here.
				If AppVar.FIRMA = 78 And ProjektNeu.Substring(0, 1) = "F" Then
					tst_NEU.Text = ProjektNeu.Substring(1, ProjektNeu.Length - 1)
				End If
			Catch ex As Exception

			End Try

			L_SETZE_PM()
		End If

		' Focus setzen
		KUBEZ1.Focus()
	End Sub

End Class
