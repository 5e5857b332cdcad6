' Shows a read-only grid of special document numbers for the current company and procedure, lets
' the user assign a new one manually, and exports the list to Excel. Load opens the shared ODBC
' connection and calls InitPGM, which calls LeseDaten to fill a DataTable and bind it to the grid.
' As the grid initializes each row, ugBisher_InitializeRow runs one more query against FIBUCH to
' fill the three added booking columns. The manual button reloads through LeseDaten after a
' successful dialog. FormClosing closes the connection, so every query must run between Load and
' closing.
Imports System.IO
Imports Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Public Class GLSONDERBELEGBISHER

    ''' <summary>
    ''' The connection is opened here, before InitPGM, because LeseDaten and the per-row handler
    ''' both reuse cnnPGMDBIBS and do not open it themselves.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' hier wird die Formulardefinition geladen bzw. erstellt

        Try
            ' The form is moved to StartPosX/StartPosY only when it is shown non-modally and
            ' MitMenueProgramm is set; modal calls keep their default position.
            If Me.Modal = True Then
                ' das Formular wird modal aufgerufen
            Else
                ' das Formular wird per Show aufgerufen
                If iBSVariable.GLDLLVar.MitMenueProgramm Then
                    ' das Formular wurde mit MitMenueProgramm als Modulename im SelG aufgerufen
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                End If
            End If

            ' define tooltips
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnF8, "F8")

            ' open db connection
            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            ' When initialization fails, the form closes and disposes itself, and Exit Sub skips
            ' nothing further. The Finally block still runs, so KeineEvents is cleared on every
            ' path.
            If InitPGM() = False Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        Finally
            KeineEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when LeseDaten fails to read the data or lets an exception escape.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            ' lesen der Daten und füllen des Grid
            LeseDaten()

            ' The result is LeseDatenOK. LeseDaten resets that flag at its start and sets it True
            ' only after the grid has been bound, so a read error that LeseDaten catches still
            ' gives False here.
            InitPGM = LeseDatenOK
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
            InitPGM = False
        End Try
    End Function

    ''' <summary>
    ''' Reloads the grid from scratch. It runs once at startup through InitPGM and again after each
    ''' manual assignment. Each call builds a new DataTable and replaces the grid source.
    ''' </summary>
    Private Sub LeseDaten()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dta As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clearing the flag first means any exception before the binding leaves it False for
            ' InitPGM.
            LeseDatenOK = False
            Application.DoEvents()

            ' leeren der Grid-Datenquelle
            ugBisher.DataSource = Nothing

            ' The query selects only rows with ART = '*' for the current FIRMA and VERFAHREN,
            ' ordered by BELKR and then BELEG.
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS

            ' DatenSelect-Kommando
            cmd.CommandText = "SELECT * FROM GLSONDERBELEG " & _
                              "WHERE FIRMA = ?" & _
                              "   AND VERFAHREN = ?" & _
                              "   AND ART = '*' " & _
                              "ORDER BY BELKR ASC, BELEG ASC"

            cmd.CommandType = CommandType.Text
            ' ODBC binds the ? placeholders by position, not by name, so the parameters must be
            ' added in the order FIRMA, VERFAHREN.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.VERFAHREN

            ' DatenAdapter instantiieren und dem SelectKommando zuordnen
            da = New Odbc.OdbcDataAdapter(cmd)

            da.Fill(dta)
            ' These three columns do not come from the table. They are added empty after Fill and
            ' before binding, so the grid band contains them when InitializeLayout positions them
            ' by key and when InitializeRow writes into them.
            dta.Columns.Add("XUSER_GEBUCHT", GetType(String))
            dta.Columns.Add("XDAT_GEBUCHT", GetType(DateTime))
            dta.Columns.Add("XANZ_GEBUCHT", GetType(Integer))

            ' Grid-Datenquelle
            ugBisher.DataSource = dta

            ' den letzten Eingabesatz aktivieren und damit in den Focus bringen
            If ugBisher.Rows.Count > 0 Then
                ' Activating the last row in the grid's sorted order scrolls to it and gives it
                ' focus.
                ugBisher.Rows(ugBisher.Rows.Count - 1).Activated = True
            End If
            LeseDatenOK = True

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        Finally
            ' The adapter and command are disposed on every path. The DataTable is not disposed,
            ' because it remains the grid's data source.
            Me.Cursor = Cursors.Default

            If Not (da Is Nothing) Then
                da.Dispose()
            End If
            If Not (cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True marks a key as handled. F1 is consumed without further action. F7 and
        ' Escape go through btnEnde, so closing follows the same path as a click.
        If keyData = Keys.F1 Then
            ' Hilfedatei öffnen
            Try
            Catch ex As Exception
            End Try
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Close this form.
            btnEnde.PerformClick()
            Return True


        ElseIf keyData = Keys.F8 Then
            ' Record löschen
            btnF8.Focus()           ' damit wird die validierung getriggert
            btnF8.PerformClick()
            Return True

        Else
            ' Call the base class.
            Return MyBase.ProcessDialogKey(keyData)

        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter becomes a Tab only when the message LParam equals the one value checked here. Any
        ' other Enter falls through to the base class.
        If keyData = Keys.Enter Then
            ' Enter wird bereits im Formularkopf und in den Option-Buttons abgehandelt
            If CInt(msg.LParam) = 18612225 Then
                ' Da Enter im Grid angeklickt wurde, wird ein Tab erzeugt
                System.Windows.Forms.SendKeys.Send("{TAB}")
                ' Returning True stops this Enter from also reaching the grid after the Tab is
                ' queued.
                Return True
            End If
        End If

        ' Call the base class.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private NurAnzeigen As Boolean = False
    ''' <summary>
    ''' This is the success flag written by LeseDaten and read by InitPGM.
    ''' </summary>
    Private LeseDatenOK As Boolean = False

    ''' <summary>
    ''' A single connection is shared by the whole form. It is opened in Load and closed in
    ''' FormClosing.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' This starts as True and is set False in Load's Finally block, whether loading succeeded or
    ''' threw.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' For non-modal use, the myPGMEnde delegate is called with the form name, if one is set. The
    ''' connection is closed in both modal and non-modal modes.
    ''' </summary>
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' kein Me.Close hier, sondern bitte IMMER beim Aufrufer!

        If Not (me.Modal) Then
            ' Entladen melden falls Child-Form im Nicht-Modalmodus (PGMEnde ist Delegate)
            If Not (myPGMEnde Is Nothing) Then
                myPGMEnde(Me.Name)
            End If
        End If

        cnnPGMDBIBS.Close()
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which notifies the caller and closes the connection.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the grid read-only with single-row selection, a filter row and multi-column header
    ''' sorting. Every column is disabled and taken out of the tab order. Only the eight keys
    ''' handled below stay visible, and BELKR is hidden as well when VERFAHREN is "BB".
    ''' </summary>
    Private Sub ugBisher_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBisher.InitializeLayout
        Dim intpos As Integer

        Try
            ' As needed, set the UltraGrid properties that will eliminate empty rows showing on the bottom of the grid  
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.None

            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            'nur lesen!
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            ' Zeile bei Einfachklick selektieren
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            'Zeilenselektor
            e.Layout.Override.RowSelectors = DefaultableBoolean.True

            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            ' The False argument sorts BELEG ascending. This grid sort takes over from the SQL
            ' order, so rows are shown by BELEG rather than by BELKR first.
            e.Layout.Bands(0).SortedColumns.Add("BELEG", False)

            Call iBSuGrid_InitializeFilterRow(ugBisher)

            ' Columns-Anzeigeoptionen einstellen
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                c.CellActivation = Activation.Disabled
                c.TabStop = False

                ' The key is lowercased, so matching does not depend on the case of the database
                ' column names. Any column not listed, such as FIRMA, VERFAHREN or ART, falls into
                ' Case Else and is hidden.
                Select Case c.Key.ToLower
                    Case "belkr"
                        If iBSVariable.GLDLLVar.VERFAHREN = "BB" Then
                            c.Hidden = True
                        End If
                        c.Header.Caption = "BK"
                        c.Width = 50
                        ' The format "00" pads to two digits, so a BELKR of 5 is shown as 05.
                        c.Format = "00"
                        c.CellAppearance.TextHAlign = HAlign.Center
                        c.Header.Appearance.TextHAlign = HAlign.Center

                    Case "beleg"
                        c.Header.Caption = "Beleg-Nr."
                        c.Width = 80
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case "ktext"
                        c.Header.Caption = "Kurztext"
                        c.Width = 200
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case "user_anl"
                        c.Header.Caption = "angelegt von"
                        c.Width = 120
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case "dat_anl"
                        c.Header.Caption = "am"
                        c.Width = 120
                        ' The display uses day.month.year and a 24-hour hours:minutes time.
                        c.Format = "dd.MM.yyyy HH:mm"
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case "xuser_gebucht"
                        c.Header.Caption = "gebucht von"
                        c.Width = 120
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case "xdat_gebucht"
                        c.Header.Caption = "am"
                        c.Width = 120
                        c.Format = "dd.MM.yyyy HH:mm"
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case "xanz_gebucht"
                        c.Header.Caption = "Anz.Buchg."
                        c.Width = 80
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        c.Hidden = True
                End Select

            Next c

            ' Columns-Positionen einstellen
            intpos = 0
            ' Positions are handed out in sequence from intpos, giving BELKR 0, BELEG 1 and so on
            ' up to XANZ_GEBUCHT 7. BELKR keeps position 0 even when it is hidden.
            e.Layout.Bands(0).Columns.Item("BELKR").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("BELEG").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("KTEXT").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("USER_ANL").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("DAT_ANL").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("XUSER_GEBUCHT").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("XDAT_GEBUCHT").Header.VisiblePosition = intpos : intpos += 1
            e.Layout.Bands(0).Columns.Item("XANZ_GEBUCHT").Header.VisiblePosition = intpos : intpos += 1

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        End Try

    End Sub

    ' EXCEL-Export des Grid
    Private Sub btnArbeitsliste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArbeitsliste.Click
        ' The workbook format and the file extension both come from GLDLLVar. For VERFAHREN "FI"
        ' and Firma 7, the sheet is named "Fibu-Sonderbelege Firma007". Any procedure other than
        ' BB or FI leaves strBez empty, giving "Sonderbelege Firma007".
        Dim wkbk As Workbook = New Workbook(iBSVariable.GLDLLVar.XLSExportWorkbookFormat)
        Dim wkstArbeitsliste As Worksheet = Nothing
        Dim tmpfilename As String
        Dim strBez As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Select Case iBSVariable.GLDLLVar.VERFAHREN
                Case "BB"
                    strBez = "Bebu-"

                Case "FI"
                    strBez = "Fibu-"

            End Select

            wkstArbeitsliste = wkbk.Worksheets.Add(strBez & "Sonderbelege " & "Firma" & iBSVariable.GLDLLVar.Firma.ToString("000"))

            ' The export follows the grid's current layout. xlsAusgabe_InitializeColumn sets the
            ' BELKR column's Excel format during this call.
            xlsAusgabe.Export(ugBisher, wkstArbeitsliste)

            ' GetTempFileName creates an empty .tmp file. It is deleted, and its base name in the
            ' same folder is reused with the configured export extension. The saved file is then
            ' opened through the shell's file association.
            tmpfilename = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(tmpfilename)
            tmpfilename = Path.GetDirectoryName(tmpfilename) & "\" _
                & Path.GetFileNameWithoutExtension(tmpfilename) & iBSVariable.GLDLLVar.XLSExportDateiEndung
            wkbk.Save(tmpfilename)

            System.Diagnostics.Process.Start(tmpfilename)

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)

        Finally
            wkstArbeitsliste = Nothing
            wkbk = Nothing

            Me.Cursor = Cursors.Default
        End Try


    End Sub
    ''' <summary>
    ''' Runs once per exported column and gives BELKR the same two-digit "00" format in Excel as in
    ''' the grid.
    ''' </summary>
    Private Sub xlsAusgabe_InitializeColumn(sender As Object, e As InitializeColumnEventArgs) Handles xlsAusgabe.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "BELKR" Then
                e.ExcelFormatStr = "00"
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the GLSonderBeleg dialog in manual mode with the current timestamp and BELKR 0. On OK,
    ''' it copies the assigned number to the clipboard, reports it, and reloads the grid so the new
    ''' row appears. The dialog is disposed on every path, including Cancel and errors.
    ''' </summary>
    Private Sub btnManuelle_Click(sender As Object, e As EventArgs) Handles btnManuelle.Click
        Dim oSonderBeleg As GLSonderBeleg = Nothing
        Dim dlgres As DialogResult
        Dim lngSonderBeleg As Long

        Try
            ' Neue manuelle Vergabe via Dialog angehen
            oSonderBeleg = New GLSonderBeleg
            oSonderBeleg.EinDatum = ZeitMarke()
            oSonderBeleg.EinManuell = True
            oSonderBeleg.EinBELKR = 0

            dlgres = oSonderBeleg.ShowDialog

            ' OK, dann BELEG in die Zwischenablage kopieren und anzeigen
            If dlgres = Windows.Forms.DialogResult.OK Then

                ' RausBELEG is read only after OK. The number is placed on the clipboard as plain
                ' text.
                lngSonderBeleg = oSonderBeleg.RausBELEG
                System.Windows.Forms.Clipboard.SetDataObject(lngSonderBeleg.ToString)
                MessageBox.Show("Es wurde die Sonderbelegnummer " & lngSonderBeleg.ToString & " vergeben und in die Zwischenablage kopiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' und von Vorne beginnen
                LeseDaten()
            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        Finally
            If Not (oSonderBeleg Is Nothing) Then oSonderBeleg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the booking columns with one FIBUCH query per row. It selects bookings with IDX15 = 1
    ''' and a null JOURNAL_NR_PR that match the row's FIRMA, BELEG and BELKR, newest DAT_ANL first.
    ''' With three matches, XANZ_GEBUCHT becomes 3, and the user and date come from the newest one.
    ''' With no match, the cells stay empty.
    ''' </summary>
    Private Sub ugBisher_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles ugBisher.InitializeRow
        'Buchungsinformationen zum Sonderbeleg ermitteln
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim dt As New DataTable
        Dim strIDXJoin As String

        Try
            ' Only the first initialization of a row queries the database; a reinitialization of
            ' the same row returns at once.
            If e.ReInitialize Then Exit Sub

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' A timeout of 0 lets the per-row query run without a time limit.
            cmd.CommandTimeout = 0

            strIDXJoin = ""
            ' The index hint is added only for Oracle. Other database types get an empty string in
            ' front of the column list.
            If iBSVariable.GLDLLVar.DBIBS_DBTYP = "ORACLE" Then
                strIDXJoin = "/*+ index(FIBUCH  FIBUCHI15) */"
            End If
            cmd.CommandText = "SELECT " & strIDXJoin & " * FROM FIBUCH " _
                              & "WHERE IDX15 = 1 " _
                              & "  AND FIRMA = ? " _
                              & "  AND BELEG = ? " _
                              & "  AND BELKR = ? " _
                              & "  AND JOURNAL_NR_PR IS NULL " _
                              & "ORDER BY DAT_ANL DESC"


            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            ' The placeholders are positional, so these must stay in the order FIRMA, BELEG,
            ' BELKR.
            cmd.Parameters.Add("BELEG", Odbc.OdbcType.Numeric).Value = iBSLng(e.Row.Cells("BELEG").Value)
            cmd.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = iBSLng(e.Row.Cells("BELKR").Value)

            ' und mittels DA füllen
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)

            If dt.Rows.Count > 0 Then
                e.Row.Cells("XUSER_GEBUCHT").Value = iBSStr(dt.Rows(0).Item("USER_ANL")).TrimEnd
                e.Row.Cells("XDAT_GEBUCHT").Value = iBSDate(dt.Rows(0).Item("DAT_ANL"))
                e.Row.Cells("XANZ_GEBUCHT").Value = dt.Rows.Count

                ' Update commits the three written cell values to the underlying DataRow.
                e.Row.Update()
            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        Finally
            ' Only plain values were copied into the cells, so the lookup table can be disposed
            ' right away.
            dt.Dispose()
            If Not (da Is Nothing) Then da.Dispose()
            If Not (cmd Is Nothing) Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' A right click activates and selects the data row under the pointer. Actions that use
    ''' ActiveRow, such as copying the number, then apply to the clicked row. Headers, empty rows
    ''' and summary rows are ignored.
    ''' </summary>
    Private Sub ugBisher_MouseDown(sender As Object, e As MouseEventArgs) Handles ugBisher.MouseDown
        Dim uieCell As Infragistics.Win.UIElement

        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                uieCell = ugBisher.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
                If Not (uieCell Is Nothing) Then
                    Dim rowToSelect As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(uieCell.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)
                    If Not (rowToSelect Is Nothing) AndAlso rowToSelect.IsDataRow AndAlso Not (rowToSelect.IsEmptyRow) AndAlso rowToSelect.IsSummaryRow = False Then
                        rowToSelect.Activated = True
                        rowToSelect.Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        End Try
    End Sub
    Private Sub tsmi2Clipboard_Click(sender As Object, e As EventArgs) Handles tsmi2Clipboard.Click
        ' Belegnummer in die Zwischenablage kopieren
        Try
            If Not (ugBisher.ActiveRow Is Nothing) Then
                ' Copies the active row's BELEG as text. With no active row, nothing is copied.
                System.Windows.Forms.Clipboard.SetDataObject(iBSStr(ugBisher.ActiveRow.Cells("BELEG").Value).ToString)
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myfehlermeldung As New Fehlermeldung(myStackTrace, ex, False)
        End Try
    End Sub

End Class
