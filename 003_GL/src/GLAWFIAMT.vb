' Shows the FIFIAMT table in a grid as a dialog for picking one tax-office row, optionally limited
' to one LS value, and narrowed further by a free-text search and the grid's own column filters.
' The caller must call one EingangsDaten overload before the form loads, because Load reads the
' stored LS and search text. Load opens the connection and InitPGM fills the DataSet and binds the
' DataView, which makes the grid raise InitializeLayout to set up its columns. Typing then drives
' L_Suchen, and each filter change refreshes the status line. OK or Cancel writes the outcome into
' the public u_ fields, which the caller reads after the form has closed.
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports sev.Diagnostics
Imports iBSWindowsControls2
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinTree
Imports System.Data
Imports Infragistics.Win.UltraWinMaskedEdit
Partial Public Class GLAWFIAMT

    ''' <summary>
    ''' The four colour fields use "_nothing_" to mean no colour was passed; InitializeLayout then
    ''' uses Color.Empty, and otherwise resolves the text with Color.FromName.
    ''' </summary>
    Private u_dgvZL1HG As String = "_nothing_"
    Private u_dgvZL1VG As String = "_nothing_"
    Private u_dgvZL2HG As String = "_nothing_"
    Private u_dgvZL2VG As String = "_nothing_"
    ''' <summary>
    ''' Nothing here means no WHERE clause, so InitPGM loads every row of the table.
    ''' </summary>
    Private u_LS As String = Nothing
    Private u_Suchtext As String = Nothing

    ''' <summary>
    ''' The public fields hold the result. After OK with no active row, or after Cancel, u_NR is 0,
    ''' which the caller can take as no choice made.
    ''' </summary>
    Public u_NR As Long = 0
    Public u_FINANZAMT As String = Nothing
    Public u_Bundesland As String = Nothing


    Private cnnPGMDBIBS As New OdbcConnection()
    Private cnnPGMDBNEFA As New OdbcConnection()

    Private KeineEvents As Boolean = True

    Private dsPGM As New DataSet()
    Private daFIFIAMT As New OdbcDataAdapter
    Private dvFIFIAMT As DataView
    ''' <summary>
    ''' This sort is applied to the DataView after every fill. It matches the SQL ORDER BY, so the
    ''' first display is ordered by number before the user sorts by header clicks.
    ''' </summary>
    Private dvFIFIAMT_Sort As String = " NR asc"


    ''' <summary>
    ''' This overload leaves the four colour fields at "_nothing_", so the grid rows keep their
    ''' default colours.
    ''' </summary>
    Public Sub EingangsDaten(ByVal ue_LS As String,
                             ByVal ue_Suchtext As String)

        Try
            u_LS = ue_LS
            u_Suchtext = ue_Suchtext

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    Public Sub EingangsDaten(ByVal ue_AppFarbe_dgvZL1HG As String, ByVal ue_AppFarbe_dgvZL1VG As String,
                            ByVal ue_AppFarbe_dgvZL2HG As String, ByVal ue_AppFarbe_dgvZL2VG As String,
                            ByVal ue_LS As String,
                             ByVal ue_Suchtext As String)
        Try
            u_dgvZL1HG = ue_AppFarbe_dgvZL1HG
            u_dgvZL1VG = ue_AppFarbe_dgvZL1VG
            u_dgvZL2HG = ue_AppFarbe_dgvZL2HG
            u_dgvZL2VG = ue_AppFarbe_dgvZL2VG

            u_LS = ue_LS
            u_Suchtext = ue_Suchtext

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens the help for this form's Name. F8 acts as OK only while btnOk is enabled. F7 and
    ''' Escape both act as Cancel. Returning True stops further handling of the key. If an exception
    ''' is logged, the function returns the Boolean default False.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        Try
            If keyData = Keys.F1 Then
                Dim glob As New telleRioGlobal
                glob.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Name)
                Return True
            ElseIf keyData = Keys.F8 And btnOk.Enabled Then
                btnOk.PerformClick()
                Return True
            ElseIf keyData = Keys.F7 Then
                btnAbbruch.PerformClick()
                Return True
            ElseIf keyData = Keys.Escape Then
                btnAbbruch.PerformClick()
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' This override only passes the key on to the base class. If that call throws, the error is
    ''' logged and the key counts as not handled.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Try
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Function


    Private Sub InitPGM()
        Try
            Dim commandDB_ZL As New OdbcCommand
            Dim commandDB_LS As New OdbcCommand


            Dim SQL As String = ""


            commandDB_ZL.Connection = cnnPGMDBIBS
            commandDB_ZL.Parameters.Clear()

            ' The XALLES column returned by selConcat is built from the listed fields. L_Suchen
            ' searches only that column, so a field left out of this list cannot be found by the
            ' free-text search. FINANZAMT, OEFFNUNG, EMAIL and URL are selected but are not in
            ' that list.
            SQL = "SELECT NR ,RTRIM(LS) AS LS, FINANZAMT, NAME1, NAME2, STR, RTRIM(LKZ) AS LKZ, PLZ, ORT, BL, TEL, FAX, BANK, BANK_KTO, BLZ, OEFFNUNG, EMAIL, URL, " &
        " " & GLModule.selConcat({"NR", "LS", "NAME1", "NAME2", "STR", "LKZ", "PLZ", "ORT", "BL", "TEL", "FAX", "BANK", "BANK_KTO", "BLZ"}, "XALLES") &
        " FROM FIFIAMT "

            ' ODBC binds "?" placeholders by position, so the name ":LS" does not affect binding.
            ' The value is bound as Char, and the SELECT trims LS only in its output.
            If u_LS IsNot Nothing Then
                SQL = SQL & " WHERE  LS = ? "
                commandDB_ZL.Parameters.Add(":LS", OdbcType.Char).Value = u_LS
            End If
            SQL = SQL & " ORDER BY  NR "

            commandDB_ZL.CommandText = SQL
            commandDB_ZL.CommandType = CommandType.Text

            daFIFIAMT.SelectCommand = commandDB_ZL
            Me.Cursor = Cursors.WaitCursor
            ' Fill relies on the connection that Load opened beforehand.
            daFIFIAMT.Fill(dsPGM, "FIFIAMT")
            ' The grid is bound to this DataView rather than to the table, so that L_Suchen can
            ' narrow the rows through RowFilter.
            dvFIFIAMT = New DataView(dsPGM.Tables("FIFIAMT"))
            dvFIFIAMT.Sort = dvFIFIAMT_Sort
            dvFIFIAMT.RowFilter = ""
            Me.Cursor = Cursors.WaitCursor

            ' Binding the data source makes the grid raise InitializeLayout. That handler needs
            ' dsPGM's FIFIAMT table to exist, which is why the fill comes first.
            udgFIFIAMT.DataSource = dvFIFIAMT

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Activating a row by keyboard or click also selects it, so the highlight follows the row that
    ''' btnOk reads.
    ''' </summary>
    Private Sub udgFIFIAMT_AfterRowActivate(sender As Object, e As EventArgs) Handles udgFIFIAMT.AfterRowActivate
        Try
            If udgFIFIAMT.ActiveRow IsNot Nothing Then udgFIFIAMT.ActiveRow.Selected = True
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' This handler runs when the grid gets its data source. It applies the caller's colours for
    ''' normal and alternate rows, builds the lookup list for country codes, configures each column,
    ''' sets the column order and writes the first status line.
    ''' </summary>
    Private Sub udgFISACH_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles udgFIFIAMT.InitializeLayout
        Try

            Dim band As UltraGridBand = udgFIFIAMT.DisplayLayout.Bands(0)

            With band.Override

                If u_dgvZL1HG = "_nothing_" Then
                    .RowAppearance.BackColor = Color.Empty
                Else
                    .RowAppearance.BackColor = Color.FromName(u_dgvZL1HG)
                End If
                If u_dgvZL1VG = "_nothing_" Then
                    .RowAppearance.ForeColor = Color.Empty
                Else
                    .RowAppearance.ForeColor = Color.FromName(u_dgvZL1VG)
                End If
                If u_dgvZL2HG = "_nothing_" Then
                    .RowAlternateAppearance.BackColor = Color.Empty
                Else
                    .RowAlternateAppearance.BackColor = Color.FromName(u_dgvZL2HG)
                End If
                If u_dgvZL2VG = "_nothing_" Then
                    .RowAlternateAppearance.ForeColor = Color.Empty
                Else
                    .RowAlternateAppearance.ForeColor = Color.FromName(u_dgvZL2VG)
                End If

            End With


            ' DATEN in the GLPARAM row "LAND" holds code and display pairs. The loop only ends
            ' once GetErstesItem has shortened Inhalt to blank, and pairs with a blank code or
            ' blank text are skipped.
            Dim myValueList As New Infragistics.Win.ValueList
            Dim Datenwert As String = ""
            Dim Anzeigewert As String = ""
            Dim dtrZeile As DataRow
            dtrZeile = DBZugriff.GetGLPARAM_1ROW(0, "LAND", "#")
            If dtrZeile IsNot Nothing Then
                Dim Inhalt As String = dtrZeile("DATEN").ToString
                Do While Inhalt.Trim <> ""
                    UFModule.GetErstesItem(Inhalt, Datenwert, Anzeigewert)
                    If Datenwert.TrimEnd <> "" AndAlso Anzeigewert.TrimEnd <> "" Then
                        myValueList.ValueListItems.Add(Datenwert.TrimEnd, Anzeigewert.TrimEnd)
                    End If
                Loop
            End If

            ' Every column is read-only, can be filtered and is skipped by Tab, so the grid serves
            ' only to choose a row.
            For Each icol As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                icol.CellActivation = Activation.NoEdit
                icol.AllowRowFiltering = DefaultableBoolean.True
                icol.TabStop = False

                Select Case icol.Key.ToLower
                    Case "nr"
                        icol.Header.Caption = "Nr."
                        icol.Width = 50
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        icol.Header.ToolTipText = "Finanzamtsnummer"

                    Case "ls"
                        icol.Header.Caption = "Land"
                        icol.Width = 80
                        ' LS and LKZ share one value list, so both columns show the display text
                        ' for a stored code instead of the raw code.
                        icol.ValueList = myValueList
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Land"

                    Case "name1"
                        icol.Header.Caption = "Name1"
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Width = 100
                        icol.Header.ToolTipText = "Name1"

                    Case "name2"
                        icol.Header.Caption = "Name2"
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Width = 100
                        icol.Header.ToolTipText = "Name2"
                    Case "str"
                        icol.Header.Caption = "Straße"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Straße"
                    Case "lkz"
                        icol.Header.Caption = "LKZ"
                        icol.Width = 80
                        icol.ValueList = myValueList
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.AllowRowFiltering = DefaultableBoolean.True
                        icol.Header.ToolTipText = "Länderkennzeichen"


                    Case "plz"
                        icol.Header.Caption = "PLZ"
                        icol.Width = 60
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.AllowRowFiltering = DefaultableBoolean.True
                        icol.Header.ToolTipText = "Postleitzahl"

                    Case "ort"
                        icol.Header.Caption = "Ort"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Ort"

                    Case "bl"
                        icol.Header.Caption = "Bundesland"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Bundesland"

                    Case "tel"
                        icol.Header.Caption = "Telefon"
                        icol.Width = 60
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.AllowRowFiltering = DefaultableBoolean.True
                        icol.Header.ToolTipText = "Telefon"
                    Case "fax"
                        icol.Header.Caption = "Fax"
                        icol.Width = 60
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.AllowRowFiltering = DefaultableBoolean.True
                        icol.Header.ToolTipText = "Fax"

                    Case "bank"
                        icol.Header.Caption = "Bankverbindung"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Bankverbindung"
                    Case "bank_kto"
                        icol.Header.Caption = "Kontonummer"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Kontonummer"
                    Case "blz"
                        icol.Header.Caption = "BLZ"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "BLZ"
                    Case "oeffnung"
                        icol.Header.Caption = "Öffnungszeiten"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "Öffnungszeiten"
                    Case "email"
                        icol.Header.Caption = "email"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "email"
                    Case "url"
                        icol.Header.Caption = "URL"
                        icol.Width = 100
                        icol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        icol.Header.ToolTipText = "URL"

                    ' Columns without a case, such as FINANZAMT and XALLES, are hidden but stay in
                    ' the row. btnOk still reads FINANZAMT from them, and the search filter still
                    ' uses XALLES.
                    Case Else
                        icol.Hidden = True
                End Select

            Next

            udgFIFIAMT.RowUpdateCancelAction = 1
            udgFIFIAMT.Text = ""

            ' ExtendLastColumn widens the last visible column to fill any space left in the grid.
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

            'Zelle / Zeile markieren
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None

            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            ' Clicking a header adds that column to a multi-column sort instead of replacing the
            ' current sort.
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            ' The row-selector header shows a column-chooser button with a filter icon.
            ' BeforeColumnChooserDisplayed takes over its click.
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            ' The column order is numbered from 0 to 16 in sequence. Columns("…") throws if a name
            ' is not in the SELECT, so renaming a field in InitPGM needs a matching change here.
            Dim VisiblePosition As Integer
            VisiblePosition = -1

            VisiblePosition += 1
            band.Columns("NR").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("LS").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("NAME1").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("NAME2").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("STR").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("LKZ").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("PLZ").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("ORT").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("BL").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("TEL").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("FAX").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("BANK").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("BANK_KTO").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("BLZ").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("OEFFNUNG").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("EMAIL").Header.VisiblePosition = VisiblePosition
            VisiblePosition += 1
            band.Columns("URL").Header.VisiblePosition = VisiblePosition

            ' The status line is first written here, once the rows are bound.
            mache_Statistik()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' This writes "shown of total" into the status bar. The total counts every row of the filled
    ''' table, while FilteredInRowCount leaves out rows removed by the search and by the grid's
    ''' column filters. For 120 rows with 3 left, it shows "3 Sätze von 120 Sätzen angezeigt". The
    ''' singular forms are used only for a count of exactly 1.
    ''' </summary>
    Private Sub mache_Statistik()
        Try
            Dim Satz As String
            Dim Saetze As String

            ' After "von" the total needs the dative form, so the plural here is "Sätzen". The
            ' shown count uses "Sätze".
            If dsPGM.Tables("FIFIAMT").Rows.Count = 1 Then
                Satz = "Satz"
            Else
                Satz = "Sätzen"
            End If

            If udgFIFIAMT.Rows.FilteredInRowCount = 1 Then
                Saetze = "Satz"
            Else
                Saetze = "Sätze"
            End If
            tsslHinweis.Text =
                udgFIFIAMT.Rows.FilteredInRowCount.ToString & " " & Saetze & " " & "von" & " " & dsPGM.Tables("FIFIAMT").Rows.Count & " " & Satz & " " & "angezeigt" & " "

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' This turns the search text into a DataView RowFilter. Each word must appear somewhere in
    ''' XALLES, in any order. With the default DataSet settings the match ignores case. An empty
    ''' search gives an empty filter, which shows every loaded row again.
    ''' </summary>
    Private Sub L_Suchen()
        Try

            Dim Filter As String = ""
            Dim Suche As String = txtSuchtext.Text.Trim
            If Suche = "" Then
            Else
                ' One Replace pass does not collapse runs of three or more spaces: "a   b" becomes
                ' "a  b". The loop repeats until no double space is left, so Split never yields
                ' empty words.
                Do
                    Suche = Suche.Replace("  ", " ")
                Loop While InStr(Suche, "  ") <> 0
                Dim Worte As String() = Suche.Split(CChar(" "))
                For i = 0 To Worte.Length - 1
                    ' *, %, [ and ] are put in brackets so they match as themselves.
                    Worte(i) = System.Text.RegularExpressions.Regex.Replace(Worte(i), "[\*%\[\]]", "[$0]")
                    If i = 0 Then
                        ' Single quotes are doubled so a word cannot end the string literal. For
                        ' "bad hom" the filter becomes "XALLES like '%bad%' and XALLES like
                        ' '%hom%'".
                        Filter = "XALLES like '%" & Worte(i).Replace("'", "''") & "%'"
                    Else
                        Filter = Filter & " and XALLES like '%" & Worte(i).Replace("'", "''") & "%'"
                    End If
                Next
            End If

            dvFIFIAMT.RowFilter = Filter

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' The order matters: the connection must be open before InitPGM fills the data. The search
    ''' text is added only after binding, because appending it raises TextChanged, which filters
    ''' dvFIFIAMT. If opening fails, the rest is skipped and the Finally block still resets the
    ''' cursor.
    ''' </summary>
    Private Sub GLAWFIAMT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.WaitCursor
            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()


            InitPGM()

            If u_Suchtext IsNot Nothing Then
                txtSuchtext.AppendText(u_Suchtext)
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' u_NR and u_FINANZAMT are reset after Dispose. They are plain fields of the form, so the
    ''' caller still reads them after it has closed. u_Bundesland keeps whatever value it already
    ''' had.
    ''' </summary>
    Private Sub btnAbbruch_Click(sender As Object, e As EventArgs) Handles btnAbbruch.Click
        Try

            Me.Close()
            Me.Dispose()

            u_NR = 0
            u_FINANZAMT = Nothing

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The result comes from the active row, not from the selection, although AfterRowActivate
    ''' keeps the two together. With no active row, the three result fields are cleared before the
    ''' form closes.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            If udgFIFIAMT.ActiveRow IsNot Nothing Then
                u_NR = iBSLng(udgFIFIAMT.ActiveRow.Cells("NR").Value)
                u_FINANZAMT = iBSStr(udgFIFIAMT.ActiveRow.Cells("FINANZAMT").Value).Trim
                u_Bundesland = iBSStr(udgFIFIAMT.ActiveRow.Cells("BL").Value).Trim
            Else
                u_NR = 0
                u_FINANZAMT = Nothing
                u_Bundesland = Nothing
            End If
            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Every keystroke filters the rows again and then recounts them for the status bar, in that
    ''' order, so the count reflects the new filter.
    ''' </summary>
    Private Sub txtSuchtext_TextChanged(sender As Object, e As EventArgs) Handles txtSuchtext.TextChanged
        Try

            L_Suchen()
            mache_Statistik()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a row acts like OK. PerformClick has no effect while btnOk is disabled.
    ''' </summary>
    Private Sub udgFIFIAMT_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles udgFIFIAMT.DoubleClickRow
        Try

            btnOk.PerformClick()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Column filters set in the grid change FilteredInRowCount without touching the search box, so
    ''' the status line is refreshed here as well.
    ''' </summary>
    Private Sub udgFIFIAMT_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles udgFIFIAMT.AfterRowFilterChanged
        Try
            mache_Statistik()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The column chooser never opens, because Cancel is set both on success and when an error
    ''' occurs. A Loesche_alle_Filter is built with the grid instead. It is not kept, so whatever it
    ''' does must happen in its constructor.
    ''' </summary>
    Private Sub udgFIFIAMT_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles udgFIFIAMT.BeforeColumnChooserDisplayed
        Try
            Dim obj_Loesche_alle_Filter As New Loesche_alle_Filter(Me.udgFIFIAMT)

            e.Cancel = True
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            e.Cancel = True
        End Try
    End Sub
End Class
