' Runs a maintenance form for GLME records in three states held in iBSEbene and laid out by Ebene:
' search (99), the grid udgAnzeige (1) and editing (2). Load opens the shared ODBC connection,
' enters search and clicks Save once, which at level 99 fills the grid through LadeHIME. Any edit
' at level 1 moves the form to level 2. Saving there checks the input, writes the record inside a
' transaction, re-reads it into dtGLME and copies it into the grid's table dtHIME before going
' back to level 1. The KeineEvents flag mutes the value-change handlers while code fills the
' controls.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Data
Imports CYLARIA.ENTW.iBS

Partial Public Class GLME
	Inherits iBSForm
	
	
	''' <summary>
	''' Writes the combo's value as Integer into the named field; with no value it writes DBNull
	''' when ue_DBNull is True, otherwise ue_Wert. Errors are passed to Fehlermeldung and the field
	''' is left as it was.
	''' </summary>
	Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
		'---------------------------------------------------------------------
		'ÜBERGABE DER AKTUELLEN DATEN VON UCBO
		'---------------------------------------------------------------------
		
		Try
			
			' Only Nothing counts as empty here; a value that CInt cannot convert throws and ends
			' up in the Catch.
			If ue_UCBO.Value IsNot Nothing Then
				ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
			Else
				If ue_DBNull Then
					ue_dr(ue_FeldName) = DBNull.Value
				Else
					ue_dr(ue_FeldName) = ue_Wert
				End If
			End If
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
			
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Same pattern for the date editor: it writes the editor's DateTime, or DBNull or ue_Wert when
	''' no date is entered.
	''' </summary>
	Private Sub UDTE2DBDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTE As iBSuDateTimeEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Date)
		'---------------------------------------------------------------------
		'ÜBERGABE DER AKTUELLEN DATEN VON UDTE
		'---------------------------------------------------------------------
		
		Try
			
			' Both Nothing and a value whose text is empty count as no date.
			If ue_UDTE.Value IsNot Nothing AndAlso ue_UDTE.Value.ToString <> "" Then
				ue_dr(ue_FeldName) = ue_UDTE.DateTime
			Else
				If ue_DBNull Then
					ue_dr(ue_FeldName) = DBNull.Value
				Else
					ue_dr(ue_FeldName) = ue_Wert
				End If
			End If
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
			
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Writes the numeric editor's value as Double; empty, blank and zero values all take the
	''' fallback.
	''' </summary>
	Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
		'---------------------------------------------------------------------
		'ÜBERGABE DER AKTUELLEN DATEN VON UNE
		'---------------------------------------------------------------------
		
		Try
			
			' With ue_DBNull True, an entry of 0 is stored as DBNull, not as 0.
			If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
				ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
			Else
				If ue_DBNull Then
					ue_dr(ue_FeldName) = DBNull.Value
				Else
					ue_dr(ue_FeldName) = ue_Wert
				End If
			End If
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
			
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Integer variant without Try, so a failed conversion reaches the caller.
	''' </summary>
	Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
		'---------------------------------------------------------------------
		'ÜBERGABE DER AKTUELLEN DATEN VON UNE
		'---------------------------------------------------------------------
		
		If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
			ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
		Else
			If ue_DBNull Then
				ue_dr(ue_FeldName) = DBNull.Value
			Else
				ue_dr(ue_FeldName) = ue_Wert
			End If
		End If
		
	End Sub
	
	
	''' <summary>
	''' Long variant, also without Try.
	''' </summary>
	Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
		'---------------------------------------------------------------------
		'ÜBERGABE DER AKTUELLEN DATEN VON UNE
		'---------------------------------------------------------------------
		
		If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
			ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
		Else
			If ue_DBNull Then
				ue_dr(ue_FeldName) = DBNull.Value
			Else
				ue_dr(ue_FeldName) = ue_Wert
			End If
		End If
		
	End Sub
	

	
	''' <summary>
	''' Gives every grid that is added to the form the context it needs: company 0, the current
	''' user, program "GLME" and the connection string.
	''' </summary>
	Private Sub GLME_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
		'Übergabe der Properties von iBS-Grid
		If TypeOf e.Control Is iBSuGrid Then
			Dim ugrTMP As iBSuGrid = CType(e.Control, iBSuGrid)
			If ugrTMP.iBSLayoutVerwalten = True Then
				ugrTMP.iBSLayoutVerwalten = True
			End If
			ugrTMP.iBSFirma = 0
			ugrTMP.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
			ugrTMP.iBSProgramm = "GLME"
			ugrTMP.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
			
		End If
	End Sub

	''' <summary>
	''' Builds the form: position, title, tooltips, connection, InitPGM, the start in search mode,
	''' translation and the first list load.
	''' </summary>
	Private Sub GLME_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'.Start.Aufruf Form Load___________________________________________________________
		Try
			' Keeps the value-change handlers idle while Load sets controls in code.
			KeineEvents = True
			If iBSVariable.GLDLLVar.MitMenueProgramm Then
				Me.SetDesktopLocation(StartPosX, StartPosY)
			End If
			Me.Text = Me.Text & "  [" & iBSRelease & "]"
			
			'2)Init Funktionstasten
			tipFTaste.SetToolTip(btnEnde, "F7")
			tipFTaste.SetToolTip(btnSpeichern, "F8")
			
			' The connection stays open for the form's lifetime; FormClosing closes it and Save
			' opens its transactions on it.
			cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
			cnnPGMDBIBS.Open()
			'3) Initialisierung des Programms
			If Not InitPGM() Then
				' KeineEvents is still True here, so FormClosing leaves at once, without calling
				' myPGMEnde or closing the connection.
				Me.Close()
				If Not Me.Modal Then Me.Dispose()
				Exit Sub
			End If
			
			'4) Layout stellen je nach Ebene_______________________________________
			iBSEbene = 99
			' After level 99 and InitSuchen("SUCHEN") the form is in search, so the Save click
			' that follows runs the level-99 branch (LadeHIME, EndeSuchen) and fills the grid at
			' startup.
			InitSuchen("SUCHEN")
			Ebene()
			uteME.Select()
			
			'5) @@ IBS-Translate _____________________________________________
			iBSTranslate.iBSTranslateControl(Me)
			
			'6)Speichern
			btnSpeichern.PerformClick()
			
			uneKZ_ME.Select()
			
			' Handlers react to user input only from here on. If an earlier step throws, the
			' handler below clears the flag.
			KeineEvents = False
			
		Catch Ex As Exception
			KeineEvents = False
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
			
		End Try
		'.Ende.Aufruf Form Load___________________________________________________________
	End Sub
	
	''' <summary>
	''' Tells the host through myPGMEnde, with the form's name, that the form has ended, but only
	''' for a non-modal form, and then closes the connection.
	''' </summary>
	Private Sub GLME_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		'Beendet das Programm
		Try
			' A close requested while KeineEvents is set, for instance from Load, skips all
			' clean-up.
			If KeineEvents Then Exit Sub
			
			If Not Modal Then
				If myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Name)
			End If
			
			cnnPGMDBIBS.Close()
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
		End Try
	End Sub
	
	''' <summary>
	''' A non-modal form with a registered myPGMEnde is hidden instead of staying minimized.
	''' </summary>
	Private Sub GLME_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		If Not Modal Then
			If myPGMEnde IsNot Nothing Then
				If Me.WindowState = FormWindowState.Minimized Then
					Me.Hide()
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Steps back one state: level 1 closes the form, level 2 drops the edit and level 99 cancels
	''' the search, both returning to level 1.
	''' </summary>
	Private Sub btnEnde_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnEnde.Click
		Try
			Dim ME_TMP As String = ""
			
			If iBSEbene = 1 Then
				Me.Close()
			ElseIf iBSEbene = 2 Then
				iBSEbene = 1
				Ebene()
				' Reloads the record of the grid's active row, or an empty key when no row is
				' active, so the fields show saved data again.
				If udgAnzeige.ActiveRow IsNot Nothing Then
					ME_TMP = iBSStr(udgAnzeige.ActiveRow.Cells("ME").Value)
				Else
					ME_TMP = ""
				End If
				LeseGLME(ME_TMP)
				MacheStatistik()
			ElseIf iBSEbene = 99 Then
				' The search is cancelled through InitSuchen("ABBRUCH") before the level changes.
				InitSuchen("ABBRUCH")
				iBSEbene = 1
				Ebene()
				If udgAnzeige.ActiveRow IsNot Nothing Then
					ME_TMP = iBSStr(udgAnzeige.ActiveRow.Cells("ME").Value)
				Else
					ME_TMP = ""
				End If
				LeseGLME(ME_TMP)
				MacheStatistik()
			End If
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
		End Try
		
	End Sub

	Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
		Call HardCopy(Me)
	End Sub

	Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
		btnEnde.PerformClick()
	End Sub

	Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
		btnEnde.PerformClick()
	End Sub

	Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
		btnNeu.PerformClick()
	End Sub

	Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
		tsbEnde.ToolTipText = Me.btnEnde.Text
	End Sub

	Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
		btnSpeichern.PerformClick()
	End Sub

	Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
		tsbSpeichern.ToolTipText = Me.btnSpeichern.Text
	End Sub

	''' <summary>
	''' Sets the form to a new record: variant Neu, every field and both sub-grids emptied, and then
	''' level 2.
	''' </summary>
	Private Sub btnNeu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNeu.Click
		Try
			iBSVariante = iBSEnumVariante.Neu
			
			uteME.Value = DBNull.Value
			uneKZ_ME.Value = DBNull.Value
			uteTEXT.Value = DBNull.Value
			uosArt.Value = DBNull.Value
			ucboKATEGORIE.Value = DBNull.Value
			uteGRUND_ME.Value = DBNull.Value
			ucboGRUND_ME_Text.Value = DBNull.Value
			uchkKALK_ME.Checked = False
			uneKALK_NK.Value = DBNull.Value
			uneKALK_AE.Value = DBNull.Value
			udgMEZO.DataSource = Nothing
			udgSynonym.DataSource = Nothing
			
			' Art and category are enabled here so that a new record can set them.
			uosArt.Enabled = True
			ucboKATEGORIE.Enabled = True

			' Runs after Art has been emptied, so the controls that depend on Art follow the empty
			' value.
			Einstellen_ART()
			
			'3)Layout stellen je nach Ebene_______________________________________
			iBSEbene = 2
			Ebene()
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
			
		End Try
		
	End Sub

	''' <summary>
	''' Re-enters search mode and empties the ME field first.
	''' </summary>
	Private Sub tsbSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSuchen.Click
		Try
			
			iBSEbene = 99
			uteME.Value = DBNull.Value
			
			InitSuchen("SUCHEN")
			Ebene()
			
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, Ex, False, "")
			
		End Try
		
	End Sub

	''' <summary>
	''' At level 2 it saves the record; at level 99 it runs the search. The Finally restores the
	''' cursor on every exit, including the early Exit Sub.
	''' </summary>
	Private Sub btnSpeichern_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSpeichern.Click
		Dim dr As DataRow = Nothing
		Dim blnGo As Boolean = True
		Dim intZeileSP As Integer = 0
		
		Try
			
			Me.Cursor = Cursors.WaitCursor
			
			If iBSEbene = 2 Then
				
				If iBSVariante = iBSEnumVariante.Neu OrElse iBSVariante = iBSEnumVariante.Ändern Then
					'.Start.Speichern_____________________________________________________________________
					
					'GLME
					If Pruefungen() = False Then
						' When the checks fail, nothing is written and the form stays at level 2.
						Exit Sub
					End If
					
					' SchreibeGLME runs inside this transaction and receives the ME key without
					' trailing spaces.
					transPGM = cnnPGMDBIBS.BeginTransaction
					blnGo = SchreibeGLME(iBSStr(uteME.Value).TrimEnd())
					If blnGo = True Then
						transPGM.Commit()
					Else
						' After a rollback the layout is refreshed at level 2, so the entered
						' values stay for another try.
						transPGM.Rollback()
						Call Ebene()
						Exit Sub
					End If
					
					If blnGo = True Then
						
						' Reloads the tables that hold all ME values, and dtGLME then holds the
						' saved record in row 0.
						Call LeseDtMEAlle()
						
						
						If iBSVariante = iBSEnumVariante.Neu Then
							' A new record gets a new row in the grid's table dtHIME, keyed by the
							' ME value as it was saved.
							dr = dtHIME.NewRow
							dr("ME") = iBSStr(dtGLME.Rows(0).Item("ME")).TrimEnd
							dtHIME.Rows.Add(dr)
						ElseIf iBSVariante = iBSEnumVariante.Ändern Then
							' A changed record is found in dtHIME by comparing ME values without
							' trailing spaces.
							For intZeile As Integer = 0 To dtHIME.Rows.Count - 1 Step 1
								If iBSStr(dtHIME.Rows(intZeile).Item("ME")).TrimEnd = iBSStr(uteME.Value).TrimEnd Then
									dr = dtHIME.Rows(intZeile)
									Exit For
								End If
							Next
						End If
						
						' Only the columns that dtHIME and dtGLME share are copied, so the grid
						' row shows the saved values.
						For Each dc As DataColumn In dtHIME.Columns
							If dtGLME.Columns.Contains(dc.ColumnName) Then
								dr(dc.ColumnName) = dtGLME.Rows(0).Item(dc.ColumnName)
							End If
						Next
						
						If iBSVariante = iBSEnumVariante.Neu Then
							'.Start.Setzen-Datengrid_____________________________________________________
							udgAnzeige.DataSource = Nothing
							udgAnzeige.DataSource = dvHIME
							'.Ende.Setzen-Datengrid_____________________________________________________
							
							For intZeileSP = 0 To udgAnzeige.Rows.Count - 1 Step 1
								If iBSStr(udgAnzeige.Rows(intZeileSP).Cells("ME").Value).TrimEnd = iBSStr(uteME.Value).TrimEnd Then
									udgAnzeige.Rows(intZeileSP).Activated = True
									Exit For
								End If
							Next
						ElseIf iBSVariante = iBSEnumVariante.Ändern Then
							intZeileSP = udgAnzeige.ActiveRow.Index
						End If
					Else
						MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
					End If
					'.Ende.Speichern_____________________________________________________________________
					
				Else
					MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
				End If
				
				' Deselects from the end backwards, so that indexes not yet visited stay valid if
				' a row leaves the Selected collection.
				For i As Integer = udgAnzeige.Selected.Rows.Count - 1 To 0 Step -1
					udgAnzeige.Selected.Rows(i).Selected = False
				Next
				
				' Re-reads the saved record before the return to level 1, so the fields show what
				' was stored.
				If iBSVariante = iBSEnumVariante.Ändern OrElse iBSVariante = iBSEnumVariante.Neu Then
					LeseGLME(iBSStr(uteME.Value).TrimEnd)
				End If
				
				iBSEbene = 1
				Ebene()
				
				MacheStatistik()

			ElseIf iBSEbene = 99 Then
				' Level 99: loads the list for the search and then ends the search.
				LadeHIME()
				EndeSuchen(False)
			End If
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim e As New Fehlermeldung(st, Ex, False, "")
			' Rolls back only a transaction that is still open; after Commit or Rollback its
			' Connection is Nothing.
			If transPGM IsNot Nothing AndAlso transPGM.Connection IsNot Nothing Then
				transPGM.Rollback()
			End If
		Finally
			Me.Cursor = Cursors.Default
		End Try


	End Sub

	''' <summary>
	''' A change of Art updates the controls that depend on it and, at level 1, starts editing.
	''' </summary>
	Private Sub uosArt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uosArt.ValueChanged
		Try
			' Runs before the KeineEvents test, so the dependent controls also follow values set
			' in code.
			Einstellen_ART()

			If KeineEvents OrElse dtGLME.Rows.Count = 0 Then Exit Sub

			' Editing starts only when a record (ME) is loaded; otherwise the choice is reset.
			If iBSEbene < 2 Then
				If iBSStr(uteME.Value) <> "" Then
					iBSEbene = 2
					Ebene()
				Else
					Dim uosTMP As iBSuOptionSet = CType(sender, iBSuOptionSet)
					uosTMP.Value = Nothing
				End If
			End If
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, Ex, False, "")
		End Try
	End Sub

	''' <summary>
	''' Shows the ME of the chosen base unit in uteGRUND_ME, or DBNull when no row is active, and
	''' then starts editing in the same way as the other fields.
	''' </summary>
	Private Sub ucboGRUND_ME_Text_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboGRUND_ME_Text.ValueChanged
		Try
			If KeineEvents Then Exit Sub
			If ucboGRUND_ME_Text.ActiveRow IsNot Nothing Then
				uteGRUND_ME.Value = iBSStr(ucboGRUND_ME_Text.ActiveRow.Cells("ME").Value)
			Else
				uteGRUND_ME.Value = DBNull.Value
			End If

			If KeineEvents OrElse dtGLME.Rows.Count = 0 Then Exit Sub

			If iBSEbene < 2 Then
				If iBSStr(uteME.Value) <> "" Then
					iBSEbene = 2
					Ebene()
				Else
					Dim ucboTMP As iBSuCombo = CType(sender, iBSuCombo)
					ucboTMP.Value = Nothing
				End If
			End If
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, Ex, False, "")
		End Try
	End Sub

	''' <summary>
	''' Shared handler for the remaining edit fields: at level 1 with a loaded ME it moves to level
	''' 2.
	''' </summary>
	Private Sub RestlicheFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneKALK_AE.ValueChanged, uteTEXT.ValueChanged, uneKZ_ME.ValueChanged, uchkKALK_ME.CheckedChanged, ucboKATEGORIE.ValueChanged, uneKALK_NK.ValueChanged
		Try
			If KeineEvents OrElse dtGLME.Rows.Count = 0 Then Exit Sub
			If iBSEbene < 2 Then
				If iBSStr(uteME.Value) <> "" Then
					iBSEbene = 2
					Ebene()
				ElseIf TypeOf sender Is iBSuNumericEditor Then
					Dim une As iBSuNumericEditor = CType(sender, iBSuNumericEditor)
					une.Value = Nothing
				ElseIf TypeOf sender Is iBSuTextEditor Then
					Dim ute As iBSuTextEditor = CType(sender, iBSuTextEditor)
					ute.Text = ""
				ElseIf TypeOf sender Is iBSuDateTimeEditor Then
					Dim udte As iBSuDateTimeEditor = CType(sender, iBSuDateTimeEditor)
					udte.Value = Nothing
				ElseIf TypeOf sender Is iBSuCombo Then
					Dim ucbo As iBSuCombo = CType(sender, iBSuCombo)
					ucbo.Value = Nothing
				ElseIf TypeOf sender Is iBSuOptionSet Then
					Dim uos As iBSuOptionSet = CType(sender, iBSuOptionSet)
					uos.Value = Nothing
				End If
			End If
		Catch Ex As Exception
			Dim st As New StackTrace()
			Dim fm As New Fehlermeldung(st, Ex, False, "")
		End Try
	End Sub
End Class
