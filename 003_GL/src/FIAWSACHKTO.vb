' Shows a pick-list of FISACH accounts for one company and hands the chosen account number and
' name back to the caller. The caller must pass its settings through EingangsDaten before the form
' loads, because the Load handler uses the stored connection string, company and filters. Load
' opens the connection and runs INIT, which fills dsPGM and binds a sorted DataView to udgFISACH;
' that binding raises InitializeLayout and InitializeRow. Typing in txtSuchtext turns into a
' RowFilter on the XALLES column, and mache_Statistik refreshes the row count in the status bar.
' OK, a double-click or F8 copies KTO and BEZ into the public fields u_Kto and u_Bez and closes
' the form. Each handler passes exceptions to Fehlermeldung instead of rethrowing them.
Option Explicit On
Option Strict On

Imports System.Web
Imports telleRioWindowsControls2.WinFiBSToolbar


Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports CYLARIA.ENTW.iBS
Imports telleRioWindowsControls2.GridHelper
Imports System.Diagnostics
Imports System.Windows.Forms
Imports Infragistics.Documents.Report.Report
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Document
Imports System.Drawing.Printing
Imports sev.DTA
Imports sev.DTA.Helper


Partial Public Class FIAWSACHKTO

    ''' <summary>
    ''' These eight fields are copied from the caller in EingangsDaten. The form reads
    ''' u_cnnStrgDBIBS when it loads and u_FI_HOME for F1 help.
    ''' </summary>
    Private u_dgvZL1HG As String = Nothing                          ' = ue_AppFarbe_dgvZL1HG
    Private u_dgvZL1VG As String = Nothing                          ' = ue_AppFarbe_dgvZL1VG
    Private u_dgvZL2HG As String = Nothing                          ' = ue_AppFarbe_dgvZL2HG
    Private u_dgvZL2VG As String = Nothing                          ' = ue_AppFarbe_dgvZL2VG
    Private u_dsiBS As DataSet = Nothing                            ' = ue_AppVar_dsiBS         ' vom Hauptmenü
    Private u_DBIBS_DBTYP As String = Nothing                       ' = ue_AppVar_DBIBS_DBTYP
    Private u_cnnStrgDBIBS As String = Nothing                      ' = ue_AppVar_cnnStrgDBIBS  ' vom Hauptmenü
    Private u_FI_HOME As String = Nothing                           ' = ue_AppVar_FI_HOME       ' vom Hauptmenü

    ''' <summary>
    ''' u_Firma is bound to the FIRMA parameter in INIT. A Nothing u_KtoA means no account-type
    ''' filter. A non-Nothing u_Suchtext is placed into the search box after loading.
    ''' </summary>
    Private u_Firma As Integer = Nothing
    Private u_Fa_BEBU As Integer = Nothing
    Private u_KtoA As String = Nothing
    Private u_Suchtext As String = Nothing
    ''' <summary>
    ''' These are the dialog's results, which the caller reads after the form closes. Both are empty
    ''' when no row was active at OK, and u_Kto is cleared on cancel.
    ''' </summary>
    Public u_Kto As String = ""
    Public u_Bez As String = ""

    ' #############################################################
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMDBNEFA As New Odbc.OdbcConnection
    Private KeineEvents As Boolean = True

    ' #############################################################
    Private dsPGM As New DataSet

    ' #############################################################
    ' DataAdapter
    ' #############################################################
    Private daFISACH As New Odbc.OdbcDataAdapter

    ' #############################################################
    ' DataViews
    ' #############################################################
    Private dvFISACH As DataView
    ''' <summary>
    ''' INIT applies this as the DataView sort, so rows are ordered by company and then by account
    ''' number.
    ''' </summary>
    Private dvFISACH_Sort As String = " FIRMA asc, KTO asc"

    ''' <summary>
    ''' This must be called before the form is shown. It only stores its arguments; nothing is
    ''' queried until the Load handler runs.
    ''' </summary>
    Public Sub EingangsDaten( _
                               ByVal ue_AppFarbe_dgvZL1HG As String _
                             , ByVal ue_AppFarbe_dgvZL1VG As String _
                             , ByVal ue_AppFarbe_dgvZL2HG As String _
                             , ByVal ue_AppFarbe_dgvZL2VG As String _
                             , ByVal ue_AppVar_dsiBS As DataSet _
                             , ByVal ue_AppVar_DBIBS_DBTYP As String _
                             , ByVal ue_AppVar_cnnStrgDBIBS As String _
                             , ByVal ue_AppVar_FI_HOME As String _
                             , ByVal ue_Firma As Integer _
                             , ByVal ue_KtoA As String _
                             , ByVal ue_Suchtext As String _
                             , ByVal ue_Fa_BEBU As Integer _
                             )
        Try
            u_dgvZL1HG = ue_AppFarbe_dgvZL1HG
            u_dgvZL1VG = ue_AppFarbe_dgvZL1VG
            u_dgvZL2HG = ue_AppFarbe_dgvZL2HG
            u_dgvZL2VG = ue_AppFarbe_dgvZL2VG
            u_DBIBS_DBTYP = ue_AppVar_DBIBS_DBTYP
            u_cnnStrgDBIBS = ue_AppVar_cnnStrgDBIBS
            u_dsiBS = ue_AppVar_dsiBS
            u_FI_HOME = ue_AppVar_FI_HOME

            u_Firma = ue_Firma
            u_KtoA = ue_KtoA
            u_Suchtext = ue_Suchtext
            u_Fa_BEBU = ue_Fa_BEBU

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Maps function keys to the dialog buttons. F1 opens help for this form, F8 triggers OK only
    ''' while btnOk is enabled, and F7 and Escape both trigger cancel. Returning True marks the key
    ''' as handled. If an exception occurs, the function falls through and returns False.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Try
            If keyData = Keys.F1 Then
                Dim udsGlobal As New telleRioGlobal()
                udsGlobal.HilfeAufrufen(u_FI_HOME, Me.Name)
                Return True
            End If

            ' VB's And evaluates both operands, so btnOk.Enabled is read for every key. This has
            ' no side effects.
            If keyData = Keys.F8 And btnOk.Enabled Then
                btnOk.PerformClick()
                Return True
            End If

            If keyData = Keys.F7 Then
                btnAbbruch.PerformClick()
                Return True
            End If

            If keyData = Keys.Escape Then
                btnAbbruch.PerformClick()
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Passes every key to the base class unchanged. The only difference is that an exception is
    ''' reported and the function returns False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Try
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Function

    '  ###################################################################################################
    '  Read Programm
    '  ###################################################################################################
    Private Sub INIT()
        Try

            ' ###########################################################################################
            Dim odbc_cmd_Read As New Odbc.OdbcCommand
            Dim odbc_cmd_conc1 As New Odbc.OdbcCommand
            Dim xsl As String

            ' These grid properties come from GLDLLVar, not from the values passed to
            ' EingangsDaten. The layout connection string may therefore differ from the one used
            ' for the data query.
            udgFISACH.iBSFirma = GLDLLVar.Firma
            udgFISACH.iBSProgramm = Me.Name
            udgFISACH.iBSBenutzer = GLDLLVar.Benutzer
            udgFISACH.iBSLayoutName = "STANDARD"
            udgFISACH.iBSConnectionString = GLDLLVar.cnnStrgDBIBS
            udgFISACH.iBSLayoutVerwalten = True

            ' ###########################################################################################
            ' read Programm
            ' ###########################################################################################
            odbc_cmd_Read.Connection = cnnPGMDBIBS
            odbc_cmd_Read.Parameters.Clear()

            xsl = "SELECT F.FIRMA, F.KTO, F.BEZ, F.DATUM1, F.KST, F.SL_UST,F.KTOA, F.KSTTR, F.ME, F.KZ_SV, F.KZ_KTO_BB, "
            ' The select-list item that selConcat returns for these seven columns is named XALLES.
            ' It is the single column that the free-text filter in L_Suchen searches.
            xsl = xsl & selConcat(New String() {"F.KTO", "F.BEZ", "F.KST", "F.SL_UST", "F.KTOA", "F.KSTTR", "F.ME"}, "XALLES")
            xsl = xsl & " FROM FISACH F "
            ' ODBC binds ? placeholders by position, not by the parameter names. Parameters must
            ' be added in the same order as the ? markers, so FIRMA comes first and the optional
            ' KTOA second.
            xsl = xsl & " WHERE  F.FIRMA = ? "
            odbc_cmd_Read.Parameters.Add(":FIRMA", Odbc.OdbcType.Int).Value = u_Firma

            ' Only Nothing skips this filter. An empty string still adds the condition and matches
            ' only rows whose KTOA equals that empty value.
            If (u_KtoA IsNot Nothing) Then
                xsl = xsl & " AND  F.KTOA = ? "
                odbc_cmd_Read.Parameters.Add(":KTOA", Odbc.OdbcType.Char).Value = u_KtoA
            End If

            xsl = xsl & " ORDER BY  F.KTO"

            odbc_cmd_Read.CommandText = xsl
            odbc_cmd_Read.CommandType = CommandType.Text
            daFISACH.SelectCommand = odbc_cmd_Read

            Me.Cursor = Cursors.Cross

            ' Fill creates the table FISACH inside dsPGM. mache_Statistik and the DataView below
            ' look it up by that name.
            daFISACH.Fill(dsPGM, "FISACH")

            dvFISACH = New DataView(dsPGM.Tables("FISACH"))
            dvFISACH.Sort = dvFISACH_Sort
            ' An empty RowFilter shows every row until L_Suchen sets a search expression.
            dvFISACH.RowFilter = ""

            Me.Cursor = Cursors.WaitCursor

            ' Binding the DataView raises InitializeLayout and then InitializeRow for each row.
            ' The grid therefore shows the DataView's sort and filter, not the table's own row
            ' order.
            udgFISACH.DataSource = dvFISACH

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub


#Region "udgFISACH"
    ''' <summary>
    ''' Selects the row that has just been activated, so keyboard navigation and clicks both keep
    ''' the highlighted row the same as ActiveRow, which btnOk_Click reads.
    ''' </summary>
    Private Sub udgFISACH_AfterRowActivate(sender As Object, e As EventArgs) Handles udgFISACH.AfterRowActivate
        Try
            If udgFISACH.ActiveRow IsNot Nothing Then
                udgFISACH.ActiveRow.Selected = True
            End If
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    Private Sub udgFISACH_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles udgFISACH.InitializeLayout
        Try
            ' XSPERRE and XREST are unbound columns added only to the grid, so they are not part
            ' of the query. XSPERRE holds the lock button and XREST is a 1-pixel filler column.
            e.Layout.Bands(0).Columns.Add("XSPERRE")
            e.Layout.Bands(0).Columns.Add("XREST")
            udgFISACH.RowUpdateCancelAction = RowUpdateCancelAction.DiscardChanges
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            ' RowSelectors is set to True again further down, and that later value is the one in
            ' effect. The row selector header then carries the filter image used as a clear-filter
            ' button.
            e.Layout.Override.RowSelectors = DefaultableBoolean.[False]

            e.Layout.Override.SelectTypeRow = SelectType.Single

            e.Layout.Override.SelectTypeCell = SelectType.None
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(udgFISACH)

            With udgFISACH.DisplayLayout.Bands(0)

                ' Every column is first made read-only, filterable and skipped by Tab. The Select
                ' Case then gives each known key its caption and width. Keys are lowercased, so a
                ' column named KTO matches "kto".
                For Each InitCol As UltraWinGrid.UltraGridColumn In .Columns
                    InitCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    InitCol.AllowRowFiltering = DefaultableBoolean.True
                    InitCol.TabStop = False

                    Select Case InitCol.Key.ToLower
                        Case "xsperre"
                            InitCol.Header.Caption = ""
                            InitCol.Width = 35
                            InitCol.MaxWidth = 35
                            InitCol.Header.ToolTipText = "mit Sperre"
                            InitCol.AllowRowFiltering = DefaultableBoolean.False
                            InitCol.Style = UltraWinGrid.ColumnStyle.Button
                            InitCol.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
                            InitCol.CellButtonAppearance.Image = My.Resources.stop_16
                            InitCol.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            InitCol.CellButtonAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                            InitCol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                        Case "kto"
                            InitCol.Header.Caption = "Konto"
                            InitCol.Width = 65
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.ToolTipText = "Konto"

                        Case "ktoa"
                            InitCol.Header.Caption = "Art"
                            InitCol.Width = 35
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            InitCol.Header.ToolTipText = "Kontenart"

                        Case "bez"
                            InitCol.Header.Caption = "Bezeichnung"
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            InitCol.Width = 180
                            InitCol.Header.ToolTipText = "Kontenbezeichnung"

                        Case "datum1"
                            InitCol.Header.Caption = "Sperre ab"
                            InitCol.Width = 70
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.ToolTipText = "gesperrt ab"

                        Case "sl_ust"
                            InitCol.Header.Caption = "Steuer"
                            InitCol.Width = 55
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Format = "000"
                            InitCol.AllowRowFiltering = DefaultableBoolean.True
                            InitCol.Header.ToolTipText = "Steuerschlüssel"

                        Case "me"
                            InitCol.Header.Caption = "ME"
                            InitCol.Width = 50
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            InitCol.AllowRowFiltering = DefaultableBoolean.True
                            InitCol.Header.ToolTipText = "Mengeneinheit"

                        Case "kst"
                            InitCol.Header.Caption = "feste Kst."
                            InitCol.Width = 85
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.ToolTipText = "feste Kostenstelle"

                        Case "ksttr"
                            InitCol.Header.Caption = "Kostenträger"
                            InitCol.Width = 85
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            InitCol.Header.ToolTipText = "Kostenträger"

                        Case "kz_sv"
                            InitCol.Header.Caption = "SV"
                            InitCol.Width = 40
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            InitCol.Header.ToolTipText = "SV"

                        Case "xrest"
                            InitCol.Header.Caption = ""
                            InitCol.Width = 1
                            InitCol.AllowRowFiltering = DefaultableBoolean.False
                            InitCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            InitCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case Else
                            ' Any column without a case here is hidden, including XALLES and
                            ' KZ_KTO_BB.
                            InitCol.Hidden = True
                    End Select
                Next

                ' The counter starts at -1 so that the first increment places XSPERRE at position
                ' 0. The columns then run 0 to 10 in the order listed, from XSPERRE to XREST.
                Dim intCol As Integer = -1

                intCol += 1
                .Columns("XSPERRE").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("KTO").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("KTOA").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("BEZ").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("DATUM1").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("SL_UST").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("ME").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("KST").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("KSTTR").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("KZ_SV").Header.VisiblePosition = intCol
                intCol += 1
                .Columns("XREST").Header.VisiblePosition = intCol

                ' The value list maps stored values to display text, and a stored value must match
                ' exactly. "B " with its trailing space shows as "Best.", while a plain "B" would
                ' have no match.
                Dim vlKTOA As New ValueList
                vlKTOA.ValueListItems.Add("B ", "Best.")
                vlKTOA.ValueListItems.Add("E ", "Erf.")
                vlKTOA.ValueListItems.Add("S ", "stat.")

                .Columns("KTOA").ValueList = vlKTOA
                .Columns("KTOA").Style = UltraWinGrid.ColumnStyle.DropDownList

                ' Both the T/F form and the True/False form are listed, so either kind of stored
                ' flag shows "Ja" for true and a blank for false.
                Dim vlKZ_SV As New ValueList
                vlKZ_SV.ValueListItems.Add("T", "Ja")
                vlKZ_SV.ValueListItems.Add("F", " ")
                vlKZ_SV.ValueListItems.Add("True", "Ja")
                vlKZ_SV.ValueListItems.Add("False", " ")

                .Columns("KZ_SV").ValueList = vlKZ_SV
                .Columns("KZ_SV").Style = UltraWinGrid.ColumnStyle.DropDownList

                .Columns("KZ_KTO_BB").ValueList = vlKZ_SV
                .Columns("KZ_KTO_BB").Style = UltraWinGrid.ColumnStyle.DropDownList

            End With

            ' Sets the status text once the layout exists, because the count reads udgFISACH.Rows.
            Call mache_Statistik()

            If udgFISACH.iBSLayoutVerwalten = True Then
                udgFISACH.iBSLayoutLaden()
            End If

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes "filtered count von total count" into the status bar. The first number comes from the
    ''' grid's FilteredInRowCount, so both the DataView search and the grid's own column filters
    ''' reduce it. The second number is the full table. For example, 3 and 120 give "3 Sätze von 120
    ''' Sätzen angezeigt".
    ''' </summary>
    Private Sub mache_Statistik()
        Try
            Dim u_plural As String

            ' The total is followed by "von", so its plural needs the dative form "Sätzen". With
            ' one row the text reads "1 Satz von 1 Satz".
            If dsPGM.Tables("FISACH").Rows.Count = 1 Then
                u_plural = "Satz"
            Else
                u_plural = "Sätzen"
            End If

            Dim u_pluralF As String

            If udgFISACH.Rows.FilteredInRowCount = 1 Then
                u_pluralF = "Satz"
            Else
                u_pluralF = "Sätze"
            End If

            tsslHinweis.Text = udgFISACH.Rows.FilteredInRowCount.ToString _
                                & " " & u_pluralF & " von " _
                                & dsPGM.Tables("FISACH").Rows.Count _
                                & " " & u_plural & " angezeigt "

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Turns the search box text into a DataView RowFilter that requires every word to appear
    ''' somewhere in XALLES. The order of the words does not matter. An empty box leaves xSuch
    ''' empty, which clears the filter.
    ''' </summary>
    Private Sub L_Suchen()
        Try
            ' ###################################################################
            Dim xSuch As String = ""
            Dim objWords() As String
            Dim sw As Integer

            ' This local variable hides the field u_Suchtext, so the text passed in EingangsDaten
            ' is not changed here.
            Dim u_Suchtext As String = Me.txtSuchtext.Text.Trim

            If u_Suchtext <> "" Then

                ' Mehrfache Leerzeichen eleminieren
                Do
                    ' Each pass halves the runs of spaces, and the loop ends when no double space
                    ' remains. Split then yields no empty words, each of which would otherwise
                    ' become a LIKE '%%' condition.
                    u_Suchtext = u_Suchtext.Replace("  ", " ")
                Loop Until InStr(u_Suchtext, "  ") = 0

                objWords = u_Suchtext.Split(CType(" ", Char))

                For sw = 0 To CInt(objWords.Length - 1)
                    ' In a DataView LIKE, the characters *, %, [ and ] are special. Wrapping each
                    ' one in brackets makes it match literally; for example, 10% becomes 10[%].
                    objWords(sw) = System.Text.RegularExpressions.Regex.Replace(objWords(sw), "[\*%\[\]]", "[$0]")
                    If sw = 0 Then
                        ' Single quotes are doubled so the word stays inside the string literal.
                        ' For example, "4800 Bank" produces "XALLES like '%4800%' and XALLES like
                        ' '%Bank%'".
                        xSuch = "XALLES like '%" & objWords(sw).Replace("'", "''") & "%'"
                    Else
                        xSuch = xSuch & " and " & "XALLES like '%" & objWords(sw).Replace("'", "''") & "%'"
                    End If
                Next
            End If

            dvFISACH.RowFilter = xSuch

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' The order of steps matters here. The connection must be open before INIT fills the table,
    ''' and the search text is appended only after INIT. Appending raises TextChanged, which runs
    ''' L_Suchen against dvFISACH; before INIT that variable is still Nothing.
    ''' </summary>
    Private Sub FIAWSACHKTO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cnnPGMDBIBS.ConnectionString = u_cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            Me.Cursor = Cursors.WaitCursor

            Call Me.INIT()
            cnnPGMDBIBS.Close()

            If Not u_Suchtext Is Nothing Then
                ' Pre-filling the box applies the caller's search at once through
                ' txtSuchtext_TextChanged.
                Me.txtSuchtext.AppendText(u_Suchtext)
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Cancel closes and disposes the form and leaves u_Kto empty, so the caller can tell that
    ''' nothing was chosen.
    ''' </summary>
    Private Sub btnAbbruch_Click(sender As Object, e As EventArgs) Handles btnAbbruch.Click
        Try
            Me.Close()     ' nur das Formular wird geschlossen
            MyBase.Dispose() ' gibt alle vom Formular beanspruchten Ressourcen frei
            u_Kto = ""

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' When the grid has a search row, a VisibleRowCount of 2 means the filter row plus a
            ' single data row. That row is activated so OK picks it even if the user never clicked
            ' it.
            If GLDLLVar.SuchzeileInGrid = True Then
                If udgFISACH.Rows.VisibleRowCount = 2 Then
                    For Each row As UltraGridRow In udgFISACH.Rows
                        If (Not row.IsFilterRow) AndAlso (Not row.IsFilteredOut) Then
                            udgFISACH.ActiveRow = row
                            Exit For
                        End If
                    Next
                End If
            End If

            If udgFISACH.ActiveRow IsNot Nothing Then
                ' ToString on a DBNull cell value gives an empty string, so a row without KTO or
                ' BEZ returns "" rather than failing.
                u_Kto = udgFISACH.ActiveRow.Cells("KTO").Value.ToString
                u_Bez = udgFISACH.ActiveRow.Cells("BEZ").Value.ToString
            Else
                u_Kto = ""
                u_Bez = ""
            End If

            Me.Close()     ' nur das Formular wird geschlossen
            MyBase.Dispose() ' gibt alle vom Formular beanspruchten Ressourcen frei

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The filter is applied first, so the status count that follows already reflects the new
    ''' search.
    ''' </summary>
    Private Sub txtSuchtext_TextChanged(sender As Object, e As EventArgs) Handles txtSuchtext.TextChanged
        Try
            Call L_Suchen()
            mache_Statistik()
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a row behaves like OK, because the row was activated when it was clicked.
    ''' </summary>
    Private Sub udgFISACH_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles udgFISACH.DoubleClickRow
        Try
            btnOk.PerformClick()

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Changes to the grid's own column filters also change FilteredInRowCount, so the status text
    ''' is rebuilt here as well.
    ''' </summary>
    Private Sub udgFISACH_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles udgFISACH.AfterRowFilterChanged
        Try
            Call mache_Statistik()

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The row selector header button is used to clear all filters instead of opening the column
    ''' chooser. Loesche_alle_Filter is created on the grid, and the chooser is always cancelled,
    ''' even when an exception occurs.
    ''' </summary>
    Private Sub udgFISACH_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles udgFISACH.BeforeColumnChooserDisplayed
        Try
            Dim Filterloeschen As New Loesche_alle_Filter(udgFISACH)
            e.Cancel = True
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Only rows with a DATUM1 value keep the stop button in XSPERRE. Rows where telleRioStr gives
    ''' an empty string get a plain cell there.
    ''' </summary>
    Private Sub udgFISACH_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles udgFISACH.InitializeRow
        Try
            ' The cell-level Style overrides the column's Button style for this row only. The
            ' NoEdit activation set on the column in InitializeLayout still applies, so the plain
            ' cell stays read-only.
            If iBSStr(e.Row.Cells("DATUM1").Value) = "" Then
                e.Row.Cells("XSPERRE").Style = UltraWinGrid.ColumnStyle.Edit
            End If

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub

End Class
