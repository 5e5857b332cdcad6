' Maintains the GLELOMASKEN table over ODBC in a single-record form. A grid lists the records by
' ID and BEZ1, and activating a row loads that record into the edit fields, where each of the 15
' FELD columns is picked from a fixed list of column names and shown next to a field label of the
' chosen ELO mask. The form moves between three levels held in iBSEbene: 1 shows a record, 2 edits
' a new or existing one, and 99 takes search criteria; Ebene enables the controls to match the
' level and iBSVariante. Load opens the connection, runs InitPGM, switches to search and clicks
' the save button, which loads the grid and shows its first row. Saves and deletes run in a
' transaction on the shared connection and call VerwalteGLTABCHANGE.SchreibeGLTABCHANGE on the
' pending table before the adapter update, then copy the change into the grid's table.
Imports System.Data.Odbc
Imports System.IO.Path

Partial Public Class GLELOMASKEN
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows-Formular-Designer generierter Code "

	Public Sub New()
		MyBase.New()

		'Dieser Aufruf ist für denn Windows Form-Designer erforderlich.
		InitializeComponent()

		'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

	End Sub

	''' <summary>
	''' F7/Escape, F8 and Ctrl+N are turned into clicks on btnEnde, btnSpeichern and btnNeu, so the
	''' keyboard runs the same code as the buttons. F8 is handled only at levels 2 and 99; at level
	''' 1 it falls through to the base class. Keys.Control + Keys.N adds two separate flag bits,
	''' which gives the same value as Or-ing them.
	''' </summary>
	Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

		If keyData = Keys.F1 Then
			Dim clsGlobal As New telleRioGlobal
			clsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
			Return True

		ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
			btnEnde.Focus()
			btnEnde.PerformClick()
			Return True

		ElseIf keyData = Keys.F8 Then
			Select Case Me.iBSEbene
				Case 1 : ' nichts
				Case 2 : btnSpeichern.Focus() : btnSpeichern.PerformClick() : Return True
				Case 99 : btnSpeichern.Focus() : btnSpeichern.PerformClick() : Return True
			End Select

		ElseIf keyData = Keys.Control + Keys.N Then
			btnNeu.Focus() : btnNeu.PerformClick() : Return True

		End If

		Return MyBase.ProcessDialogKey(keyData)
	End Function

	''' <summary>
	''' Enter is turned into a Tab, which moves focus to the next field, only when the message's
	''' LParam equals this one fixed value. Any other Enter, and every other key, goes to the base
	''' class. If an exception occurs, it is passed to Fehlermeldung and the method returns False.
	''' </summary>
	Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		Dim ret As Boolean
		Try
			If keyData = Keys.Enter Then
                If CInt(msg.LParam) = 18612225 Then
                    SendKeys.Send("{TAB}")
                    Return True
                End If
			End If

			ret = MyBase.ProcessCmdKey(msg, keyData)

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try

		Return ret
	End Function

#End Region

	' ' Ableitung von Form und Uebernahme von bestimmten Funktionen
	' ' und Prozeduren dieses Formulars :

#Region " Globale Variable(n) "
	''' <summary>
	''' This is the one connection used by every command on the form. It is opened in
	''' GLELOMASKEN_Load and closed in FormClosing.
	''' </summary>
	Private cnnPGM As New OdbcConnection
	Public dsPGM As New DataSet
	''' <summary>
	''' This holds the transaction of the current save or delete. A new one is begun for each save
	''' or delete and is ended by Commit or Rollback in the same handler.
	''' </summary>
	Private transPGM As OdbcTransaction
	''' <summary>
	''' The SelectCommand of this adapter is replaced by every read. The Delete, Insert and Update
	''' commands are built only once, in InitPGM.
	''' </summary>
	Private daGLELOMASKEN As New OdbcDataAdapter
	''' <summary>
	''' This table holds the single record read by LeseGLELOMASKEN, or a new row added for
	''' insertion. Update writes it through daGLELOMASKEN.
	''' </summary>
	Private dtGLELOMASKEN As New DataTable
	''' <summary>
	''' This is the current record row. It is shared by the read, the write, btnSpeichern and the
	''' delete handler, so a save or delete always acts on the row that was last read or added.
	''' </summary>
	Private drGLELOMASKEN As DataRow
	''' <summary>
	''' This is the grid's data source. It has the same columns as dtGLELOMASKEN (made by Clone in
	''' InitPGM) and holds the search result. Saves and deletes keep it in step row by row, so it is
	''' not reloaded after each change.
	''' </summary>
	Private dtHIELOMASKEN As New DataTable
