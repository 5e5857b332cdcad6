' Runs SQL typed into a rich text box against the database named by a global connection string,
' using ODBC, and shows each result on its own tab. btnStart_Click, also triggered by F5 through
' ProcessDialogKey, clears the old tabs and splits the text into statements. For each statement it
' builds a tab with a grid and a read-only status box, then sends it to HoleDTmitODBC or
' MacheExecuteNonQuery. Both helpers open a fresh connection per statement, take the timeout from
' nudTimeOut and write a row count or the error message into the status box. A context menu shared
' by all grids exports the clicked grid to a temporary XLS file.
Imports System.Data.Odbc
Imports System.Data.SqlClient

Imports System.Threading
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports CYLARIA.ENTW.iBS

Partial Public Class SQLEditor

    ''' <summary>
    ''' Overwritten from iBSVariable.GLDLLVar.cnnStrgDBIBS at the start of every run.
    ''' </summary>
    Dim ConnectionString As String = "" ' connection string to connect to the DB 
    Dim ConnectionTyp As String = "" ' connection typ to connect to the DB  SQLSERVER, SYSBASE, DB2...

    ''' <summary>
    ''' Given the columns NAME, CNN, CNNTYP and TIMEOUT in SQLEditor_Load.
    ''' </summary>
    Dim dtDB As DataTable = Nothing
    Dim dtAbfrage As DataTable = Nothing

    ''' <summary>
    ''' Reset to 0 by TabPageLoeschen and raised once per executed statement; it becomes the
    ''' three-digit suffix of tab, grid and text box names, so 7 becomes "007".
    ''' </summary>
    Dim AnzahlTabPages As Integer = 0

    ''' <summary>
    ''' Needed because Application.DoEvents inside a run can dispatch a second click or F5 before
    ''' the first run ends.
    ''' </summary>
    Dim bLaufAktiv As Boolean = False ' true while btnStart_Click is executing statements

    ''' <summary>
    ''' F5 is consumed by clicking btnStart, and the function then returns the Boolean default
    ''' False; every other key goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = Keys.F5 Then
            btnStart.PerformClick()
        Else

            Return MyBase.ProcessDialogKey(keyData)
    End If

    End Function

    ''' <summary>
    ''' On any exception the message replaces the status text and Nothing is returned, so the grid
    ''' is left without data; Finally disposes the adapter and connection on both paths.
    ''' </summary>
    Private Function HoleDTmitODBC(ByVal ue_ConnectionString As String, ByVal ue_SelectString As String, ByRef ue_TextBox As TextBox) As DataView

        Dim dt As New DataTable
        Dim conn As New OdbcConnection(ue_ConnectionString)
        Dim da As New OdbcDataAdapter(ue_SelectString, conn)

        Dim iAnz As Integer

        Try
            conn.Open()
            ' The timeout is read from the spin box on each call and set before Fill runs the
            ' query.
            da.SelectCommand.CommandTimeout = iBSInt(nudTimeOut.Value)
            iAnz = da.Fill(dt)
            ue_TextBox.Text = iAnz.ToString + " Sätze gelesen"

            Return dt.DefaultView
        Catch ex As Exception
            ue_TextBox.Text = ex.Message
            Return Nothing
        Finally
            If Not (da Is Nothing) Then
                da.Dispose()
            End If
            If Not (conn Is Nothing) Then
                ' State converts to True for any value other than Closed, so Close is only called
                ' on a connection that is not closed.
                If conn.State Then
                    conn.Close()
                End If
                conn.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' For UPDATE, INSERT and DELETE the count of affected rows is shown, so an update of 3 rows
    ''' gives "3 Sätze betroffen"; for other statements ExecuteNonQuery returns -1.
    ''' </summary>
    Private Sub MacheExecuteNonQuery(ByVal ue_ConnectionString As String, ByVal ue_SelectString As String, ByRef ue_TextBox As TextBox)

        Dim conn As New OdbcConnection(ue_ConnectionString)
        Dim command As OdbcCommand = New OdbcCommand

        Try

            conn.Open()

            command.Connection = conn
            command.CommandTimeout = iBSInt(nudTimeOut.Value)
            command.CommandText = ue_SelectString

            Dim iAnz As Integer = iBSInt(command.ExecuteNonQuery())

            ue_TextBox.Text = iAnz.ToString + " Sätze betroffen"


        Catch ex As Exception
            ue_TextBox.Text = ex.Message
        Finally
            If Not (command Is Nothing) Then
                command.Dispose()
            End If
            If Not (conn Is Nothing) Then
                If conn.State Then
                    conn.Close()
                End If
                conn.Dispose()
            End If
        End Try

    End Sub

    Private Sub ugFelder_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        Dim ug As iBSuGrid = sender

        Try

            e.Layout.CaptionAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            e.Layout.CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText

            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            ' One value list is shared by every boolean column of the band and shows their values
            ' as "False" or "True".
            Dim vl As New Infragistics.Win.ValueList

            vl.ValueListItems.Add(False, "False")
            vl.ValueListItems.Add(True, "True")

            Dim colEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator

            Do While colEnum.MoveNext

                With colEnum.Current
                    ' Each column is also set to NoEdit, on top of AllowUpdate being False.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                    ' Lowercasing lets the type name "Boolean" match "boolean".
                    Select Case .DataType.Name.ToLower
                        Case "boolean"
                            'Format und EditeStyle für boolean festlegen
                            .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                            .ValueList = vl

                        Case "datetime"
                            'Datumsformat festlegen.
                            .Format = "dd.MM.yyyy HH:mm:ss"
                    End Select

                End With

            Loop

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Pages are copied to a list first because disposing a page detaches it from tabPGM and would
    ''' change the collection while it is being enumerated; disposing also frees the grid and text
    ''' box on each page.
    ''' </summary>
    Private Sub TabPageLoeschen()

        Try

            Dim enu As IEnumerator
            Dim pages As New System.Collections.Generic.List(Of TabPage)

            enu = tabPGM.TabPages.GetEnumerator
            Do While enu.MoveNext
                Dim page As TabPage = enu.Current
                pages.Add(page)
            Loop

            Me.tabPGM.TabPages.Clear()
            For Each page As TabPage In pages
                page.Dispose()
            Next
            AnzahlTabPages = 0

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub SQLEditor_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            dtDB = New DataTable("DB")
            dtDB.Columns.Add("NAME", GetType(String))
            dtDB.Columns.Add("CNN", GetType(String))
            dtDB.Columns.Add("CNNTYP", GetType(String))
            dtDB.Columns.Add("TIMEOUT", GetType(Integer))

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click

        Dim tp As TabPage = Nothing
        Dim txt As TextBox = Nothing
        Dim ug As iBSuGrid = Nothing

        Dim Index As Integer = 0

        If bLaufAktiv Then
            Return
        End If
        bLaufAktiv = True

        Try

            ' DoEvents lets the wait cursor paint before the long work starts.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Call TabPageLoeschen()
            ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            ' Every semicolon ends a statement, including one inside a quoted literal such as
            ' 'a;b'.
            Dim arrSql As String() = Me.rtfSelect.Text.Split(";"c)
            For i As Integer = 0 To arrSql.Length - 1

                ' A whole segment is skipped when its trimmed text starts with "--", so "-- note"
                ' followed by a line with a select is not run at all.
                If arrSql(i).Trim = "" OrElse arrSql(i).Trim.StartsWith("--") Then
                    Continue For
                End If

                arrSql(i) = arrSql(i).Trim

                AnzahlTabPages += 1

                tp = New TabPage
                tp.Name = "pge" + Format(AnzahlTabPages, "000")
                tp.Text = Format(AnzahlTabPages, "000")
                tabPGM.TabPages.Add(tp)

                ug = New iBSuGrid
                ug.Name = "ug" + Format(AnzahlTabPages, "000")
                ' The grid text carries the statement, so the caption styled in
                ' ugFelder_InitializeLayout shows which statement the tab belongs to.
                ug.Text = arrSql(i)
                ug.Dock = DockStyle.Fill
                ug.ContextMenuStrip = Me.cmnuFunktionen

                ' The handler is attached before DataSource is set, so the formatting is applied
                ' when the data binds.
                AddHandler ug.InitializeLayout, AddressOf ugFelder_InitializeLayout
                tp.Controls.Add(ug)

                txt = New TextBox
                txt.Name = "BottomTextBox" + Format(AnzahlTabPages, "000")
                txt.ReadOnly = True
                txt.Dock = DockStyle.Bottom
                tp.Controls.Add(txt)

                ' Selecting the tab and calling DoEvents shows each tab while its statement runs.
                tabPGM.SelectedTab = tp
                Application.DoEvents()

                ' Each statement is logged before it runs, whether or not it then succeeds.
                VerwalteADLOGBUCH.SchreibeADLOGBUCH("SQLEditor", "", "Sql-String:", arrSql(i))

                ' The choice depends only on a leading "select", in any case, so "SELECT * FROM t"
                ' is loaded into the grid while a statement starting with WITH goes the non-query
                ' path and its rows are not shown.
                If arrSql(i).Trim.ToLower.StartsWith("select") Then
                    ug.DataSource = HoleDTmitODBC(ConnectionString, arrSql(i), txt)
                    ' Column widths are fitted to the content of the visible rows.
                    ug.DisplayLayout.Bands(0).PerformAutoResizeColumns(True, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                Else
                    MacheExecuteNonQuery(ConnectionString, arrSql(i), txt)
                    ' An empty table still binds the grid, so the tab shows only the status text.
                    ug.DataSource = New DataTable
                End If

            Next

            ' After the loop the first result tab is brought back to front.
            If tabPGM.TabPages.Count > 0 Then
                tabPGM.SelectedTab = tabPGM.TabPages(0)
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The flag is reset even after an exception, so a failed run does not block later
            ' runs.
            bLaufAktiv = False
            Cursor = Cursors.Default
            Me.rtfSelect.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' SourceControl is the grid the menu was opened on, so the export uses that tab's grid.
    ''' </summary>
    Private Sub tsmiAusgabeExcel_Click(sender As Object, e As EventArgs) Handles tsmiAusgabeExcel.Click

        Dim wb As New Workbook
        Dim ws As Worksheet = Nothing

        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            'Export UltraGrid-Data to Excel workbook
            Me.xlsAusgabe.Export(CType(cmnuFunktionen.SourceControl, iBSuGrid), wb)

            'Give the worksheet a name
            wb.Worksheets(0).Name = "Ausgabe"

            'Save Workbook
            Dim strFTempXLS As String = My.Computer.FileSystem.GetTempFileName
            ' GetTempFileName creates an empty .tmp file; it is deleted and its name reused with
            ' an .XLS extension, so tmp1A2B.tmp becomes tmp1A2B.XLS.
            System.IO.File.Delete(strFTempXLS)
            strFTempXLS = System.IO.Path.GetDirectoryName(strFTempXLS) + "\" + System.IO.Path.GetFileNameWithoutExtension(strFTempXLS) + ".XLS"
            wb.Save(strFTempXLS, Nothing)
            ' The file is opened with the application associated with .XLS and stays in the temp
            ' folder.
            System.Diagnostics.Process.Start(strFTempXLS)

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ws = Nothing
            wb = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
