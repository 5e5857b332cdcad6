' Lists the GLADRES addresses whose STATUS is 'Z' in a grid and deletes a multi-row selection by
' opening the single-address dialog GLADRESSENLOESCHEN once per selected row. Load opens the ODBC
' connection from the shared connection string. InitPGM then fills dtGLADRES and binds it to
' ugAnzeige, which raises ugAnzeige_InitializeLayout to set the captions, widths, visibility and
' order of the known columns. The connection stays open until FormClosing. Rows that a dialog
' reports as deleted are hidden and deselected in the grid but remain in dtGLADRES.
Partial Public Class GLADRESSENLOESCHENMULTI
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Form-wide connection: it is opened in Load before InitPGM uses it and closed in FormClosing.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Data source of ugAnzeige. Deleted addresses are never removed from it, only hidden in the
    ''' grid.
    ''' </summary>
    Private dtGLADRES As New DataTable
    ''' <summary>
    ''' Starts True and is cleared only as the last step of Load, after the data has been loaded and
    ''' bound.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 opens help for the procedure home and this form's name. F7 and Escape are routed through
    ''' btnEnde, so all three ways of closing set the same DialogResult. Returning True marks the
    ''' key as handled.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.F1 Then
            Dim ibsGlobal As New telleRioGlobal
            ibsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub InitPGM()
        Dim cmdCmd As Odbc.OdbcCommand = Nothing
        Dim dapDapter As Odbc.OdbcDataAdapter = Nothing

        Try
            cmdCmd = New Odbc.OdbcCommand
            cmdCmd.Connection = cnnPGMDBIBS
            ' SELECT * brings every column. The layout handler later hides any column it does not
            ' name.
            cmdCmd.CommandText = "SELECT * FROM GLADRES WHERE STATUS = 'Z'"
            cmdCmd.CommandType = CommandType.Text
            dapDapter = New Odbc.OdbcDataAdapter(cmdCmd)
            dapDapter.Fill(dtGLADRES)
            ' Binding the table raises ugAnzeige_InitializeLayout, so the column setup runs here.
            ugAnzeige.DataSource = dtGLADRES

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            ' A failed query is reported through Fehlermeldung and the form then shows no data.
            Dim Meldung As New Fehlermeldung(stTrace, ex, False, "")
        Finally
            ' Only the command and adapter are disposed here, because the connection belongs to
            ' the form and must stay open.
            If Not dapDapter Is Nothing Then
                dapDapter.Dispose()
            End If
            If Not cmdCmd Is Nothing Then
                cmdCmd.Dispose()
            End If

        End Try

    End Sub

    Private Sub EINSTGEEIN_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' A saved start position is applied only when the form is not modal and runs under the
        ' menu program.
        If Not Modal Then
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                SetDesktopLocation(StartPosX, StartPosY)
            End If

        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        '---------------------------------
        '-- Datenbank-Verbindung öffnen --
        '---------------------------------
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' Open is outside any Try, so a connection failure ends Load before InitPGM runs.
        cnnPGMDBIBS.Open()

        Call InitPGM()

        KeineEvents = False

    End Sub

    Private Sub EINSTGEEIN_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '----------------------------------
        '-- Datenbank-Verbindung schließen --
        '----------------------------------
        cnnPGMDBIBS.Close()

    End Sub

    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        ' For a modal form, setting DialogResult already closes it. A non-modal form needs the
        ' explicit Close.
        DialogResult = Windows.Forms.DialogResult.Cancel
        If Not Modal Then
            Close()
        End If
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim frmFrom As GLADRESSENLOESCHEN = Nothing

        Try

            ' With no selection the method skips straight to setting DialogResult OK.
            If ugAnzeige.Selected.Rows.Count > 0 Then
                ' Button2 makes "No" the default, so pressing Enter does not start the deletion.
                If MessageBox.Show("Es sollen alle " & ugAnzeige.Selected.Rows.Count.ToString & " ausgewählten Adressen gelöscht werden?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' The loop counts down because clearing a row's Selected flag takes it out of
                    ' Selected.Rows. With 3 selected rows, index 2 is handled first, and removing
                    ' it leaves indexes 0 and 1 pointing at the same rows. A forward loop would
                    ' skip rows.
                    For i As Integer = ugAnzeige.Selected.Rows.Count - 1 To 0 Step -1

                        ' Each row gets its own dialog instance, filled with that row's IDENT and
                        ' NAME1 and with the silent flag set.
                        frmFrom = New GLADRESSENLOESCHEN
                        frmFrom.EinIDENT = iBSLng(ugAnzeige.Selected.Rows(i).Cells("IDENT").Value)
                        frmFrom.EinNAME1 = iBSStr(ugAnzeige.Selected.Rows(i).Cells("NAME1").Value)
                        frmFrom.EinLoeschenSilent = True

                        ' A row is hidden only when the dialog returns OK and also reports
                        ' RueckGeloescht. Otherwise the row stays visible and selected.
                        If frmFrom.ShowDialog = Windows.Forms.DialogResult.OK Then
                            If frmFrom.RueckGeloescht = True Then
                                ugAnzeige.Selected.Rows(i).Hidden = True
                                ugAnzeige.Selected.Rows(i).Selected = False
                            End If

                        End If

                        ' Each instance is closed and disposed before the next row's dialog is
                        ' created.
                        frmFrom.Close()
                        frmFrom.Dispose()

                    Next
                End If

            End If

            ' OK is set whether or not anything was deleted, including when the user answered No.
            DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            ' An exception ends the loop. Rows already handled stay hidden, and DialogResult is
            ' not set.
            Dim Meldung As New Fehlermeldung(stTrace, ex, False, "")
        End Try

    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        ' Adding and deleting inside the grid are disabled, so deletion only happens through
        ' btnOK.
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        ' Clicking a cell selects its whole row. Extended row selection allows the multi-row
        ' selection that btnOK works on.
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Dim vlSDS As Infragistics.Win.ValueList
        Dim intPos As Integer

        ' The filter row is set up before the columns are configured.
        iBSuGrid_InitializeFilterRow(ugAnzeige)

        ' Rows are sorted by IDENT ascending, because the second argument False means not
        ' descending.
        e.Layout.Bands(0).SortedColumns.Add("IDENT", False)
        e.Layout.Bands(0).ScrollTipField = "NAME1"

        ' LOCK_ID is shown through this list: 0 displays as "nein" and 836883 as "ja".
        vlSDS = New Infragistics.Win.ValueList
        vlSDS.ValueListItems.Add(0, "nein")
        vlSDS.ValueListItems.Add(836883, "ja")
        ' Every column is made read-only. Named keys get a caption, width, alignment and tooltip,
        ' and the Case Else branch hides all other columns and removes them from the column
        ' chooser.
        For Each uCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            Select Case uCol.Key.ToLower
                Case "ident"
                    uCol.Header.Caption = "Adr.Nr."
                    uCol.Width = 60
                    uCol.Format = "0"
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Adress-Nr."
                Case "status"
                    uCol.Header.Caption = "St."
                    uCol.Width = 40
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    uCol.Header.ToolTipText = "Status"
                Case "lock_id"
                    ' The SDS column stays visible only when SDSAdresse equals exactly "JA". It is
                    ' still configured either way, so it is ready if shown.
                    If iBSVariable.GLDLLVar.SDSAdresse <> "JA" Then
                        uCol.Hidden = True
                        uCol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End If
                    uCol.Header.Caption = "SDS"
                    uCol.Width = 40
                    uCol.ValueList = vlSDS
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    uCol.Header.ToolTipText = "mit SDS verbunden"
                Case "name1"
                    uCol.Header.Caption = "Name 1"
                    uCol.Width = 150
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Name 1"
                Case "name2"
                    uCol.Header.Caption = "Name 2"
                    uCol.Width = 150
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Name 2"
                Case "vname"
                    uCol.Header.Caption = "Vorname"
                    uCol.Width = 150
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Vorname"
                Case "str"
                    uCol.Header.Caption = "Straße"
                    uCol.Width = 150
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Straße"
                Case "lkz"
                    uCol.Header.Caption = "Land"
                    uCol.Width = 40
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Land"
                Case "plz_str"
                    uCol.Header.Caption = "PLZ"
                    uCol.Width = 60
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Postleitzahl"
                Case "ort"
                    uCol.Header.Caption = "Ort"
                    uCol.Width = 150
                    uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    uCol.Header.ToolTipText = "Ort"
                Case Else
                    uCol.Hidden = True
                    uCol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            End Select
        Next

        ' Visible positions are assigned in sequence: IDENT 0, STATUS 1, LOCK_ID 2, NAME1 3 and so
        ' on, up to ORT 9. LOCK_ID takes slot 2 even when hidden.
        intPos = 0
        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("LOCK_ID").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("NAME2").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("VNAME").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("PLZ_STR").Header.VisiblePosition = intPos
        intPos = intPos + 1
        e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = intPos
        intPos = intPos + 1

        ' Runs last, after all captions and tooltips have been set.
        iBSTranslateGrid(ugAnzeige)

    End Sub

End Class
