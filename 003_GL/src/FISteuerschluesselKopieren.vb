' A dialog that copies one tax key record of table GLSL_UST to several target companies or company
' groups. On load it opens the shared ODBC connection, and InitPGM fills the source list ugSL_UST
' and builds the target table dtZiel through ErmittleZiel. The user picks one source row and types
' a new key number into the SL_UST cell of each wanted target. btnOk_Click first checks every
' filled target for an existing key and only then clones the source row once per target. The
' adapter daGLSL_UST is shared: InitPGM builds its insert command once, and later queries only
' swap its SelectCommand.
Imports CYLARIA.ENTW.iBS
Imports VS.FW.Fehlermeldungen

Partial Public Class FISteuerschluesselKopieren
    Dim KeineEvents As Boolean = True

#Region "Funktionstasten"
    ''' <summary>
    ''' F1 opens the help for this form, F7 and Escape close it through btnEnde, and F8 runs the OK
    ''' button; any other key goes to the normal dialog handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.F1 Then
            Dim Hilfe As telleRioGlobal
            Hilfe = New telleRioGlobal
            Call Hilfe.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Call btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Focus moves to the button before the click, so a cell still being edited in ugZiel
            ' loses focus before the target rows are read.
            Call btnOk.Focus()
            Call btnOk.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam equals this exact value; with SL_UST
    ''' the only tab stop in ugZiel, this moves between target key cells.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If msg.LParam.ToInt32 = &H11C0001 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
#End Region