#End Region


	''' <summary>
	''' While True, uFelder_ValueChanged ignores value changes, so filling the fields from code does
	''' not switch the form into edit mode. It starts True so that events raised during Load are
	''' skipped as well.
	''' </summary>
	Private KeineEvents As Boolean = True


	''' <summary>
	''' Enables controls and sets labels and iBSVariante from iBSEbene. Call it after every change
	''' of iBSEbene. A level that is not 1, 2 or 99 leaves the controls as they are.
	''' </summary>
	Private Sub Ebene()
		Try
			Select Case Me.iBSEbene
				' This is display mode. The grid, New and Delete are active and saving is off, and
				' the ID is read-only because a shown record is only edited under its existing
				' key.
				Case 1
					Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen
					Me.ugAnzeige.Enabled = True
					Me.btnNeu.Enabled = True
					Me.tsmiMaskeNeuerSatz.Enabled = True
					Me.tsbNeu.Enabled = True
					Me.tsbLoeschen.Enabled = True
					Me.tsmiMaskeLoeschen.Enabled = True

					Me.btnSpeichern.Enabled = False
					Me.tsmiMaskeSpeichern.Enabled = False
					Me.tsbSpeichern.Enabled = False
					Me.uteID.ReadOnly = True
					Me.btnEnde.Text = "Ende"
					Me.btnSpeichern.Text = "OK"

				' This is edit mode. A record that was only being displayed becomes
				' Anzeigen_Kein_Neuer_Satz (an update), while Neu_Suchen set by btnNeu stays as it
				' is (an insert). The grid is disabled, so the active row cannot change while an
				' edit is pending.
				Case 2
					If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen Then Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen_Kein_Neuer_Satz
					Me.btnNeu.Enabled = False
					Me.tsmiMaskeNeuerSatz.Enabled = False
					Me.tsbNeu.Enabled = False
					Me.ugAnzeige.Enabled = False

					Me.btnSpeichern.Enabled = True
					Me.tsmiMaskeSpeichern.Enabled = True
					Me.tsbSpeichern.Enabled = True

					Me.btnEnde.Text = "Abbruch"
					Me.btnSpeichern.Text = "OK"

					' Only a new record has an editable ID, and it cannot be deleted because it
					' has not been stored yet.
					If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen Then
						Me.tsbLoeschen.Enabled = False
						Me.tsmiMaskeLoeschen.Enabled = False

						Me.uteID.ReadOnly = False
						Me.uteID.Focus()
					Else
						Me.tsbLoeschen.Enabled = True
						Me.tsmiMaskeLoeschen.Enabled = True

						Me.uteID.ReadOnly = True
					End If

				' This is search mode. The save button is relabelled "Suchen" and stays enabled,
				' because btnSpeichern_Click at level 99 runs the search. The toolbar and menu
				' save entries are off. The ID becomes an input for the search filter.
				Case 99
					Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Suchen
					Me.btnNeu.Enabled = False
					Me.tsbNeu.Enabled = False
					Me.tsmiMaskeNeuerSatz.Enabled = False
					Me.tsbSpeichern.Enabled = False
					Me.tsmiMaskeSpeichern.Enabled = False

					Me.btnSpeichern.Enabled = True
					Me.btnSpeichern.Text = "Suchen"
					Me.tsbLoeschen.Enabled = False
					Me.tsmiMaskeLoeschen.Enabled = False
					Me.btnEnde.Text = "Abbruch"

					Me.uteID.ReadOnly = False
					' During Load, KeineEvents is still True, so the focus is not moved into the
					' ID field.
					If KeineEvents Then

					Else
						uteID.Select()
					End If
			End Select

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)

		End Try
	End Sub

	''' <summary>
	''' Fills the ELO mask combo and the 15 field combos, and prepares daGLELOMASKEN and the two
	''' tables. It runs once from Load and returns False on any failure, which makes Load close the
	''' form.
	''' </summary>
	Private Function InitPGM() As Boolean
		'Laden der VDaten in das Fenster NUR1x
		Dim cmmNUR1 As OdbcCommand = Nothing
		Dim dt As New DataTable
		Dim dtFelder As New DataTable
		Dim strEloListe As String = ""

		Try
			dt.Columns.Add("ELO_MASKID", GetType(Integer))
			dt.Columns.Add("MASKENNAME", GetType(String))

			If Not DMSELO.EloListeMasken(strEloListe) Then
				MessageBox.Show("Die ELO-Masken können nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End If

			' The mask list is "id=name" entries separated by "¿". For example, "7=A¿9=B" gives
			' the rows (7,"A") and (9,"B"). An entry without "=" makes aryMaske(1) throw, and the
			' Catch below then returns False.
			Dim aryELODaten() As String = strEloListe.Split("¿"c)
			Dim aryMaske() As String

			For i As Integer = 0 To aryELODaten.Length - 1
				aryMaske = aryELODaten(i).Split("="c)
				dt.Rows.Add(GLModule.iBSInt(aryMaske(0)), aryMaske(1))
			Next i

			If dt.Rows.Count = 0 Then
				MessageBox.Show("Es können keine ELO-Masken ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End If

			Me.ucboELO_MASKID.DataSource = dt
			Me.ucboELO_MASKID.DisplayMember = "MASKENNAME"
			Me.ucboELO_MASKID.ValueMember = "ELO_MASKID"


			' The choices for every FELDxx combo start with a DBNull row, which is the "no column"
			' choice stored as DBNull by SchreibeGLELOMASKEN. The column names follow.
			dtFelder.Columns.Add("FELDXX", GetType(String))
			dtFelder.Rows.Add(DBNull.Value)
			dtFelder.Rows.Add("FIRMA")
			dtFelder.Rows.Add("BELKR")
			dtFelder.Rows.Add("BUMO")
			dtFelder.Rows.Add("ABT")
			dtFelder.Rows.Add("BELA")
			dtFelder.Rows.Add("BELEG")
			dtFelder.Rows.Add("DAT_BELEG")
			dtFelder.Rows.Add("SA")
			dtFelder.Rows.Add("KTO")
			dtFelder.Rows.Add("GKTO")
			dtFelder.Rows.Add("BETRAG_EU")
			dtFelder.Rows.Add("SL_UST")
			dtFelder.Rows.Add("TEXT")
			dtFelder.Rows.Add("KOSTENSTELLE")
			dtFelder.Rows.Add("KSTR")
			dtFelder.Rows.Add("REF")
			dtFelder.Rows.Add("NAME1")
			dtFelder.Rows.Add("NAME2")
			dtFelder.Rows.Add("ORT")
			dtFelder.Rows.Add("USER_ANL")

			' The controls are looked up by name, ucboFELD00 to ucboFELD14, so all 15 must be
			' direct children of grpFELDxx. A missing name gives Nothing and then an exception on
			' DataSource. All 15 combos are bound to the same dtFelder table.
			For i As Integer = 0 To 14
				Dim ucboFELDxx As CYLARIA.ENTW.iBS.iBSuCombo = CType(grpFELDxx.Controls("ucboFELD" & i.ToString("00")), CYLARIA.ENTW.iBS.iBSuCombo)

				ucboFELDxx.DataSource = dtFelder
				ucboFELDxx.DisplayMember = "FELDXX"
				ucboFELDxx.ValueMember = "FELDXX"
			Next i

			cmmNUR1 = New OdbcCommand
			cmmNUR1.Connection = Me.cnnPGM
			' This query filters on an ID of one tab character. Its purpose is to give the adapter
			' a SelectCommand on GLELOMASKEN, from which the command builder derives the other
			' commands, and to give dtGLELOMASKEN its columns through the Fill below.
			cmmNUR1.CommandText = "SELECT * FROM GLELOMASKEN WHERE ID = '" & Chr(9) & "'"
			cmmNUR1.CommandType = CommandType.Text
			Me.daGLELOMASKEN.SelectCommand = cmmNUR1

			' The Delete, Insert and Update commands are taken from the builder and stored on the
			' adapter here. True makes the builder name the parameters after the columns.
			Dim objLGPCommandBuilder As New OdbcCommandBuilder(Me.daGLELOMASKEN)
			Me.daGLELOMASKEN.DeleteCommand = objLGPCommandBuilder.GetDeleteCommand(True)
			Me.daGLELOMASKEN.InsertCommand = objLGPCommandBuilder.GetInsertCommand(True)
			Me.daGLELOMASKEN.UpdateCommand = objLGPCommandBuilder.GetUpdateCommand(True)

			Me.daGLELOMASKEN.Fill(Me.dtGLELOMASKEN)

			' Clone copies only the columns, so the grid starts empty with the record table's
			' schema. The rows are added later by LadeHIELOMASKEN.
			Me.dtHIELOMASKEN = Me.dtGLELOMASKEN.Clone

			Me.ugAnzeige.DataSource = Me.dtHIELOMASKEN

			Return True

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
			Return False

		Finally
			' This command is disposed even after a successful return. Later reads put their own
			' command into SelectCommand before each Fill.
			If cmmNUR1 IsNot Nothing Then cmmNUR1.Dispose()
		End Try
	End Function

	''' <summary>
	''' Colours the main panel for search entry when the argument is "SUCHEN". Any other argument
	''' passes the default (empty) Color to GLModule.Farbe_ModAllg.
	''' </summary>
	Private Sub Init_Suchen(ByVal ue_Funktion As String)
		Try
			Dim farbe As Color
			If ue_Funktion = "SUCHEN" Then
				farbe = Color.FromName(iBSVariable.GLDLLFarben.txtSuchFeld)
			Else
				farbe = Nothing
			End If

			GLModule.Farbe_ModAllg(Me.panHauptBereich, farbe)

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False) : Exit Sub

		End Try
	End Sub

	''' <summary>
	''' Reloads the grid table from GLELOMASKEN, filtered by the ID and BEZ1 fields when they are
	''' filled. With both fields empty, it loads the whole table.
	''' </summary>
	Private Sub LadeHIELOMASKEN()
		Dim cmmGLELOMASKEN As OdbcCommand = Nothing
		Dim strWhere As String = ""

		Try
			Me.dtHIELOMASKEN.Rows.Clear()

			cmmGLELOMASKEN = New OdbcCommand
			cmmGLELOMASKEN.Connection = Me.cnnPGM
			cmmGLELOMASKEN.CommandText = "SELECT * FROM GLELOMASKEN"

			' Every condition is added with a leading " and ". The ODBC "?" markers are
			' positional, so the Parameters.Add calls must follow the same order as the
			' conditions.
			If Me.uteID.Text.TrimEnd <> "" Then
				strWhere += " and ID = ?"
				cmmGLELOMASKEN.Parameters.Add("ID", OdbcType.VarChar).Value = Me.uteID.Text.TrimEnd
			End If
			If GLModule.iBSStr(Me.uteBEZ1.Value).Trim <> "" Then
				strWhere += " and UPPER(BEZ1) LIKE ?"
				cmmGLELOMASKEN.Parameters.Add("BEZ1", OdbcType.VarChar).Value = LikeWert(Me.uteBEZ1.Text.ToUpper.TrimEnd)
			End If

			If strWhere <> "" Then
				' Mid(..., 6) drops the first " and " (five characters). For example, " and ID = ?
				' and UPPER(BEZ1) LIKE ?" becomes "ID = ? and UPPER(BEZ1) LIKE ?".
				cmmGLELOMASKEN.CommandText += " WHERE " & Mid(strWhere, 6)
			End If

			cmmGLELOMASKEN.CommandType = CommandType.Text

			Me.daGLELOMASKEN.SelectCommand = cmmGLELOMASKEN

			Me.daGLELOMASKEN.Fill(Me.dtHIELOMASKEN)

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)

		Finally
			If cmmGLELOMASKEN IsNot Nothing Then cmmGLELOMASKEN.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Reads one record by ID into dtGLELOMASKEN and the edit fields, and sets drGLELOMASKEN to
	''' that row. If the result is not exactly one row, drGLELOMASKEN is set to Nothing and the
	''' fields are cleared. It returns False only when an exception occurs.
	''' </summary>
	Private Function LeseGLELOMASKEN(ByVal ue_ID As String) As Boolean
		Dim cmmREAD As OdbcCommand = Nothing

		Try
			Me.dtGLELOMASKEN.Rows.Clear()

			cmmREAD = New OdbcCommand
			cmmREAD.Connection = Me.cnnPGM
			cmmREAD.CommandText = "SELECT * FROM GLELOMASKEN WHERE ID = ?"
			cmmREAD.CommandType = CommandType.Text
			cmmREAD.Parameters.Add("ID", OdbcType.VarChar).Value = ue_ID
			Me.daGLELOMASKEN.SelectCommand = cmmREAD
			Me.daGLELOMASKEN.Fill(Me.dtGLELOMASKEN)

			' The fields are filled with KeineEvents set to True so their ValueChanged events do
			' not start an edit. The direct call at the end then runs the mask-label logic once,
			' with events enabled.
			KeineEvents = True

			If dtGLELOMASKEN.Rows.Count = 1 Then
				drGLELOMASKEN = dtGLELOMASKEN.Rows(0)
			Else
				drGLELOMASKEN = Nothing
			End If

			If drGLELOMASKEN IsNot Nothing Then
				Me.uteID.Text = GLModule.iBSStr(drGLELOMASKEN("ID"))
				Me.uteBEZ1.Text = GLModule.iBSStr(drGLELOMASKEN("BEZ1"))
				Me.ucboELO_MASKID.Value = GLModule.iBSInt(drGLELOMASKEN("ELO_MASKID"))
				For i As Integer = 0 To 14
					Dim ucboFELDxx As CYLARIA.ENTW.iBS.iBSuCombo = CType(grpFELDxx.Controls("ucboFELD" & i.ToString("00")), CYLARIA.ENTW.iBS.iBSuCombo)

					ucboFELDxx.Value = GLModule.iBSStr(drGLELOMASKEN("FELD" & i.ToString("00")))
				Next i
			Else
				Me.uteID.Text = ""
				Me.uteBEZ1.Text = ""
				' The 15 FELDxx combos are not cleared here. The uFelder_ValueChanged call below
				' sees the mask value Nothing and clears them.
				Me.ucboELO_MASKID.Value = Nothing
			End If

			KeineEvents = False

			uFelder_ValueChanged(Me.ucboELO_MASKID, New System.EventArgs)

			Return True

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
			Return False

		Finally

			dtGLELOMASKEN.DefaultView.RowFilter = ""
			If cmmREAD IsNot Nothing Then cmmREAD.Dispose()
		End Try
	End Function

	''' <summary>
	''' Turns user input into a LIKE pattern: "*" becomes "%", and input without any wildcard is
	''' wrapped in "%". For example, "ABC" becomes "%ABC%", and "AB*" becomes "AB%" with no
	''' wrapping. LadeHIELOMASKEN passes the text in upper case, to match UPPER(BEZ1).
	''' </summary>
	Private Function LikeWert(ByVal ue_Wert As String) As String
		ue_Wert = ue_Wert.Replace("*", "%")
		If InStr(ue_Wert, "%") > 0 Then Return ue_Wert
		Return "%" & ue_Wert & "%"
	End Function

	''' <summary>
	''' Requires a non-blank ID and a non-blank BEZ1. It shows a message and moves focus to the
	''' first failing field.
	''' </summary>
	Private Function Pruefungen() As Boolean

		Try

			If Me.uteID.Text.TrimEnd = "" Then
				MessageBox.Show("Bitte eine ID eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Me.uteID.Focus()
				Return False
			End If

			If uteBEZ1.Text.Trim = "" Then
				MessageBox.Show("Bitte eine Bezeichnung eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Me.uteBEZ1.Focus()
				Return False
			End If

			Return True

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
			Return False

		End Try
	End Function

	''' <summary>
	''' Puts the edit fields into drGLELOMASKEN and writes it with the adapter inside transPGM. The
	''' caller must have begun the transaction and must commit or roll back depending on the result.
	''' It writes only for Neu_Suchen (insert a new row) or Anzeigen_Kein_Neuer_Satz (update the row
	''' last read); any other variant returns True without writing.
	''' </summary>
	Private Function SchreibeGLELOMASKEN(ByVal ue_ID As String) As Boolean
		Dim zeitmarke As DateTime = GLModule.ZeitMarke
		Dim rc As Boolean
		Dim xxx As Integer
		Dim cboFELDxx As CYLARIA.ENTW.iBS.iBSuCombo

		Try

			If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen Then
				daGLELOMASKEN.InsertCommand.Transaction = Me.transPGM

				' For an insert, a new row is added with ue_ID as it was passed. Update then sends
				' it through the InsertCommand, which was given the transaction just above.
				drGLELOMASKEN = dtGLELOMASKEN.NewRow
				drGLELOMASKEN("ID") = ue_ID
				dtGLELOMASKEN.Rows.Add(drGLELOMASKEN)

			ElseIf Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen_Kein_Neuer_Satz Then
				daGLELOMASKEN.UpdateCommand.Transaction = Me.transPGM

			Else
				Return True
			End If

			If Me.uteBEZ1.Text.TrimEnd <> "" Then
				drGLELOMASKEN("BEZ1") = Me.uteBEZ1.Text.TrimEnd
			Else
				drGLELOMASKEN("BEZ1") = DBNull.Value
			End If
			drGLELOMASKEN("ELO_MASKID") = GLModule.iBSInt(Me.ucboELO_MASKID.Value)

			For xxx = 0 To 14
				cboFELDxx = CType(grpFELDxx.Controls("ucboFELD" & xxx.ToString("00")), CYLARIA.ENTW.iBS.iBSuCombo)


				' A combo without a selected value is stored as DBNull. The blank first choice in
				' dtFelder also carries DBNull.
				If cboFELDxx.Value IsNot Nothing Then
					drGLELOMASKEN("FELD" & xxx.ToString("00")) = cboFELDxx.Value
				Else
					drGLELOMASKEN("FELD" & xxx.ToString("00")) = DBNull.Value
				End If
			Next xxx

			' An insert sets both the creation and change stamps. An update sets only the change
			' stamps. All of them use the single timestamp taken when the method starts.
			If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen Then
				drGLELOMASKEN("DAT_ANL") = zeitmarke
				drGLELOMASKEN("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
				drGLELOMASKEN("DAT_AEND") = zeitmarke
				drGLELOMASKEN("USER_AEND") = iBSVariable.GLDLLVar.Benutzer

			ElseIf Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen_Kein_Neuer_Satz Then
				drGLELOMASKEN("DAT_AEND") = zeitmarke
				drGLELOMASKEN("USER_AEND") = iBSVariable.GLDLLVar.Benutzer

			End If

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
			Return False
		End Try

		rc = True

		Dim xp_ZEILE As OdbcException
		Dim xp_allg As Exception

		Try
			' SchreibeGLTABCHANGE is called before Update, while the row still has its Added or
			' Modified state. Both calls run inside transPGM, so a failure in either rolls both
			' back through the caller.
			VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLELOMASKEN", dtGLELOMASKEN, transPGM)
			daGLELOMASKEN.Update(dtGLELOMASKEN)

			Return True

		Catch xp_ZEILE
			' Native error code 1 is reported with the "record already exists" message. Every
			' other ODBC error shows the driver's message. Both cases return False, so the caller
			' rolls back and rejects the changes.
			If xp_ZEILE.Errors(0).NativeError = 1 Then
				MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
			Else
				MessageBox.Show("Fehler beim Speichern des Satzes [" & xp_ZEILE.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
			End If
			Return False

		Catch xp_allg
			MessageBox.Show("Fehler beim Speichern des Satzes[" & xp_allg.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)

			Return False
		End Try
	End Function

	''' <summary>
	''' Load starts the form in search level 99 and clicks btnSpeichern. With the search fields
	''' still empty, this loads every record into the grid and activates the first row, which reads
	''' that record.
	''' </summary>
	Private Sub GLELOMASKEN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If iBSVariable.GLDLLVar.MitMenueProgramm Then
			Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
		End If
		' The company number is shown with three digits. For example, Firma 1 gives the title
		' "Firma 001 : " followed by the existing title.
		Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text

		Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
		Me.tipFTaste.SetToolTip(Me.btnSpeichern, "F8")

		Me.cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
		Me.cnnPGM.Open()

		If Not InitPGM() Then
			Me.Close()
			Exit Sub
		End If

		iBSTranslate.iBSTranslateControl(Me)

		Me.iBSEbene = 99
		Me.btnSpeichern.PerformClick()
		KeineEvents = False
	End Sub

	''' <summary>
	''' A form that is not shown modally reports its name through GLModule.myPGMEnde, if that
	''' delegate is set, before the shared connection is closed.
	''' </summary>
	Private Sub GLELOMASKEN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		If Me.Modal = False AndAlso GLModule.myPGMEnde IsNot Nothing Then
			GLModule.myPGMEnde.Invoke(Me.Name)
		End If
		Me.cnnPGM.Close()
	End Sub

#Region " Menue-Events "
	Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click
	End Sub

	''' <summary>
	''' The menu and toolbar items in this region only click the matching button or send a key. This
	''' keeps one code path for each action.
	''' </summary>
	Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
		btnNeu.PerformClick()
	End Sub

	Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
		btnSpeichern.PerformClick()
	End Sub

	Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
		btnEnde.PerformClick()
	End Sub

	''' <summary>
	''' Sending F1 leads to ProcessDialogKey, which opens the help.
	''' </summary>
	Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
		SendKeys.Send("{F1}")
	End Sub

	Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
		GLModule.HardCopy(Me)
	End Sub

	Private Sub tsbEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
		btnEnde.PerformClick()
	End Sub

	Private Sub tsbNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
		btnNeu.PerformClick()
	End Sub

	''' <summary>
	''' The tooltip shows the current button text, which Ebene switches between "Ende" and
	''' "Abbruch".
	''' </summary>
	Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
		Me.tsbEnde.ToolTipText = Me.btnEnde.Text
	End Sub

	Private Sub tsbSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
		btnSpeichern.PerformClick()
	End Sub

	Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
		tsbSpeichern.ToolTipText = btnSpeichern.Text
	End Sub

#End Region

#Region " ugAnzeige "
	''' <summary>
	''' Activating a grid row loads that record only in display mode. Activations during editing or
	''' searching, and on the filter row, are ignored. The read can raise the level to 2 through
	''' uFelder_ValueChanged, so the level is set back to 1 afterwards.
	''' </summary>
	Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate

		If Me.iBSEbene > 1 OrElse Me.ugAnzeige.ActiveRow.IsFilterRow Then Exit Sub

		Try

			LeseGLELOMASKEN(GLModule.iBSStr(Me.ugAnzeige.ActiveRow.Cells("ID").Value))

			Me.iBSEbene = 1

			Ebene()

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False) : Exit Sub
		End Try

	End Sub

	''' <summary>
	''' The row selector header is set up as the column chooser button. Clicking it creates a
	''' Loesche_alle_Filter over the grid and then cancels the chooser, so the chooser itself never
	''' opens.
	''' </summary>
	Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugAnzeige.BeforeColumnChooserDisplayed
		Try
			Dim cls As New Loesche_alle_Filter(Me.ugAnzeige)
			e.Cancel = True

		Catch ex As Exception

		End Try
	End Sub

	Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
		Dim igAnzeige As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

		e.Layout.EmptyRowSettings.ShowEmptyRows = True
		e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		e.Layout.UseFixedHeaders = True
		e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

		e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
		e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
		e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
		e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

		e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
		e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

		' The grid is read-only. All edits go through the edit fields and btnSpeichern.
		e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
		e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
		e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

		e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
		e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
		e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
		e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
		e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

		e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
		e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
		e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
		e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
		e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

		' Rows are sorted by ID ascending (False means not descending). btnSpeichern refreshes
		' this sort after adding a row.
		e.Layout.Bands(0).SortedColumns.Add("ID", False)

		Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(igAnzeige)
		UltraGridModule.iBSuGrid_InitializeFilterRow(igAnzeige)

		For Each spcGRID As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
			Select Case spcGRID.Key.ToLower

				Case "id"
					spcGRID.Header.Caption = "ID"
					spcGRID.Width = 100
					spcGRID.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
					spcGRID.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

				Case "bez1"
					spcGRID.Header.Caption = "Bezeichnung"
					spcGRID.Width = 250
					spcGRID.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
					spcGRID.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

				' Only ID and BEZ1 are shown. Every other column is hidden and left out of the
				' column chooser.
				Case Else
					spcGRID.Hidden = True
					spcGRID.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
			End Select
		Next

		Dim intVP As Integer = 0

		e.Layout.Bands(0).Columns("ID").Header.VisiblePosition = intVP : intVP += 1
		e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = intVP : intVP += 1

		' A saved layout, if layout management is on, is loaded after these defaults, so it
		' overrides them.
		If Me.ugAnzeige.iBSLayoutVerwalten Then Me.ugAnzeige.iBSLayoutLaden()

		iBSTranslate.iBSTranslateGrid(igAnzeige)
	End Sub
#End Region

#Region " Uebergreifendes  "
	''' <summary>
	''' Behaves as Close at level 1 and as Cancel at levels 2 and 99. To cancel, it discards the
	''' input by re-reading the active grid row, or reads an empty ID if no row is active, and then
	''' returns to display mode.
	''' </summary>
	Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

		Dim strID As String = ""

		Try

			Select Case Me.iBSEbene
				Case 1
					Me.Close()

				Case 2
					If Me.ugAnzeige.ActiveRow IsNot Nothing Then strID = GLModule.iBSStr(Me.ugAnzeige.ActiveRow.Cells("ID").Value)
					LeseGLELOMASKEN(strID)
					Me.iBSEbene = 1
					Ebene()

				Case 99
					Init_Suchen("ABBRUCH")

					'Kurzfristige Loesung
					If Me.ugAnzeige.ActiveRow IsNot Nothing Then strID = GLModule.iBSStr(Me.ugAnzeige.ActiveRow.Cells("ID").Value)
					LeseGLELOMASKEN(strID)
					Me.iBSEbene = 1
					Ebene()
			End Select

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try
	End Sub

	''' <summary>
	''' Prepares an insert. Clearing the mask combo while the form is at level 1 with an empty ID
	''' goes through uFelder_ValueChanged, which also clears the 15 FELDxx combos and their labels.
	''' The form then enters level 2 with the ID editable.
	''' </summary>
	Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
		Try
			Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen

			Me.ugAnzeige.ActiveRow = Nothing
			Me.ugAnzeige.Selected.Rows.Clear()

			Me.uteID.Text = ""
			Me.uteBEZ1.Text = ""
			Me.ucboELO_MASKID.Value = Nothing

			Me.iBSEbene = 2
			Ebene()

			Me.uteID.Focus()
		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try
	End Sub

	''' <summary>
	''' Pins the DBNull row of the FELD00 dropdown at the top and leaves a small gap after it, so
	''' the empty choice stays apart from the column names.
	''' </summary>
	Private Sub ucboFELD00_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboFELD00.InitializeRow
		Try

			If e.Row.Cells("FELDXX").Value Is DBNull.Value Then
				e.Row.Fixed = True
				e.Row.RowSpacingAfter = 3
			End If

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try
	End Sub

	''' <summary>
	''' When a user edits a shown record (level below 2), this switches to edit mode. If no ID is
	''' loaded, the edit is undone. A change of the mask combo reloads the field labels. It also
	''' runs directly at the end of LeseGLELOMASKEN: with a filled ID it raises the level to 2, and
	''' the callers in this class set it back to 1 afterwards.
	''' </summary>
	Private Sub uFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteBEZ1.ValueChanged, ucboELO_MASKID.ValueChanged, _
	ucboFELD00.ValueChanged, ucboFELD01.ValueChanged, ucboFELD02.ValueChanged, ucboFELD03.ValueChanged, ucboFELD04.ValueChanged, ucboFELD05.ValueChanged, _
	ucboFELD06.ValueChanged, ucboFELD07.ValueChanged, ucboFELD08.ValueChanged, ucboFELD09.ValueChanged, ucboFELD10.ValueChanged, ucboFELD11.ValueChanged, _
	ucboFELD12.ValueChanged, ucboFELD13.ValueChanged, ucboFELD14.ValueChanged

		Dim uneFELDxx As CYLARIA.ENTW.iBS.iBSuNumericEditor = Nothing

		Try
			If KeineEvents Then Exit Sub

			If Me.iBSEbene < 2 Then
				If Me.uteID.Text.TrimEnd <> "" Then
					Me.iBSEbene = 2
					Ebene()
				Else
					If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
						Dim ute As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
						ute.Text = ""
					ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
						Dim cbo As CYLARIA.ENTW.iBS.iBSuCombo = CType(sender, CYLARIA.ENTW.iBS.iBSuCombo)
						cbo.Value = Nothing
					End If
				End If
			End If

			' All 15 labels are cleared first, so a mask with fewer fields leaves no old labels
			' behind. Without a mask, the field choices are cleared as well.
			If sender Is Me.ucboELO_MASKID Then
				For i As Integer = 0 To 14
					Dim uteELO_FELDBEZ As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(grpFELDxx.Controls("uteELO_FELDBEZ" & i.ToString("00")), CYLARIA.ENTW.iBS.iBSuTextEditor)
					uteELO_FELDBEZ.Text = ""

					If Me.ucboELO_MASKID.Value Is Nothing Then
						Dim cboFELD As CYLARIA.ENTW.iBS.iBSuCombo = CType(grpFELDxx.Controls("ucboFELD" & i.ToString("00")), CYLARIA.ENTW.iBS.iBSuCombo)
						cboFELD.Value = Nothing

					End If
				Next i
				If Me.ucboELO_MASKID.Value IsNot Nothing Then
					' Field names come as one "¿"-separated string and fill the labels in order.
					' For example, 3 names fill labels 00–02 and leave the rest empty, and from 20
					' names only the first 15 are shown.
					Dim strEloListe As String = DMSELO.EloListeMaskenFelder(GLModule.iBSInt(Me.ucboELO_MASKID.Value))
					Dim aryELOFELDER() As String = strEloListe.Split("¿"c)

					For i As System.Int32 = 0 To aryELOFELDER.Length - 1
						If i <= 14 Then
							Dim uteELO_FELDBEZ As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(grpFELDxx.Controls("uteELO_FELDBEZ" & i.ToString("00")), CYLARIA.ENTW.iBS.iBSuTextEditor)
							uteELO_FELDBEZ.Text = aryELOFELDER(i)
						Else
							Exit For
						End If
					Next i
				End If
			End If
		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try
	End Sub

	''' <summary>
	''' Carries out the current level. At level 2 it checks, saves in a transaction and updates the
	''' grid; at level 99 it runs the search. At level 1 it does nothing, because the button is
	''' disabled there.
	''' </summary>
	Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

		Dim rowHIE As DataRow = Nothing
		Dim result As Boolean = True
		Dim IndexSatz As Integer = 0

		Try
			Me.Cursor = Cursors.WaitCursor

			If Me.iBSEbene = 2 Then
				Dim column As DataColumn

				If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen OrElse Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen_Kein_Neuer_Satz Then
					If Not Pruefungen() Then
						Exit Sub
					End If

					' The transaction is begun only after the checks pass. If the write fails, it
					' is rolled back, and RejectChanges restores dtGLELOMASKEN so the pending row
					' is not sent again.
					Me.transPGM = Me.cnnPGM.BeginTransaction

					If SchreibeGLELOMASKEN(Me.uteID.Text) Then
						Me.transPGM.Commit()
					Else
						Me.transPGM.Rollback()
						Me.dtGLELOMASKEN.RejectChanges()
						Me.uteID.Focus()
						Exit Sub
					End If

					' The saved values are copied into the grid table so that no reload is needed.
					' A new ID gets a new row, and the sort is refreshed. For an update, the row
					' is found by the trimmed ID. Only columns present in both tables are copied.
					If result Then
						If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen Then
							rowHIE = dtHIELOMASKEN.NewRow
							rowHIE("ID") = GLModule.iBSStr(drGLELOMASKEN("ID"))
							dtHIELOMASKEN.Rows.Add(rowHIE)

							Me.ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)


						ElseIf Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen_Kein_Neuer_Satz Then
							For IndexSatz = 0 To dtHIELOMASKEN.Rows.Count - 1
								If GLModule.iBSStr(dtHIELOMASKEN.Rows(IndexSatz)("ID")) = Me.uteID.Text.TrimEnd Then
									rowHIE = dtHIELOMASKEN.Rows(IndexSatz)
									Exit For
								End If
							Next IndexSatz
						End If
						For Each column In dtHIELOMASKEN.Columns
							If dtGLELOMASKEN.Columns.Contains(column.ColumnName) Then
								rowHIE(column.ColumnName) = drGLELOMASKEN(column.ColumnName)
							End If
						Next
					Else
						MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
					End If

				Else
					MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
				End If

				' The saved record is then found again in the grid by its ID, activated and
				' selected. At this point the level is still 2, so AfterRowActivate ignores the
				' activation, and the record is re-read explicitly below.
				Me.ugAnzeige.ActiveRow = Nothing
				Me.ugAnzeige.Selected.Rows.Clear()

				For IndexSatz = 0 To Me.ugAnzeige.Rows.Count - 1
					If GLModule.iBSStr(Me.ugAnzeige.Rows(IndexSatz).Cells("ID").Value) = Me.uteID.Text.TrimEnd Then
						Me.ugAnzeige.Rows(IndexSatz).Activated = True
						Me.ugAnzeige.ActiveRow.Selected = True

						Exit For
					End If
				Next IndexSatz

				If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Anzeigen_Kein_Neuer_Satz OrElse Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu_Suchen Then
					LeseGLELOMASKEN(Me.uteID.Text)
				End If

				Me.iBSEbene = 1

				Ebene()
				Me.uteID.Focus()

			ElseIf Me.iBSEbene = 99 Then
				' The grid is filled, the search colouring is removed, and the form switches to
				' display mode before the first row is activated. The activation therefore fires
				' AfterRowActivate at level 1 and loads that record.
				LadeHIELOMASKEN()
				Init_Suchen("ABBRUCH")
				Me.iBSEbene = 1
				Ebene()

				If Me.ugAnzeige.Rows.Count > 0 Then
					Me.ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
					Me.ugAnzeige.Rows(0).Activate()
					Me.ugAnzeige.ActiveRow.Selected = True
				End If
			End If

		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		Finally
			Me.Cursor = Cursors.Default
		End Try

	End Sub

#End Region

#Region " Maenu Maske "
	''' <summary>
	''' Enters search mode. The ID is cleared, but BEZ1 keeps its text and becomes part of the
	''' criteria when the search runs in btnSpeichern_Click.
	''' </summary>
	Private Sub tsmiMaskeSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSuchen.Click
		Try
			Me.iBSEbene = 99

			Me.uteID.Value = Nothing

			Init_Suchen("SUCHEN")

			Ebene()
		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try
	End Sub

	Private Sub tsbSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSuchen.Click
		Try
			Me.tsmiMaskeSuchen.PerformClick()
		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False)
		End Try
	End Sub

	Private Sub tsmiAusgabeExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAusgabeExcel.Click
		Try
			Me.Cursor = Cursors.WaitCursor
			' A unique temporary file name is reserved, the file is deleted, and its name is
			' reused with an .XLS extension. For example, tmpAB12.tmp becomes tmpAB12.XLS in the
			' same folder. The exported file is then opened with its associated program.
			Dim strFile As String = My.Computer.FileSystem.GetTempFileName
			System.IO.File.Delete(strFile)
			strFile = GetDirectoryName(strFile) & "\" & GetFileNameWithoutExtension(strFile) & ".XLS"
			Me.xlsAusgabe.Export(Me.ugAnzeige, strFile)
			Process.Start(strFile)
		Catch ex As Exception
			Dim myVerfahrenVar As New Fehlermeldung(New StackTrace, ex, False) : Exit Sub
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Deletes the record last read into drGLELOMASKEN in a transaction and removes it from the
	''' grid table. It then activates a neighbouring row, which makes AfterRowActivate load it.
	''' </summary>
	Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click
		Dim ColSpeicher As Integer
		Dim strSchluessel As String = ""

		If Me.ugAnzeige.ActiveRow Is Nothing Then Exit Sub
		ColSpeicher = Me.ugAnzeige.ActiveRow.Index
		If Me.uteID.Text.TrimEnd = "" Then Exit Sub

		If MessageBox.Show("Soll der angezeigte Satz wirklich gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

			'Spalte Markieren
			ColSpeicher = Me.ugAnzeige.ActiveRow.Index

			Me.transPGM = Me.cnnPGM.BeginTransaction

			Me.daGLELOMASKEN.DeleteCommand.Transaction = Me.transPGM

			' Delete only marks the row. The adapter Update below sends it, and RejectChanges in
			' the Catch restores it if anything fails.
			drGLELOMASKEN.Delete()

			Try
				VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSVariable.GLDLLVar.Firma, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLELOMASKEN", dtGLELOMASKEN, transPGM)
				Me.daGLELOMASKEN.Update(dtGLELOMASKEN)
				Me.transPGM.Commit()

				For IndexSatz As Integer = 0 To dtHIELOMASKEN.Rows.Count - 1
					If GLModule.iBSStr(dtHIELOMASKEN.Rows(IndexSatz)("ID")) = Me.uteID.Text.TrimEnd Then
						dtHIELOMASKEN.Rows.RemoveAt(IndexSatz)
						Exit For
					End If
				Next IndexSatz

			Catch ex As Exception
				Me.transPGM.Rollback()
				Me.dtGLELOMASKEN.RejectChanges()
				MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
			End Try

		Else
			Exit Sub
		End If
		' The level is set back to 1 before a row is activated, because AfterRowActivate only
		' reads records at level 1.
		Me.iBSEbene = 1
		Ebene()

		' ColSpeicher is the old index of the deleted row. With 5 rows and index 4 deleted, 4 rows
		' remain, so row 3 is activated. If index 2 is deleted, row 2 (the former row 3) is
		' activated. If the grid is empty, the fields are cleared by a read with no ID.
		If ColSpeicher > 0 And Me.ugAnzeige.Rows.Count = ColSpeicher Then
			Me.ugAnzeige.Rows(ColSpeicher - 1).Activated = True
			strSchluessel = GLModule.iBSStr(Me.ugAnzeige.ActiveRow.Cells("ID").Value)
		ElseIf ColSpeicher > 0 Then
			Me.ugAnzeige.Rows(ColSpeicher).Activated = True
			strSchluessel = GLModule.iBSStr(Me.ugAnzeige.ActiveRow.Cells("ID").Value)
		ElseIf ColSpeicher = 0 And Me.ugAnzeige.Rows.Count > 0 Then
			Me.ugAnzeige.Rows(ColSpeicher).Activated = True
			strSchluessel = GLModule.iBSStr(Me.ugAnzeige.ActiveRow.Cells("ID").Value)
		Else
			LeseGLELOMASKEN(Nothing)
		End If
		Me.uteID.Select()
	End Sub

	Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
		Me.tsbLoeschen.PerformClick()
	End Sub

	Private Sub tsmiMaskeMaskeNeueSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeMaskeNeueSuche.Click
		Me.tsbSuchen.PerformClick()
	End Sub

#End Region

	''' <summary>
	''' Shows only the mask names, sorted ascending and without headers. The width is set to 1 and
	''' then auto-sized to the visible rows, so the column fits its longest shown name.
	''' </summary>
	Private Sub ucboELO_MASKID_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboELO_MASKID.InitializeLayout
		e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

		e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
		e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

		e.Layout.Bands(0).ColHeadersVisible = False
		e.Layout.Bands(0).HeaderVisible = False

		e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

		e.Layout.Bands(0).SortedColumns.Add("MASKENNAME", False)

		For Each spcGRID As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
			Select Case spcGRID.Key.ToUpper

				Case "MASKENNAME"
					spcGRID.Width = 1
					spcGRID.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)

					spcGRID.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
					spcGRID.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

				Case Else
					spcGRID.Hidden = True
			End Select
		Next

		Dim intVP As Integer = 0

		e.Layout.Bands(0).Columns("MASKENNAME").Header.VisiblePosition = intVP : intVP += 1

	End Sub
End Class
