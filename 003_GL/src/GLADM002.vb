' Maintains the ADPG program table in the grid ugPGM over an ODBC connection. Load opens the
' connection from EincnnStrgDBIBS and calls InitPGM, which fills dsPGM through daADPG and flags
' each row as available when its PROGRAMM resolves to a type in this application. The grid then
' shows only flagged rows through dvADPG. Each edited row is checked in BeforeRowUpdate and
' written at once in AfterRowUpdate; deletions go through tsbLoeschen_Click inside a transaction.
' Menu, toolbar and function keys forward to the buttons, so all commands share one code path.
Imports Infragistics.Win.UltraWinGrid
Partial Public Class GLADM002

    ''' <summary>
    ''' Starts True and is cleared only at the end of Load, after the grid is filled.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Connection string that the caller must set before the form loads, because Load opens
    ''' cnnDBIBS with it.
    ''' </summary>
    Public EincnnStrgDBIBS As String
    Public EinVERFAHREN As String
    Dim dsPGM As New DataSet
    Dim cnnDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Used only to wrap the delete in tsbLoeschen_Click.
    ''' </summary>
    Dim transPGM As Odbc.OdbcTransaction
    Dim daADPG As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Sorted view over ADPG, filtered to available programs; it is the grid's data source.
    ''' </summary>
    Dim dvADPG As DataView


    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' F1 is reported as handled with no action, so it goes no further. F7 closes through
        ' btnEnde, and F8 commits the cell being edited before saving the row.
        If keyData = Keys.F1 Then
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            If ugPGM.ActiveCell IsNot Nothing AndAlso ugPGM.ActiveCell.IsInEditMode Then
                ugPGM.PerformAction(UltraGridAction.CommitRow)
                ' Update raises BeforeRowUpdate and AfterRowUpdate, so F8 saves the row the same
                ' way btnSpeichern does.
                ugPGM.ActiveRow.Update()
            End If
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub InitPGM()

        Dim cmdADPG As New Odbc.OdbcCommand
        Dim qSQL As String

        Dim MyMaske As GLADM001 = Owner
        Dim ID As Integer = -1


        cmdADPG.Connection = cnnDBIBS
        Try
            cmdADPG.Connection = cnnDBIBS
            qSQL = "SELECT * FROM ADPG " & _
                        "ORDER BY PROGRAMM asc"
            cmdADPG.CommandText = qSQL
            cmdADPG.CommandType = CommandType.Text
            daADPG.SelectCommand = cmdADPG

            ' The command builder derives insert, update and delete commands from the SELECT.
            ' Passing True names the parameters after the columns.
            Dim adPGCB As New Odbc.OdbcCommandBuilder(daADPG)

            daADPG.InsertCommand = adPGCB.GetInsertCommand(True)

            daADPG.UpdateCommand = adPGCB.GetUpdateCommand(True)

            daADPG.DeleteCommand = adPGCB.GetDeleteCommand(True)
            ' The commands above are built before Fill and before XINVERFAHREN is added, so that
            ' column is never part of what daADPG writes back.
            daADPG.Fill(dsPGM, "ADPG")
            dvADPG = New DataView(dsPGM.Tables("ADPG"))
            dvADPG.Sort = "PROGRAMM asc"

            dsPGM.Tables("ADPG").Columns.Add("XINVERFAHREN", GetType(Boolean))
            ' Feststellung, ob der Programm in der Anwendung zur Verfügung steht
            For Each MyADPGrow As DataRow In dsPGM.Tables("ADPG").Rows
                MyADPGrow("BEZ") = RTrim(MyADPGrow("BEZ").ToString)
                Try
                    ' Builds a name from the assembly name plus the trimmed, upper-cased PROGRAMM.
                    ' For example, "gladm002 " becomes "<AssemblyName>.GLADM002". Type.GetType
                    ' resolves it only when a type with exactly that full name exists.
                    Dim sPGM As String = My.Application.Info.AssemblyName & "." & RTrim(MyADPGrow("PROGRAMM").ToString.ToUpper)
                    Dim t As Type = Type.GetType(sPGM)

                    If t IsNot Nothing OrElse myPGMinAssembly(RTrim(MyADPGrow("PROGRAMM").ToString.ToUpper)) Then
                        MyADPGrow("XINVERFAHREN") = True
                    Else
                        MyADPGrow("XINVERFAHREN") = False
                    End If
                Catch ex As Exception
                    ' Any failure while resolving marks the program as not available instead of
                    ' aborting the load.
                    MyADPGrow("XINVERFAHREN") = False
                End Try
            Next
            ' Accepts the trimmed BEZ values and the new flags as unchanged. Without this, the
            ' next daADPG.Update would write every row back.
            dsPGM.Tables("ADPG").AcceptChanges()
            ' Unavailable programs stay in the table but are hidden from the grid.
            dvADPG.RowFilter = "XINVERFAHREN=True"
            ugPGM.DataSource = dvADPG
            Dim oOverride As UltraGridOverride = ugPGM.DisplayLayout.Bands(0).Override
            oOverride = Nothing
            Dim u As UltraGridColumn
            For Each u In ugPGM.DisplayLayout.Bands(0).Columns
                Select Case u.Key.ToLower
                    Case "programm"
                        u.Header.Caption = "Programm"
                        u.Width = 100
                        u.MaxLength = 20
                        u.CharacterCasing = CharacterCasing.Upper
                        u.TabStop = False
                        u.CellActivation = Activation.NoEdit
                    Case "bez"
                        u.Header.Caption = "Bezeichnung"
                        u.Width = 200
                        u.MaxLength = 40
                    Case Else
                        u.Hidden = True
                End Select
            Next
            ' When BeforeRowUpdate cancels, the typed values and the active row are kept so the
            ' user can correct them.
            ugPGM.RowUpdateCancelAction = Infragistics.Win.UltraWinGrid.RowUpdateCancelAction.RetainDataAndActivation
            ugPGM.DisplayLayout.Bands(0).Columns("PROGRAMM").Header.VisiblePosition = 0
            ugPGM.DisplayLayout.Bands(0).Columns("BEZ").Header.VisiblePosition = 1
        Catch ex As Exception
            MessageBox.Show("Fehler beim Laden der Programme !" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub GLADM002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Opens the connection first because InitPGM needs it and the connection stays open for
        ' the life of the form.
        Text = Text & " [1.0]"
        Cursor = Cursors.WaitCursor
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")
        cnnDBIBS.ConnectionString = EincnnStrgDBIBS
        cnnDBIBS.Open()

        InitPGM()

        Cursor = Cursors.Default
        KeineEvents = False
    End Sub

    Private Sub GLADM002_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


    End Sub

#Region "Menu"
    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        SendKeys.Send("{F1}")
    End Sub
    Private Sub tsmiLoeschen_Click(sender As Object, e As EventArgs)
        tsbLoeschen.PerformClick()
    End Sub
    Private Sub tsmiDateiNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        btnNeu.PerformClick()
    End Sub
    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub
    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub
    Private Sub tsmiDateiBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

#End Region

#Region "Toolstrip"
    Private Sub tsbNeu_Click(sender As Object, e As EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub
    Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click

        ' Nothing is sent to the database for the template add row.
        If ugPGM.ActiveRow Is Nothing Then Exit Sub
        Dim ActiveRowIndex As Integer = ugPGM.ActiveRow.Index

        If ugPGM.ActiveRow.IsAddRow Then
        Else ' ansonsten Datensatz löschen
            If MessageBox.Show("Soll das angezeigte Programm wirklich gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    transPGM = cnnDBIBS.BeginTransaction
                    daADPG.DeleteCommand.Transaction = transPGM
                    ' False suppresses the grid's own prompt, since the question above already
                    ' asked.
                    ugPGM.ActiveRow.Delete(False)
                    ' Edited rows are saved in AfterRowUpdate, so the delete is normally the only
                    ' pending change. That is why only DeleteCommand is enlisted in the
                    ' transaction.
                    daADPG.Update(dsPGM, "ADPG")
                    transPGM.Commit()
                Catch ex As Exception
                    MessageBox.Show("Fehler beim Löschen !", Me.Text, MessageBoxButtons.OK)
                    transPGM.Rollback()
                    ' Rejecting the pending deletions brings the rows back into the grid after the
                    ' rollback.
                    For Each drDel As DataRow In dsPGM.Tables("ADPG").Select("", "", DataViewRowState.Deleted)
                        drDel.RejectChanges()
                    Next
                End Try
                ' Re-activates a neighbouring row. With 5 rows and index 4 deleted, Count is 4,
                ' which equals the index, so row 3 is activated. Deleting index 2 activates the
                ' row that moved up into index 2. Deleting index 0 activates the new first row if
                ' any rows remain.
                If ActiveRowIndex > 0 And dvADPG.Count = ActiveRowIndex Then
                    ugPGM.Rows(ActiveRowIndex - 1).Activated = True
                ElseIf ActiveRowIndex > 0 Then
                    ugPGM.Rows(ActiveRowIndex).Activated = True
                ElseIf ActiveRowIndex = 0 And dvADPG.Count > 0 Then
                    ugPGM.Rows(ActiveRowIndex).Activated = True
                Else

                End If
            End If
        End If
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

    End Sub
    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        ' Stops the focused control's validation from holding up the close.
        ActiveControl.CausesValidation = False
        btnEnde.PerformClick()
    End Sub
    Private Sub tsbEnde_MouseEnter(sender As Object, e As EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub
    Private Sub tsbSpeichern_Click(sender As Object, e As EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub
    Private Sub tsbSpeichern_MouseEnter(sender As Object, e As EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub


#End Region

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Close()
    End Sub

#Region "Buttons"
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        ' Commits pending edits of the active row, which runs validation and then the save in the
        ' grid events.
        If ugPGM.ActiveRow IsNot Nothing Then ugPGM.ActiveRow.Update()
    End Sub
    Private Sub btnNeu_Click(sender As Object, e As EventArgs) Handles btnNeu.Click
        ' Focuses the add row that InitializeLayout fixes at the bottom of the grid.
        ugPGM.Rows.TemplateAddRow.Activated = True
    End Sub

#End Region

#Region "Grid ugPGM"

    Private Sub ugPGM_AfterCellActivate(sender As Object, e As EventArgs) Handles ugPGM.AfterCellActivate

        ' PROGRAMM is read-only in existing rows, so focus is moved to BEZ; every activated cell
        ' then enters edit mode directly.
        If ugPGM.ActiveRow IsNot Nothing AndAlso Not ugPGM.ActiveRow.IsAddRow Then
            If ugPGM.ActiveCell.Column.Key = "PROGRAMM" Then
                ugPGM.ActiveCell = ugPGM.ActiveRow.Cells("BEZ")
            End If
        End If
        ugPGM.PerformAction(UltraGridAction.EnterEditMode)
    End Sub

    Private Sub ugPGM_AfterRowActivate(sender As Object, e As EventArgs) Handles ugPGM.AfterRowActivate

        If ugPGM.ActiveRow Is Nothing Then Exit Sub
        If ugPGM.ActiveRow.IsAddRow Then
            ' CellActivation and TabStop are column-wide settings. They are reset on every row
            ' activation so that PROGRAMM is editable only in the add row.
            ugPGM.ActiveRow.Cells("PROGRAMM").Column.CellActivation = Activation.AllowEdit
            ugPGM.ActiveRow.Cells("PROGRAMM").Column.TabStop = True
        Else
            ugPGM.ActiveRow.Cells("PROGRAMM").Column.CellActivation = Activation.NoEdit
            ugPGM.ActiveRow.Cells("PROGRAMM").Column.TabStop = False
        End If
    End Sub

    Private Sub ugPGM_AfterRowInsert(sender As Object, e As RowEventArgs) Handles ugPGM.AfterRowInsert
        ' A new row starts at PROGRAMM so the key is entered first.
        ugPGM.ActiveRow.Cells("PROGRAMM").Activate()
    End Sub

    Private Sub ugPGM_AfterRowUpdate(sender As Object, e As RowEventArgs) Handles ugPGM.AfterRowUpdate
        Try
            ' Writes without a transaction. If the write fails, the row stays modified in dsPGM
            ' and is sent again with the next Update.
            daADPG.Update(dsPGM, "ADPG")
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern !" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ugPGM_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugPGM.BeforeRowUpdate
        Dim aktZeile As UltraGridRow = ugPGM.ActiveRow
        ' Checks run in order PROGRAMM, BEZ, duplicate key, and the first failure cancels the
        ' update. Each failure shows a message and re-focuses the offending cell.
        If aktZeile.Cells("PROGRAMM").Value.ToString.Trim = "" OrElse aktZeile.Cells("PROGRAMM").Value Is Nothing Then
            MessageBox.Show("Programm muss eingegeben werden !", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            aktZeile.Cells("PROGRAMM").Activate()
            If Not aktZeile.IsAddRow Then aktZeile.Activated = True
            e.Cancel = True
        ElseIf aktZeile.Cells("BEZ").Value.ToString.Trim = "" OrElse aktZeile.Cells("BEZ").Value Is Nothing Then
            MessageBox.Show("Die Bezeichnung muss eingegeben werden !", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            aktZeile.Cells("BEZ").Activate()
            If Not aktZeile.IsAddRow Then aktZeile.Activated = True
            e.Cancel = True

        ElseIf e.Row.IsAddRow Then
            ' Uses the table's DefaultView, not dvADPG, so the grid's filter is untouched and
            ' hidden programs are checked too. Quotes are doubled, so O'X is searched as 'O''X'.
            dsPGM.Tables("ADPG").DefaultView.RowFilter = "PROGRAMM='" & e.Row.Cells("PROGRAMM").Value.ToString.Replace("'", "''") & "'"
            If dsPGM.Tables("ADPG").DefaultView.Count > 0 Then
                MessageBox.Show("Das Programm Ist bereits vorhanden !", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                aktZeile.Cells("PROGRAMM").Activate()
                e.Cancel = True
            Else

            End If
        Else
            ' Sonstige Tests
        End If
    End Sub
    Private Sub ugPGM_CellDataError(sender As Object, e As CellDataErrorEventArgs) Handles ugPGM.CellDataError

        ' Replaces the grid's own error handling with a single message.
        e.RaiseErrorEvent = False
        MessageBox.Show("Falscher Wert !", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
    Private Sub ugPGM_InitializeTemplateAddRow(sender As Object, e As InitializeTemplateAddRowEventArgs) Handles ugPGM.InitializeTemplateAddRow

        e.TemplateAddRow.Cells("U_VERSION").Value = "!" ' Damit steht für jedes Mandat eine SATZVERSION zur Verfügung
        ' Without this flag the new row would fail the XINVERFAHREN=True filter of dvADPG and drop
        ' out of the grid once committed.
        e.TemplateAddRow.Cells("XINVERFAHREN").Value = True ' Damit in der masterView zu sehen sind

    End Sub
    Private Sub ugPGM_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugPGM.InitializeLayout

        ' Runs when InitPGM assigns the DataSource, so InitPGM's column loop runs after this one.
        ' Length limits, upper casing and edit locks come only from InitPGM.
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        ' Berechtigungen
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnBottom
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.SelectTypeCol = SelectType.None

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver

        For Each u As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case u.Key.ToString.ToUpper
                Case "PROGRAMM"
                    u.Header.Caption = "Programm"
                    u.Width = 100
                    u.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    u.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "BEZ"
                    u.Header.Caption = "Bezeichnung"
                    u.Width = 200
                    u.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    u.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    u.Hidden = True
            End Select
        Next
        e.Layout.Bands(0).Columns("PROGRAMM").Header.VisiblePosition = 0
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = 1
    End Sub

#End Region
End Class
