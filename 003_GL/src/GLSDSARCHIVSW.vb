' Edits, for a fixed list of sixteen booking fields, which comment number and which keyword number
' are stored in table GLARCHIVSW, and shows the SDS.ALDLGR entries with key NOTIZ2 in a second,
' read-only grid. Load opens the ODBC connection and calls InitPGM. InitPGM builds the in-memory
' display table dtAnzeige, prepares the GLARCHIVSW adapter with generated insert, update and
' delete commands, and then calls LeseGLARCHIVSW. LeseGLARCHIVSW reloads the stored rows and links
' each one to its display row through the DATAROW column. btnOK_Click turns the edited numbers
' back into added, changed or deleted GLARCHIVSW rows, writes them through the adapter and
' reloads; the connection stays open from Load until FormClosing.
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS.iBSBase.BaseModule

Partial Public Class GLSDSARCHIVSW

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every command of the form runs on this one
    ''' connection.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Its insert, update and delete commands are generated once in InitPGM; LeseGLARCHIVSW later
    ''' only swaps the select command.
    ''' </summary>
    Private daGLARCHIVSW As New OdbcDataAdapter
    ''' <summary>
    ''' Local copy of GLARCHIVSW; its rows are what btnOK_Click adds, changes or deletes before
    ''' writing back.
    ''' </summary>
    Private dtGLARCHIVSW As New DataTable
    ''' <summary>
    ''' One row per booking field, bound to ugAnzeige; the DATAROW column holds a reference to the
    ''' matching dtGLARCHIVSW row, or DBNull when the field has no stored row.
    ''' </summary>
    Private dtAnzeige As New DataTable
    Private dtALDLGR As New DataTable
    ''' <summary>
    ''' Starts True and is set to False in Load only after InitPGM succeeded.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 is swallowed without action, F7 and F8 act like the Ende and OK buttons, and every other
    ''' key goes on to the base handling.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.F1
                Return True
            Case Keys.F7
                btnEnde.PerformClick()
                Return True
            Case Keys.F8
                ' Moving focus to the button first takes it away from the grid before the click
                ' runs, so a cell still in edit mode can end its edit and write the value to
                ' dtAnzeige.
                btnOK.Focus()
                btnOK.PerformClick()
                Return True
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this fixed value is turned into a Tab, moving on
            ' to the next control; any other Enter keeps its normal handling.
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Returns False after reporting any exception, which makes Load close the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdODBC As OdbcCommand = Nothing
        Dim daODBC As OdbcDataAdapter = Nothing

        Try
            ' NR_KOMMENTAR and NR_SCHLAGWORT hold the numbers the user edits; DATAROW is typed as
            ' DataRow so a row of dtGLARCHIVSW can be stored in it.
            dtAnzeige.Columns.Add("LFDNR", GetType(Integer))
            dtAnzeige.Columns.Add("BEZ", GetType(String))
            dtAnzeige.Columns.Add("NR_KOMMENTAR", GetType(Integer))
            dtAnzeige.Columns.Add("NR_SCHLAGWORT", GetType(Integer))
            dtAnzeige.Columns.Add("DATAROW", GetType(DataRow))
            dtAnzeige.Columns("DATAROW").DefaultValue = DBNull.Value

            ugAnzeige.DataSource = dtAnzeige
            ' Each of the sixteen rows gets only LFDNR from the enum and its caption; the two
            ' numbers and DATAROW stay empty until LeseGLARCHIVSW fills them. LFDNR is the key
            ' LeseGLARCHIVSW and btnOK_Click use to match GLARCHIVSW rows.
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.TELLERIO_VERFAHREN, "iBS-Verfahren")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.JOURNAL_NR, "Journal-Nr.")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KST, "Kostenstelle")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KST_TEXT3, "Kostenstellen-Bezeichnung")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KST_BAUF, "Kostenstellen-Bauleiter")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.BELEG_NR, "Beleg-Nr.")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.BELEG_DATUM, "Belegdatum")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KONTO_ART, "Kontenart")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KONTO, "Konto")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KONTO_IDENT, "Adress-Nr.")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KONTO_NAME1, "Konto-Name/-Bezeichnung")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KONTO_PLZ, "Konto-Postleitzahl")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.KONTO_ORT, "Konto-Ort")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.TEXT, "Buchungstext")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.REF, "Externe Beleg-Nr. (Referenz)")
            dtAnzeige.Rows.Add(SDSModule.enumTELLERIO_SW.BETRAG_BRUTTO, "Betrag (Brutto)")

            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGMDBIBS
            ' LFDNR = -1 is meant to return no rows: the Fill below only needs the table's
            ' columns, and the command builder derives its statements from this select.
            cmdODBC.CommandText = "SELECT * FROM GLARCHIVSW WHERE LFDNR = -1"
            cmdODBC.CommandType = CommandType.Text
            daGLARCHIVSW.SelectCommand = cmdODBC
            ' Passing True makes the builder name parameters after columns; the three commands are
            ' assigned explicitly so they stay on the adapter after LeseGLARCHIVSW replaces the
            ' select command.
            Dim CommandBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daGLARCHIVSW)
            daGLARCHIVSW.DeleteCommand = CommandBuilder.GetDeleteCommand(True)
            daGLARCHIVSW.InsertCommand = CommandBuilder.GetInsertCommand(True)
            daGLARCHIVSW.UpdateCommand = CommandBuilder.GetUpdateCommand(True)
            daGLARCHIVSW.Fill(dtGLARCHIVSW)
            cmdODBC.Dispose()

            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGMDBIBS
            ' Only entries with key NOTIZ2 are loaded, in ascending SDS_NR order, and bound to
            ' ugALDLGR for display.
            cmdODBC.CommandText = "SELECT * FROM SDS.ALDLGR WHERE SDS_KEY = 'NOTIZ2' ORDER BY SDS_NR ASC"
            cmdODBC.CommandType = CommandType.Text
            daODBC = New OdbcDataAdapter(cmdODBC)
            daODBC.Fill(dtALDLGR)
            ugALDLGR.DataSource = dtALDLGR

            ' Runs only after the adapter and the dtGLARCHIVSW columns exist, because it fills
            ' through daGLARCHIVSW into dtGLARCHIVSW.
            Call LeseGLARCHIVSW()
            Return True
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
            Return False
        Finally
            ' cmdODBC here is the second command; the first was already disposed above.
            If Not daODBC Is Nothing Then daODBC.Dispose()
            If Not cmdODBC Is Nothing Then cmdODBC.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the link between display rows and stored rows from scratch, so it can be called
    ''' again after each save.
    ''' </summary>
    Private Sub LeseGLARCHIVSW()
        Dim cmdODBC As OdbcCommand = Nothing

        Try
            ' Rows.Clear removes rows without marking them deleted, so any unsaved changes in
            ' dtGLARCHIVSW are dropped rather than written later.
            dtGLARCHIVSW.Rows.Clear()
            ' Reset first so a field whose stored row no longer exists shows empty numbers and no
            ' stale link.
            For Each dr As DataRow In dtAnzeige.Rows
                dr("NR_KOMMENTAR") = DBNull.Value
                dr("NR_SCHLAGWORT") = DBNull.Value
                dr("DATAROW") = DBNull.Value
            Next

            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGMDBIBS
            cmdODBC.CommandText = "SELECT * FROM GLARCHIVSW"
            cmdODBC.CommandType = CommandType.Text
            daGLARCHIVSW.SelectCommand = cmdODBC
            daGLARCHIVSW.Fill(dtGLARCHIVSW)

            For Each dr As DataRow In dtGLARCHIVSW.Rows
                ' The filter narrows dtAnzeige to the display row with the same LFDNR; a stored
                ' row whose LFDNR matches none of the sixteen rows is skipped. Example: a stored
                ' row with NR_KOMMENTAR 3 and NR_SCHLAGWORT null sets Nr.K. to 3, leaves Nr.S.
                ' empty and links that row in DATAROW.
                dtAnzeige.DefaultView.RowFilter = "LFDNR=" & CType(dr("LFDNR"), Integer)
                If dtAnzeige.DefaultView.Count = 1 Then
                    ' DBNull turns into an empty string here, so null numbers stay empty instead
                    ' of failing the Integer conversion.
                    If dr("NR_KOMMENTAR").ToString <> "" Then
                        dtAnzeige.DefaultView(0)("NR_KOMMENTAR") = CType(dr("NR_KOMMENTAR"), Integer)
                    End If
                    If dr("NR_SCHLAGWORT").ToString <> "" Then
                        dtAnzeige.DefaultView(0)("NR_SCHLAGWORT") = CType(dr("NR_SCHLAGWORT"), Integer)
                    End If
                    dtAnzeige.DefaultView(0)("DATAROW") = dr
                End If
            Next
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            ' Clearing the filter in Finally makes dtAnzeige show all sixteen rows again, even
            ' when the read failed.
            dtAnzeige.DefaultView.RowFilter = ""
            If Not cmdODBC Is Nothing Then cmdODBC.Dispose()
        End Try
    End Sub

    Private Sub GLSDSARCHIVSW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyClass.Load
        ' The window positions itself only when it is shown modeless from the menu program.
        If Me.Modal Then
        Else
            If GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        Me.Text = Me.Text & " [1.0]"
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        ' The connection is opened before InitPGM because all its fills run on it; if InitPGM
        ' fails, the form is closed and disposed right away.
        cnnPGMDBIBS.Open()

        If Not InitPGM() Then
            Me.Close()
            Me.Dispose()
        Else
            KeineEvents = False
        End If
    End Sub

    Private Sub GLSDSARCHIVSW_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing
        ' Reports the form's name to the callback held in myPGMEnde, if one is set, before the
        ' connection closes.
        If Not myPGMEnde Is Nothing Then Call myPGMEnde(Me.Name)
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each display row ends up with a stored row when at least one of its numbers is positive, and
    ''' without one otherwise; the adapter then issues the matching INSERT, UPDATE or DELETE and the
    ''' links are reloaded.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim drGLARCHIVSW As DataRow = Nothing

        Try
            For Each dr As DataRow In dtAnzeige.Rows
                ' Values are compared through iBSInt with > 0, so 0 counts as not set: entering 0
                ' in both columns removes the stored row just like clearing them.
                If iBSInt(dr("NR_KOMMENTAR")) > 0 OrElse
                    iBSInt(dr("NR_SCHLAGWORT")) > 0 Then
                    ' A linked row that is Detached is no longer part of dtGLARCHIVSW, so a new
                    ' row is created instead of reusing it.
                    If dr("DATAROW") IsNot DBNull.Value AndAlso
                        CType(dr("DATAROW"), DataRow).RowState <> DataRowState.Detached Then
                        drGLARCHIVSW = dr("DATAROW")
                        ' A row deleted on an earlier click whose save did not complete is
                        ' restored first, so it is updated rather than removed.
                        If drGLARCHIVSW.RowState = DataRowState.Deleted Then drGLARCHIVSW.RejectChanges()
                    Else
                        ' New rows get LFDNR and BEZ from the display row and are linked at once,
                        ' so a second click before reloading reuses this row instead of adding a
                        ' duplicate.
                        drGLARCHIVSW = dtGLARCHIVSW.NewRow()
                        drGLARCHIVSW("LFDNR") = CType(dr("LFDNR"), Integer)
                        drGLARCHIVSW("BEZ") = dr("BEZ").ToString
                        dtGLARCHIVSW.Rows.Add(drGLARCHIVSW)
                        dr("DATAROW") = drGLARCHIVSW
                    End If
                    ' A number that is not positive is stored as DBNull; e.g. Nr.K. 4 and Nr.S. 0
                    ' save NR_KOMMENTAR 4 and a null NR_SCHLAGWORT.
                    If iBSInt(dr("NR_KOMMENTAR")) > 0 Then
                        drGLARCHIVSW("NR_KOMMENTAR") = CType(dr("NR_KOMMENTAR"), Integer)
                    Else
                        drGLARCHIVSW("NR_KOMMENTAR") = DBNull.Value
                    End If
                    If iBSInt(dr("NR_SCHLAGWORT")) > 0 Then
                        drGLARCHIVSW("NR_SCHLAGWORT") = CType(dr("NR_SCHLAGWORT"), Integer)
                    Else
                        drGLARCHIVSW("NR_SCHLAGWORT") = DBNull.Value
                    End If
                ElseIf dr("DATAROW") IsNot DBNull.Value Then
                    drGLARCHIVSW = dr("DATAROW")
                    ' Both numbers are empty or 0 here, so an existing stored row is marked for
                    ' deletion; rows already Deleted or Detached are left alone.
                    If drGLARCHIVSW.RowState <> DataRowState.Deleted AndAlso
                        drGLARCHIVSW.RowState <> DataRowState.Detached Then drGLARCHIVSW.Delete()
                End If
            Next
            ' One Update sends all added, modified and deleted rows, and the reload afterwards
            ' renews every link. If Update throws, the reload is skipped and the pending changes
            ' remain in dtGLARCHIVSW for the next click.
            daGLARCHIVSW.Update(dtGLARCHIVSW)
            LeseGLARCHIVSW()
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Makes every column read-only and out of the tab order, then unlocks only the two number
    ''' columns, so Tab and clicks reach just the values the user may change.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim Pos As Integer

        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Activation.Disabled
            col.TabStop = False
            Select Case col.Key.ToUpper
                Case "BEZ"
                    col.Header.Caption = "Bezeichnung"
                    ' With ResizeAllColumns and the fixed widths of the number columns, only the
                    ' description column is free to stretch over the remaining width.
                    col.Width = 1
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case "NR_KOMMENTAR"
                    col.Header.Caption = "Nr.K."
                    col.Width = 50
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    ' Shows numbers with three digits, e.g. 7 as 007.
                    col.Format = "000"
                    col.CellActivation = Activation.AllowEdit
                    col.CellClickAction = CellClickAction.EditAndSelectText
                    col.TabStop = True
                    col.CellAppearance.TextHAlign = HAlign.Right
                    col.Header.Appearance.TextHAlign = HAlign.Right
                    col.Header.ToolTipText = "Nr. des Kommentars"
                Case "NR_SCHLAGWORT"
                    col.Header.Caption = "Nr.S."
                    col.Width = 50
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.Format = "000"
                    col.CellActivation = Activation.AllowEdit
                    col.CellClickAction = CellClickAction.EditAndSelectText
                    col.TabStop = True
                    col.CellAppearance.TextHAlign = HAlign.Right
                    col.Header.Appearance.TextHAlign = HAlign.Right
                    col.Header.ToolTipText = "Nr. des Schlagworts"
                Case Else
                    ' LFDNR and DATAROW end up hidden here.
                    col.Hidden = True
            End Select
        Next

        ' Pos starts at 0, so LFDNR, BEZ and the two number columns get positions 0 to 3.
        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = Pos
        Pos += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Pos
        Pos += 1
        e.Layout.Bands(0).Columns("NR_KOMMENTAR").Header.VisiblePosition = Pos
        Pos += 1
        e.Layout.Bands(0).Columns("NR_SCHLAGWORT").Header.VisiblePosition = Pos
        Pos += 1
    End Sub

    ''' <summary>
    ''' Lays out the NOTIZ2 list like ugAnzeige, but every column stays disabled, so this grid can
    ''' only be read.
    ''' </summary>
    Private Sub ugALDLGR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugALDLGR.InitializeLayout
        Dim Pos As Integer

        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

        Dim valFTYPE As New ValueList
        ' Shows the SDS_MASK value 0 as Kommentar.
        valFTYPE.ValueListItems.Add(0, "Kommentar")

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Activation.Disabled
            col.TabStop = False
            Select Case col.Key.ToUpper
                Case "SDS_NR"
                    col.Header.Caption = "Nr."
                    col.Width = 30
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.Format = "000"
                    col.CellAppearance.TextHAlign = HAlign.Center
                    col.Header.Appearance.TextHAlign = HAlign.Center
                Case "SDS_CHECK"
                    col.Header.Caption = "Feldinhalt"
                    col.Width = 1
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case "SDS_MASK"
                    col.Header.Caption = "Feldart"
                    col.Width = 100
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.ValueList = valFTYPE
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        Next

        ' SDS_NR is placed first and SDS_CHECK second.
        e.Layout.Bands(0).Columns("SDS_NR").Header.VisiblePosition = Pos
        Pos += 1
        e.Layout.Bands(0).Columns("SDS_CHECK").Header.VisiblePosition = Pos
        Pos += 1
    End Sub
End Class
