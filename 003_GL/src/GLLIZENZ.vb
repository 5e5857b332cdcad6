' Maintains the GLLIZENZ license table in a dialog: on load it opens an ODBC connection, reads the
' customer code from GLEINSTELL and fills a grid with every license row. A license is stored only
' when its number equals what GL.GLModule.LizenzBerechnen returns for customer code, program,
' function and valid-until date, whether it is typed into the edit fields or read from an XML
' file. The grid is bound to dtGLLIZENZ, while dvGLLIZENZ over the same table serves as a lookup
' by PROGRAMM and FUNKTION, so a save either updates an existing row or adds a new one. daGLLIZENZ
' then writes the pending changes back. KeineEvents stops grid activation from copying rows into
' the edit fields until initialisation has succeeded.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Partial Public Class GLLIZENZ

    ''' <summary>
    ''' Opened in Load before InitPGM and closed in FormClosing; every command of the form runs on
    ''' this connection.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Receives its SELECT and the builder-generated INSERT, UPDATE and DELETE commands in InitPGM;
    ''' every save, delete and import writes through its Update.
    ''' </summary>
    Private daGLLIZENZ As New OdbcDataAdapter
    ''' <summary>
    ''' Local copy of GLLIZENZ and the grid's data source; a failed write calls RejectChanges on it,
    ''' which drops all pending changes, not just the last one.
    ''' </summary>
    Private dtGLLIZENZ As New DataTable
    ''' <summary>
    ''' Lookup view over dtGLLIZENZ: each save, delete or import sets its RowFilter to one
    ''' PROGRAMM/FUNKTION pair and leaves it set. Because the grid binds to the table, the filter
    ''' does not change what the grid shows.
    ''' </summary>
    Private dvGLLIZENZ As DataView
    ''' <summary>
    ''' Row touched by the last save or import, either found through the view or newly added.
    ''' </summary>
    Private drGLLIZENZ As DataRow
    ''' <summary>
    ''' Starts True and is cleared only after InitPGM succeeds; while True, AfterRowActivate returns
    ''' at once.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F7 and Escape click btnEnde, and F8 clicks btnOK only while it is enabled. F1 builds a
    ''' telleRioGlobal and is consumed. Returning True stops base processing for these keys; all
    ''' other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim clsGlobal As telleRioGlobal = New telleRioGlobal()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 AndAlso btnOK.Enabled = True Then
            btnOK.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter is turned into Tab only when LParam equals this exact value; any other Enter
        ' message is passed to the base class unchanged.
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then   ' Enter via Tastatur
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Returns True after the customer code is read and the grid is loaded; returns False when the
    ''' code is missing or any exception occurs, and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmd As OdbcCommand = Nothing
        Dim drPGMDBIBS As OdbcDataReader = Nothing

        Try

            'Kundekürzel lesen
            cmd = New OdbcCommand()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT DATEN FROM GLEINSTELL WHERE FIRMA = 0 "
            cmd.CommandText = cmd.CommandText + "  AND IDENT = 'KUNDENKUERZEL' "
            cmd.CommandText = cmd.CommandText + "  AND PROGRAMM = '*' "
            cmd.CommandText = cmd.CommandText + "  AND BENUTZER = '*'"
            cmd.CommandType = CommandType.Text
            drPGMDBIBS = cmd.ExecuteReader()

            ' Fails both when GLEINSTELL has no matching row and when DATEN is blank or only
            ' whitespace.
            If Not drPGMDBIBS.Read OrElse drPGMDBIBS("DATEN").ToString.Trim = "" Then
                MessageBox.Show("Kundenkürzel ist nicht hinterlegt.", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' The trimmed code is used as the customer input of every license check and as the
            ' DataSetName an imported file must carry.
            uteKundenKuerzel.Text = drPGMDBIBS("DATEN").ToString.Trim

            'Grid mit Lizenzen laden
            cmd = New OdbcCommand()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLLIZENZ"
            cmd.CommandType = CommandType.Text
            daGLLIZENZ.SelectCommand = cmd
            Dim myCB As OdbcCommandBuilder
            ' The builder derives INSERT, UPDATE and DELETE from SELECT *; ADO.NET can only build
            ' UPDATE and DELETE when the result contains the table's primary key or a unique
            ' column. Passing True names the parameters after the columns.
            myCB = New OdbcCommandBuilder(daGLLIZENZ)
            daGLLIZENZ.DeleteCommand = myCB.GetDeleteCommand(True)
            daGLLIZENZ.InsertCommand = myCB.GetInsertCommand(True)
            daGLLIZENZ.UpdateCommand = myCB.GetUpdateCommand(True)
            daGLLIZENZ.Fill(dtGLLIZENZ)
            dvGLLIZENZ = New DataView(dtGLLIZENZ)

            ' Binding the table rather than the view keeps the lookup filters from hiding rows.
            ' Clearing ActiveRow leaves no row selected at start, and KeineEvents is still True
            ' here, so no row is copied into the edit fields.
            ugLizenz.DataSource = dtGLLIZENZ
            ugLizenz.ActiveRow = Nothing

            Return True

        Catch ex As Exception
            ' The exception is handed with a stack trace to Fehlermeldung; returning False makes
            ' Load close the form.
            Dim myStackTrace As New StackTrace()
            Dim myException As Exception = ex
            Dim rpt As New Fehlermeldung(myStackTrace, myException, False, "")
            Return False
        Finally
            ' Closes the reader if it is still open and disposes the command variable, which by
            ' now holds the last command created.
            If Not drPGMDBIBS Is Nothing AndAlso Not drPGMDBIBS.IsClosed Then drPGMDBIBS.Close()
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Function

    Private Sub GLLIZENZ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Text = Me.Text & " [1.1]"

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        'Datenbank öffnen
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' Must be open before InitPGM, since both of its queries run on this connection.
        cnnPGMDBIBS.Open()

        'Initialisierung Programm
        If InitPGM() = False Then
            ' On failed initialisation the form is closed, and a form not shown modally is also
            ' disposed.
            Me.Close()
            If Not Me.Modal Then Me.Dispose()
        Else
            ' Only from here on does row activation in the grid fill the edit fields.
            KeineEvents = False
        End If

    End Sub

    Private Sub GLLIZENZ_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closes the connection opened in Load, whichever way the form is closed.
        cnnPGMDBIBS.Close()

    End Sub

    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Checks program, function and license number in that order; the first failing field gets
    ''' focus and nothing is saved.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If uteProgramm.Text.Trim = "" Then
            MessageBox.Show("Eingabe erforderlich", Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            uteProgramm.Focus()
            Return
        End If

        If uteFunktion.Text.Trim = "" Then
            MessageBox.Show("Eingabe erforderlich", Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            uteFunktion.Focus()
            Return
        End If

        ' The entered number must equal the value computed from customer code, program, function
        ' and the date part of the valid-until field; any difference, even in one character,
        ' rejects the save.
        If uteLizenz.Text.Trim <> GL.GLModule.LizenzBerechnen(uteKundenKuerzel.Text.Trim, _
                                                              uteProgramm.Text.Trim, _
                                                              uteFunktion.Text.Trim, _
                                                              udteGueltigBis.DateTime.Date) Then
            MessageBox.Show("Lizenz-Nr. ist ungültig", Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            uteLizenz.Focus()
            Return
        End If

        Try
            ' Looks up the pair: for example, program A with function B already in the table is
            ' reused and only GUELTIGBIS and LIZENZNR are overwritten (UPDATE). Otherwise a new
            ' row is added with the keys set (INSERT).
            dvGLLIZENZ.RowFilter = "PROGRAMM='" & uteProgramm.Text.Trim & "' AND FUNKTION='" & uteFunktion.Text.Trim & "'"
            If dvGLLIZENZ.Count = 0 Then
                drGLLIZENZ = dtGLLIZENZ.NewRow
                drGLLIZENZ("PROGRAMM") = uteProgramm.Text.Trim
                drGLLIZENZ("FUNKTION") = uteFunktion.Text.Trim
                dtGLLIZENZ.Rows.Add(drGLLIZENZ)
            Else
                drGLLIZENZ = dvGLLIZENZ(0).Row
            End If
            drGLLIZENZ("GUELTIGBIS") = udteGueltigBis.DateTime.Date
            drGLLIZENZ("LIZENZNR") = uteLizenz.Text.Trim
            ' Sends the pending change; on failure RejectChanges reverts every pending change in
            ' the table, including a row that was just added.
            daGLLIZENZ.Update(dtGLLIZENZ)
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myException As Exception = ex
            Dim rpt As New Fehlermeldung(myStackTrace, myException, False, "")
            dtGLLIZENZ.RejectChanges()
            Return
        End Try

    End Sub

    Private Sub ugLizenz_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugLizenz.AfterRowActivate

        ' Ignores activation while initialisation has not finished.
        If KeineEvents = True Then Return

        ' Copies the activated row into the edit fields, where it can be changed and saved again
        ' with OK.
        uteProgramm.Text = ugLizenz.ActiveRow.Cells("PROGRAMM").Value.ToString
        uteFunktion.Text = ugLizenz.ActiveRow.Cells("FUNKTION").Value.ToString
        udteGueltigBis.DateTime = CDate(ugLizenz.ActiveRow.Cells("GUELTIGBIS").Value)
        uteLizenz.Text = ugLizenz.ActiveRow.Cells("LIZENZNR").Value.ToString
        ' Clearing the active row means that a later click on the same row activates it again and
        ' raises this event once more.
        ugLizenz.ActiveRow = Nothing

    End Sub

    Private Sub ugLizenz_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugLizenz.ClickCellButton

        'Prüfen ob Grid-Button Löschen geklickt wurde
        If e.Cell.Column.Key.ToUpper = "XLOE" Then
            ' Activating the row raises AfterRowActivate, which copies the row into the edit
            ' fields before the deletion check runs.
            e.Cell.Row.Activated = True
            ' Only licenses valid until 31.12.2099 or later can be deleted; one valid until
            ' 30.06.2030, for example, is refused and stays.
            If GL.GLModule.iBSDate(e.Cell.Row.Cells("GUELTIGBIS").Value) < CDate("31.12.2099") Then
                MessageBox.Show("Eine begrenzte Lizenz kann nicht gelöscht werden.", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If MessageBox.Show("Soll der Lizenz-Satz wirklich gelöscht werden?", Me.Text, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    ' If exactly one row matches the pair, it is marked deleted; otherwise nothing
                    ' is marked and Update sends no DELETE for it.
                    dvGLLIZENZ.RowFilter = "PROGRAMM='" & e.Cell.Row.Cells("PROGRAMM").Value.ToString & "' AND " & _
                                           "FUNKTION='" & e.Cell.Row.Cells("FUNKTION").Value.ToString & "'"
                    If dvGLLIZENZ.Count = 1 Then
                        dvGLLIZENZ(0).Row.Delete()
                    End If
                    daGLLIZENZ.Update(dtGLLIZENZ)
                    ' The argument False suppresses the grid's own confirmation prompt, since the
                    ' user has already confirmed.
                    e.Cell.Row.Delete(False)
                Catch ex As Exception
                    Dim myStackTrace As New StackTrace()
                    Dim myException As Exception = ex
                    Dim rpt As New Fehlermeldung(myStackTrace, myException, False, "")
                    dtGLLIZENZ.RejectChanges()
                    Return
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds the unbound delete-button column, makes every cell read-only, captions and sizes the
    ''' four license columns and hides all other columns of the table.
    ''' </summary>
    Private Sub ugLizenz_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLizenz.InitializeLayout

        Dim CV As Integer
        ' The unbound XLOE column carries the delete button handled in ClickCellButton.
        e.Layout.Bands(0).Columns.Add("XLOE")
        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        ' Rows cannot be added or deleted in the grid itself; changes go through the edit fields,
        ' the delete button or the import.
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Extended
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.ActiveRowAppearance.ForeColor = System.Drawing.SystemColors.HighlightText
        e.Layout.Override.ActiveRowAppearance.BackColor = System.Drawing.SystemColors.Highlight
        ' Sorts ascending by PROGRAMM, then FUNKTION; the second argument False means not
        ' descending.
        e.Layout.Bands(0).SortedColumns.Add("PROGRAMM", False)
        e.Layout.Bands(0).SortedColumns.Add("FUNKTION", False)

        Dim myUltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each myUltraGridColumn In e.Layout.Bands(0).Columns
            With myUltraGridColumn
                ' Every column is read-only and skipped by Tab, so grid cells are never edited
                ' directly.
                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                .TabStop = False

                Select Case .Key.ToUpper
                    Case "XLOE"
                        .Header.Caption = ""
                        .Width = 25
                        .TabStop = False
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                        .ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        .CellButtonAppearance.Image = My.Resources.trash_16
                        .CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.ToolTipText = "Lizenz löschen"
                    Case "PROGRAMM"
                        .Header.Caption = "Programm"
                        .Width = 100
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "FUNKTION"
                        .Header.Caption = "Funktion"
                        .Width = 100
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "GUELTIGBIS"
                        .Header.Caption = "gültig bis"
                        .Width = 80
                        .Format = "dd.MM.yyyy"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "LIZENZNR"
                        .Header.Caption = "Lizenz-Nr."
                        ' A width of 1 is enough because ExtendLastColumn stretches the last
                        ' visible column, LIZENZNR, over the remaining width.
                        .Width = 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        ' Any column of GLLIZENZ other than these four stays hidden.
                        .Hidden = True
                End Select
            End With
        Next

        'Reihenfolge der Spalten einstellen
        e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = CV : CV = CV + 1
        e.Layout.Bands(0).Columns("PROGRAMM").Header.VisiblePosition = CV : CV = CV + 1
        e.Layout.Bands(0).Columns("FUNKTION").Header.VisiblePosition = CV : CV = CV + 1
        e.Layout.Bands(0).Columns("GUELTIGBIS").Header.VisiblePosition = CV : CV = CV + 1
        e.Layout.Bands(0).Columns("LIZENZNR").Header.VisiblePosition = CV : CV = CV + 1

    End Sub

    ''' <summary>
    ''' Imports licenses from an XML file: checks the file belongs to this customer, validates each
    ''' row, merges it into the table and writes everything with one Update.
    ''' </summary>
    Private Sub tsmiFKTEinlesen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFKTEinlesen.Click

        Dim dsGLLIZENZEinlesen As New DataSet

        Try
            Dim openFileDialog As OpenFileDialog = New OpenFileDialog()

            If openFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim xmlSettings As New System.Xml.XmlReaderSettings
                ' DTDs are rejected and no external resources are resolved while the file is read.
                xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                xmlSettings.XmlResolver = Nothing
                Using xmlReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(openFileDialog.FileName, xmlSettings)
                    dsGLLIZENZEinlesen.ReadXml(xmlReader)
                End Using
                ' ReadXml takes DataSetName from the file's root element, so that element must
                ' match the customer code exactly, including case.
                If dsGLLIZENZEinlesen.DataSetName <> uteKundenKuerzel.Text Then
                    MessageBox.Show("Daten der Lizenzdatei passen nicht zum Kundenkürzel.", Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                If Not dsGLLIZENZEinlesen.Tables.Contains("LIZENZ") Then
                    MessageBox.Show("Die ausgewählte Datei enthält keine Lizenzen.", Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If

                ' Rows are checked in file order, and the first invalid one aborts the import. For
                ' example, with three rows and an invalid second row, the change from the first
                ' row is reverted, the third is never read and nothing is written.
                For Each drLizenz As DataRow In dsGLLIZENZEinlesen.Tables("LIZENZ").Rows
                    If drLizenz("LIZENZNR").ToString.Trim <> GL.GLModule.LizenzBerechnen(uteKundenKuerzel.Text.Trim, _
                                                                                      drLizenz("PROGRAMM").ToString.Trim, _
                                                                                      drLizenz("FUNKTION").ToString.Trim, _
                                                                                      GL.GLModule.iBSDate(drLizenz("GUELTIGBIS")).Date) Then
                        MessageBox.Show("Lizenz-Nr. ist ungültig", Me.Text, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dtGLLIZENZ.RejectChanges()
                        Return
                    End If
                    ' Merges the row the same way as the OK button: an existing PROGRAMM/FUNKTION
                    ' pair is updated, a new pair is added.
                    dvGLLIZENZ.RowFilter = "PROGRAMM='" & drLizenz("PROGRAMM").ToString & "' AND FUNKTION='" & drLizenz("FUNKTION").ToString & "'"
                    If dvGLLIZENZ.Count = 0 Then
                        drGLLIZENZ = dtGLLIZENZ.NewRow
                        drGLLIZENZ("PROGRAMM") = drLizenz("PROGRAMM").ToString
                        drGLLIZENZ("FUNKTION") = drLizenz("FUNKTION").ToString
                        dtGLLIZENZ.Rows.Add(drGLLIZENZ)
                    Else
                        drGLLIZENZ = dvGLLIZENZ(0).Row
                    End If
                    drGLLIZENZ("GUELTIGBIS") = GL.GLModule.iBSDate(drLizenz("GUELTIGBIS"))
                    drGLLIZENZ("LIZENZNR") = drLizenz("LIZENZNR")
                Next
                ' One Update writes all merged rows; if it fails, the Catch reverts all of them.
                daGLLIZENZ.Update(dtGLLIZENZ)

                ' Reapplies the PROGRAMM/FUNKTION sort so imported rows appear in their sorted
                ' place.
                ugLizenz.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)

            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myException As Exception = ex
            Dim rpt As New Fehlermeldung(myStackTrace, myException, False, "")
            dtGLLIZENZ.RejectChanges()
            Return
        End Try

    End Sub

End Class
