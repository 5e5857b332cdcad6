' Copies or renumbers a device record in the KASGER table and handles several events of the
' KASGE022 form. L_COPY checks the input fields H_COPY, H_NUMMER and H_COPY_KAT and tests the
' target number against the database. It then either renames the row in place (CB_LOE checked) or
' inserts a column-by-column copy, and refreshes the grid GEANZ through L_ANZ. Every message
' follows one pattern: ASKText is rebuilt with PutItemID keys T0–T5, B0–B5 and BI, DollarStatus is
' zeroed, and ASK shows it. The other handlers refuse minimizing while modal, swap the two
' splitter panels, highlight the F labels on hover, clear ADATUM values and start printing.
Imports GL

Partial Class KASGE022
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Sub L_COPY()
		Dim Katalog As String
		Dim ge_NR As String
		Dim ge_BEZ As String
		Dim ge_ME As String
		Dim gew As DataRow
		Dim gen As DataRow
		Dim Columnx As DataColumn
		Dim gr As Infragistics.Win.UltraWinGrid.UltraGridRow



		' With an empty target number nothing can be checked or written, so the hint is shown and
		' focus returns to H_COPY.
		If H_COPY.Value = "" Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Eine Gerätenummer für das Kopieren muß eingegeben werden!")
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
			H_COPY.Focus()
			Exit Sub
		End If

		' Equal source and target numbers are refused only when no target catalog is given; e.g.
		' H_NUMMER "100", H_COPY "100" and H_COPY_KAT "B" pass, and device 100 is copied into
		' catalog B.
		If H_NUMMER.Value = H_COPY.Value And H_COPY_KAT.Value = "" Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Die Nummern dürfen nicht identisch sein!")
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
			H_COPY.Focus()
			Exit Sub
		End If

		Katalog = CStr(DD_KAT.Value)
		' In copy mode a filled target catalog overrides the selected one; the uniqueness check
		' and the inserted row both use this value.
		If H_COPY_KAT.Value <> "" And CB_LOE.Checked = False Then Katalog = H_COPY_KAT.Value

		' One command object serves the uniqueness check and then either the rename or the reload
		' of the source row. ODBC binds "?" markers by position, so parameters must be added in
		' marker order, and Parameters.Clear precedes each reuse.
		Dim cmDCH As New Odbc.OdbcCommand
		cmDCH.Parameters.Clear()


		'Katalog mit Gerät prüfen

		Try
			cmDCH.Connection = cnnPGMKAIBS

			cmDCH.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

			cmDCH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
			cmDCH.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = Katalog

			cmDCH.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_COPY.Value

			cmDCH.CommandType = CommandType.Text

			daKASGER.SelectCommand = cmDCH

			' A fresh DataTable for each query, so the row count reflects only this lookup.
			dtKASGER = New DataTable
			dtKASGER.Clear()

			daKASGER.Fill(dtKASGER)

			' Any existing row with the target number in Katalog stops both copy and
			' rename.
			If dtKASGER.Rows.Count > 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Ein Gerät mit der Nummer '" & H_COPY.Value & "' existiert im Katalog '" & Katalog & "' bereits!")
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
				DollarStatus = 0
				ASK()
				H_COPY.Focus()
				Exit Sub
			End If

		Catch E As Exception
			' Fehlermeldung reports the error, and returning here means nothing is written when
			' the check itself fails.
			Dim FF As New Fehlermeldung(New StackTrace, E, False, "")
			Exit Sub
		Finally

		End Try

		' In this rename branch Katalog always equals DD_KAT, because the override above needs
		' CB_LOE unchecked, so the UPDATE stays within the current catalog.
		If CB_LOE.Checked = True Then 'Alte Gerätenummer löschen

			Try
				cmDCH.Connection = cnnPGMKAIBS

				cmDCH.Parameters.Clear()

				cmDCH.CommandText = "UPDATE KASGER SET NUMMER = ? WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

				cmDCH.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_COPY.Value

				cmDCH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
				cmDCH.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
				cmDCH.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

				cmDCH.CommandType = CommandType.Text

				' Zero affected rows means no row matched the old number; throwing routes this
				' into the same error dialog and exit as a database failure.
				If cmDCH.ExecuteNonQuery = 0 Then
					Throw New Exception("Das Gerät '" & H_NUMMER.Value & "' wurde nicht umbenannt!")
				End If
			Catch E As Exception
				Dim FF As New Fehlermeldung(New StackTrace, E, False, "")
				Exit Sub
			Finally
				' cmDCH is disposed here, and this branch always leaves the method afterwards, so
				' the command is not used again.
				If Not cmDCH Is Nothing Then cmDCH.Dispose()
			End Try

			' Keeps the visible grid in step without a reload: the first GEANZ row whose trimmed
			' GNR matches the old number receives the new one.
			For Each gr In GEANZ.Rows
				If iBSStr(gr.Cells("GNR").Value).Trim = H_NUMMER.Value Then
					gr.Cells("GNR").Value = H_COPY.Value
					Exit For
				End If
			Next

			' The new number becomes the current device before L_ANZ redraws the details.
			H_NUMMER.Value = H_COPY.Value
			H_COPY.Value = ""

			L_ANZ()
			H_NUMMER.Focus()
			Exit Sub
		Else

			' This copy branch reloads the source row (current catalog, H_NUMMER) into a new
			' dtKASGER, whose schema then serves as the template for the new row.
			cmDCH.Parameters.Clear()

			cmDCH.Connection = cnnPGMKAIBS

			cmDCH.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

			cmDCH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
			cmDCH.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
			cmDCH.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

			cmDCH.CommandType = CommandType.Text

			daKASGER.SelectCommand = cmDCH

			dtKASGER = New DataTable
			dtKASGER.Clear()

			daKASGER.Fill(dtKASGER)

			ge_NR = CStr(H_COPY.Value)
			' BEZ and ME are kept for the local grid row that is added further down when the copy
			' stays in the same catalog.
			ge_BEZ = iBSStr(dtKASGER.Rows(0)("BEZ")).Trim
			ge_ME = iBSStr(dtKASGER.Rows(0)("ME")).Trim

			gew = dtKASGER.Rows(0)
			gen = dtKASGER.NewRow

			' Every column is copied by name, so the copy carries all fields of the source; only
			' KATALOG and NUMMER are overwritten below.
			For Each Columnx In dtKASGER.Columns
				gen(Columnx.ColumnName) = gew(Columnx.ColumnName)
			Next

			Try

				gen("KATALOG") = Katalog
				gen("NUMMER") = H_COPY.Value

				' The added row has state Added, so daKASGER.Update sends it to the database as an
				' insert through the adapter's insert command.
				dtKASGER.Rows.Add(gen)


				Try
					daKASGER.Update(dtKASGER)
				Catch E As Exception
					Dim FF As New Fehlermeldung(New StackTrace, E, False, "")
					Exit Sub
				End Try

			Catch ex As Exception
				Dim FF As New Fehlermeldung(New StackTrace, ex, False, "")
				Exit Sub
			Finally

			End Try

			' A copy into another catalog does not belong in the current list, so the form stays
			' on the source number and only H_COPY is cleared.
			If Katalog <> DD_KAT.Value Then
				H_COPY.Value = ""
				H_NUMMER.Focus()
				Exit Sub
			End If

			If Katalog = DD_KAT.Value Then

				Try
					Dim neuGE As DataRow

					' The new row goes into dtGER under the columns GNR, BEZ and ME_. The view
					' filter is then cleared and GEANZ rebound so the new device shows.
					neuGE = dtGER.NewRow
					neuGE("GNR") = ge_NR
					neuGE("BEZ") = ge_BEZ
					neuGE("ME_") = ge_ME

					dtGER.Rows.Add(neuGE)

					dvKASGER.RowFilter = ""
					GEANZ.DataSource = dvKASGER
				Catch ex As Exception

				End Try

			End If
		End If

		' Reached only after a copy within the same catalog, which makes the new number the
		' current device.
		H_NUMMER.Value = H_COPY.Value
		H_COPY.Value = ""

		L_ANZ()
		H_NUMMER.Focus()

	End Sub

	Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

		' Only a modally shown form refuses minimizing. Setting WindowState back to Normal raises
		' SizeChanged again, but the Minimized check is then false, so the dialog does not repeat.
		If Me.Modal = True Then
			If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
				Me.WindowState = System.Windows.Forms.FormWindowState.Normal
			End If
		End If
	End Sub

	Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

		' While StartMerker is set, a change of the checked state does not run L_SCHRIST.
		If StartMerker = True Then Exit Sub

		L_SCHRIST()

		' Reopens the options menu so it stays visible after the item is toggled.
		Me.tsm_OPTIONEN.ShowDropDown()

	End Sub

	Private Sub tsb_PANRELI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_PANRELI.Click

		' PanReLi records the layout: 0 means Panel_LI in Panel1 and Panel_RE in Panel2, and 1 the
		' reverse. Each click removes both panels from their halves, adds them to the opposite
		' ones and flips the flag.
		If PanReLi = 0 Then
			SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
			System.Threading.Thread.Sleep(200)
			SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
			System.Threading.Thread.Sleep(200)

			SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
			System.Threading.Thread.Sleep(200)
			SPLITTER_VER.Panel1.Controls.Add(Panel_RE)

			PanReLi = 1
		Else
			SPLITTER_VER.Panel1.Controls.Remove(Panel_RE)
			System.Threading.Thread.Sleep(200)
			SPLITTER_VER.Panel2.Controls.Remove(Panel_LI)
			System.Threading.Thread.Sleep(200)

			SPLITTER_VER.Panel1.Controls.Add(Panel_LI)
			System.Threading.Thread.Sleep(200)
			SPLITTER_VER.Panel2.Controls.Add(Panel_RE)

			PanReLi = 0
		End If

		' After the swap the device data is reloaded through L_HOLE_GE.
		L_HOLE_GE()

	End Sub

	''' <summary>
	''' Bold hover font, created once on first use and shared by every F-label MouseEnter handler.
	''' </summary>
	Private FTAfxBold As System.Drawing.Font

	Private Function L_FTAFX_BOLD() As System.Drawing.Font
		' Built from FTAfx at size 8 bold; later calls return the same instance instead of
		' creating a new Font on every hover.
		If FTAfxBold Is Nothing Then FTAfxBold = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
		Return FTAfxBold
	End Function

	''' <summary>
	''' Every F label below follows this pattern. Entering sets the FTAbs color, the bold font and
	''' focus; leaving restores the FTAbi color and the FTAf0 font.
	''' </summary>
	Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
		F1.ForeColor = FTAbs
		F1.Font = L_FTAFX_BOLD()
		F1.Focus()
	End Sub

	Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
		F1.ForeColor = FTAbi
		F1.Font = FTAf0

	End Sub

	Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
		F2.ForeColor = FTAbs
		F2.Font = L_FTAFX_BOLD()
		F2.Focus()
	End Sub

	Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
		F2.ForeColor = FTAbi
		F2.Font = FTAf0

	End Sub


	Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
		F5.ForeColor = FTAbs
		F5.Font = L_FTAFX_BOLD()
		F5.Focus()
	End Sub

	Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
		F5.ForeColor = FTAbi
		F5.Font = FTAf0

	End Sub

	Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
		F6.ForeColor = FTAbs
		F6.Font = L_FTAFX_BOLD()
		F6.Focus()
	End Sub

	Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
		F6.ForeColor = FTAbi
		F6.Font = FTAf0

	End Sub

	Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
		F7.ForeColor = FTAbs
		F7.Font = L_FTAFX_BOLD()
		F7.Focus()
	End Sub

	Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
		F7.ForeColor = FTAbi
		F7.Font = FTAf0

	End Sub

	Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
		F8.ForeColor = FTAbs
		F8.Font = L_FTAFX_BOLD()
		F8.Focus()
	End Sub

	Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
		F8.ForeColor = FTAbi
		F8.Font = FTAf0

	End Sub

	Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
		F11.ForeColor = FTAbs
		F11.Font = L_FTAFX_BOLD()
		F11.Focus()
	End Sub

	Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
		F11.ForeColor = FTAbi
		F11.Font = FTAf0

	End Sub


	Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
		F12.ForeColor = FTAbs
		F12.Font = L_FTAFX_BOLD()
		F12.Focus()
	End Sub

	Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
		F12.ForeColor = FTAbi
		F12.Font = FTAf0

	End Sub

	Private Sub tsm_NODAT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NODAT.Click

		ASKText = ""
		PutItemID(ASKText, "T0", "Alle Datumsfelder innerhalb der Geräte zurücksetzen?")
		PutItemID(ASKText, "T1", "")
		PutItemID(ASKText, "T2", "")
		PutItemID(ASKText, "T3", "")
		PutItemID(ASKText, "T4", "")
		PutItemID(ASKText, "T5", "")
		PutItemID(ASKText, "B0", "OK")
		PutItemID(ASKText, "B1", "Abbruch")
		PutItemID(ASKText, "B2", "")
		PutItemID(ASKText, "B3", "")
		PutItemID(ASKText, "B4", "")
		PutItemID(ASKText, "B5", "")
		PutItemID(ASKText, "BI", "?")
		DollarStatus = 0
		ASK()
		' DollarStatus was zeroed before ASK, so the value checked here comes from this dialog; a
		' status above 1 ends without touching the database.
		If DollarStatus > 1 Then Exit Sub

		Dim cmDCH As New Odbc.OdbcCommand

		Try
			cmDCH.Connection = cnnPGMKAIBS

			cmDCH.Parameters.Clear()

			' This resets ADATUM on every row of KASGER for the current FIRMA, with no KATALOG or
			' NUMMER condition, so all devices of all its catalogs lose their date.
			cmDCH.CommandText = "UPDATE KASGER SET ADATUM = ? WHERE FIRMA = ?"
			' A DBNull parameter value writes SQL NULL into ADATUM.
			cmDCH.Parameters.Add("ADATUM", Odbc.OdbcType.DateTime).Value = DBNull.Value
			cmDCH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA

			cmDCH.CommandType = CommandType.Text
			cmDCH.ExecuteNonQuery()
		Catch ex As Exception
			' The error is reported but the method does not return, so L_HOLE_GE below still
			' reloads the list.
			Dim FF As New Fehlermeldung(New StackTrace, ex, False, "")
		Finally
			If Not cmDCH Is Nothing Then cmDCH.Dispose()
		End Try

		L_HOLE_GE()

	End Sub

	''' <summary>
	''' F11 starts printing through L_DRUCKEN.
	''' </summary>
	Private Sub F11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.Click
		L_DRUCKEN()
	End Sub

End Class
