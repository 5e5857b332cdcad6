' Shows address rows from an ODBC source in a read-only grid, lets the user narrow them with a
' search box and hands the chosen SDS_KEY back to the caller. The caller sets the connection
' string before the form loads. Load opens the connection, InitPGM fills dtAdressen and binds the
' grid to the view dvAdressen over it, and the search box only changes that view's RowFilter. OK,
' F8, the toolbar save button or a double-clicked row copies the active row's key into RausSDS_KEY
' and sets DialogResult to OK. Closing the form closes the connection.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLSDSADRESSEN
	''' <summary>
	''' Must be set before the form loads, because Load assigns it to the connection and opens it at
	''' once.
	''' </summary>
	Public EincnnStrgDBIBS As String
	''' <summary>
	''' Set only by btnOK_Click, so it holds a key only when the dialog ends with DialogResult OK.
	''' </summary>
	Public RausSDS_KEY As String


	Private cnnPGMDBIBS As New Odbc.OdbcConnection, dtAdressen As DataTable = New DataTable, dvAdressen As DataView

	Private KeineEvents As Boolean = True


	''' <summary>
	''' Maps function keys to buttons: Esc and F7 cancel, F8 confirms only while btnOK is enabled,
	''' and F2 triggers a selection item in the active control's context menu; all other keys go to
	''' the base handling.
	''' </summary>
	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
		If keyData = Keys.F1 Then
			Dim GLGlobalDLG As New telleRioGlobal
			Return True
		End If

		If keyData = Keys.F2 Then
			If Me.ActiveControl.ContextMenuStrip IsNot Nothing Then
				For i As Integer = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
					' Compares the first 11 characters of the upper-cased item name, the length of
					' "TSMIAUSWAHL". Only the first matching item is clicked.
					If Mid(Me.ActiveControl.ContextMenuStrip.Items(i).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
						Me.ActiveControl.ContextMenuStrip.Items(i).PerformClick()
						Return True
					End If
				Next
			End If
		End If

		If keyData = Keys.F7 OrElse keyData = Keys.Escape Then       'ESC ist gleich F7
			btnEnde.PerformClick()
			Return True
		End If

		If keyData = Keys.F8 AndAlso btnOK.Enabled = True Then
			btnOK.PerformClick()
			Return True
		End If

		Return MyBase.ProcessDialogKey(keyData)
	End Function

	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
		If keyData = Keys.Enter Then
			' Only an Enter message with exactly this LParam becomes a Tab instead of confirming;
			' any other Enter goes to the base handling.
			If msg.LParam.ToInt32 = 18612225 Then			'Mit diesem Trick kann ich die Bestätigung mit Enter unterdrücken
				SendKeys.Send("{TAB}")
				Return True
			End If
		End If
		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function


	''' <summary>
	''' Returns False after reporting any error, so Load can close the form. The adapter and command
	''' are disposed either way, but the connection stays open until the form closes.
	''' </summary>
	Private Function InitPGM() As Boolean
		Dim cmd As Odbc.OdbcCommand = Nothing, da As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter, dt As DataTable = New DataTable

		Try
			cmd = New Odbc.OdbcCommand
			cmd.Connection = cnnPGMDBIBS
			' RTRIM strips trailing padding. XALLES is the extra column selConcat builds from the
			' same eight fields; the grid hides it, and the search filter matches against it.
			cmd.CommandText = "SELECT RTRIM(SDS_KEY) AS SDS_KEY, RTRIM(SDS_NAME1) AS SDS_NAME1, RTRIM(SDS_NAME2) AS SDS_NAME2, RTRIM(SDS_LAND) AS SDS_LAND, RTRIM(SDS_PLZ) AS SDS_PLZ, RTRIM(SDS_ORT) AS SDS_ORT, RTRIM(SDS_TELEFON) AS SDS_TELEFON, RTRIM(SDS_TELEFAX) AS SDS_TELEFAX," & selConcat(New String() {"SDS_KEY", "SDS_NAME1", "SDS_NAME2", "SDS_LAND", "SDS_PLZ", "SDS_ORT", "SDS_TELEFON", "SDS_TELEFAX"}, "XALLES") & " FROM SDS.ORADGR"
			cmd.CommandType = CommandType.Text

			da.SelectCommand = cmd
			' Fill adds rows to the form-level table, so calling this a second time would append
			' duplicate rows.
			da.Fill(dtAdressen)
			dt.AcceptChanges()
			' The grid is bound to this view rather than the table, so changing the view's
			' RowFilter updates the grid without reloading.
			dvAdressen = New DataView(dtAdressen)

			ugAdressen.DataSource = dvAdressen

			Return True

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex, False, "")
			Return False
		Finally
			If da IsNot Nothing Then da.Dispose()
			If cmd IsNot Nothing Then cmd.Dispose()
		End Try

	End Function

	Private Sub GLSDSADRESSEN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Text = Text & " [1.0]"
		tipFTaste.SetToolTip(btnEnde, "F7")
		tipFTaste.SetToolTip(btnOK, "F8")

		''Verbindung zu DBIBS aufbauen
		cnnPGMDBIBS.ConnectionString = EincnnStrgDBIBS
		' Not inside a Try, so a bad connection string throws out of Load.
		cnnPGMDBIBS.Open()

		If Not InitPGM() Then
			Me.Close()
			Me.Dispose()
		Else
			KeineEvents = False
		End If
	End Sub
	''' <summary>
	''' Runs on every close path, including the close after a failed InitPGM.
	''' </summary>
	Private Sub GLSDSADRESSEN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		cnnPGMDBIBS.Close()
	End Sub

	Private Sub GLSDSADRESSEN_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		' Only a non-modal instance is hidden when minimized.
		If Me.Modal = False Then
			If Me.WindowState = FormWindowState.Minimized Then
				Me.Hide()
			End If
		End If
	End Sub
	Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

	End Sub
	Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
		btnEnde.PerformClick()
	End Sub

	Private Sub tsbEnde_MouseEnter(sender As Object, e As EventArgs) Handles tsbEnde.MouseEnter
		tsbEnde.ToolTipText = btnEnde.Text
	End Sub

	Private Sub tsbSpeichern_Click(sender As Object, e As EventArgs) Handles tsbSpeichern.Click
		btnOK.PerformClick()
	End Sub
	Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
		' On a modal dialog, setting DialogResult already closes the form, so Close is needed only
		' when it is not modal.
		Me.DialogResult = DialogResult.Cancel
		If Not Me.Modal Then Me.Close()
	End Sub

	Private Sub ugAdressen_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles ugAdressen.DoubleClickRow
		btnOK.PerformClick()
	End Sub

	Private Sub ugAdressen_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugAdressen.InitializeLayout
		e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell
		'Spaltenbreite automatisch anpassen
		e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
		e.Layout.UseFixedHeaders = True
		e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
		e.Layout.EmptyRowSettings.ShowEmptyRows = True
		e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

		e.Layout.Override.AllowAddNew = AllowAddNew.No
		e.Layout.Override.AllowDelete = DefaultableBoolean.False
		e.Layout.Override.AllowUpdate = DefaultableBoolean.True
		e.Layout.Override.AllowColSizing = AllowColSizing.Free
		e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
		e.Layout.Override.CellClickAction = CellClickAction.RowSelect
		e.Layout.Override.RowSelectors = DefaultableBoolean.True
		e.Layout.Override.SelectTypeCell = SelectType.Extended
		e.Layout.Override.SelectTypeCol = SelectType.None
		e.Layout.Override.SelectTypeRow = SelectType.None
		'Spaltenüberschrift Anklickbar?
		e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
		e.Layout.Override.HeaderStyle = HeaderStyle.Default
		e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
		e.Layout.Override.CellAppearance.BorderColor = Color.Silver
		e.Layout.Override.RowAppearance.BorderColor = Color.Silver
		e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
		e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

		' False means not descending, so rows start sorted ascending by SDS_KEY.
		e.Layout.Bands(0).SortedColumns.Add("SDS_KEY", False)

		With e.Layout

			For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
				' Disabled cells cannot be edited or entered even though AllowUpdate is True,
				' which keeps the grid read-only.
				col.CellActivation = Activation.Disabled
				col.TabStop = False

				Select Case col.Key.ToUpper
					Case "SDS_KEY"
						col.Header.Caption = "Suchbegriff"
						col.Width = 100
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_NAME1"
						col.Header.Caption = "Name/Firma"
						col.Width = 100
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_NAME2"
						col.Header.Caption = "..."
						col.Width = 100
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_LAND"
						col.Header.Caption = "Land"
						col.Width = 50
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_PLZ"
						col.Header.Caption = "PLZ"
						col.Width = 50
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_ORT"
						col.Header.Caption = "Ort"
						col.Width = 100
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_TELEFON"
						col.Header.Caption = "Telefon"
						col.Width = 100
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					Case "SDS_TELEFAX"
						col.Header.Caption = "Telefax"
						col.Width = 100
						col.CellAppearance.TextHAlign = HAlign.Left
						col.Header.Appearance.TextHAlign = HAlign.Left
					' Hides every column not listed above, including XALLES.
					Case Else
						col.Hidden = True
				End Select

			Next
			' i starts at 0, so the columns get positions 0 to 7: SDS_KEY first and SDS_TELEFAX
			' last.
			Dim i As Integer
			e.Layout.Bands(0).Columns("SDS_KEY").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_NAME1").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_NAME2").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_LAND").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_PLZ").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_ORT").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_TELEFON").Header.VisiblePosition = i : i += 1
			e.Layout.Bands(0).Columns("SDS_TELEFAX").Header.VisiblePosition = i : i += 1

		End With
	End Sub


	''' <summary>
	''' Each search word must appear somewhere in XALLES. For example, "  Müller   Berlin " becomes
	''' "Müller Berlin", then " and XALLES like '%Müller%' and XALLES like '%Berlin%'". Empty input
	''' leaves the filter empty, so all rows show again.
	''' </summary>
	Private Sub uteSuchen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uteSuchen.TextChanged
		Try
			Dim strRowFilter As String = ""
			Dim sarray As String()
			Dim ssuchen As String

			ssuchen = uteSuchen.Text.Trim
			If ssuchen = "" Then
				'Wurde leer gemacht, also nichts passiert
			Else
				' Repeats until no double space is left, so Split never yields empty words.
				Do
					ssuchen = ssuchen.Replace("  ", " ")
				Loop While InStr(ssuchen, "  ") <> 0
				sarray = ssuchen.Split(" "c)
				For i As Integer = 0 To sarray.Length - 1
					' Brackets around *, %, [ and ] make the LIKE pattern treat them literally, so
					' "50%" becomes "50[%]". Doubling single quotes keeps the word inside the
					' string literal.
					strRowFilter &= " and XALLES like '%" & System.Text.RegularExpressions.Regex.Replace(sarray(i), "[\*%\[\]]", "[$0]").Replace("'", "''") & "%'"
				Next
			End If

			' Starting at character 6 drops the leading " and " of five characters. An empty
			' string stays empty.
			dvAdressen.RowFilter = Mid(strRowFilter, 6)

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex, False, "")
		End Try
	End Sub

	''' <summary>
	''' Does nothing when no row is active, so the dialog stays open without a result.
	''' </summary>
	Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
		Try
			If ugAdressen.ActiveRow IsNot Nothing Then
				RausSDS_KEY = ugAdressen.ActiveRow.Cells("SDS_KEY").Value.ToString
				Me.DialogResult = DialogResult.OK
			End If

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim FM As New Fehlermeldung(ST, ex, False, "")
		End Try
	End Sub

End Class
