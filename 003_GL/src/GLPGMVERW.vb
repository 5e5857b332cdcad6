' Shows and maintains the ADPG program table in an editable grid over an ODBC connection, together
' with how many ADMEN menu entries refer to each program. On load the form opens the connection,
' then InitPGM builds the adapter's insert, update and delete commands and the table's columns,
' and LeseADPG fills the rows. Each committed grid row passes BeforeRowUpdate, which checks it and
' copies XBATCH into BATCH, and then AfterRowUpdate, which writes all pending table changes.
' Deletes run separately in a transaction after DarfSatzLoeschen finds no menu references. Enter,
' Tab and F8 are rerouted so keyboard entry moves through the cells and saves after the last one.
Imports System.Data.Odbc
Imports telleRioWindowsControls.telleRioWindowsFormsControls
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class GLPGMVERW
    ''' <summary>
    ''' Connection string the caller must set before the form loads, because Load opens the
    ''' connection with it.
    ''' </summary>
    Public EincnnStrgDBIBS As String
    ''' <summary>
    ''' Prefix for the initial PROGRAMM row filter set in InitializeLayout.
    ''' </summary>
    Public EinVERFAHREN As String
    Dim cnnDBIBS As New OdbcConnection
    ''' <summary>
    ''' Used only by the delete in tsbLoeschen_Click; it is created anew for each delete.
    ''' </summary>
    Dim transPGM As OdbcTransaction
    Dim dsPGM As New DataSet
    Dim daADPG As New OdbcDataAdapter
    Dim dtADPG As New DataTable
    Dim dvADPG As DataView
    ''' <summary>
    ''' True while the XBATCH cell is active; ProcessCmdKey then sends F8 instead of moving on with
    ''' Tab.
    ''' </summary>
    Dim letztesFeld As Boolean = False
    ''' <summary>
    ''' Set by BeforeRowUpdate when it cancels a row, so the F8 handler knows the save failed and
    ''' does not jump to a new row.
    ''' </summary>
    Dim Datenfehler As Boolean = False
    Dim KeineEvents As Boolean = True

    ''' <summary>
    ''' Handles the form's function keys. F1 is swallowed, and F7 and Escape both close through
    ''' ubtnEnde. F8 saves the row being edited and then moves entry to the add row.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Try
            If keyData = Keys.F1 Then
                Return True
            End If
            If keyData = Keys.F7 Then
                ubtnEnde.PerformClick()
                Return True
            End If
            If keyData = Keys.Escape Then
                ubtnEnde.PerformClick()
                Return True
            End If
            If keyData = Keys.F8 Then
                ' F8 acts only while a cell is in edit mode; otherwise the key is simply consumed.
                If Not ugDaten.ActiveCell Is Nothing AndAlso ugDaten.ActiveCell.IsInEditMode Then
                    ugDaten.PerformAction(UltraGridAction.ExitEditMode)
                    ' A failed check while leaving edit mode leaves the row where it is. Exit
                    ' Function returns False here, so the key is not reported as handled.
                    If Datenfehler = True Then
                        Datenfehler = False
                        Exit Function
                    End If
                    ' Update raises BeforeRowUpdate, which validates the row, and then
                    ' AfterRowUpdate, which writes to the database. Either can set Datenfehler.
                    ugDaten.ActiveRow.Update()
                    If Datenfehler = True Then
                    Else
                        ' After a successful save, the cursor goes to the fixed add row at the
                        ' bottom, into its PROGRAMM cell, ready for the next entry.
                        ugDaten.Rows.TemplateAddRow.Activated = True
                        ugDaten.PerformAction(UltraGridAction.EnterEditMode)
                        ugDaten.ActiveRow.Cells("PROGRAMM").Activate()
                    End If
                    ' Cleared in both branches so that a stale error does not block the next F8.
                    Datenfehler = False
                End If
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Enter moves to the next cell, and on the XBATCH cell it saves via F8. Tab on the last cell
    ''' of the add row also saves. Both work by queuing keys through SendKeys, so the save runs
    ''' through ProcessDialogKey.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            'Weiterschalten innerhalb des geöffneten Datensatzes
            If keyData = (Keys.Return) Then
                ' Enter is redirected only when the message's LParam equals exactly this value.
                ' Any other Enter falls through to the base handling.
                If msg.LParam = &H11C0001 Then
                    If letztesFeld = False Then
                        SendKeys.Send("{TAB}")
                        Return True
                    Else
                        SendKeys.Send("{F8}")
                        Return True
                    End If
                End If
            End If

            If keyData = Keys.Tab Then
                ' Only the add row saves on Tab. On existing rows, Tab from XBATCH keeps the
                ' normal grid navigation.
                If Not ugDaten.ActiveRow Is Nothing AndAlso ugDaten.ActiveRow.IsAddRow AndAlso letztesFeld = True Then
                    SendKeys.Send("{F8}")
                    Return (True)
                End If
            End If

            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Prepares the adapter and the table's schema. Returns False if any step throws.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdCommand As New OdbcCommand
        Try
            cmdCommand.Connection = cnnDBIBS
            cmdCommand.Parameters.Clear()
            ' The adapter's commands are generated from this query. The filter on a fixed key only
            ' serves to set up the table's columns for binding.
            cmdCommand.CommandText = "SELECT * FROM ADPG WHERE PROGRAMM ='ZZZZZ'"
            cmdCommand.CommandType = CommandType.Text
            daADPG.SelectCommand = cmdCommand
            ' Insert, update and delete commands are generated once here, with column names as
            ' parameter names. They stay assigned to the adapter when LeseADPG later replaces the
            ' SelectCommand.
            Dim cmbCommandBuilder As New OdbcCommandBuilder(daADPG)
            daADPG.InsertCommand = cmbCommandBuilder.GetInsertCommand(True)
            daADPG.UpdateCommand = cmbCommandBuilder.GetUpdateCommand(True)
            daADPG.DeleteCommand = cmbCommandBuilder.GetDeleteCommand(True)
            ' Fill creates the table's columns from the query. The defaults and extra columns
            ' below need these columns to exist first.
            daADPG.Fill(dtADPG)
            ' New rows start as DOTNET, which matches the AUFRUF_TYP filter set in
            ' InitializeLayout, so new rows stay visible.
            dtADPG.Columns("AUFRUF_TYP").DefaultValue = "DOTNET"
            ' XBATCH and XANZ_IN_MENU are grid-only columns. The generated commands, built from
            ' the database columns, do not write them.
            dtADPG.Columns.Add("XBATCH", GetType(Boolean))
            dtADPG.Columns("XBATCH").DefaultValue = False
            dtADPG.Columns.Add("XANZ_IN_MENU", GetType(Int32))
            dvADPG = New DataView(dtADPG)
            dvADPG.Sort = "PROGRAMM ASC"
            ugDaten.DataSource = dtADPG
            Return True
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reloads all ADPG rows into the table already bound to the grid. It needs InitPGM to have run
    ''' first, because it writes to the XBATCH column that InitPGM adds.
    ''' </summary>
    Private Sub LeseADPG()
        Dim cmdCommand As New OdbcCommand
        Try
            cmdCommand.Connection = cnnDBIBS
            ' Clearing first keeps a repeated call from adding the same rows twice.
            dtADPG.Rows.Clear()
            ' The subquery fills the XANZ_IN_MENU column created in InitPGM with each program's
            ' number of ADMEN entries. The text columns are trimmed.
            cmdCommand.CommandText = "SELECT PROGRAMM, U_VERSION, RTRIM(BEZ) AS BEZ, BATCH, RTRIM(AUFRUF_PROGRAMM) AS AUFRUF_PROGRAMM, RTRIM(AUFRUF_TYP) AS AUFRUF_TYP, (SELECT COUNT(*) FROM ADMEN WHERE ADMEN.PROGRAMM = ADPG.PROGRAMM) AS XANZ_IN_MENU FROM ADPG"
            cmdCommand.CommandType = CommandType.Text
            daADPG.SelectCommand = cmdCommand
            daADPG.Fill(dtADPG)
            Dim rowADPG As DataRow
            For Each rowADPG In dtADPG.Rows
                ' An empty BATCH becomes False without calling DBIstTF.
                If rowADPG("BATCH").ToString = "" Then
                    rowADPG("XBATCH") = False
                Else
                    rowADPG("XBATCH") = DBIstTF(rowADPG("BATCH"), False)
                End If
            Next
            ' Without this, the XBATCH assignments above would mark every row as modified, and the
            ' next daADPG.Update would send an UPDATE for each row.
            dtADPG.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if the active row's program is still referenced in ADMEN. It also returns
    ''' False, after passing the error to Fehlermeldung, if the query fails. Otherwise it returns
    ''' True.
    ''' </summary>
    Private Function DarfSatzLoeschen() As Boolean
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "SELECT COUNT(*) FROM ADMEN WHERE PROGRAMM = ?"
            cmd.Parameters.Clear()
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = ugDaten.ActiveRow.Cells("PROGRAMM").Value.ToString
            ' For example, a count of 2 shows the message and blocks the delete, while 0 lets it
            ' go ahead.
            If CInt(cmd.ExecuteScalar) > 0 Then
                MessageBox.Show("Das Programm wird noch in einem Menü referenziert." & vbCrLf & "Löschen daher nicht möglich.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally
            cmd.Dispose()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The order matters: the connection must be open before InitPGM, and InitPGM must add its
    ''' columns before LeseADPG fills them.
    ''' </summary>
    Private Sub GLPGMVERW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = Me.Text & " [1.1]"
            Me.Cursor = Cursors.WaitCursor
            tipFTaste.SetToolTip(ubtnEnde, "F7")
            tipFTaste.SetToolTip(ubtnSpeichern, "F8")
            cnnDBIBS.ConnectionString = EincnnStrgDBIBS
            cnnDBIBS.Open()
            InitPGM()
            LeseADPG()
            ugDaten.Rows.TemplateAddRow.Activated = True
            Me.Cursor = Cursors.Default
            ' Set only after loading and layout have finished.
            KeineEvents = False
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub GLPGMVERW_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            cnnDBIBS.Close()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps letztesFeld in step with the active cell, comparing the column key without regard to
    ''' case.
    ''' </summary>
    Private Sub ugDaten_AfterCellActivate(sender As Object, e As EventArgs) Handles ugDaten.AfterCellActivate
        Try
            If Not ugDaten.ActiveRow Is Nothing Then
                Dim col As UltraGridColumn = ugDaten.ActiveCell.Column
                If col.Key.ToUpper = "XBATCH" Then
                    letztesFeld = True
                Else
                    letztesFeld = False
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Configures the grid once its columns exist. Every column first becomes disabled and is then
    ''' opened individually. Any column not named below, such as BATCH or U_VERSION, is hidden.
    ''' </summary>
    Private Sub ugDaten_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugDaten.InitializeLayout
        Try
            ' A cancelled row update keeps the typed values and the row's activation, so the user
            ' can correct the entry after a check in BeforeRowUpdate fails.
            ugDaten.RowUpdateCancelAction = Infragistics.Win.UltraWinGrid.RowUpdateCancelAction.RetainDataAndActivation
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnBottom
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.TemplateAddRowAppearance.BackColor = Color.Gainsboro
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            e.Layout.Bands(0).SortedColumns.Add("PROGRAMM", False)
            ' Initial filters: only programs starting with EinVERFAHREN and call type DOTNET are
            ' shown. The user can change these through the header filters.
            e.Layout.Bands(0).ColumnFilters("PROGRAMM").FilterConditions.Add(FilterComparisionOperator.StartsWith, EinVERFAHREN)
            e.Layout.Bands(0).ColumnFilters("AUFRUF_TYP").FilterConditions.Add(FilterComparisionOperator.StartsWith, "DOTNET")

            ' Limits the call type to two stored values, each shown with its display text.
            Dim vlAufrufTyp As New Infragistics.Win.ValueList
            vlAufrufTyp.ValueListItems.Add("DOTNET", "Dotnet")
            vlAufrufTyp.ValueListItems.Add("UNIFACE", "Uniface")

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ugDaten.DisplayLayout.Bands(0).Columns
                ' Disabled is the default. Each listed column below switches to AllowEdit, except
                ' XANZ_IN_MENU, which stays read-only because its value comes from the count
                ' query.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.TabStop = True
                Select Case col.Key.ToLower
                    Case "programm"
                        col.Header.Caption = "Programm"
                        col.Width = 150
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.MaxLength = 20
                        col.CharacterCasing = CharacterCasing.Upper
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = CellClickAction.EditAndSelectText
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 280
                        col.MaxLength = 40
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = CellClickAction.EditAndSelectText
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                    Case "aufruf_typ"
                        col.Header.Caption = "Aufruftyp"
                        col.Width = 80
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                        col.ValueList = vlAufrufTyp
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = CellClickAction.EditAndSelectText
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                    Case "aufruf_programm"
                        col.Header.Caption = "abweichender Programmname"
                        col.Width = 150
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.MaxLength = 20
                        col.CharacterCasing = CharacterCasing.Upper
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = CellClickAction.EditAndSelectText
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                    Case "xbatch"
                        col.Header.Caption = "B?"
                        col.Width = 25
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = CellClickAction.EditAndSelectText
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Header.ToolTipText = "Programm ist Batchprogramm"
                    Case "xanz_in_menu"
                        col.Header.Caption = "#Men."
                        col.Width = 50
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.Format = "0"
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Header.ToolTipText = "In Menü angesprochen"
                    Case Else
                        col.Hidden = True
                End Select
            Next
            ' Fixes the visible order of the six shown columns, in the order of these statements.
            Dim iPos As Integer = 0
            e.Layout.Bands(0).Columns("PROGRAMM").Header.VisiblePosition = iPos : iPos = iPos + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iPos : iPos = iPos + 1
            e.Layout.Bands(0).Columns("AUFRUF_TYP").Header.VisiblePosition = iPos : iPos = iPos + 1
            e.Layout.Bands(0).Columns("AUFRUF_PROGRAMM").Header.VisiblePosition = iPos : iPos = iPos + 1
            e.Layout.Bands(0).Columns("XBATCH").Header.VisiblePosition = iPos : iPos = iPos + 1
            e.Layout.Bands(0).Columns("XANZ_IN_MENU").Header.VisiblePosition = iPos : iPos = iPos + 1
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub ubtnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnSpeichern.Click
        Try
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub ubtnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnEnde.Click
        Try
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a row without a program name and puts the cursor back into PROGRAMM. For a valid
    ''' row, it derives the stored BATCH value from the XBATCH checkbox just before the row is
    ''' committed to the table.
    ''' </summary>
    Private Sub ugDaten_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugDaten.BeforeRowUpdate
        Try
            ' The row is taken from ugDaten.ActiveRow, not from e.Row.
            Dim rowAktuell As UltraGridRow = ugDaten.ActiveRow
            If rowAktuell.Cells("PROGRAMM").Value Is Nothing OrElse rowAktuell.Cells("PROGRAMM").Value.ToString = "" Then
                MessageBox.Show("Programm muss eingegeben werden !", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                rowAktuell.Cells("PROGRAMM").Activate()
                ugDaten.PerformAction(UltraGridAction.EnterEditMode)
                ' For an existing row, the row is activated again so focus stays on the rejected
                ' row.
                If rowAktuell.IsAddRow = False Then
                    rowAktuell.Activated = True
                End If
                e.Cancel = True
                ' Read by the F8 handler in ProcessDialogKey.
                Datenfehler = True
                Exit Sub
            End If

            rowAktuell.Cells("BATCH").Value = DBMacheTF(iBSBool(rowAktuell.Cells("XBATCH").Value))
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            ' Any error here also cancels the commit, so nothing reaches AfterRowUpdate.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes every pending change in dtADPG, not only this row, using the commands from InitPGM.
    ''' It then sets U_VERSION to "!" again in the add row so the next new record starts with it.
    ''' </summary>
    Private Sub ugDaten_AfterRowUpdate(sender As Object, e As RowEventArgs) Handles ugDaten.AfterRowUpdate
        Try
            daADPG.Update(dtADPG)
            Dim rowUpdate As UltraGridRow = ugDaten.Rows.TemplateAddRow
            rowUpdate.Cells("U_VERSION").Value = "!"
            ugDaten.Invalidate()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each fresh add row gets "!" in the hidden U_VERSION column. AfterRowUpdate repeats this
    ''' after each save.
    ''' </summary>
    Private Sub ugDaten_InitializeTemplateAddRow(sender As Object, e As InitializeTemplateAddRowEventArgs) Handles ugDaten.InitializeTemplateAddRow
        Try
            e.TemplateAddRow.Cells("U_VERSION").Value = "!"
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Once a new row is started, focus goes straight to its PROGRAMM cell in edit mode.
    ''' </summary>
    Private Sub ugDaten_AfterRowInsert(sender As Object, e As RowEventArgs) Handles ugDaten.AfterRowInsert
        Try
            ugDaten.ActiveRow.Cells("PROGRAMM").Activate()
            ugDaten.PerformAction(UltraGridAction.EnterEditMode)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each menu item simply clicks the matching toolbar button, so both paths share one handler.
    ''' </summary>
    Private Sub tsmiMaskeNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        Try
            tsbNeu.PerformClick()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
        Try
            tsbSpeichern.PerformClick()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        Try
            tsbLoeschen.PerformClick()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiMaskeBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
        Try
            ubtnEnde.PerformClick()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsbNeu_Click(sender As Object, e As EventArgs) Handles tsbNeu.Click
        Try
            ugDaten.Rows.TemplateAddRow.Activated = True
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Commits the active row through the same BeforeRowUpdate and AfterRowUpdate path as F8, but
    ''' does not move to the add row.
    ''' </summary>
    Private Sub tsbSpeichern_Click(sender As Object, e As EventArgs) Handles tsbSpeichern.Click
        Try
            ugDaten.ActiveRow.Update()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the active row after a menu reference check and a confirmation. It writes the delete
    ''' inside a transaction and then activates a neighbouring row.
    ''' </summary>
    Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click
        Try
            'Wenn die letzte neue Zeile aktiv ist, nicht löschen
            If ugDaten.ActiveRow.IsAddRow OrElse ugDaten.ActiveRow.Activation = Activation.NoEdit Then

            Else
                'Beim Löschen prüfen, ob das Programm noch in einem Menüeintrag vorhanden ist
                If DarfSatzLoeschen() = False Then
                    ' The user has already been told why the delete is refused.
                    Exit Sub
                End If

                Dim rowIndex As Integer = ugDaten.ActiveRow.Index
                ' The default button is No, so pressing Enter does not delete.
                If MessageBox.Show("Soll das ausgewählte Programm '" & RTrim(ugDaten.ActiveRow.Cells("PROGRAMM").Value.ToString) & " - " & ugDaten.ActiveRow.Cells("BEZ").Value.ToString & "' wirklich gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Try
                        transPGM = cnnDBIBS.BeginTransaction
                        ' The delete command has to join the transaction because the connection
                        ' has a pending transaction.
                        daADPG.DeleteCommand.Transaction = transPGM
                        ' False suppresses the grid's own confirmation prompt, since the question
                        ' was already asked above.
                        ugDaten.ActiveRow.Delete(False)
                        daADPG.Update(dtADPG)
                        transPGM.Commit()
                    Catch ex As Exception
                        MessageBox.Show("Fehler beim Löschen ! [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK)
                        ' After the rollback, rows still marked as deleted are restored, so the
                        ' grid matches the database again.
                        transPGM.Rollback()
                        For Each rowFehler As DataRow In dtADPG.Select("", "", DataViewRowState.Deleted)
                            rowFehler.RejectChanges()
                        Next
                    End Try
                    ' For example, deleting the last of 6 rows (rowIndex 5, 5 rows left) activates
                    ' row 4. Deleting row 5 of 8 activates the new row 5, the row that moved up.
                    ' Deleting row 0 activates the new row 0 if any rows remain.
                    If rowIndex > 0 AndAlso ugDaten.Rows.Count = rowIndex Then
                        ugDaten.Rows(rowIndex - 1).Activated = True
                    ElseIf rowIndex > 0 Then
                        ugDaten.Rows(rowIndex).Activated = True
                    ElseIf rowIndex = 0 AndAlso dtADPG.Rows.Count > 0 Then
                        ugDaten.Rows(rowIndex).Activated = True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsbEnde_Click_1(sender As Object, e As EventArgs) Handles tsbEnde.Click
        Try
            ubtnEnde.PerformClick()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

    End Sub

    ''' <summary>
    ''' The row selector header button (set in InitializeLayout) creates Loesche_alle_Filter for the
    ''' grid. The column chooser itself is cancelled, so it never opens, not even after an error.
    ''' </summary>
    Private Sub ugDaten_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles ugDaten.BeforeColumnChooserDisplayed
        Try
            Dim oBefore As Loesche_alle_Filter = New Loesche_alle_Filter(ugDaten)
            e.Cancel = True
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            e.Cancel = True
        End Try
    End Sub

    Private Sub btnNeu_Click(sender As Object, e As EventArgs) Handles btnNeu.Click
        tsbNeu.PerformClick()
    End Sub

    ''' <summary>
    ''' The key cell is editable and reachable by Tab only in the add row. Existing rows keep their
    ''' PROGRAMM fixed, which overrides the column-level AllowEdit per cell.
    ''' </summary>
    Private Sub ugDaten_BeforeRowActivate(sender As Object, e As RowEventArgs) Handles ugDaten.BeforeRowActivate
        If e.Row.IsAddRow Then
            e.Row.Cells("PROGRAMM").Activation = Activation.AllowEdit
            e.Row.Cells("PROGRAMM").TabStop = Infragistics.Win.DefaultableBoolean.True
        Else
            e.Row.Cells("PROGRAMM").Activation = Activation.Disabled
            e.Row.Cells("PROGRAMM").TabStop = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub
End Class
