' Handles editing on the bank-account maintenance form: clearing fields for a new record, looking
' up bank code, SWIFT and ledger accounts through search dialogs, and saving. iBSEbene holds the
' form's state. It goes to 2 when a new record starts or when a field is edited while a bank
' number is present. Saving acts only at level 2 and drops the level back to 1, and each level
' change is followed by a call to Ebene(). A save writes the record inside a transaction, mirrors
' the stored row into the grid table dtHIBANK and rereads it with LeseFIBANK, while BLZ and SWIFT
' remember their entry value in iBSMerkmal01 so their validation searches only after a real
' change.
Option Explicit On

Imports iBSVariable.GLReportCursor
Imports EloixClientCS
Imports System
Imports System.Windows
Imports System.Data
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports iBSVariable.GLDLLStrukturen
Imports iBSVariable.GLDLLFarben
Imports iBSVariable.GLDLLVar
Imports iBSVariable.GLDLLEvents
Imports iBSVariable.ReportSpeicherCOMBITLL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms
Imports System.ComponentModel


Partial Public Class FIBANKEN
	Inherits iBSForm
	''' <summary>
	''' Starts a new record: sets the variant to Neu, drops the grid selection so no existing bank
	''' stays active, empties the input fields, then raises the level to 2 and puts the cursor in
	''' the bank number.
	''' </summary>
	Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
		Try
			iBSVariante = iBSEnumVariante.Neu

			ugAnzeige.ActiveRow = Nothing
			ugAnzeige.Selected.Rows.Clear()
			uneBANKNR.Value = Nothing
			uneBLZ.Value = Nothing
			uteSWIFT.Text = ""
			ucboFW_CODE.Value = DBNull.Value
			uteBEZ1.Text = ""
			uteSTRASSE.Text = ""
			uteORT.Text = ""
			uteBANKKTO.Text = ""
			uteBANKKTO_AUSZUG.Text = ""
			uteMULTILINE_AUFTRAGGEBER.Text = ""
			uteIBAN.Text = ""
			uneINSTITUTIONSKENNZEICHEN.Value = Nothing
			uneINSTITUTIONSKENNZEICHEN2.Value = Nothing

			uneSACH_KTO.Value = Nothing
			uneSL_BL.Value = Nothing
			uteBEZ2.Text = ""
			ucboBELKR_BUCHEN.Value = DBNull.Value
			ucboNDL_BUCHEN.Value = DBNull.Value
			ucboBELKR_AZV.Value = DBNull.Value
			ucboNDL_AZV.Value = DBNull.Value
			' Assigning 1 before 0 makes the final assignment a change from a different value,
			' even if the combo already held 0.
			ucboKZ_VERARB.Value = 1
			ucboKZ_VERARB.Value = 0
			uneSCHECKNR.Value = Nothing
			uosDRUCK_SCHECK.Value = Nothing
			uosDRUCK_SCHECK_BELEG.Value = Nothing
			uneVERRECHKTO_UEB.Value = Nothing
			uneVERRECHKTO_SCH.Value = Nothing
			uneVERRECHKTO_LAST.Value = Nothing
			uneVERRECHKTO_FW.Value = Nothing
			uteROHDEDMS_BANKVERB_INDEX.Text = ""


			' Level 2 is the state in which btnSpeichern_Click saves; Ebene() is called after each
			' change of the level.
			iBSEbene = 2
			Call Ebene()
			uneBANKNR.Focus()

		Catch Ex As Exception
			' Every handler here catches its own exceptions and passes them, with the current
			' stack trace, False and an empty text, to Fehlermeldung; the event then ends without
			' rethrowing.
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		End Try

	End Sub
	''' <summary>
	''' Shared by the ledger account field and the four clearing-account fields, the same five
	''' fields that F2Felder_KeyDown and uneKTOFelder_Validated serve.
	''' </summary>
	Private Sub uneSACH_KTO_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneSACH_KTO.Enter, uneVERRECHKTO_UEB.Enter, uneVERRECHKTO_FW.Enter, uneVERRECHKTO_LAST.Enter, uneVERRECHKTO_SCH.Enter
		Call iBS_F2TasteEin()
	End Sub

	''' <summary>
	''' On F2, opens the account search dialog FIAWSACHKTO for whichever of the five account fields
	''' raised the key. A positive current value becomes the initial search text, so 1200 goes in as
	''' "1200", while 0 or empty leaves the search text empty.
	''' </summary>
	Private Sub F2Felder_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uneSACH_KTO.KeyDown, uneVERRECHKTO_UEB.KeyDown, uneVERRECHKTO_FW.KeyDown, uneVERRECHKTO_LAST.KeyDown, uneVERRECHKTO_SCH.KeyDown
		Dim myFAW As FIAWSACHKTO = Nothing
		Dim myAnzeigeSUCHFELD As String = ""

		Try
			If TypeOf (sender) Is iBSuNumericEditor Then
				If e.KeyCode = Keys.F2 Then
					Dim myUNE As iBSuNumericEditor = CType(sender, iBSuNumericEditor)
					If iBSLng(myUNE.Value) > 0 Then
						myAnzeigeSUCHFELD = iBSStr(myUNE.Value)
					End If
					myFAW = New FIAWSACHKTO
					myFAW.EingangsDaten(GLDLLFarben.dgvZL1HG, GLDLLFarben.dgvZL1VG, GLDLLFarben.dgvZL2HG, GLDLLFarben.dgvZL2VG, GLDLLVar.dsIBS, GLDLLVar.DBIBS_DBTYP, GLDLLVar.cnnStrgDBIBS, GLDLLVar.Verfahren_HOME, GLDLLVar.Firma, Nothing, myAnzeigeSUCHFELD, GLDLLVar.Firma)
					myFAW.ShowDialog()
					' An empty u_Kto means no account was chosen and the field keeps its value;
					' otherwise the returned text is converted with iBSLng.
					If myFAW.u_Kto <> "" Then
						myUNE.Value = iBSLng(myFAW.u_Kto)
					End If
				End If
			End If
		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		Finally
			' Runs on every path, including after an exception, so each dialog opened by F2 is
			' closed and disposed.
			If Not myFAW Is Nothing Then
				myFAW.Close()
				myFAW.Dispose()
			End If
		End Try

	End Sub
	Private Sub F2Felder_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneSACH_KTO.Leave, uneVERRECHKTO_UEB.Leave, uneVERRECHKTO_FW.Leave, uneVERRECHKTO_LAST.Leave, uneVERRECHKTO_SCH.Leave

	End Sub

	''' <summary>
	''' After any of the five account fields validates, looks up the account's description with
	''' SACH_KTO_BEZ and shows it in the label beside that field; the reference comparison with Is
	''' picks the target label.
	''' </summary>
	Private Sub uneKTOFelder_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneSACH_KTO.Validated, uneVERRECHKTO_UEB.Validated, uneVERRECHKTO_FW.Validated, uneVERRECHKTO_LAST.Validated, uneVERRECHKTO_SCH.Validated
		Try
			Dim myUNE As iBSuNumericEditor = CType(sender, iBSuNumericEditor)

			If myUNE Is uneSACH_KTO Then
				uteSACH_KTO_BEZ.Text = SACH_KTO_BEZ(iBSLng(myUNE.Value))
			ElseIf myUNE Is uneVERRECHKTO_UEB Then
				uteVERRECHKTO_UEB_BEZ.Text = SACH_KTO_BEZ(iBSLng(myUNE.Value))
			ElseIf myUNE Is uneVERRECHKTO_SCH Then
				uteVERRECHKTO_SCH_BEZ.Text = SACH_KTO_BEZ(iBSLng(myUNE.Value))
			ElseIf myUNE Is uneVERRECHKTO_LAST Then
				uteVERRECHKTO_LAST_BEZ.Text = SACH_KTO_BEZ(iBSLng(myUNE.Value))
			ElseIf myUNE Is uneVERRECHKTO_FW Then
				uteVERRECHKTO_FW_BEZ.Text = SACH_KTO_BEZ(iBSLng(myUNE.Value))
			End If

		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		End Try

	End Sub
	''' <summary>
	''' Stores the bank code as it was on entry; uneBLZ_Validating compares against it, so leaving
	''' the field unchanged opens no search.
	''' </summary>
	Private Sub uneBLZ_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneBLZ.Enter
		Try
			uneBLZ.iBSMerkmal01 = iBSStr(uneBLZ.Value)
		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		End Try
	End Sub
	''' <summary>
	''' Stores the SWIFT text as it was on entry, for the change check in uteSWIFT_Validating.
	''' </summary>
	Private Sub uteSWIFT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uteSWIFT.Enter
		Try
			uteSWIFT.iBSMerkmal01 = iBSStr(uteSWIFT.Text)
		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		End Try
	End Sub
	Private Sub uteBANKKTO_Validated(sender As Object, e As EventArgs) Handles uteBANKKTO.Validated
		Try

		Catch ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, ex, False, "")
		End Try

	End Sub
	Private Sub uneBLZ_Validated(sender As Object, e As EventArgs) Handles uneBLZ.Validated
		Try

		Catch ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, ex, False, "")
		End Try
	End Sub
	''' <summary>
	''' Opens the bank-code search only when the code changed since entry and is positive. On OK
	''' with a returned row, it takes the code from that row and fills the name and address fields.
	''' </summary>
	Private Sub uneBLZ_Validating(sender As Object, e As CancelEventArgs) Handles uneBLZ.Validating
		Dim myFormBLZ As GLBLZSuchen = Nothing

		Try
			' Leaving the field for the end button skips the lookup, so closing the form opens no
			' dialog.
			If Me.ActiveControl.Name.ToUpper = "BTNENDE" Then
				Exit Sub
			End If

			If iBSInt(uneBLZ.Value) = iBSInt(uneBLZ.iBSMerkmal01) Then
				Exit Sub
			End If

			If iBSInt(uneBLZ.Value) > 0 Then
				myFormBLZ = New GLBLZSuchen
				myFormBLZ.EinSuchArt = "SUCHEN"
				myFormBLZ.EinBLZ = iBSStr(uneBLZ.Value)
				If myFormBLZ.ShowDialog() = DialogResult.OK Then
					If Not myFormBLZ.RueckdrGLBANKDB Is Nothing Then
						Dim dr As DataRow = myFormBLZ.RueckdrGLBANKDB
						uneBLZ.Value = iBSInt(dr("BLZ"))
						' Mid with start 1 and length 35 keeps at most 35 characters: a
						' 40-character name is cut to its first 35, and a shorter one stays whole.
						uteBEZ1.Text = Mid(iBSStr(dr("VKBEZ")).TrimEnd, 1, 35)
						uteSTRASSE.Text = iBSStr(dr("PLZ")).TrimEnd
						uteORT.Text = Mid(iBSStr(dr("ORT")).TrimEnd, 1, 35)
					End If
				End If
			End If
		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		End Try
	End Sub

	''' <summary>
	''' Searches the SWIFT register only when the SWIFT text changed since entry (ignoring trailing
	''' blanks) and is not blank. A positive BLZ takes precedence and skips this lookup.
	''' </summary>
	Private Sub uteSWIFT_Validating(sender As Object, e As CancelEventArgs) Handles uteSWIFT.Validating
		Dim myForm As GLSWIFTSuchen = Nothing

		Try
			If Me.ActiveControl.Name.ToUpper = "BTNENDE" Then
				Exit Sub
			End If

			If iBSStr(uteSWIFT.Text).TrimEnd = iBSStr(uteSWIFT.iBSMerkmal01).TrimEnd Then
				Exit Sub
			End If

			If iBSStr(uteSWIFT.Text).Trim = "" Then
				Exit Sub
			End If

			If iBSInt(uneBLZ.Value) > 0 Then
				Exit Sub
			End If

			myForm = New GLSWIFTSuchen
			myForm.EinSuchArt = "SUCHEN"
			myForm.EinSWIFT = iBSStr(uteSWIFT.Text)

			If myForm.ShowDialog() = DialogResult.OK Then

				If Not myForm.RueckdrFISWIFT Is Nothing Then
					Dim dr As DataRow = myForm.RueckdrFISWIFT
					uteSWIFT.Text = iBSStr(dr("SWIFT")).TrimEnd
					uteBEZ1.Text = iBSStr(dr("BANKBEZ1")).TrimEnd
					uteSTRASSE.Text = iBSStr(dr("PLZ")).TrimEnd
					uteORT.Text = Mid(iBSStr(dr("ORT")).TrimEnd, 1, 35)

				End If
			End If

		Catch ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, ex, False, "")
		End Try

	End Sub

	''' <summary>
	''' Reacts to edits of the data fields and does nothing while KeineEvents is True. Below level
	''' 2, an edit with a positive bank number moves the form into level 2; without a bank number,
	''' the edit is undone by blanking the sender.
	''' </summary>
	Private Sub uFelder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneSCHECKNR.ValueChanged, uneBLZ.ValueChanged, uneVERRECHKTO_UEB.ValueChanged, uneVERRECHKTO_SCH.ValueChanged, uneVERRECHKTO_LAST.ValueChanged, uneVERRECHKTO_FW.ValueChanged, uosDRUCK_SCHECK.ValueChanged, uosDRUCK_SCHECK_BELEG.ValueChanged, uteBANKKTO.ValueChanged, uteMULTILINE_AUFTRAGGEBER.ValueChanged, uteIBAN.ValueChanged, uteBANKKTO_AUSZUG.ValueChanged, uteBEZ1.ValueChanged, uteBEZ2.ValueChanged, uteBEGINN_PFAD_DATENTRAEGER.ValueChanged, ucboSEPA_LASTSCHRIFT.ValueChanged, ucboSEPA_UEBERWEISUNG.ValueChanged, uneSACH_KTO.ValueChanged, ucboFW_CODE.ValueChanged, uneSL_BL.ValueChanged, uteORT.ValueChanged, uteSWIFT.ValueChanged, uteSTRASSE.ValueChanged, ucboNDL_BUCHEN.ValueChanged, ucboNDL_AZV.ValueChanged, ucboKZ_VERFAHREN.ValueChanged, ucboKZ_VERARB.ValueChanged, ucboBELKR_BUCHEN.ValueChanged, ucboBELKR_AZV.ValueChanged, uneINSTITUTIONSKENNZEICHEN.ValueChanged, uneINSTITUTIONSKENNZEICHEN2.ValueChanged, uteROHDEDMS_BANKVERB_INDEX.ValueChanged

		Dim myUNE As iBSuNumericEditor = Nothing

		Try
			If KeineEvents = True Then Exit Sub
			If iBSEbene < 2 Then
				If iBSInt(uneBANKNR.Value) > 0 Then
					iBSEbene = 2
					Call Ebene()
					If TypeOf (sender) Is iBSuNumericEditor Then
						myUNE = CType(sender, iBSuNumericEditor)
					End If


				Else
					If TypeOf (sender) Is iBSuNumericEditor Then
						myUNE = CType(sender, iBSuNumericEditor)
						myUNE.Text = Nothing
					ElseIf TypeOf (sender) Is iBSuTextEditor Then
						Dim myUTE As iBSuTextEditor = CType(sender, iBSuTextEditor)
						myUTE.Text = ""
					ElseIf TypeOf (sender) Is iBSuDateTimeEditor Then
						Dim myUDTE As iBSuDateTimeEditor = CType(sender, iBSuDateTimeEditor)
						myUDTE.Value = Nothing
					ElseIf TypeOf (sender) Is iBSuCombo Then
						Dim myUCBO As iBSuCombo = CType(sender, iBSuCombo)
						myUCBO.Value = Nothing
					End If
				End If
			End If

			' myUNE is set only while the level was below 2 and the sender is a numeric editor.
			' Dependent fields are therefore cleared only on that edit; once at level 2, later
			' edits of BLZ or an account leave them as they are.
			If Not myUNE Is Nothing Then
				' A changed bank code makes the SWIFT code, name, address and IBAN taken for the
				' previous code obsolete, so they are cleared together with the remembered entry
				' value.
				If myUNE Is uneBLZ Then
					uneBLZ.iBSMerkmal01 = ""
					uteSWIFT.Text = ""
					uteBEZ1.Text = ""
					uteSTRASSE.Text = ""
					uteORT.Text = ""
					uteIBAN.Text = ""
				ElseIf myUNE Is uneSACH_KTO Then
					uteSACH_KTO_BEZ.Text = ""
				ElseIf myUNE Is uneVERRECHKTO_UEB Then
					uteVERRECHKTO_UEB_BEZ.Text = ""
				ElseIf myUNE Is uneVERRECHKTO_SCH Then
					uteVERRECHKTO_SCH_BEZ.Text = ""
				ElseIf myUNE Is uneVERRECHKTO_LAST Then
					uteVERRECHKTO_LAST_BEZ.Text = ""
				ElseIf myUNE Is uneVERRECHKTO_FW Then
					uteVERRECHKTO_FW_BEZ.Text = ""
				End If
			End If

		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		End Try
	End Sub


	''' <summary>
	''' Saves only at level 2 and only for Neu or Aendern, after Pruefungen passes. The write runs
	''' in a transaction on cnnPGM: commit on success, rollback and refocus on failure. Afterwards
	''' the grid table is updated, the row reselected and the record reread, and the level returns
	''' to 1.
	''' </summary>
	Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click
		Dim myDR As DataRow = Nothing
		Dim myWeiter As Boolean = True
		Dim myErgebnisAnweisung As Integer = 0

		Try
			Cursor = Cursors.WaitCursor
			If iBSEbene = 2 Then
				If iBSVariante = iBSEnumVariante.Neu OrElse iBSVariante = iBSEnumVariante.Aendern Then
					If Pruefungen() = False Then
						' Exit Sub here still runs the Finally block, so the wait cursor is reset.
						Exit Sub
					End If
					transPGM = cnnPGM.BeginTransaction
					If SchreibeFIBANK(iBSInt(uneBANKNR.Value)) = True Then
						transPGM.Commit()
					Else
						transPGM.Rollback()
						uneBANKNR.Focus()
						Exit Sub
					End If
					' myWeiter is never set to False in this method, so this branch runs after
					' every commit.
					If myWeiter = True Then
						If iBSVariante = iBSEnumVariante.Neu Then
							' A new record gets a new dtHIBANK row keyed by the bank number of the
							' written drFIBANK row; the sort is refreshed so the row lands in
							' order.
							myDR = dtHIBANK.NewRow()
							myDR.Item("BANKNR") = iBSInt(drFIBANK.Item("BANKNR"))
							dtHIBANK.Rows.Add(myDR)
							Me.ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
						ElseIf iBSVariante = iBSEnumVariante.Aendern Then
							' For a change, the existing grid row is found by a linear search on
							' BANKNR.
							For i As Integer = 0 To dtHIBANK.Rows.Count - 1
								If iBSInt(dtHIBANK.Rows(i).Item("BANKNR")) = iBSInt(uneBANKNR.Value) Then
									myDR = dtHIBANK.Rows(i)
									Exit For
								End If
							Next
						End If

						Dim dc As DataColumn
						' Copies each column that the grid table shares with dtFIBANK from
						' drFIBANK; columns that exist only in dtHIBANK keep their values.
						For Each dc In dtHIBANK.Columns
							If dtFIBANK.Columns.Contains(dc.ColumnName) Then
								myDR.Item(dc.ColumnName) = drFIBANK.Item(dc.ColumnName)
							End If
						Next

					Else
						MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
					End If
				Else
					MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
				End If

				' Reselects the saved bank in the grid: the first row whose BANKNR matches becomes
				' active and selected.
				ugAnzeige.ActiveRow = Nothing
				ugAnzeige.Selected.Rows.Clear()
				For i As Integer = 0 To ugAnzeige.Rows.Count - 1
					If iBSInt(ugAnzeige.Rows(i).Cells("BANKNR").Value) = iBSInt(uneBANKNR.Value) Then
						ugAnzeige.Rows(i).Activated = True
						ugAnzeige.ActiveRow.Selected = True
						Exit For
					End If
				Next


				If iBSVariante = iBSEnumVariante.Aendern OrElse iBSVariante = iBSEnumVariante.Neu Then
					' Rereads the stored record so the fields show what was written.
					LeseFIBANK(iBSInt(uneBANKNR.Value))
				End If

				iBSEbene = 1
				Call Ebene()
				uneBANKNR.Focus()
			End If
		Catch Ex As Exception
			Dim myST As New System.Diagnostics.StackTrace
			Dim myFehlermeldung As New Fehlermeldung(myST, Ex, False, "")
		Finally
			Cursor = Cursors.Default
		End Try
	End Sub


	''' <summary>
	''' Lays out the currency-code dropdown so only T_FW_CODE shows, without headers, sorted
	''' ascending (False means not descending), with silver cell and row borders.
	''' </summary>
	Private Sub ucboFW_CODE_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboFW_CODE.InitializeLayout
		Dim id = 0

		e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
		e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
		e.Layout.Override.CellAppearance.BorderColor = Color.Silver
		e.Layout.Override.RowAppearance.BorderColor = Color.Silver
		e.Layout.Bands(0).ColHeadersVisible = False
		e.Layout.Bands(0).HeaderVisible = False
		e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

		e.Layout.Bands(0).SortedColumns.Add("T_FW_CODE", False)

		For Each ocol As UltraGridColumn In e.Layout.Bands(0).Columns
			Select Case ocol.Key.ToUpper
				Case "T_FW_CODE"
					' Width 1 followed by PerformAutoResize on the visible rows sizes the column
					' to its content instead of keeping a wider width.
					ocol.Width = 1
					ocol.PerformAutoResize(PerformAutoSizeType.VisibleRows)
					ocol.CellAppearance.TextHAlign = HAlign.Left
					ocol.Header.Appearance.TextHAlign = HAlign.Left
				Case Else
					ocol.Hidden = True
			End Select
		Next

		e.Layout.Bands(0).Columns("T_FW_CODE").Header.VisiblePosition = id
		id = id + 1
	End Sub
End Class
