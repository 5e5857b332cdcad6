' Copies an existing user's rows from eight tables under a new user name, with a new name and
' password for the ADUSER row. On load the form opens one ODBC connection and InitPGM gives each
' table an adapter with a generated insert command. It fills each table once with a fixed filter
' value and lists all ADUSER users in the grid. On OK, btnOK_Click validates the input and
' Kopieren refills every table with the selected user's rows. KopierenTabelle appends an edited
' copy of each row, and KopierenINSERT writes only those added rows inside one transaction that is
' committed or rolled back. The adapters, tables, connection and transPGM are shared fields, so
' InitPGM must succeed before Kopieren runs.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS


Partial Public Class GLBENUTZERKOPIEREN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opened in the Load handler and kept open until FormClosing; BeginTransaction in Kopieren
    ''' needs it open.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    ''' <summary>
    ''' Set by Kopieren just before KopierenINSERT and attached there to every insert command, so
    ''' all eight inserts commit or roll back together.
    ''' </summary>
    Private transPGM As OdbcTransaction
    ''' <summary>
    ''' Each da/dt pair below is one source table: the adapter keeps the insert command built in
    ''' InitPGM, and Kopieren only swaps its select command.
    ''' </summary>
    Private daADUSER As New Odbc.OdbcDataAdapter
    Private daADFAUSER As New Odbc.OdbcDataAdapter
    Private dtADUSER As New DataTable
    Private dtADFAUSER As New DataTable
    Private daGLCFG_GRID As New Odbc.OdbcDataAdapter
    Private daGLEINSTELL As New Odbc.OdbcDataAdapter
    Private daGLPARAM As New Odbc.OdbcDataAdapter
    Private dtGLCFG_GRID As New DataTable
    Private dtGLEINSTELL As New DataTable
    Private dtGLPARAM As New DataTable
    Private daBBPARAM As New Odbc.OdbcDataAdapter
    Private dtBBPARAM As New DataTable
    Private daCTPARAM As New Odbc.OdbcDataAdapter
    Private dtCTPARAM As New DataTable
    Private daFISTAMM As New Odbc.OdbcDataAdapter
    Private dtFISTAMM As New DataTable

    ''' <summary>
    ''' Grid source with the columns BENUTZER and NAME; it is filled from ADUSER, searched for
    ''' duplicate names and extended after each successful copy.
    ''' </summary>
    Private dtBenutzer As New DataTable
    Private clsPasswort As New telleRioPassWort
    ''' <summary>
    ''' Starts True and is set to False only at the end of a successful load.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 opens help for this form, F7 or Escape acts like the end button and F8 like OK; every
    ''' other key goes to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If (keyData = Keys.F1) Then
            Dim iBSGlobal As New telleRioGlobal()
            iBSGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)

            Return True
        End If

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam equals this exact value; any other
    ''' Enter keeps its normal handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Sets up the adapters and the user list; returns False after reporting any exception, and the
    ''' Load handler then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmdDB As Odbc.OdbcCommand

        Try

            dtBenutzer.Columns.Add("BENUTZER", GetType(System.String))
            dtBenutzer.Columns.Add("NAME", GetType(System.String))

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM ADUSER"
            cmdDB.CommandType = CommandType.Text
            daADUSER.SelectCommand = cmdDB
            ' The command builder derives the insert command from the select's columns; only
            ' inserts are generated, and Kopieren reuses this command after changing the select.
            Dim cb As New OdbcCommandBuilder(daADUSER)
            daADUSER.InsertCommand = cb.GetInsertCommand(True)
            ' ADUSER is loaded in full because every user is needed for the grid and for the
            ' duplicate check.
            daADUSER.Fill(dtADUSER)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            ' Each remaining table is filled once with this fixed filter; Kopieren later clears
            ' the rows and refills with the selected user.
            cmdDB.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER = '#*#*#*'"
            cmdDB.CommandType = CommandType.Text
            daADFAUSER.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daADFAUSER)
            daADFAUSER.InsertCommand = cb.GetInsertCommand(True)
            daADFAUSER.Fill(dtADFAUSER)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM GLCFG_GRID WHERE BENUTZER = '#*#*#*'"
            cmdDB.CommandType = CommandType.Text
            daGLCFG_GRID.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daGLCFG_GRID)
            daGLCFG_GRID.InsertCommand = cb.GetInsertCommand(True)
            daGLCFG_GRID.Fill(dtGLCFG_GRID)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM GLEINSTELL WHERE BENUTZER = '#*#*#*'"
            cmdDB.CommandType = CommandType.Text
            daGLEINSTELL.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daGLEINSTELL)
            daGLEINSTELL.InsertCommand = cb.GetInsertCommand(True)
            daGLEINSTELL.Fill(dtGLEINSTELL)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM BBPARAM WHERE BENUTZER = '#*#*#*'"
            cmdDB.CommandType = CommandType.Text
            daBBPARAM.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daBBPARAM)
            daBBPARAM.InsertCommand = cb.GetInsertCommand(True)
            daBBPARAM.Fill(dtBBPARAM)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            ' GLPARAM is filtered on FIRMA here and on SO_NR in Kopieren, unlike the BENUTZER
            ' filter of the other tables.
            cmdDB.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = -1"
            cmdDB.CommandType = CommandType.Text
            daGLPARAM.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daGLPARAM)
            daGLPARAM.InsertCommand = cb.GetInsertCommand(True)
            daGLPARAM.Fill(dtGLPARAM)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM CTPARAM WHERE BENUTZER = '#*#*#*'"
            cmdDB.CommandType = CommandType.Text
            daCTPARAM.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daCTPARAM)
            daCTPARAM.InsertCommand = cb.GetInsertCommand(True)
            daCTPARAM.Fill(dtCTPARAM)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM FISTAMM WHERE BENUTZER = '#*#*#*'"
            cmdDB.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmdDB
            cb = New OdbcCommandBuilder(daFISTAMM)
            daFISTAMM.InsertCommand = cb.GetInsertCommand(True)
            daFISTAMM.Fill(dtFISTAMM)

            Dim drAD As DataRow

            For Each drAD In dtADUSER.Rows

                ' Names are trimmed so the duplicate check in btnOK_Click compares against trimmed
                ' text.
                dtBenutzer.Rows.Add(iBSStr(drAD.Item("BENUTZER")).TrimEnd, iBSStr(drAD.Item("NAME")).TrimEnd)

            Next

            ugBenutzer.DataSource = dtBenutzer

            InitPGM = True

        Catch exp As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), exp)
            InitPGM = False
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Loads the selected user's rows from all eight tables, adds the edited copies and writes
    ''' them; returns True only after a commit.
    ''' </summary>
    Private Function Kopieren() As Boolean

        Dim cmdDB As New Odbc.OdbcCommand
        Try
            ' Clearing first drops the full ADUSER list and the rows of any earlier copy, so each
            ' table holds only the selected user's rows.
            dtADUSER.Rows.Clear()
            dtADFAUSER.Rows.Clear()
            dtGLCFG_GRID.Rows.Clear()
            dtGLEINSTELL.Rows.Clear()
            dtGLPARAM.Rows.Clear()
            dtBBPARAM.Rows.Clear()
            dtCTPARAM.Rows.Clear()
            dtFISTAMM.Rows.Clear()

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            ' Fill leaves fetched rows Unchanged, so the later Update writes only the copies that
            ' KopierenTabelle adds as new rows.
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daADUSER.SelectCommand = cmdDB
            daADUSER.Fill(dtADUSER)

            KopierenTabelle("ADUSER", dtADUSER)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daADFAUSER.SelectCommand = cmdDB
            daADFAUSER.Fill(dtADFAUSER)

            KopierenTabelle("ADFAUSER", dtADFAUSER)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM GLCFG_GRID WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            ' Only GLCFG_GRID searches with the upper-cased user, matching the upper-cased name
            ' KopierenTabelle writes into this table.
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value).ToUpper
            daGLCFG_GRID.SelectCommand = cmdDB
            daGLCFG_GRID.Fill(dtGLCFG_GRID)

            KopierenTabelle("GLCFG_GRID", dtGLCFG_GRID)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM GLEINSTELL WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daGLEINSTELL.SelectCommand = cmdDB
            daGLEINSTELL.Fill(dtGLEINSTELL)

            KopierenTabelle("GLEINSTELL", dtGLEINSTELL)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            ' GLPARAM rows are found through SO_NR holding the user name rather than through a
            ' BENUTZER column.
            cmdDB.CommandText = "SELECT * FROM GLPARAM WHERE SO_NR = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("SO_NR", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daGLPARAM.SelectCommand = cmdDB
            daGLPARAM.Fill(dtGLPARAM)

            KopierenTabelle("GLPARAM", dtGLPARAM)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM BBPARAM WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daBBPARAM.SelectCommand = cmdDB
            daBBPARAM.Fill(dtBBPARAM)

            KopierenTabelle("BBPARAM", dtBBPARAM)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM CTPARAM WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daCTPARAM.SelectCommand = cmdDB
            daCTPARAM.Fill(dtCTPARAM)

            KopierenTabelle("CTPARAM", dtCTPARAM)

            cmdDB = New Odbc.OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT * FROM FISTAMM WHERE BENUTZER = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = iBSStr(ugBenutzer.Selected.Rows(0).Cells("BENUTZER").Value)
            daFISTAMM.SelectCommand = cmdDB
            daFISTAMM.Fill(dtFISTAMM)

            KopierenTabelle("FISTAMM", dtFISTAMM)

            ' The selects above run outside the transaction; only the inserts in KopierenINSERT
            ' belong to it.
            transPGM = cnnPGM.BeginTransaction()

            If KopierenINSERT() Then
                transPGM.Commit()
                MessageBox.Show("Kopieren fehlerfrei durchgeführt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                transPGM.Rollback()
                MessageBox.Show("Kopieren fehlerhaft. Es wurde nichts kopiert", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Returns early so Kopieren is False and btnOK_Click does not add the new user to
                ' the grid.
                Return False
            End If

            Kopieren = True

        Catch exp As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), exp)
            Kopieren = False
        End Try

    End Function

    ''' <summary>
    ''' Writes the added rows of all eight tables with the shared transaction; an exception reports
    ''' the error and returns False, which makes Kopieren roll back.
    ''' </summary>
    Private Function KopierenINSERT() As Boolean

        Try
            daADUSER.InsertCommand.Transaction = transPGM
            ' ADUSER keeps ContinueUpdateOnError off, so a failed user insert throws and leads to
            ' the rollback.
            daADUSER.Update(dtADUSER)

            daADFAUSER.InsertCommand.Transaction = transPGM
            ' With ContinueUpdateOnError on, a failing row gets a row error and Update carries on
            ' instead of throwing, so errors in these tables do not cause a rollback.
            daADFAUSER.ContinueUpdateOnError = True
            daADFAUSER.Update(dtADFAUSER)

            daGLCFG_GRID.InsertCommand.Transaction = transPGM
            daGLCFG_GRID.ContinueUpdateOnError = True
            daGLCFG_GRID.Update(dtGLCFG_GRID)

            daGLEINSTELL.InsertCommand.Transaction = transPGM
            daGLEINSTELL.ContinueUpdateOnError = True
            daGLEINSTELL.Update(dtGLEINSTELL)

            daGLPARAM.InsertCommand.Transaction = transPGM
            daGLPARAM.ContinueUpdateOnError = True
            daGLPARAM.Update(dtGLPARAM)

            daBBPARAM.InsertCommand.Transaction = transPGM
            daBBPARAM.ContinueUpdateOnError = True
            daBBPARAM.Update(dtBBPARAM)

            daCTPARAM.InsertCommand.Transaction = transPGM
            daCTPARAM.ContinueUpdateOnError = True
            daCTPARAM.Update(dtCTPARAM)

            daFISTAMM.InsertCommand.Transaction = transPGM
            daFISTAMM.ContinueUpdateOnError = True
            daFISTAMM.Update(dtFISTAMM)

            Return True

        Catch exp As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), exp)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends one copy of every row already in the table, replacing only the user, name and
    ''' password fields; an exception is reported and the rows added so far remain.
    ''' </summary>
    Private Sub KopierenTabelle(ByVal ue_TabellenName As String, ByRef ue_dtTab As DataTable)

        Try
            ' The range is fixed from the row count before any row is added, so only original rows
            ' are copied; with 3 rows it copies indexes 2, 1, 0 and the table ends with 6 rows.
            For i As Integer = (ue_dtTab.Rows.Count - 1) To 0 Step -1

                Dim drOrg As DataRow = ue_dtTab.Rows(i)
                ' NewRow takes the table's schema, and Rows.Add later marks the copy as Added so
                ' the adapter inserts it.
                Dim drNew As DataRow = ue_dtTab.NewRow

                For Each dc As DataColumn In ue_dtTab.Columns

                    ' Column names are upper-cased, so the cases match regardless of how the
                    ' driver spells them.
                    Select Case dc.ColumnName.ToUpper
                        Case "BENUTZER"
                            If ue_TabellenName = "GLCFG_GRID" Then
                                ' GLCFG_GRID gets the upper-cased new user, as its rows were also
                                ' searched upper-cased.
                                drNew.Item(dc.ColumnName) = uteBENUTZER.Text.ToUpper.TrimEnd
                            Else
                                drNew.Item(dc.ColumnName) = uteBENUTZER.Text.TrimEnd
                            End If

                        Case "SO_NR"
                            If ue_TabellenName = "GLPARAM" Then
                                ' In GLPARAM the SO_NR column carries the user, so it gets the new
                                ' name; an SO_NR column in any other table is copied unchanged.
                                drNew.Item(dc.ColumnName) = uteBENUTZER.Text.TrimEnd
                            Else
                                drNew.Item(dc.ColumnName) = drOrg.Item(dc.ColumnName)
                            End If

                        Case "NAME"
                            ' The new user's name, as the dialog asks for it and lists it.
                            If ue_TabellenName = "ADUSER" Then
                                drNew.Item(dc.ColumnName) = uteNAME.Text.TrimEnd
                            Else
                                drNew.Item(dc.ColumnName) = drOrg.Item(dc.ColumnName)
                            End If

                        Case "PASSWORT"
                            If ue_TabellenName = "ADUSER" Then
                                ' The ADUSER row stores the value clsPasswort.PWD returns for the
                                ' entered password instead of the original user's value; the
                                ' password field itself is not checked for emptiness.
                                drNew.Item(dc.ColumnName) = clsPasswort.PWD(utePASSWORT.Text)
                            Else
                                drNew.Item(dc.ColumnName) = drOrg.Item(dc.ColumnName)
                            End If

                        Case Else
                            ' All other columns, including any keys besides the user, keep the
                            ' original row's value.
                            drNew.Item(dc.ColumnName) = drOrg.Item(dc.ColumnName)

                    End Select

                Next

                ue_dtTab.Rows.Add(drNew)

            Next

        Catch exp As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), exp)
        End Try

    End Sub

    ''' <summary>
    ''' Places a non-modal form at its start position when run from the menu program, opens the
    ''' connection and builds the data; on failure the form closes at once.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Modal = True Then

        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        tipFTaste.SetToolTip(Me.btnEnde, "F7")
        tipFTaste.SetToolTip(Me.btnOK, "F8")

        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()

        If InitPGM() = False Then
            ' Closing here also runs FormClosing, which closes the connection just opened.
            Me.Close()
            Exit Sub
        End If

        KeineEvents = False

    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        cnnPGM.Close()
    End Sub

    ''' <summary>
    ''' A modal dialog closes by setting DialogResult, while a non-modal form needs the explicit
    ''' Close.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If Not Modal Then Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failing one, putting focus on the control to
    ''' correct; only then does it copy.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            If ugBenutzer.Selected.Rows.Count <> 1 Then
                MessageBox.Show("Bitte genau einen Benutzer zum Kopieren auswählen!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ugBenutzer.Focus()
                Exit Sub
            End If

            ' A single selected row can still be a non-data row such as the filter row, which has
            ' no user cells to copy.
            If ugBenutzer.Selected.Rows(0).IsDataRow = False Then
                MessageBox.Show("Bitte genau einen Benutzer zum Kopieren auswählen!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ugBenutzer.Focus()
                Exit Sub
            End If

            If uteBENUTZER.Text.Trim = "" Then
                MessageBox.Show("Bitte den neuen Benutzer angeben!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                uteBENUTZER.Focus()
                Exit Sub
            End If

            ' Quotes are doubled for the filter expression, so O'Neil becomes 'O''Neil'; DataTable
            ' comparison ignores case by default, so "max" also matches an existing "MAX".
            If dtBenutzer.Select("BENUTZER='" & uteBENUTZER.Text.TrimEnd.Replace("'", "''") & "'").Length > 0 Then
                MessageBox.Show("Der neue Benutzer ist bereits vorhanden!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                uteBENUTZER.Focus()
                Exit Sub
            End If

            If uteNAME.Text.Trim = "" Then
                MessageBox.Show("Bitte den Namen des neuen Benutzers angeben!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                uteNAME.Focus()
                Exit Sub
            End If

            If Kopieren() Then
                ' The new user joins the grid list only after a commit, so a later copy under the
                ' same name is refused by the duplicate check.
                dtBenutzer.Rows.Add(uteBENUTZER.Text.TrimEnd, uteNAME.Text.TrimEnd)
                ' Re-sorting places the new row in BENUTZER order among the existing users.
                ugBenutzer.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
            End If

            uteBENUTZER.Focus()

        Catch exp As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), exp)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the user grid to read-only, single-row selection with a filter row, shows only BENUTZER
    ''' and NAME, and sorts by BENUTZER.
    ''' </summary>
    Private Sub ugBenutzer_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBenutzer.InitializeLayout

        Try
            Dim uegAdministration As iBSuGrid = sender

            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = True

                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                .ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
                .UseFixedHeaders = True
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                '---vorübergehende Filterzeile  ---------------------------------------
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
                .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                '----------------------------------------------------------------------

                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver
                ' The grid only lists users; adding, deleting and editing rows in it is switched
                ' off.
                .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

                .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Clicking a cell selects the whole row, which btnOK_Click reads through
                ' Selected.Rows.
                .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                ' Single row selection supports the check in btnOK_Click that exactly one user is
                ' chosen.
                .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

                UltraGridModule.iBSuGrid_InitializeFilterRow(uegAdministration)

                ' False means ascending sort by user, which the refresh after a copy keeps.
                .Bands(0).SortedColumns.Add("BENUTZER", False)

                .Bands(0).Override.RowSpacingBefore = 2

                For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Bands(0).Columns

                    Select Case column.Key.ToLower
                        Case "benutzer"
                            column.Header.Caption = "Benutzer"
                            column.Width = 100
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case "name"
                            column.Header.Caption = "Name"
                            ' With ExtendLastColumn the NAME column stretches from this minimal
                            ' width across the rest of the grid.
                            column.Width = 1
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case Else
                            ' Any column other than BENUTZER and NAME is hidden and kept out of
                            ' the column chooser.
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                Next

                ' x counts the display positions, so BENUTZER comes first and NAME second.
                Dim x As Integer = 0

                .Bands(0).Columns("BENUTZER").Header.VisiblePosition = x : x += 1
                .Bands(0).Columns("NAME").Header.VisiblePosition = x : x += 1

                iBSTranslate.iBSTranslateGrid(uegAdministration)

            End With

        Catch exp As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), exp)
        End Try

    End Sub

End Class
