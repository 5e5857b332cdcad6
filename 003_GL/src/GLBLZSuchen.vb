' Shows a dialog for picking a bank row from the GLBANKDB table. On load it opens an ODBC
' connection and reads every row into a DataTable, and the grid shows that data through a
' DataView. Typing in txtSuchen narrows the view so that each typed word must occur in XALLES.
' btnOK or a double-click copies the matching DataTable row into RueckdrGLBANKDB and closes with
' OK. In any mode other than "F2", an empty or single-row result closes the form at once, without
' user input.
Imports Infragistics.Win

Partial Public Class GLBLZSuchen

    Dim KeineEvents As Boolean = True

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; InitPGM relies on it already being open.
    ''' </summary>
    Dim cnnPGM As New Odbc.OdbcConnection
    Dim dsPGM As New DataSet
    Dim dtGLBANKDB As New DataTable

    ''' <summary>
    ''' Stays Nothing until InitPGM fills the table, so a TextChanged event before that goes to the
    ''' Catch block.
    ''' </summary>
    Dim dvGLBANKDB As DataView = Nothing

    ''' <summary>
    ''' With "F2" the grid is always shown; any other value lets InitPGM decide the result by itself
    ''' when zero or one row is visible.
    ''' </summary>
    Public EinSuchArt As String = "F2"
    ''' <summary>
    ''' Initial search text, put into txtSuchen so the grid opens already filtered.
    ''' </summary>
    Public EinBLZ As String = ""
    ''' <summary>
    ''' The chosen row from dtGLBANKDB; Nothing if the user cancels or nothing matched.
    ''' </summary>
    Public RueckdrGLBANKDB As DataRow

    ''' <summary>
    ''' F1 opens help for this form. F7 and Escape act as the Ende button, and F8 acts as OK. All
    ''' other keys get the default dialog handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim tellerioGlobal As New telleRioGlobal
            tellerioGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Turns Enter into Tab only when LParam has exactly this value. Any other Enter goes on to the
    ''' base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        'Returntaste
        If keyData = Keys.Enter Then
            Dim lKey As Integer = msg.LParam.ToInt32
            If lKey = 18612225 Then    'obere Returntaste (auf der Haupttastatur)
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Dim cmdSTM As Odbc.OdbcCommand = Nothing
        Dim daPGM As Odbc.OdbcDataAdapter = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            cmdSTM = New Odbc.OdbcCommand()
            cmdSTM.Connection = cnnPGM
            ' XALLES is the column that GLModule.selConcat is asked to build from BLZ, VKBEZ, PLZ,
            ' ORT and BIC, and the search filter tests only that column. LFDNR is read so btnOK
            ' can tell apart rows that share a BLZ.
            cmdSTM.CommandText = "SELECT BLZ, VKBEZ, PLZ, ORT, BIC, KZ_BLZ_EIGEN, LFDNR, " & GLModule.selConcat({"BLZ", " VKBEZ", " PLZ", " ORT", " BIC"}, "XALLES") & " FROM GLBANKDB"
            cmdSTM.CommandType = CommandType.Text
            daPGM = New Odbc.OdbcDataAdapter(cmdSTM)
            daPGM.Fill(dtGLBANKDB)
            dvGLBANKDB = New DataView(dtGLBANKDB)

            ' Setting the text raises txtSuchen_TextChanged, which filters dvGLBANKDB before the
            ' count check below. If EinBLZ is empty, the text does not change, so the count covers
            ' the whole table.
            txtSuchen.Text = EinBLZ

            If EinSuchArt = "F2" Then
            Else
                ' Returning False makes Load close the form with DialogResult OK. RueckdrGLBANKDB
                ' is Nothing for no match, or holds the single row for exactly one match.
                If dvGLBANKDB.Count = 0 Then
                    RueckdrGLBANKDB = Nothing
                    Return False
                ElseIf dvGLBANKDB.Count = 1 Then
                    RueckdrGLBANKDB = dvGLBANKDB(0).Row
                    Return False
                End If
            End If

            ugGLBANKDB.DataSource = dvGLBANKDB
            If ugGLBANKDB.Rows.Count > 0 Then
                ugGLBANKDB.Rows(0).Activated = True
                ugGLBANKDB.Rows(0).Selected = True
            End If

            Return True

        Catch ex As Exception
            ' Any error also returns False, so Load closes the form with OK and RueckdrGLBANKDB
            ' unchanged.
            Dim neuError As New Fehlermeldung(New StackTrace(), ex, False, "")
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub GLBLZSuchen_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGM.Open()

            ' When InitPGM gives False the form closes before it is shown. A form that is not
            ' modal is disposed here as well.
            If Not InitPGM() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

            txtSuchen.Select()
            ' Puts the caret after the preset text so the user can keep typing.
            txtSuchen.SelectionStart = txtSuchen.Text.Length

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub GLBLZSuchen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Cursor = Cursors.Default
        ' Closing the connection here covers every way the form can close, including the early
        ' close in Load.
        cnnPGM.Close()
    End Sub

    Private Sub dgvBBKSTK_DoubleClick(sender As Object, e As EventArgs)
        btnOK.PerformClick()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' With no active row the click does nothing and the dialog stays open.
        If ugGLBANKDB.ActiveRow Is Nothing Then Exit Sub

        ' The grid row belongs to the DataView, so the matching DataTable row is found by trimmed
        ' BLZ plus LFDNR. If several rows match, the last one wins.
        For Each drGLBANKDB As DataRow In Me.dtGLBANKDB.Rows
            If drGLBANKDB("BLZ").ToString.TrimEnd = ugGLBANKDB.ActiveRow.Cells("BLZ").Value.ToString.TrimEnd AndAlso
                    drGLBANKDB("LFDNR").ToString.TrimEnd = ugGLBANKDB.ActiveRow.Cells("LFDNR").Value.ToString.TrimEnd Then
                RueckdrGLBANKDB = drGLBANKDB
            End If
        Next

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        ' vbCancel is DialogResult.Cancel (2), so callers can tell this apart from OK.
        Me.DialogResult = vbCancel
        Me.Close()
    End Sub

    Private Sub ugGLPLZ_DoubleClickRow(sender As Object, e As UltraWinGrid.DoubleClickRowEventArgs) Handles ugGLBANKDB.DoubleClickRow
        btnOK.PerformClick()
    End Sub

    Private Sub ugGLPLZ_InitializeLayout(sender As Object, e As UltraWinGrid.InitializeLayoutEventArgs) Handles ugGLBANKDB.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        ' ResizeAllColumns keeps the columns whose MinWidth equals MaxWidth at their width. VKBEZ,
        ' set to 1 below with no bounds, is the visible column that can stretch to take up the
        ' remaining width.
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        ' The second argument says descending, so False sorts BLZ and then LFDNR ascending.
        e.Layout.Bands.Item(0).SortedColumns.Add("BLZ", False)
        e.Layout.Bands.Item(0).SortedColumns.Add("LFDNR", False)

        Dim neueValueList As New ValueList()
        ' Stored value 1 shows as "ja" and 2 shows as a blank in the ZV column.
        neueValueList.ValueListItems.Add("1", "ja")
        neueValueList.ValueListItems.Add("2", " ")

        Dim colIDX As Integer

        Dim ColEnum As UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator

        While ColEnum.MoveNext
            Dim ugTmp As UltraWinGrid.UltraGridColumn = ColEnum.Current
            ' All cells are read-only, and clicking one selects the whole row.
            ugTmp.CellActivation = UltraWinGrid.Activation.NoEdit
            Select Case ugTmp.Key.ToString.ToUpper
                Case "BLZ"
                    ugTmp.Header.Caption = "BLZ"
                    ugTmp.Width = 70
                    ugTmp.MinWidth = ugTmp.Width
                    ugTmp.MaxWidth = ugTmp.Width
                    ugTmp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugTmp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "VKBEZ"
                    ugTmp.Header.Caption = "Name der Bank"
                    ugTmp.Width = 1
                    ugTmp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugTmp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "PLZ"
                    ugTmp.Header.Caption = "PLZ"
                    ugTmp.Width = 60
                    ugTmp.MinWidth = ugTmp.Width
                    ugTmp.MaxWidth = ugTmp.Width
                    ugTmp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugTmp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "ORT"
                    ugTmp.Header.Caption = "Ort"
                    ugTmp.Width = 250
                    ugTmp.MinWidth = ugTmp.Width
                    ugTmp.MaxWidth = ugTmp.Width
                    ugTmp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugTmp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "KZ_BLZ_EIGEN"
                    ugTmp.Header.Caption = "ZV"
                    ugTmp.Width = 40
                    ugTmp.ValueList = neueValueList
                    ugTmp.MinWidth = ugTmp.Width
                    ugTmp.MaxWidth = ugTmp.Width
                    ugTmp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugTmp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "BIC"
                    ugTmp.Header.Caption = "BIC"
                    ugTmp.Width = 120
                    ugTmp.MinWidth = ugTmp.Width
                    ugTmp.MaxWidth = ugTmp.Width
                    ugTmp.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugTmp.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' Columns not named above are hidden, LFDNR and XALLES among them.
                Case Else
                    ugTmp.Hidden = True
            End Select
        End While
        colIDX = 0
        ' Sets the on-screen order BLZ, Name, PLZ, Ort, ZV, BIC no matter what order the query
        ' returns the columns in.
        e.Layout.Bands(0).Columns.Item("BLZ").Header.VisiblePosition = colIDX
        colIDX += 1
        e.Layout.Bands(0).Columns.Item("VKBEZ").Header.VisiblePosition = colIDX
        colIDX += 1
        e.Layout.Bands(0).Columns.Item("PLZ").Header.VisiblePosition = colIDX
        colIDX += 1
        e.Layout.Bands(0).Columns.Item("ORT").Header.VisiblePosition = colIDX
        colIDX += 1
        e.Layout.Bands(0).Columns.Item("KZ_BLZ_EIGEN").Header.VisiblePosition = colIDX
        colIDX += 1
        e.Layout.Bands(0).Columns.Item("BIC").Header.VisiblePosition = colIDX
        colIDX += 1
    End Sub

    Private Sub txtSuchen_TextChanged(sender As Object, e As EventArgs) Handles txtSuchen.TextChanged
        Try
            Dim strRowFilter As String = ""
            Dim strSuchen As String = txtSuchen.Text.Trim
            Dim strSuchenArr As String()

            ' Empty or blank input leaves strRowFilter empty. Mid then gives "", which clears the
            ' filter and shows every row.
            If strSuchen = "" Then
            Else
                ' Collapses runs of spaces so Split creates no empty words; otherwise an empty
                ' word would add a test like '%%'.
                Do
                    strSuchen = strSuchen.Replace("  ", " ")
                Loop Until InStr(strSuchen, "  ") = 0

                strSuchenArr = strSuchen.Split(" "c)

                For i = 0 To strSuchenArr.Length - 1
                    ' Every word must occur somewhere in XALLES. *, %, [ and ] are put in brackets so
                    ' they match as themselves, and single quotes are doubled to keep the filter
                    ' literal valid.
                    strRowFilter = strRowFilter & " and XALLES like '%" & System.Text.RegularExpressions.Regex.Replace(strSuchenArr(i), "[\*%\[\]]", "[$0]").Replace("'", "''") & "%'"
                Next
            End If

            ' Each word adds " and ..." (5 characters), and Mid from position 6 removes the
            ' leading one. For example, "12 bank" gives XALLES like '%12%' and XALLES like
            ' '%bank%'. A word such as 50% becomes '%50[%]%'.
            dvGLBANKDB.RowFilter = Mid(strRowFilter, 6)

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub
End Class
