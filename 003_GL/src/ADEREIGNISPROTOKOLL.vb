' The form reads the entries of a Windows event log, from the local machine or from a machine
' named by the user, into a DataTable bound to an Infragistics grid, and can export that grid to
' an XLS file. On Load it opens the ODBC connection, InitPGM builds and binds the table, and
' btnOK_Click is called once to fill it. Each later F5 or OK press repeats that reload: it clears
' the rows, points elPGM at the chosen machine and copies every entry into a new row. KeineEvents
' stays True until Load has finished, and FormClosing skips its shutdown work while it is set.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit.MaskedEditOptions

Partial Public Class ADEREIGNISPROTOKOLL


#Region "Declarations"

    ''' <summary>
    ''' Opened in Load with GLDLLVar.cnnStrgDBIBS and closed in FormClosing.
    ''' </summary>
    Dim cnnPGM As New Odbc.OdbcConnection     ' Datenbankconnection

    ''' <summary>
    ''' InitPGM replaces this instance with a new table that has the grid's columns, so this first
    ''' instance is never filled.
    ''' </summary>
    Dim dtEntry As New DataTable

    'Variable, die alle Ereignisse stilllegt
    Private KeineEvents As Boolean = True

#End Region 'Declarations

#Region "Formfunktionen"

    ''' <summary>
    ''' F7 or Escape runs btnEnde and F5 runs btnOK; returning True marks the key as handled, so the
    ''' base class does not process it as well.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.btnEnde.PerformClick()
            ProcessDialogKey = True
        ElseIf keyData = Keys.F5 Then
            Me.btnOK.PerformClick()
            ProcessDialogKey = True
        Else
            ProcessDialogKey = MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam matches this exact value; any other
    ''' Enter is passed on to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region 'Formfunktionen

#Region "Programmfunktionen"

#Region "Allgemeine Routinen"
    Private Sub ClearDaten()
        Try
            ' Only the rows are removed; the columns and the grid binding stay in place for the
            ' next reload.
            dtEntry.Rows.Clear()

        Catch ex As Exception
            ' Exceptions are handed to Fehlermeldung with the current stack trace instead of being
            ' rethrown, so the caller carries on.
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "init-Routinen"
    ''' <summary>
    ''' Init der Einstellungen, Verbindung und Variablen
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            ' "EIGEN" is any value other than "SONST", so btnOK_Click reads the local log "." and
            ' the machine name box is set to read-only.
            uosMachineName.Value = "EIGEN"

            ' The grid gets the firm 0, the current user, a program key and the database
            ' connection string before it is bound.
            ugPROTOKOLL.iBSFirma = 0
            ugPROTOKOLL.iBSBenutzer = GLDLLVar.Benutzer
            ugPROTOKOLL.iBSProgramm = "ADEREIGNISPROTOKOLL"                ' hier wird der Name der Merkmalewerte in der Datenbank festgelegt
            ugPROTOKOLL.iBSConnectionString = GLDLLVar.cnnStrgDBIBS

            ' The columns must exist before the binding below, because InitializeLayout looks them
            ' up by key.
            dtEntry = New DataTable
            dtEntry.Columns.Add("XLFDNR", GetType(System.Int32))
            ' btnOK_Click never sets XLFDNR, so the column numbers rows as they are added; after
            ' InitPGM the first three entries get 1, 2 and 3. The grid sorts on this value.
            dtEntry.Columns("XLFDNR").AutoIncrement = True
            dtEntry.Columns("XLFDNR").AutoIncrementSeed = 1
            dtEntry.Columns("XLFDNR").AutoIncrementStep = 1
            dtEntry.Columns.Add("EntryType", GetType(System.Diagnostics.EventLogEntryType))
            dtEntry.Columns.Add("Message", GetType(System.String))
            dtEntry.Columns.Add("Source", GetType(System.String))
            dtEntry.Columns.Add("TimeGenerated", GetType(System.DateTime))

            ' Binding the table raises the grid's InitializeLayout, which sets up the columns.
            ugPROTOKOLL.DataSource = dtEntry

            Return True

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            ' Load ignores this result, so a failed init still goes on to the first reload.
            Return False
        End Try
    End Function

#End Region

#Region "Grid-Datenlade (init/ Daten)"

    Private Sub LesenDaten()
        Try

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#Region "Formular-Basisroutinen"
    Private Sub ADEREIGNISPROTOKOLL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Kein Userprogramm: Form an Position der Shell-Form setzen
            If Modal Then
                ' nothing
            Else
                ' When the form is not modal and a menu program is running, it is placed at
                ' StartPosX/StartPosY.
                If GLDLLVar.MitMenueProgramm Then SetDesktopLocation(StartPosX, StartPosY)
            End If

            Me.Text = Me.Text

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F5")

            cnnPGM.ConnectionString = GLDLLVar.cnnStrgDBIBS
            ' If Open throws, InitPGM and the first reload are skipped and control goes to the
            ' Catch block.
            cnnPGM.Open()
            InitPGM()
            ' Calling the handler directly fills the grid at startup, just like pressing F5.
            btnOK_Click(btnOK, New System.EventArgs())
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' This runs even after an exception, so FormClosing always does its shutdown work once
            ' Load has run.
            KeineEvents = False
        End Try
    End Sub

    Private Sub ADEREIGNISPROTOKOLL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing before Load has finished leaves the connection and the end notification
            ' untouched.
            If KeineEvents Then Exit Sub
            ' Only a non-modal form reports its end, passing its Name to myPGMEnde if that is set.
            If Not Modal Then If myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Name)
            cnnPGM.Close()
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#End Region 'Programmfunktionen

#Region "Steuerelement-Ereignisse"

#Region "MenuPGM"
    Private Sub tsmiHilfeInfo_Click(sender As Object, e As EventArgs) Handles tsmiHilfeInfo.Click
        ' nothing
    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sends F1 to the form, so help is left to whatever handles that key.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Close()
    End Sub
#End Region

#Region "PGM-spezifische Buttons"
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' DoEvents lets the wait cursor show before the log is read, which may take a while.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ClearDaten()
            ' The log is closed before MachineName changes, so the previous machine's log is
            ' released first.
            elPGM.Close()

            ' Only "SONST" uses the typed machine name; any other option reads the local machine
            ' ".".
            If iBSStr(uosMachineName.Value) = "SONST" Then
                elPGM.MachineName = uteMaschineName.Text
            Else
                elPGM.MachineName = "."
            End If

            ' Logbucheinträge auslesen
            For i As Integer = 0 To elPGM.Entries.Count - 1
                ' Each entry is copied field by field into a new row, in index order; XLFDNR is
                ' left to the auto-increment.
                Dim myEntry As EventLogEntry = elPGM.Entries(i)
                Dim myRow As DataRow = dtEntry.NewRow
                myRow("EntryType") = myEntry.EntryType
                myRow("Message") = myEntry.Message
                myRow("Source") = myEntry.Source
                myRow("TimeGenerated") = myEntry.TimeGenerated
                dtEntry.Rows.Add(myRow)
            Next

            ' After a reload with at least one row, the selection is cleared and the first row is
            ' made active; an empty log leaves the grid as it is.
            If ugPROTOKOLL.Rows.Count > 0 Then
                ugPROTOKOLL.Selected.Rows.Clear()
                ugPROTOKOLL.Rows(0).Activated = True
            End If

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Cursor = Cursors.Default
            ' The log is closed on success and on error alike.
            elPGM.Close()
        End Try
    End Sub
#End Region

#Region "GRID: ugPROTOKOLL"
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugPROTOKOLL.InitializeLayout
        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = ScrollBounds.ScrollToLastItem
            .UseFixedHeaders = True
            .Override.AllowColSizing = AllowColSizing.Free
            .AutoFitStyle = AutoFitStyle.None
            ' Row filters and multi-column sorting by header click are enabled for all rows in the
            ' band.
            .Override.AllowRowFiltering = DefaultableBoolean.True
            .Override.RowFilterMode = RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = HeaderClickAction.SortMulti
            .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            .Override.AllowAddNew = AllowAddNew.No
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = VAlign.Middle
            ' Clicking a cell selects the whole row, and only one row can be selected at a time.
            .Override.CellClickAction = CellClickAction.RowSelect
            .Override.RowSelectors = DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            .Override.HeaderStyle = HeaderStyle.Default
            .Override.SelectTypeCell = SelectType.Single
            .Override.SelectTypeCol = SelectType.None
            .Override.SelectTypeRow = SelectType.Single
            .Override.HeaderStyle = HeaderStyle.Standard
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            ' The filter row helper is applied before the default sort and the column settings.
            iBSuGrid_InitializeFilterRow(ugPROTOKOLL)

            ' Sortierungskriterium festlegen
            .Bands(0).SortedColumns.Add("XLFDNR", True)


            ' Für jede Spalte folgendes festlegen
            Dim iColEnumerator As ColumnEnumerator = .Bands(0).Columns.GetEnumerator
            ' Every column's cells are disabled so the grid stays read-only. Keys are compared in
            ' upper case, so "TimeGenerated" matches "TIMEGENERATED". Setting MinWidth and
            ' MaxWidth to Width fixes a column's size, and any column not named below is hidden.
            While iColEnumerator.MoveNext()
                With iColEnumerator.Current
                    .CellActivation = Activation.Disabled

                    Select Case .Key.ToString.ToUpper

                        Case "XLFDNR"
                            .Header.Caption = "ID"
                            .Width = 60
                            .MinWidth = .Width
                            .MaxWidth = .Width
                            .CellAppearance.TextHAlign = HAlign.Left
                            .Header.Appearance.TextHAlign = HAlign.Left

                        Case "TIMEGENERATED"
                            .Header.Caption = "Datum und Uhrzeit"
                            .Width = 120
                            .MinWidth = .Width
                            .MaxWidth = .Width
                            .Format = "dd.MM.yyyy HH:mm:ss"
                            .CellAppearance.TextHAlign = HAlign.Center
                            .Header.Appearance.TextHAlign = HAlign.Center

                        Case "SOURCE"
                            .Header.Caption = "Quelle"
                            .Width = 100
                            .MinWidth = .Width
                            .MaxWidth = .Width
                            .CellAppearance.TextHAlign = HAlign.Left
                            .Header.Appearance.TextHAlign = HAlign.Left

                        Case "ENTRYTYPE"
                            .Header.Caption = "Ebene"
                            .Width = 100
                            .MinWidth = .Width
                            .MaxWidth = .Width
                            .CellAppearance.TextHAlign = HAlign.Left
                            .Header.Appearance.TextHAlign = HAlign.Left

                        Case "MESSAGE"
                            .Header.Caption = "Meldung"
                            ' Meldung is the only column with no Min or Max width, so it is the
                            ' one the user can resize.
                            .Width = 500
                            .CellAppearance.TextHAlign = HAlign.Left
                            .Header.Appearance.TextHAlign = HAlign.Left

                        Case Else
                            .Hidden = True

                    End Select
                End With
            End While

            ' Spaltenposition (Reihenfolge) festlegen
            Dim intPos As Integer = 0
            ' Sets the display order to ID, date, source, level, message at positions 0 to 4.
            .Bands(0).Columns("XLFDNR").Header.VisiblePosition = intPos : intPos += 1
            .Bands(0).Columns("TIMEGENERATED").Header.VisiblePosition = intPos : intPos += 1
            .Bands(0).Columns("SOURCE").Header.VisiblePosition = intPos : intPos += 1
            .Bands(0).Columns("ENTRYTYPE").Header.VisiblePosition = intPos : intPos += 1
            .Bands(0).Columns("MESSAGE").Header.VisiblePosition = intPos : intPos += 1
        End With

        ' A saved layout is loaded after these defaults, so the user's stored layout overrides
        ' them.
        If ugPROTOKOLL.iBSLayoutVerwalten Then ugPROTOKOLL.iBSLayoutLaden()
        iBSTranslateGrid(ugPROTOKOLL)
    End Sub

    Private Sub btnArbeitsliste_Click(sender As Object, e As EventArgs) Handles btnArbeitsliste.Click
        Try
            Cursor = Cursors.WaitCursor

            ' richtigen XLS/XLSX-Filename erstellen
            Dim pFileName As String = My.Computer.FileSystem.GetTempFileName
            ' GetTempFileName creates an empty temporary file; only its unique name is kept.
            System.IO.File.Delete(pFileName)
            ' Same folder and base name as the temp file, but with a new .XLS extension. The file
            ' created by GetTempFileName is deleted.
            pFileName = IO.Path.GetDirectoryName(pFileName) & "\" & IO.Path.GetFileNameWithoutExtension(pFileName) & ".XLS"

            ' XLS-Datei exportieren und öffnen
            xlsAusgabe.Export(ugPROTOKOLL, pFileName)
            ' Starting the file path opens it with the program associated with .XLS files.
            Process.Start(pFileName)

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A right-click activates and selects the data row under the pointer, so later actions apply
    ''' to that row; empty and summary rows are ignored.
    ''' </summary>
    Private Sub ugAnzeige_MouseDown(sender As Object, e As MouseEventArgs) Handles ugPROTOKOLL.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                Dim myElement As Infragistics.Win.UIElement = ugPROTOKOLL.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

                If myElement IsNot Nothing Then
                    ' Passing True makes GetContext also look in parent elements, so a click on a
                    ' cell still finds its row.
                    Dim aRow As UltraGridRow = TryCast(myElement.GetContext(GetType(UltraGridRow), True), UltraGridRow)
                    If aRow IsNot Nothing Then
                        If aRow.IsEmptyRow OrElse aRow.IsSummaryRow Then

                        Else
                            aRow.Activated = True
                            aRow.Selected = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            ' After an error no row stays active.
            ugPROTOKOLL.ActiveRow = Nothing
        End Try
    End Sub

    Private Sub tsmiClipboard_Click(sender As Object, e As EventArgs)
        Try
            ' The LTEXT value of the active row goes to the clipboard only if it is not blank
            ' after trimming.
            If ugPROTOKOLL.ActiveRow Is Nothing Then
                ' nothing
            Else
                If iBSStr(ugPROTOKOLL.ActiveRow.Cells("LTEXT").Value).Trim = "" Then
                    ' nothing
                Else
                    Clipboard.SetDataObject(iBSStr(ugPROTOKOLL.ActiveRow.Cells("LTEXT").Value))
                End If
            End If

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Edit-Steuerelemente"
    Private Sub udteFelder_ValueChanged(sender As Object, e As EventArgs)
        ' Any change to these fields empties the grid until the next reload.
        ClearDaten()
    End Sub

    Private Sub uosMachineName_ValueChanged(sender As Object, e As EventArgs) Handles uosMachineName.ValueChanged
        Try

            ' The machine name box can be edited and reached with Tab only when "SONST" is
            ' selected.
            If iBSStr(uosMachineName.Value) = "SONST" Then
                uteMaschineName.ReadOnly = False
                uteMaschineName.TabStop = True
            Else
                uteMaschineName.ReadOnly = True
                uteMaschineName.TabStop = False
            End If

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#End Region 'Steuerelement-Ereignisse

End Class