#Region "Init"
    ''' <summary>
    ''' Opened once in the Load handler and shared by every command of the form; it must be open
    ''' before InitPGM runs.
    ''' </summary>
    Private cnnDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Its InsertCommand is generated once in InitPGM, while its SelectCommand is replaced by each
    ''' later query.
    ''' </summary>
    Private daGLSL_UST As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Holds the full GLSL_UST column layout and is the staging table for the copied rows that
    ''' Update inserts.
    ''' </summary>
    Private dtGLSL_UST As New DataTable
    ''' <summary>
    ''' Source tax keys of the current company or group, bound to ugSL_UST.
    ''' </summary>
    Private dtHISL_UST As New DataTable
    ''' <summary>
    ''' Target list bound to ugZiel; its columns are added in InitPGM, and SL_UST starts empty for
    ''' the user to fill.
    ''' </summary>
    Private dtZiel As New DataTable

    ''' <summary>
    ''' Builds dtZiel in two passes. The first pass adds one row per company in FIFIRMA with GRUPPE
    ''' "GLOBAL". The second pass reads each company's FISTAMM parameter record and maps it either
    ''' to a group entry (FIRMA 0, GRUPPE from SL_UST_GRP) or to the company's own entry. Example:
    ''' company 5 with GLOBAL=T, SL_UST=G and SL_UST_GRP=A adds a row FIRMA 0, GRUPPE 'A', "Gruppe
    ''' A", and flags company 5's own row IstInGruppe.
    ''' </summary>
    Private Sub ErmittleZiel()
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim daDBIBS As Odbc.OdbcDataAdapter = Nothing
        Dim dtDBIBS_1 As New DataTable
        Dim dtDBIBS_2 As New DataTable
        Dim drZiel As DataRow = Nothing

        Dim FIRMA As Integer = 0
        Dim GRP As String = ""

        Try
            ' The OK button stays disabled if building the list fails, since it is only enabled
            ' again after the last step succeeds.
            btnOk.Enabled = False

            cmdDBIBS = New Odbc.OdbcCommand

            With cmdDBIBS
                .Connection = cnnDBIBS
                .CommandText =
                    "SELECT FIFIRMA.*, RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1 " &
                    "FROM FIFIRMA LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIFIRMA.FIRMA " &
                    "ORDER BY FIFIRMA.FIRMA ASC"
                .CommandType = CommandType.Text
            End With

            daDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)

            daDBIBS.Fill(dtDBIBS_1)

            For Each drDBIBS_1 As DataRow In dtDBIBS_1.Rows
                drZiel = dtZiel.NewRow
                drZiel("ART") = "FIRMA"
                ' Format "000" pads the company number, so company 7 named Nord shows as "Firma
                ' 007 - Nord".
                drZiel("BEZ") = "Firma " & iBSInt(drDBIBS_1!FIRMA).ToString("000") & " - " & iBSStr(drDBIBS_1!GLFIRMA_BEZ1)
                drZiel("FIRMA") = iBSInt(drDBIBS_1!FIRMA)
                drZiel("GRUPPE") = "GLOBAL"
                ' The current company is marked here so InitializeRow hides it from the targets.
                If iBSInt(drDBIBS_1!FIRMA) = iBSVariable.GLDLLVar.Firma Then
                    drZiel("IstAktuelleFirmaGruppe") = True
                Else
                    drZiel("IstAktuelleFirmaGruppe") = False
                End If
                drZiel("IstInGruppe") = False
                dtZiel.Rows.Add(drZiel)
            Next

            cmdDBIBS.Dispose()

            cmdDBIBS = New Odbc.OdbcCommand

            With cmdDBIBS
                .Connection = cnnDBIBS
                .CommandText =
                    "SELECT FISTAMM.*, RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1 " &
                    "FROM FISTAMM LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FISTAMM.FIRMA " &
                    "WHERE FISTAMM.IDENT='PARA'  " &
                    " AND FISTAMM.SO_NR='FIGLOBAL'  " &
                    " AND FISTAMM.BENUTZER='*' " &
                    "ORDER BY FISTAMM.FIRMA ASC"
                .CommandType = CommandType.Text
            End With

            daDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)

            daDBIBS.Fill(dtDBIBS_2)

            ' A company counts as part of a group only when both items in DATEN match; in every
            ' other case its tax keys belong to the company itself.
            For Each drDBIBS_2 As DataRow In dtDBIBS_2.Rows
                If UFModule.GetItemID(iBSStr(drDBIBS_2!DATEN), "GLOBAL") = "T" AndAlso
                   UFModule.GetItemID(iBSStr(drDBIBS_2!DATEN), "SL_UST") = "G" Then
                    FIRMA = 0
                    GRP = UFModule.GetItemID(iBSStr(drDBIBS_2!DATEN), "SL_UST_GRP")
                Else
                    FIRMA = iBSInt(drDBIBS_2!FIRMA)
                    GRP = "GLOBAL"
                End If

                ' The default view serves as a lookup on the pair (FIRMA, GRUPPE), so each group
                ' gets one target row however many companies point to it.
                dtZiel.DefaultView.RowFilter =
                    "FIRMA=" & FIRMA & " AND " &
                    "GRUPPE='" & GRP & "'"

                If dtZiel.DefaultView.Count = 0 Then
                    drZiel = dtZiel.NewRow
                    ' FIRMA is above zero only for a company found in FISTAMM but not in FIFIRMA;
                    ' a zero value means a group row labelled with the group name.
                    If FIRMA > 0 Then
                        drZiel("ART") = "FIRMA"
                        drZiel("BEZ") = "Firma " & iBSInt(drDBIBS_2!FIRMA).ToString("000") & " - " & iBSStr(drDBIBS_2!GLFIRMA_BEZ1)
                    Else
                        drZiel("ART") = "GRUPPE"
                        drZiel("BEZ") = "Gruppe " & GRP
                    End If
                    drZiel("FIRMA") = FIRMA
                    drZiel("GRUPPE") = GRP
                    drZiel("IstAktuelleFirmaGruppe") = False
                    dtZiel.Rows.Add(drZiel)
                Else
                    ' An existing row is reused, so flags set by earlier companies of the same
                    ' group build up on one row.
                    drZiel = dtZiel.DefaultView(0).Row()
                End If

                ' This tests the FISTAMM row's own company, so a group that contains the current
                ' company is also marked current and hidden.
                If iBSInt(drDBIBS_2!FIRMA) = iBSVariable.GLDLLVar.Firma Then
                    drZiel("IstAktuelleFirmaGruppe") = True
                End If

                ' A company that belongs to a group gets its own row flagged, so only the group
                ' row is offered as a target.
                If GRP <> "GLOBAL" Then
                    dtZiel.DefaultView.RowFilter =
                        "FIRMA=" & iBSInt(drDBIBS_2!FIRMA) & " AND " &
                        "GRUPPE='GLOBAL'"

                    ' The flag is set only when exactly one company row matches.
                    If dtZiel.DefaultView.Count = 1 Then
                        dtZiel.DefaultView(0)("IstInGruppe") = True
                    End If
                End If
            Next

            btnOk.Enabled = True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' Clearing the filter here, even after an error, keeps all rows visible to the grid
            ' bound afterwards.
            dtZiel.DefaultView.RowFilter = ""
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the adapter, loads the source keys, creates the dtZiel columns and then fills the
    ''' targets; ugZiel is bound only after ErmittleZiel, so its layout event sees the filled table.
    ''' </summary>
    Private Sub InitPGM()
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing

        Try
            cmdDBIBS = New Odbc.OdbcCommand
            With cmdDBIBS
                .Connection = cnnDBIBS
                ' FIRMA = -1 is meant to return no rows, so the fill brings only the table's
                ' column layout into dtGLSL_UST.
                .CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daGLSL_UST.SelectCommand = cmdDBIBS

            ' The command builder derives the insert statement from the select command set just
            ' above, so the select must be assigned first.
            Dim odbc_cb As New Odbc.OdbcCommandBuilder(daGLSL_UST)
            ' Passing True names the insert parameters after the columns; this InsertCommand stays
            ' on the adapter when its SelectCommand is later replaced.
            daGLSL_UST.InsertCommand = odbc_cb.GetInsertCommand(True)
            daGLSL_UST.Fill(dtGLSL_UST)

            cmdDBIBS.Dispose()

            cmdDBIBS = New Odbc.OdbcCommand
            With cmdDBIBS
                .Connection = cnnDBIBS
                .CommandText =
                    "SELECT SL_UST, RTRIM(BEZ) AS BEZ FROM GLSL_UST " &
                    "WHERE FIRMA = ? " &
                    "  AND GRP = ? " &
                    "ORDER BY SL_UST ASC"
                .CommandType = CommandType.Text
                ' The source list is limited to the company and group held in the global
                ' variables, and sorted by key number.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
                .Parameters.Add("GRP", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST
            End With
            daGLSL_UST.SelectCommand = cmdDBIBS
            daGLSL_UST.Fill(dtHISL_UST)
            ugSL_UST.DataSource = dtHISL_UST

            ' These columns must exist before ErmittleZiel adds rows; SL_UST holds the new key
            ' number the user types for each target.
            dtZiel.Columns.Add("ART", GetType(String))
            dtZiel.Columns.Add("FIRMA", GetType(Integer))
            dtZiel.Columns.Add("GRUPPE", GetType(String))
            dtZiel.Columns.Add("BEZ", GetType(String))
            dtZiel.Columns.Add("SL_UST", GetType(Integer))
            dtZiel.Columns.Add("IstAktuelleFirmaGruppe", GetType(Boolean))
            dtZiel.Columns.Add("IstInGruppe", GetType(Boolean))

            ErmittleZiel()

            ugZiel.DataSource = dtZiel

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If cmdDBIBS IsNot Nothing Then
                Call cmdDBIBS.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' If opening the connection fails, InitPGM is skipped and the form stays open with empty
    ''' grids.
    ''' </summary>
    Private Sub FISteuerschluesselKopieren_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            cnnDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnDBIBS.Open()

            Call InitPGM()
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Funktionstasten"
    ''' <summary>
    ''' Closes the form and disposes it straight away; the F7 and Escape keys also end up here.
    ''' </summary>
    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        Try
            Close()
            Dispose()
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the source grid as read-only and row-selecting, with only the key and description
    ''' visible.
    ''' </summary>
    Private Sub ugSL_UST_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugSL_UST.InitializeLayout
        Dim ugSL_UST As iBSuGrid = sender

#Region "Steuerung"
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        ' With ExtendLastColumn, the width of 1 given to BEZ below is stretched to fill the rest
        ' of the grid.
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugSL_UST)
#End Region


        e.Layout.Bands(0).ScrollTipField = "SL_UST"

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

            Select Case col.Key.ToLower()
                Case "sl_ust"
                    col.Header.Caption = "St.Schl."
                    col.Width = 60
                    ' Key numbers show with three digits, so 7 is displayed as 007.
                    col.Format = "000"
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Steuerschlüssel"

                Case "bez"
                    col.Header.Caption = "Bezeichnung"
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Bezeichnung"


                ' Every other column of dtHISL_UST is hidden and left out of the column chooser.
                Case Else
                    col.Hidden = True
                    col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select
        Next
        Dim n As Integer = 0
        e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = n : n += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = n : n += 1

        'einheitliche Grid-Übersetzung
        iBSTranslate.iBSTranslateGrid(ugSL_UST)
    End Sub

    ''' <summary>
    ''' Sets up the target grid so that only the SL_UST cell can be edited or reached with Tab;
    ''' every other column is display-only or hidden.
    ''' </summary>
    Private Sub ugZiel_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugZiel.InitializeLayout
        Dim ugZiel As iBSuGrid = sender

#Region "Steuerung"
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugZiel)
#End Region

        ' Sorting ascending on ART lists every "FIRMA" row before the "GRUPPE" rows, each block
        ' ordered by number and group name.
        e.Layout.Bands(0).SortedColumns.Add("ART", False)
        e.Layout.Bands(0).SortedColumns.Add("FIRMA", False)
        e.Layout.Bands(0).SortedColumns.Add("GRUPPE", False)

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            col.TabStop = False

            Select Case col.Key.ToLower()
                Case "bez"
                    col.Header.Caption = "Ziel"
                    col.Width = 300
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Bezeichnung"

                Case "sl_ust"
                    col.Header.Caption = "St.Schl."
                    col.Width = 60
                    col.Format = "000"
                    ' MaxLength 3 keeps typed key numbers in the same range the three-digit format
                    ' shows.
                    col.MaxLength = 3
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    col.TabStop = True
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Steuerschlüssel"

                Case Else
                    col.Hidden = True
                    col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select
        Next

        Dim n As Integer = 0
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = n : n += 1
        e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = n : n += 1

        'einheitliche Grid-Übersetzung
        iBSTranslate.iBSTranslateGrid(ugZiel)
    End Sub

    ''' <summary>
    ''' Hides the current company or group, and companies that belong to a group. Hidden rows stay
    ''' in ugZiel.Rows, but their SL_UST stays empty, so btnOk_Click skips them.
    ''' </summary>
    Private Sub ugZiel_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugZiel.InitializeRow
        Try
            If iBSBool(e.Row.Cells("IstAktuelleFirmaGruppe").Value) OrElse
               iBSBool(e.Row.Cells("IstInGruppe").Value) Then
                e.Row.Hidden = True
            End If

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two loops over the target rows: first it checks that no filled target already has
    ''' the key, so a conflict stops the run before anything is written. Then it loads the selected
    ''' source row once and inserts one copy per filled target. A row counts as filled when its
    ''' SL_UST is above zero.
    ''' </summary>
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim drDBIBS As DataRow = Nothing
        Dim drGLSL_UST As DataRow = Nothing

        Dim SelectedCount As Integer = 0
        ' One timestamp is taken before the loops, so every copy in this run gets the same
        ' creation and change time.
        Dim Zeitpunkt As DateTime = ZeitMarke()

        Try
            ' The copy needs exactly one selected source row; zero or several selected rows stop
            ' the run.
            If ugSL_UST.Selected.Rows.Count <> 1 Then
                MessageBox.Show("Welcher Steuerschlüssel soll kopiert werden?",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Question)
                ugSL_UST.Focus()
                Exit Sub
            End If

            For Each drGLZiel As Infragistics.Win.UltraWinGrid.UltraGridRow In ugZiel.Rows
                If iBSInt(drGLZiel.Cells("SL_UST").Value) <= 0 Then
                    Continue For
                End If

                ' Each target gets a fresh command, and the previous one is disposed first.
                If cmdDBIBS IsNot Nothing Then
                    cmdDBIBS.Dispose()
                End If

                cmdDBIBS = New Odbc.OdbcCommand
                With cmdDBIBS
                    .Connection = cnnDBIBS
                    .CommandText =
                        "SELECT COUNT(*) FROM GLSL_UST " &
                          "WHERE FIRMA = ? " &
                          "  AND GRP = ? " &
                          "  AND SL_UST = ?"
                    .CommandType = CommandType.Text
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(drGLZiel.Cells("FIRMA").Value)
                    .Parameters.Add("GRP", Odbc.OdbcType.Char).Value = iBSStr(drGLZiel.Cells("GRUPPE").Value)
                    .Parameters.Add("SL_UST", Odbc.OdbcType.Int).Value = iBSInt(drGLZiel.Cells("SL_UST").Value)
                End With

                ' A count above zero means the target company or group already has this key
                ' number; the offending row is activated so the user can change it.
                If iBSInt(cmdDBIBS.ExecuteScalar) > 0 Then
                    MessageBox.Show("" _
                        & "Steuerschlüssel ist bereits vorhanden." _
                        , Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    drGLZiel.Activated = True
                    ugZiel.Focus()
                    Exit Sub
                End If

                ' Counts the targets that passed the check; zero means the user entered no key
                ' number at all.
                SelectedCount += 1
            Next

            If SelectedCount = 0 Then
                MessageBox.Show("In welche Firma/Gruppe soll kopiert werden?",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Question)
                ugZiel.Focus()
                Exit Sub
            End If

            ' Clears rows from an earlier click so the check below finds only the freshly loaded
            ' source row.
            Call dtGLSL_UST.Rows.Clear()
            ' cmdDBIBS is not Nothing here, because SelectedCount above zero means the first loop
            ' created at least one command.
            cmdDBIBS.Dispose()
            cmdDBIBS = New Odbc.OdbcCommand
            With cmdDBIBS
                .Connection = cnnDBIBS
                .CommandText =
                    "SELECT * FROM GLSL_UST " &
                    "WHERE FIRMA = ? " &
                    "  AND GRP = ? " &
                    "  AND SL_UST = ?"
                .CommandType = CommandType.Text
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
                .Parameters.Add("GRP", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST
                .Parameters.Add("SL_UST", Odbc.OdbcType.Int).Value = iBSInt(ugSL_UST.Selected.Rows(0).Cells("SL_UST").Value)
            End With

            daGLSL_UST.SelectCommand = cmdDBIBS
            daGLSL_UST.Fill(dtGLSL_UST)

            ' The source row is read again from the database, so a key removed since the list was
            ' loaded stops the copy with a message.
            If dtGLSL_UST.Rows.Count <> 1 Then
                MessageBox.Show("Der Quell-Steuerschlüssel ist nicht mehr vorhanden.",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else

                drGLSL_UST = dtGLSL_UST.Rows(0)

            End If

            ' Same filter as the first loop, so exactly the checked targets are written.
            For Each drGLZiel As Infragistics.Win.UltraWinGrid.UltraGridRow In ugZiel.Rows
                If iBSInt(drGLZiel.Cells("SL_UST").Value) <= 0 Then
                    Continue For
                End If

                drDBIBS = dtGLSL_UST.NewRow

                ' Each column is copied from the source row, except the key columns (taken from
                ' the target row) and the creation and change fields (set to the shared timestamp
                ' and the current user).
                For Each col As DataColumn In dtGLSL_UST.Columns
                    Select Case col.ColumnName.ToUpper()
                        Case "FIRMA"
                            drDBIBS("FIRMA") = iBSInt(drGLZiel.Cells("FIRMA").Value)

                        Case "GRP"
                            drDBIBS("GRP") = iBSStr(drGLZiel.Cells("GRUPPE").Value)

                        Case "SL_UST"
                            drDBIBS("SL_UST") = iBSInt(drGLZiel.Cells("SL_UST").Value)

                        Case "DAT_ANL", "DAT_AEND"
                            drDBIBS(col.ColumnName) = Zeitpunkt

                        Case "USER_ANL", "USER_AEND"
                            drDBIBS(col.ColumnName) = iBSVariable.GLDLLVar.Benutzer

                        Case Else
                            drDBIBS(col.ColumnName) = drGLSL_UST(col.ColumnName)

                    End Select
                Next

                Call dtGLSL_UST.Rows.Add(drDBIBS)

                ' The change log gets the target company and the whole staging table, which also
                ' holds the source row and rows inserted in earlier iterations.
                Call VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSInt(drGLZiel.Cells("FIRMA").Value), iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLSL_UST", dtGLSL_UST, Nothing)

                ' Update inserts only rows in Added state; afterwards the inserted row counts as
                ' unchanged, so later iterations do not insert it again.
                daGLSL_UST.Update(dtGLSL_UST)

                ' Clearing the target's key marks it as done, so another OK click does not copy to
                ' it again; if a later target fails, the targets already written stay cleared.
                drGLZiel.Cells("SL_UST").Value = DBNull.Value
                drGLZiel.Update()
            Next

            MessageBox.Show("Kopieren beendet.",
                            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If cmdDBIBS IsNot Nothing Then
                cmdDBIBS.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
