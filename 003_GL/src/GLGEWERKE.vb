' Maintains the FIGEW trade entries (number NR and text BEZ) of the current firm for one cost
' center, or for none, in an Infragistics grid. Load opens the ODBC connection, and InitPGM
' prepares the shared adapter and the tables. The form then moves through the levels held in
' iBSEbene, and Ebene applies each change: at 0 a cost center is typed or picked on the KST tab,
' Auswahl loads its rows through AnzeigenFIGEW and goes to 1, and any cell edit goes to 2. At
' level 2 Speichern calls SpeichernFIGEW, which writes inserts and updates through daFIGEW, while
' the trash button deletes a row in the database at once through LoescheGewerke. Grid rows keep a
' reference to their dtFIGEW row in the hidden DATAROW column, which is how edits find their way
' back.
Imports CYLARIA.ENTW.iBS
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports OdbcClient = System.Data.Odbc
Partial Public Class GLGEWERKE
    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every ODBC command built in this form runs on this
    ''' one connection.
    ''' </summary>
    Private cnnDBIBS As New OdbcClient.OdbcConnection
    Private dsPGM As New DataSet
    ''' <summary>
    ''' Shared adapter: InitPGM gives it the delete, insert and update commands for FIGEW, while
    ''' AnzeigenFIGEW and the KST tab handler each replace its SelectCommand before filling.
    ''' </summary>
    Private daFIGEW As New OdbcClient.OdbcDataAdapter
    ''' <summary>
    ''' Holds the FIGEW rows for the chosen firm and cost center as loaded; daFIGEW writes its
    ''' changes back from this table.
    ''' </summary>
    Private dtFIGEW As New DataTable
    ''' <summary>
    ''' Grid-facing table with NR, BEZ and DATAROW. DATAROW points to the matching dtFIGEW row, or
    ''' is DBNull for a row typed into the grid and not yet saved.
    ''' </summary>
    Private dtGewerke As New DataTable
    ''' <summary>
    ''' Cost center list for the KST tab, refilled each time that tab is selected.
    ''' </summary>
    Private dtKostenstellen As New DataTable

    ''' <summary>
    ''' Stays True until Load has run InitPGM, and FormClosing does nothing while it is True. A load
    ''' that fails earlier therefore neither calls myPGMEnde nor closes the connection.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' F1 opens help for this form's name. F7 and Escape act like the Ende/zurück button, which
    ''' goes one level back or closes at level 0. F8 acts like the Auswahl/Speichern button.
    ''' Returning True stops further handling of these keys.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then

            'Hilfe aufrufen
            Dim myHilfe As New telleRioGlobal
            myHilfe.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, MyBase.Name)

            'Die Taste wurde verarbeitet
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()

            'Die Taste wurde verarbeitet
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Speichern takes focus before the click, so the control being edited loses focus
            ' first.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()

            'Die Taste wurde verarbeitet
            Return True

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then

            ' Enter is turned into Tab only when LParam equals this one fixed value; every other
            ' Enter gets the default handling.
            If Not CInt(msg.LParam) <> 18612225 Then
                SendKeys.Send("{TAB}")
                Return True

            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
        
    End Function

    ''' <summary>
    ''' Reloads both tables for the current firm and the cost center in uneKST. It is called on
    ''' Auswahl, after a successful save, and when leaving level 2 through zurück, which is how
    ''' unsaved grid edits are thrown away.
    ''' </summary>
    Private Sub AnzeigenFIGEW()
        Dim lodbcCMD As OdbcClient.OdbcCommand = Nothing
        Dim drNEU As DataRow = Nothing
        Dim drGEW As DataRow = Nothing

        Try
            ' Rows.Clear removes rows outright rather than marking them Deleted, so no earlier
            ' deletes or edits stay pending for the next Update.
            dtFIGEW.Rows.Clear()
            dtGewerke.Rows.Clear()

            lodbcCMD = New OdbcClient.OdbcCommand
            lodbcCMD.Connection = cnnDBIBS
            lodbcCMD.CommandText = "SELECT * FROM FIGEW " & _
                                   "WHERE FIRMA = ?   " & _
                                   "AND KST = ?"

            lodbcCMD.CommandType = CommandType.Text

            lodbcCMD.Parameters.Add("FIRMA", OdbcClient.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            lodbcCMD.Parameters.Add("KST", OdbcClient.OdbcType.Numeric).Value = iBSLng(uneKST.Value)

            daFIGEW.SelectCommand = lodbcCMD

            daFIGEW.Fill(dtFIGEW)

            ' Each grid row keeps a reference to its source FIGEW row; SpeichernFIGEW writes BEZ
            ' straight into that referenced row.
            For Each drNEU In dtFIGEW.Rows
                drGEW = dtGewerke.NewRow
                drGEW.Item("NR") = iBSLng(drNEU.Item("NR"))

                drGEW.Item("BEZ") = iBSStr(drNEU.Item("BEZ")).TrimEnd

                drGEW.Item("DATAROW") = drNEU
                dtGewerke.Rows.Add(drGEW)
            Next
            ' AcceptChanges leaves the new grid rows Unchanged. A later grid delete then marks
            ' them Deleted instead of removing them, and SpeichernFIGEW skips rows in that state.
            dtGewerke.AcceptChanges()

        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Sets the enabled state and captions for the level in iBSEbene; every change of iBSEbene in
    ''' this form is followed by a call here. Level 0 picks the cost center, level 1 shows its
    ''' trades with nothing to save, and level 2 means the grid holds edits.
    ''' </summary>
    Private Sub Ebene()
        '==============================================================================
        '==============================================================================

        Select Case Me.iBSEbene
            '
            '== Ebene 0 ===================================================================================
            '
            Case 0
                utcPGM.Tabs("KST").Enabled = True

                ' Going back to level 0 empties both tables, so no trades of the previous cost
                ' center stay visible or pending.
                dtFIGEW.Rows.Clear()
                dtGewerke.Rows.Clear()

                uchkKST_Null.Enabled = True

                If uchkKST_Null.Checked Then
                    uneKST.ReadOnly = True
                Else
                    uneKST.ReadOnly = False
                End If

                ugGewerke.Enabled = False
                btnArbeitsliste.Enabled = False

                btnEnde.Text = "Ende"
                btnSpeichern.Text = "Auswahl"
                btnSpeichern.Enabled = True
                '
                '== Ebene 1 ===================================================================================
                '
            Case 1
                utcPGM.Tabs("KST").Enabled = False

                uchkKST_Null.Enabled = False
                uneKST.ReadOnly = True

                ugGewerke.Enabled = True
                btnArbeitsliste.Enabled = True

                btnEnde.Text = "zurück"
                btnSpeichern.Text = "Speichern"
                ' Save stays off at level 1 until a cell change in ugGewerke moves the form to
                ' level 2.
                btnSpeichern.Enabled = False
                '
                '== Ebene 2 ===================================================================================
                '
            Case 2
                ' Level 2 changes only the export button, the Ende caption and the save state; the
                ' tab, the cost center field and the grid keep their level-1 settings.
                btnArbeitsliste.Enabled = False

                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
                '
                '== Ebene nn ==================================================================================
                '
        End Select
        '
        '== Ende ======================================================================================
        '
    End Sub
    
    ''' <summary>
    ''' Runs once from Load after the connection is open. It builds the write commands of daFIGEW,
    ''' gives dtFIGEW its columns, and defines the columns of both grid tables before binding them.
    ''' </summary>
    Private Sub InitPGM()
        Dim lodbcCMD As OdbcClient.OdbcCommand = Nothing
        Dim lodbcCMDBLD As OdbcClient.OdbcCommandBuilder

        Try
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent

            uneKST.Value = Nothing

            lodbcCMD = New OdbcClient.OdbcCommand
            lodbcCMD.Connection = cnnDBIBS
            lodbcCMD.CommandText = "SELECT * FROM FIGEW " & _
                                   "WHERE FIRMA = -1"
            lodbcCMD.CommandType = CommandType.Text
            daFIGEW.SelectCommand = lodbcCMD
            ' The builder derives the write commands from the SELECT on FIGEW; passing True names
            ' their parameters after the columns.
            lodbcCMDBLD = New OdbcClient.OdbcCommandBuilder(daFIGEW)
            daFIGEW.DeleteCommand = lodbcCMDBLD.GetDeleteCommand(True)
            daFIGEW.InsertCommand = lodbcCMDBLD.GetInsertCommand(True)
            daFIGEW.UpdateCommand = lodbcCMDBLD.GetUpdateCommand(True)

            ' This Fill gives dtFIGEW the FIGEW columns before any cost center is chosen; later
            ' fills in AnzeigenFIGEW add rows to this same schema.
            daFIGEW.Fill(dtFIGEW)

            dtGewerke.Columns.Add("NR", GetType(Int64))
            dtGewerke.Columns.Add("BEZ", GetType(String))
            ' DATAROW holds a DataRow object; ugGewerke_InitializeLayout hides this column.
            dtGewerke.Columns.Add("DATAROW", GetType(DataRow))
            ugGewerke.DataSource = dtGewerke

            dtKostenstellen.Columns.Add("KST", GetType(Int64))
            dtKostenstellen.Columns.Add("BBKSTK_TEXT3", GetType(String))
            ugKST.DataSource = dtKostenstellen

        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the FIGEW row behind a grid row and writes that delete at once, apart from the
    ''' Speichern button. Returns False without touching the database when the grid row has no
    ''' stored FIGEW row yet (DBNull), or when the update fails.
    ''' </summary>
    Private Function LoescheGewerke(ByRef ue_UDR As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean

        Try
            If ue_UDR.Cells("DATAROW").Value Is System.DBNull.Value Then
                Return False
            End If


            Dim DR As System.Data.DataRow = CType(ue_UDR.Cells("DATAROW").Value, DataRow)

            DR.Delete()
            ' Only rows in Deleted state are passed to Update, so pending edits in other rows are
            ' not written here. For example, a changed BEZ in another row waits for
            ' SpeichernFIGEW.
            daFIGEW.Update(dtFIGEW.Select("", "", Data.DataViewRowState.Deleted))


            Return True

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Copies the grid into dtFIGEW and writes all changes in one Update. Grid rows without DATAROW
    ''' become new FIGEW rows for the current firm and cost center; the others update BEZ of their
    ''' linked row. Returns True on success, and the caller then reloads and returns to level 1.
    ''' </summary>
    Private Function SpeichernFIGEW() As Boolean
        Dim drNEU As DataRow = Nothing
        Dim drDAT As DataRow = Nothing

        Try
            For Zi As Integer = 0 To dtGewerke.Rows.Count - 1
                drDAT = dtGewerke.Rows(Zi)

                ' Rows removed in the grid are already handled by LoescheGewerke.
                If drDAT.RowState = DataRowState.Deleted Then
                    Continue For
                End If

                ' Rows whose NR converts to 0 are not saved.
                If iBSLng(drDAT.Item("NR")) = 0 Then
                    Continue For
                End If

                If drDAT.Item("DATAROW") Is System.DBNull.Value Then
                    drNEU = dtFIGEW.NewRow
                    drNEU.Item("FIRMA") = iBSVariable.GLDLLVar.Firma
                    drNEU.Item("KST") = iBSLng(uneKST.Value)
                    drNEU.Item("NR") = iBSInt(drDAT.Item("NR"))
                    dtFIGEW.Rows.Add(drNEU)

                Else
                    ' Only BEZ is copied into existing rows; the NR of a loaded row cannot change,
                    ' because ugGewerke_InitializeRow locks that cell.
                    drNEU = CType(drDAT.Item("DATAROW"), DataRow)
                End If

                drNEU.Item("BEZ") = iBSStr(drDAT.Item("BEZ"))
            Next
            ' One Update sends inserts and modifications together; if the database rejects any
            ' row, Update throws and the handler below runs.
            daFIGEW.Update(dtFIGEW)
            Return True

        Catch ex As Exception
            ' Rows added for this attempt are removed so the next save builds them again from the grid.
            For Each drAdded As DataRow In dtFIGEW.Select("", "", Data.DataViewRowState.Added)
                dtFIGEW.Rows.Remove(drAdded)
            Next
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The connection is opened before InitPGM, because InitPGM fills dtFIGEW from it.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If iBSVariable.GLDLLVar.MitMenueProgramm Then
            SetDesktopLocation(MyBase.StartPosX, MyBase.StartPosY)
        End If

        ' For example, firm 7 with the title Gewerke gives "Firma 007 : Gewerke".
        Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnDBIBS.Open()

        InitPGM()

        KeineEvents = False

        MyBase.iBSEbene = 0
        Ebene()
    End Sub

    ''' <summary>
    ''' When the form is not modal, the myPGMEnde delegate receives this form's name before the
    ''' connection closes.
    ''' </summary>
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If KeineEvents Then Exit Sub

            If Not MyBase.Modal AndAlso Not myPGMEnde Is Nothing Then
                myPGMEnde.Invoke(MyBase.Name)
            End If
            cnnDBIBS.Close()

        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try
    End Sub

    ''' <summary>
    ''' Steps back one level. Level 0 closes the form, and level 1 returns to the cost center
    ''' choice. Level 2 reloads from the database, discarding grid edits, before returning to level
    ''' 1.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnde.Click
        '==============================================================================
        '==============================================================================

        '
        '== Ebene 0 ===================================================================================
        '
        If iBSEbene = 0 Then
            Me.Close()
            Exit Sub
            '
            '== Ebene 1 ===================================================================================
            '
        ElseIf iBSEbene = 1 Then
            MyBase.iBSEbene = 0
            Ebene()
            Exit Sub
            '
            '== Ebene 2 ===================================================================================
            '
        ElseIf iBSEbene = 2 Then
            AnzeigenFIGEW()
            MyBase.iBSEbene = 1
            Ebene()
            Exit Sub
        End If
        '
        '== Ende ======================================================================================
        '
    End Sub

    ''' <summary>
    ''' Acts as Auswahl at level 0 and as Speichern at level 2. At level 1 Ebene disables the
    ''' button, and nothing here handles that level.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click

        Dim Returnvalue As Boolean = False

        Try
            '
            '== Ebene 0 ====================================================================================
            '
            If iBSEbene = 0 Then

                ' When the click comes from the KST tab, or from a double click there, the active
                ' list row is copied into the cost center field, and the form switches to the
                ' VERWALTUNG tab. A KST of 0 by iBSLng sets the no-cost-center checkbox instead.
                If utcPGM.ActiveTab.Key.ToUpper = "KST" Then
                    If Not ugKST.ActiveRow Is Nothing Then
                        If iBSLng(ugKST.ActiveRow.Cells("KST").Value) = 0 Then
                            uchkKST_Null.Checked = True
                            uneKST.Value = Nothing
                        Else
                            uchkKST_Null.Checked = False
                            ' Setting uneKST clears uteKST_TEXT3 through uneKST_ValueChanged,
                            ' which is why the text is filled in only further down.
                            uneKST.Value = iBSLng(ugKST.ActiveRow.Cells("KST").Value)
                        End If
                    End If
                    utcPGM.Tabs("VERWALTUNG").Active = True
                    utcPGM.ActiveTab.Selected = True
                End If

                ' A cost center is required unless the checkbox is set; for example, a value of 0
                ' or a negative number is rejected.
                If Not uchkKST_Null.Checked AndAlso iBSLng(uneKST.Value) <= 0 Then
                    MessageBox.Show("Bitte gegen Sie eine Kostenstelle ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uneKST.Focus()
                    Exit Sub
                End If

                If Not uchkKST_Null.Checked Then

                    ' A cost center missing from BBKSTK may still be used after a Yes; when it is
                    ' found, its TEXT3 is shown.
                    Dim drKST As DataRow = DBZugriff.GetBBKSTK_1ROW(iBSVariable.GLDLLVar.Firma, iBSLng(uneKST.Value))

                    If drKST Is Nothing Then
                        If MessageBox.Show("Die Kostenstelle ist nicht vorhanden. Gewerke trotzdem erfassen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            uneKST.Focus()
                            Exit Sub
                        End If
                    Else
                        uteKST_TEXT3.Text = iBSStr(drKST.Item("TEXT3")).TrimEnd
                    End If

                End If

                AnzeigenFIGEW()

                MyBase.iBSEbene = 1
                Ebene()
                '
                '== Ebene 2 ====================================================================================
                '
            ElseIf iBSEbene = 2 Then
                ' Only a successful save reloads from the database and returns to level 1; after a
                ' failure the form stays at level 2 with the grid edits intact.
                Returnvalue = SpeichernFIGEW()
                If Returnvalue Then
                    AnzeigenFIGEW()
                End If
                If Returnvalue Then
                    MyBase.iBSEbene = 1
                    Ebene()
                End If
            End If
            '
            '== Ende =============================================================================
            '

        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Any cell change counts as an unsaved edit and enables Speichern.
    ''' </summary>
    Private Sub ugGewerke_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugGewerke.CellChange

        MyBase.iBSEbene = 2
        Ebene()

    End Sub

    ''' <summary>
    ''' An add row shows its XLOE cell as an edit cell instead of the trash button; BeforeRowUpdate
    ''' switches it back once the row is committed.
    ''' </summary>
    Private Sub ugGewerke_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugGewerke.AfterRowActivate

        Try

            If Me.ugGewerke.ActiveRow.IsAddRow Then
                Me.ugGewerke.ActiveRow.Cells("XLOE").Style = ColumnStyle.Edit
            End If

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    Private Sub ugGewerke_BeforeRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles ugGewerke.BeforeRowInsert

        Try

            ugGewerke.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = ColumnStyle.Edit

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    Private Sub ugGewerke_BeforeRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles ugGewerke.BeforeRowUpdate

        Try

            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = ColumnStyle.Button
            End If

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Deletes an existing trade after confirmation, with No as the default. CancelUpdate first
    ''' drops pending edits on the active row, and LoescheGewerke writes the delete to FIGEW.
    ''' Delete(False) then removes the grid row without the grid's own prompt.
    ''' </summary>
    Private Sub ugGewerke_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugGewerke.ClickCellButton

        Try

            If Not e.Cell.Row.IsAddRow Then

                If e.Cell.Column.Key.ToUpper = "XLOE" Then
                    ugGewerke.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll das Gewerk wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        LoescheGewerke(e.Cell.Row)
                        e.Cell.Row.Delete(False)
                    End If
                End If
            End If

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' XLOE (the trash button) and XREST are unbound columns added to the band. Every column starts
    ''' read-only and outside the tab order; then only NR and BEZ are opened for editing, and all
    ''' other columns, DATAROW included, are hidden.
    ''' </summary>
    Private Sub ugGewerke_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugGewerke.InitializeLayout
        Dim NextPosi As Integer

        e.Layout.Bands(0).Columns.Add("XLOE")
        e.Layout.Bands(0).Columns.Add("XREST")

        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = CType(8, AllowAddNew)
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        ' Sorted by NR ascending; False means not descending.
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns.Item("NR"), False)

        For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            Col.TabStop = False

            Select Case Col.Key.ToUpper
                Case "XLOE"
                    Col.Header.Caption = ""
                    Col.Width = 25
                    Col.TabStop = False
                    Col.Style = ColumnStyle.Button
                    Col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                    Col.CellButtonAppearance.Image = My.Resources.trash_16
                    Col.CellButtonAppearance.ImageHAlign = HAlign.Center
                    Col.Header.Appearance.TextHAlign = HAlign.Center
                    Col.Header.ToolTipText = "Gewerk löschen"
                Case "NR"
                    Col.Header.Caption = "Gewerk"
                    Col.Width = 100
                    ' The mask nnn with MaxLength 3 limits trade numbers to three digits, 0 to
                    ' 999.
                    Col.MaxLength = 3
                    Col.MaskInput = "nnn"

                    Col.TabStop = True
                    Col.CellClickAction = CellClickAction.EditAndSelectText
                    Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Col.CellAppearance.TextHAlign = HAlign.Left
                    Col.Header.Appearance.TextHAlign = HAlign.Left
                Case "BEZ"
                    Col.Header.Caption = "Bezeichnung"
                    Col.Width = 300
                    Col.MaxLength = 35

                    Col.TabStop = True
                    Col.CellClickAction = CellClickAction.EditAndSelectText
                    Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Col.CellAppearance.TextHAlign = HAlign.Left
                    Col.Header.Appearance.TextHAlign = HAlign.Left
                ' XREST is a 1-pixel last column; with ExtendLastColumn it takes the leftover
                ' width, so BEZ keeps its 300.
                Case "XREST"
                    Col.Header.Caption = ""
                    Col.Width = 1
                Case Else
                    Col.Hidden = True
            End Select
        Next

        ' The visible order is XLOE, NR, BEZ, XREST, at positions 0 to 3.
        e.Layout.Bands(0).Columns.Item("XLOE").Header.VisiblePosition = NextPosi 'positionsnummer festlegen
        NextPosi += 1
        e.Layout.Bands(0).Columns.Item("NR").Header.VisiblePosition = NextPosi 'positionsnummer festlegen
        NextPosi += 1
        e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = NextPosi 'positionsnummer festlegen
        NextPosi += 1
        e.Layout.Bands(0).Columns.Item("XREST").Header.VisiblePosition = NextPosi 'positionsnummer festlegen
        NextPosi += 1
    End Sub

    ''' <summary>
    ''' NR is editable only in the add row, so existing rows keep the number they were loaded with;
    ''' this matches SpeichernFIGEW writing only BEZ into them.
    ''' </summary>
    Private Sub ugGewerke_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugGewerke.InitializeRow

        Try

            If e.Row.IsAddRow Then
                e.Row.Cells("NR").TabStop = DefaultableBoolean.True
                e.Row.Cells("NR").Activation = Activation.AllowEdit
            Else
                e.Row.Cells("NR").TabStop = DefaultableBoolean.False
                e.Row.Cells("NR").Activation = Activation.NoEdit
            End If

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Exports the grid to a workbook through xlsAusgabe, saves it as .XLS in the temp folder, and
    ''' opens it with the program Windows associates with that extension.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnArbeitsliste.Click
        Dim MyBook As New Infragistics.Documents.Excel.Workbook
        Dim MySheet As Infragistics.Documents.Excel.Worksheet = Nothing
        Dim ExcelPath As String

        Try

            Cursor = Cursors.WaitCursor
            '
            'Die zu exportierense Werte
            xlsAusgabe.Export(ugGewerke, MyBook)

            MyBook.Worksheets.Item(0).Name = "Gewerke"

            ' GetTempFileName creates an empty .tmp file. That file is deleted and its name reused
            ' with .XLS, so tmpAB12.tmp becomes tmpAB12.XLS in the same folder.
            ExcelPath = My.Computer.FileSystem.GetTempFileName()
            System.IO.File.Delete(ExcelPath)
            ExcelPath = IO.Path.GetDirectoryName(ExcelPath) & "\" & IO.Path.GetFileNameWithoutExtension(ExcelPath) & ".XLS"
            MyBook.Save(ExcelPath)
            Process.Start(ExcelPath)

        Catch ex As Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        Finally
            '
            '== Temporäre Variablen aufräumen =============================================================
            '
            MySheet = Nothing
            MyBook = Nothing
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Checking clears and locks the cost center field; unchecking unlocks it but leaves it empty
    ''' for input.
    ''' </summary>
    Private Sub uchkKST_Null_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uchkKST_Null.CheckedChanged

        Try

            If uchkKST_Null.Checked Then
                uneKST.Value = Nothing
                uneKST.ReadOnly = True
            Else
                uneKST.ReadOnly = False
            End If

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Any change of the cost center clears the shown name until Auswahl looks it up again.
    ''' </summary>
    Private Sub uneKST_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uneKST.ValueChanged
        uteKST_TEXT3.Text = ""
    End Sub

    ''' <summary>
    ''' Refills the cost center list each time the KST tab is selected; other tabs, such as
    ''' VERWALTUNG, trigger nothing.
    ''' </summary>
    Private Sub utcPGM_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles utcPGM.SelectedTabChanged
        Dim lodbcCMD As OdbcClient.OdbcCommand = Nothing

        Try

            Select Case utcPGM.ActiveTab.Key.ToUpper
                '
                '== Konstanten KST ============================================================================
                '
                Case "KST"

                    dtKostenstellen.Rows.Clear()

                    lodbcCMD = New OdbcClient.OdbcCommand
                    lodbcCMD.Connection = cnnDBIBS
                    ' DISTINCT lists each cost center that already has FIGEW rows for the firm
                    ' once. The LEFT JOIN keeps cost centers with no BBKSTK entry, which then have
                    ' no text.
                    lodbcCMD.CommandText = "SELECT DISTINCT FIGEW.KST, " & _
                                                           "RTRIM(BBKSTK.TEXT3) AS BBKSTK_TEXT3 " & _
                                           "FROM FIGEW LEFT OUTER JOIN BBKSTK ON BBKSTK.FIRMA = FIGEW.FIRMA AND BBKSTK.KST = FIGEW.KST " & _
                                           "WHERE FIGEW.FIRMA = ?"

                    lodbcCMD.CommandType = CommandType.Text

                    lodbcCMD.Parameters.Add("FIRMA", OdbcClient.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

                    ' This replaces the SelectCommand of daFIGEW, and the Finally disposes it.
                    ' AnzeigenFIGEW always sets its own command before its next Fill, and the
                    ' write command properties set in InitPGM are not reassigned here.
                    daFIGEW.SelectCommand = lodbcCMD
                    daFIGEW.Fill(dtKostenstellen)

            End Select
        Catch ex As System.Exception

            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        Finally
            If Not lodbcCMD Is Nothing Then
                lodbcCMD.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A double click selects the cost center just like the Auswahl button.
    ''' </summary>
    Private Sub ugKST_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugKST.DoubleClickRow
        btnSpeichern.PerformClick()
    End Sub

    ''' <summary>
    ''' Read-only list sorted by KST ascending; clicking selects the whole row.
    ''' </summary>
    Private Sub ugKST_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugKST.InitializeLayout
        Dim NextPosi As Integer

        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns.Item("KST"), False)

        For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case Col.Key.ToUpper
                Case "KST"
                    Col.Header.Caption = "Kostenstelle"
                    Col.Width = 100
                    Col.CellAppearance.TextHAlign = HAlign.Left
                    Col.Header.Appearance.TextHAlign = HAlign.Left
                Case "BBKSTK_TEXT3"
                    Col.Header.Caption = "Bezeichnung"
                    Col.Width = 1
                    Col.CellAppearance.TextHAlign = HAlign.Left
                    Col.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    Col.Hidden = True
            End Select
        Next

        e.Layout.Bands(0).Columns.Item("KST").Header.VisiblePosition = NextPosi 'positionsnummer festlegen
        NextPosi += 1
        e.Layout.Bands(0).Columns.Item("BBKSTK_TEXT3").Header.VisiblePosition = NextPosi 'positionsnummer festlegen
        NextPosi += 1
    End Sub

    ''' <summary>
    ''' A KST of 0 by iBSLng is shown as "Kostenstellenunabhängig" with an empty cost center cell;
    ''' Update commits that change to dtKostenstellen.
    ''' </summary>
    Private Sub ugKST_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugKST.InitializeRow

        Try

            If iBSLng(e.Row.Cells("KST").Value) = 0 Then
                e.Row.Cells("KST").Value = DBNull.Value
                e.Row.Cells("BBKSTK_TEXT3").Value = "Kostenstellenunabhängig"
                e.Row.Update()
            End If

        Catch ex As System.Exception

            Dim myTrace As New StackTrace

            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")

        End Try

    End Sub

End Class
