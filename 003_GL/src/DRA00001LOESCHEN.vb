' Deletes print lists for one company (EinFirma) and procedure (EinVerfahren). On load the form
' opens an ODBC connection, reads the DRKOPF header rows, shows their lowest and highest SPNR, and
' fills two checkbox grids with the distinct users and programs found there. On OK, Pruefen checks
' the SPNR range and that each grid has at least one ticked row. btnOK_Click then selects the
' matching DRKOPF rows, deletes the files named after each SPNR from the company print folder,
' removes the rows whose files went without error, and reloads everything through InitDaten. The
' caller must set EinVerfahren and EinFirma before the form loads, and header checkboxes tick or
' untick all visible rows of a grid at once.
Imports telleRioWindowsControls2.Core
Imports telleRioWindowsControls2.Core.Module
Imports telleRioWindowsControls2.Data
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Public Class DRA00001LOESCHEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Creation filters that draw a checkbox in the XAW column header of each grid; their
    ''' HeaderCheckBoxClicked events are handled at the end of the class to toggle the rows.
    ''' </summary>
    Private WithEvents ugBenutzer_CheckBoxOnHeader_CreationFilter As New clsCheckBoxOnHeader_CreationFilter
    Private WithEvents ugProgramme_CheckBoxOnHeader_CreationFilter As New clsCheckBoxOnHeader_CreationFilter
    ''' <summary>
    ''' Shared by every query in the form; it is opened in Load and closed in FormClosing, so
    ''' InitDaten and btnOK_Click rely on it being open.
    ''' </summary>
    Private cnnPGM As New OdbcConnection

    ''' <summary>
    ''' Must be non-empty, and EinFirma at least 1, before Load runs, otherwise InitPGM returns
    ''' False and the form closes.
    ''' </summary>
    Public EinVerfahren As String = ""
    Public EinFirma As Integer = 0
    ''' <summary>
    ''' Bound data sources of ugBenutzer and ugProgramme; their columns are added once in InitPGM,
    ''' and only their rows are cleared and refilled in InitDaten.
    ''' </summary>
    Private dtBenutzer As New DataTable
    Private dtProgramme As New DataTable
    ''' <summary>
    ''' Starts True and is set to False in Load only after InitPGM succeeds.
    ''' </summary>
    Private KeineEvents As Boolean = True

#Region "Funktionen"
    ''' <summary>
    ''' F1 opens help for this form, F7 or Escape act like the end button, and F8 triggers OK;
    ''' returning True ends handling of that key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim clsGLB As New telleRioGlobal
            clsGLB.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Moving focus first makes the control being edited give up focus before the click
            ' handler reads the inputs.
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) _
        As Boolean
        ' Only an Enter message whose LParam equals this exact value is turned into a Tab that
        ' moves to the next control; any other Enter, and every other key, goes to the base
        ' handling.
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Reloads the form data for the current company and procedure: the lowest and highest SPNR
    ''' into uneSPNRMin and uneSPNRMax, then the distinct users and the distinct programs into the
    ''' two grid tables. It is called from InitPGM once the tables have their columns, and again
    ''' after each deletion in btnOK_Click. Errors are reported through Fehlermeldung, and whatever
    ''' was loaded before the error stays.
    ''' </summary>
    Private Sub InitDaten()
        Dim cmdDB As OdbcCommand = Nothing
        Dim daDB As OdbcDataAdapter = Nothing
        Try
            ' Clearing only the rows keeps the columns and the grid bindings set up in InitPGM.
            dtBenutzer.Rows.Clear()
            dtProgramme.Rows.Clear()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT MIN(SPNR) FROM DRKOPF " _
                & "WHERE FIRMA = ? " _
                & "  AND VERFAHREN = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFirma
            cmdDB.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVerfahren
            ' ExecuteScalar reads the single aggregate value; MIN is NULL when no DRKOPF row
            ' matches, and the result goes through iBSInt before it is shown.
            uneSPNRMin.Value = iBSInt(cmdDB.ExecuteScalar)
            ' Each query gets a fresh command, so the parameters of one query never carry over
            ' into the next.
            cmdDB.Dispose()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT MAX(SPNR) FROM DRKOPF " _
                & "WHERE FIRMA = ? " _
                & "  AND VERFAHREN = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFirma
            cmdDB.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVerfahren
            uneSPNRMax.Value = iBSInt(cmdDB.ExecuteScalar)
            cmdDB.Dispose()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            ' DISTINCT lists each user with print lists once; the LEFT JOIN keeps users without an
            ' ADUSER entry, whose NAME is then NULL.
            cmdDB.CommandText = "SELECT DISTINCT DRKOPF.BENUTZER AS BENUTZER" _
                & ", ADUSER.NAME AS NAME" _
                & " FROM DRKOPF" _
                & " LEFT JOIN ADUSER ON ADUSER.BENUTZER = DRKOPF.BENUTZER" _
                & " WHERE DRKOPF.FIRMA = ? " _
                & "  AND DRKOPF.VERFAHREN = ?"
            ' When users may see only their own files, the list is narrowed to the logged-in user,
            ' so the grid holds at most that one user. The marker is appended here and its
            ' parameter added below in the same order, because ODBC binds ? markers by position.
            If iBSVariable.GLDLLVar.DruckVerwNurEigeneDateien = True Then
                cmdDB.CommandText &= " AND DRKOPF.BENUTZER = ?"
            End If
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFirma
            cmdDB.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVerfahren
            If iBSVariable.GLDLLVar.DruckVerwNurEigeneDateien = True Then
                cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSVariable.GLDLLVar.Benutzer
            End If
            daDB = New OdbcDataAdapter(cmdDB)
            ' Fill adds rows to the existing table; XAW is not in the SELECT, so new rows take its
            ' DefaultValue of False.
            daDB.Fill(dtBenutzer)
            ' Ticks only the logged-in user's row and makes it the active row, unticking all
            ' others; the cell value is trimmed of trailing blanks before the comparison.
            For intX As Integer = 0 To ugBenutzer.Rows.Count - 1
                If iBSStr(ugBenutzer.Rows(intX).Cells("BENUTZER").Value).TrimEnd = iBSVariable.GLDLLVar.Benutzer Then
                    ugBenutzer.Rows(intX).Activated = True
                    ugBenutzer.Rows(intX).Cells("XAW").Value = True
                Else
                    ugBenutzer.Rows(intX).Cells("XAW").Value = False
                End If
                ' Update commits the changed cell value to the bound DataTable row.
                ugBenutzer.Rows(intX).Update()
            Next
            daDB.Dispose()
            cmdDB.Dispose()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            ' Same pattern as the user query: each BEZNR is listed once with its ADPG description,
            ' and the same setting narrows it to the logged-in user's rows.
            cmdDB.CommandText = "SELECT DISTINCT DRKOPF.BEZNR AS PROGRAMM" _
                & ", ADPG.BEZ AS BEZ" _
                & " FROM DRKOPF" _
                & " LEFT JOIN ADPG ON ADPG.PROGRAMM = DRKOPF.BEZNR" _
                & " WHERE DRKOPF.FIRMA = ? " _
                & "  AND DRKOPF.VERFAHREN = ?"
            If iBSVariable.GLDLLVar.DruckVerwNurEigeneDateien = True Then
                cmdDB.CommandText &= " AND DRKOPF.BENUTZER = ?"
            End If
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFirma
            cmdDB.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVerfahren
            If iBSVariable.GLDLLVar.DruckVerwNurEigeneDateien = True Then
                cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSVariable.GLDLLVar.Benutzer
            End If
            daDB = New OdbcDataAdapter(cmdDB)
            daDB.Fill(dtProgramme)
            ' Every program starts unticked, which overrides the column DefaultValue of True set
            ' in InitPGM.
            For intX As Integer = 0 To ugProgramme.Rows.Count - 1
                ugProgramme.Rows(intX).Cells("XAW").Value = False
                ugProgramme.Rows(intX).Update()
            Next
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' Covers the path where an exception leaves the last command or adapter undisposed.
            If Not daDB Is Nothing Then daDB.Dispose()
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the caller's inputs, builds the columns of both grid tables, binds them to the grids
    ''' and loads the data. It returns False on missing inputs or on any exception, and Load then
    ''' closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            If EinVerfahren = "" OrElse EinFirma < 1 Then Return False

            ' Columns are created as XAW, key, text; the grid's InitializeLayout handler formats
            ' them by key and fixes their visible order.
            dtBenutzer.Columns.Add("XAW", GetType(Boolean))
            dtBenutzer.Columns("XAW").DefaultValue = False
            dtBenutzer.Columns.Add("BENUTZER", GetType(String))
            dtBenutzer.Columns.Add("NAME", GetType(String))

            ' Binding before the rows are filled lets the loops in InitDaten walk the grid rows
            ' that Fill produces.
            ugBenutzer.DataSource = dtBenutzer

            dtProgramme.Columns.Add("XAW", GetType(Boolean))
            ' Programs default to True here, but InitDaten unticks all of them after filling.
            dtProgramme.Columns("XAW").DefaultValue = True
            dtProgramme.Columns.Add("PROGRAMM", GetType(String))
            dtProgramme.Columns.Add("BEZ", GetType(String))
            ugProgramme.DataSource = dtProgramme

            InitDaten()

            Return True

        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Validates the dialog before any deletion: both SPNR bounds must be at least 1, Bis must not
    ''' be below Von, and each grid needs at least one ticked row. The first failing check shows a
    ''' message, focuses the offending control and returns False; for example Von 20 and Bis 10 pass
    ''' the first two checks and stop at the third, with focus on uneSPNRBis.
    ''' </summary>
    Private Function Pruefen() As Boolean
        Try
            If iBSInt(uneSPNRVon.Value) < 1 Then
                MessageBox.Show("Bitte von SpNr. eingeben", Me.Text, MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                uneSPNRVon.Focus()
                Return False
            End If

            If iBSInt(uneSPNRBis.Value) < 1 Then
                MessageBox.Show("Bitte bis SpNr. eingeben", Me.Text, MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                uneSPNRBis.Focus()
                Return False
            End If

            If iBSInt(uneSPNRBis.Value) < iBSInt(uneSPNRVon.Value) Then
                MessageBox.Show("Bis SpNr. ist kleiner als von SpNr.", Me.Text, MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                uneSPNRBis.Focus()
                Return False
            End If

            ' The scan stops at the first ticked row.
            Dim blnTreffer As Boolean = False
            For Each ugR As UltraGridRow In ugBenutzer.Rows
                If iBSBool(ugR.Cells("XAW").Value) Then
                    blnTreffer = True
                    Exit For
                End If
            Next
            If Not blnTreffer Then
                MessageBox.Show("Bitte mind. einen Benutzer auswählen.", Me.Text, MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                ugBenutzer.Focus()
                Return False
            End If

            ' Reset so that the program check does not inherit the user result.
            blnTreffer = False
            For Each ugR As UltraGridRow In ugProgramme.Rows
                If iBSBool(ugR.Cells("XAW").Value) Then
                    blnTreffer = True
                    Exit For
                End If
            Next
            If Not blnTreffer Then
                MessageBox.Show("Bitte mind. ein Programm auswählen.", Me.Text,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                ugProgramme.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' Non-modal instances are placed at StartPosX and StartPosY when the menu program is in use;
    ''' modal ones keep their default position. The connection is opened before InitPGM because
    ''' every query uses cnnPGM.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.Modal Then
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(StartPosX, StartPosY)
            End If
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()

        ' Missing inputs or a failed load close the form at once.
        If Not InitPGM() Then
            Me.Close()
        Else
            KeineEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Closes the shared connection on every close, including the early close from Load.
    ''' </summary>
    Private Sub EINSTGEEIN_FormClosing(sender As Object, e As FormClosingEventArgs) _
       Handles MyBase.FormClosing
        cnnPGM.Close()
    End Sub

    ''' <summary>
    ''' For a modal caller, setting DialogResult returns Cancel and ends the dialog; a non-modal
    ''' form has to be closed explicitly.
    ''' </summary>
    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If Not Me.Modal Then Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Deletes the selected print lists in four steps. It builds IN lists for the ticked users and
    ''' programs, selects the matching DRKOPF keys in the SPNR range, asks for confirmation with the
    ''' row count, and then deletes files and rows from the highest SPNR down. Rows whose files
    ''' failed stay in the table and are counted in intFehler; the rest are removed from DRKOPF in
    ''' one Update, and the grids are reloaded.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim cmdDB As OdbcCommand = Nothing
        Dim daDB As OdbcDataAdapter = Nothing
        Dim dtDB As New DataTable

        Dim strBenutzer As String = ""
        Dim strProgramm As String = ""
        Dim lstBenutzer As New List(Of String)
        Dim lstProgramm As New List(Of String)

        Dim strOrdner As String = ""
        Dim strDatei As String = ""
        Dim intFehler As Integer = 0

        Try
            ' Pruefen ensures at least one ticked row per grid, so each IN list below gets at
            ' least one marker.
            If Not Pruefen() Then Exit Sub

            'ausgewählte Benutzer sammeln
            strBenutzer = "("
            ' Each ticked row adds one ? marker and one list value, so the marker count matches
            ' the list length; for example, two ticked users build "(?,?,".
            For Each ugR As UltraGridRow In ugBenutzer.Rows
                If iBSBool(ugR.Cells("XAW").Value) Then
                    strBenutzer &= "?,"
                    lstBenutzer.Add(iBSStr(ugR.Cells("BENUTZER").Value).TrimEnd)
                End If
            Next
            ' Mid drops the trailing comma before the bracket is closed, so "(?,?," becomes
            ' "(?,?)".
            strBenutzer = Mid(strBenutzer, 1, strBenutzer.Length - 1) & ")"

            'ausgewählte Programme sammeln
            strProgramm = "("
            For Each ugR As UltraGridRow In ugProgramme.Rows
                If iBSBool(ugR.Cells("XAW").Value) Then
                    strProgramm &= "?,"
                    lstProgramm.Add(iBSStr(ugR.Cells("PROGRAMM").Value).TrimEnd)
                End If
            Next
            strProgramm = Mid(strProgramm, 1, strProgramm.Length - 1) & ")"

            'löschbare Dateien suchen
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            ' Only the key columns FIRMA, VERFAHREN and SPNR are selected, and the command builder
            ' below derives its DELETE statement from this SELECT.
            cmdDB.CommandText = "SELECT FIRMA, VERFAHREN, SPNR" _
                & " FROM DRKOPF" _
                & " WHERE FIRMA = ? " _
                & "   AND VERFAHREN = ? " _
                & "   AND SPNR >= ? " _
                & "   AND SPNR <= ? " _
                & "   AND BENUTZER IN " & strBenutzer _
                & "   AND BEZNR IN " & strProgramm _
                & " ORDER BY SPNR ASC"
            cmdDB.CommandType = CommandType.Text
            ' Parameters must follow the order of the ? markers: company, procedure, SPNR from and
            ' to, then all users, then all programs; the names play no part in binding.
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFirma
            cmdDB.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVerfahren
            cmdDB.Parameters.Add("SPNR_VON", OdbcType.Int).Value = iBSInt(uneSPNRVon.Value)
            cmdDB.Parameters.Add("SPNR_BIS", OdbcType.Int).Value = iBSInt(uneSPNRBis.Value)
            For intX As Integer = 0 To lstBenutzer.Count - 1
                cmdDB.Parameters.Add("BENUTZER" & intX, OdbcType.Char).Value = lstBenutzer(intX)
            Next
            For intX As Integer = 0 To lstProgramm.Count - 1
                cmdDB.Parameters.Add("PROGRAMM" & intX, OdbcType.Char).Value = lstProgramm(intX)
            Next
            daDB = New OdbcDataAdapter(cmdDB)
            ' The command builder derives the WHERE clause of the DELETE from the columns of this
            ' SELECT; True makes it use the column names as parameter names.
            Dim ocmdB As New Odbc.OdbcCommandBuilder(daDB)
            daDB.DeleteCommand = ocmdB.GetDeleteCommand(True)

            ' Filled rows stay Unchanged until Delete marks them, and Update later sends only the
            ' marked rows.
            daDB.Fill(dtDB)

            ' Button2 makes No the default button; nothing has been deleted at this point, so
            ' answering No leaves everything as it was.
            If MessageBox.Show("Sollen " & dtDB.Rows.Count & " Drucklisten wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and the status text repaint while the loop runs on the
            ' UI thread.
            Application.DoEvents()

            ' The folder is the print directory plus FA and the company number padded to three
            ' digits; company 7, for example, gives a subfolder FA007.
            strOrdner = iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & EinFirma.ToString("000")
            ' Runs from the last row, which is the highest SPNR given the ascending ORDER BY.
            For intY As Integer = dtDB.Rows.Count - 1 To 0 Step -1
                iBS_SetStatusText("Löschen SpNr. " & iBSInt(dtDB.Rows(intY).Item("SPNR")).ToString("0000"))
                Application.DoEvents()
                ' A file name is the procedure followed by the SPNR padded to four digits, with
                ' any extension; procedure FI and SPNR 42 give the pattern FI0042.* in the top
                ' folder only.
                strDatei = EinVerfahren & iBSInt(dtDB.Rows(intY).Item("SPNR")).ToString("0000")
                ' An error on one list, such as a locked file or a missing folder, counts one
                ' failure and keeps its DRKOPF row. A row is marked for deletion only when all of
                ' its files went without error, and a list with no matching files is still marked.
                Try
                    For Each strFiledeleted As String In My.Computer.FileSystem.GetFiles(strOrdner, FileIO.SearchOption.SearchTopLevelOnly, strDatei & ".*")
                        My.Computer.FileSystem.DeleteFile(strFiledeleted)
                    Next
                    dtDB.Rows(intY).Delete()
                Catch ex As Exception
                    intFehler += 1
                End Try
            Next

            ' One Update sends a DELETE for each row marked in the loop.
            daDB.Update(dtDB)

            ' Reloading refreshes the SPNR bounds and drops users and programs with no remaining
            ' lists; the ticks are reset as on the first load.
            InitDaten()

            Me.Cursor = Cursors.Default
            If intFehler > 0 Then
                MessageBox.Show(intFehler & " Drucklisten konnten nicht gelöscht werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Funktion beendet.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' Restores the cursor and the status text on every exit, including a No answer and an
            ' error.
            Me.Cursor = Cursors.Default
            iBS_SetStatusText("")
            If Not daDB Is Nothing Then daDB.Dispose()
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Formats the user grid: it registers XAW with the header checkbox filter, uses single-row
    ''' selection with multi-column sorting on header click, sorts by NAME, and makes only XAW
    ''' editable. NAME gets width 1 and, as the last visible column, is stretched by
    ''' ExtendLastColumn to fill the grid.
    ''' </summary>
    Private Sub ugBenutzer_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugBenutzer.InitializeLayout
        Try
            ' the currently initialized grid
            Dim iBSug As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            'Parameter für CheckboxOnHeader übergeben
            Dim arrZuaenderndeFelder As New ArrayList
            arrZuaenderndeFelder.Add("XAW")
            ugBenutzer_CheckBoxOnHeader_CreationFilter.Einstellungen(arrZuaenderndeFelder)

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            ' RowSelectors is set to False here and to True again below, and the later setting
            ' takes effect.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            'RowSelectors anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            ' Attaching the creation filter to this grid is what gives the XAW header its
            ' checkbox.
            iBSug.CreationFilter = ugBenutzer_CheckBoxOnHeader_CreationFilter

            e.Layout.Bands(0).HeaderVisible = False
            e.Layout.Bands(0).SortedColumns.Add("NAME", False)

            ' Every column starts disabled and out of the tab order; the Select then allows
            ' editing for XAW only, and any column not listed is hidden.
            For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                col.TabStop = False

                Select Case col.Key.ToLower
                    Case "xaw"
                        col.Header.Caption = ""
                        col.Width = 25
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        col.Header.Tag = CheckState.Unchecked
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                    Case "benutzer"
                        col.Header.Caption = "Benutzer"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case "name"
                        col.Header.Caption = "Name"
                        col.Width = 1
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True
                End Select

            Next

            ' The visible order is fixed as checkbox, key, text, whatever the column order in the
            ' DataTable.
            Dim intVIPO As Integer = 0
            e.Layout.Bands(0).Columns.Item("XAW").Header.VisiblePosition = intVIPO
            intVIPO += 1
            e.Layout.Bands(0).Columns.Item("BENUTZER").Header.VisiblePosition = intVIPO
            intVIPO += 1
            e.Layout.Bands(0).Columns.Item("NAME").Header.VisiblePosition = intVIPO
            intVIPO += 1
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as the user grid, applied to the program grid with PROGRAMM and BEZ, sorted by
    ''' PROGRAMM and using its own creation filter instance.
    ''' </summary>
    Private Sub ugProgramme_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugProgramme.InitializeLayout
        Try
            ' the currently initialized grid
            Dim iBSug As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            'Parameter für CheckboxOnHeader übergeben
            Dim arrZuaenderndeFelder As New ArrayList
            arrZuaenderndeFelder.Add("XAW")
            ugProgramme_CheckBoxOnHeader_CreationFilter.Einstellungen(arrZuaenderndeFelder)

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            'RowSelectors anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            iBSug.CreationFilter = ugProgramme_CheckBoxOnHeader_CreationFilter

            e.Layout.Bands(0).HeaderVisible = False
            e.Layout.Bands(0).SortedColumns.Add("PROGRAMM", False)

            For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                col.TabStop = False

                Select Case col.Key.ToLower
                    Case "xaw"
                        col.Header.Caption = ""
                        col.Width = 25
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        col.Header.Tag = CheckState.Unchecked
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                    Case "programm"
                        col.Header.Caption = "Programm"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 1
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True
                End Select

            Next

            Dim intVIPO As Integer = 0
            e.Layout.Bands(0).Columns.Item("XAW").Header.VisiblePosition = intVIPO
            intVIPO += 1
            e.Layout.Bands(0).Columns.Item("PROGRAMM").Header.VisiblePosition = intVIPO
            intVIPO += 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = intVIPO
            intVIPO += 1
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the clicked header's column to the header checkbox state on each row in e.Rows that is
    ''' not filtered out, committing each change. Only Boolean columns are touched, which in this
    ''' grid is XAW.
    ''' </summary>
    Private Sub ugBenutzer_CheckBoxOnHeader_CreationFilter_HeaderCheckBoxClicked(ByVal sender As Object, ByVal e As clsCheckBoxOnHeader_CreationFilter.clsHeaderCheckBoxEventArgs) Handles ugBenutzer_CheckBoxOnHeader_CreationFilter.HeaderCheckBoxClicked
        If e.Header.Column.DataType Is GetType(Boolean) Then
            For Each row As UltraGridRow In e.Rows
                If Not row.IsFilteredOut Then
                    row.Cells(e.Header.Column.Index).Value = e.CheckState.Equals(CheckState.Checked)
                    row.Update()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same toggling for the program grid; ticking the header selects every visible program for
    ''' deletion in btnOK_Click.
    ''' </summary>
    Private Sub ugProgramm_CheckBoxOnHeader_CreationFilter_HeaderCheckBoxClicked(ByVal sender As Object, ByVal e As clsCheckBoxOnHeader_CreationFilter.clsHeaderCheckBoxEventArgs) Handles ugProgramme_CheckBoxOnHeader_CreationFilter.HeaderCheckBoxClicked
        If e.Header.Column.DataType Is GetType(Boolean) Then
            For Each row As UltraGridRow In e.Rows
                If Not row.IsFilteredOut Then
                    row.Cells(e.Header.Column.Index).Value = e.CheckState.Equals(CheckState.Checked)
                    row.Update()
                End If
            Next
        End If
    End Sub
End Class
