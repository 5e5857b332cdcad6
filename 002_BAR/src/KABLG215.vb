''' <summary>
''' Shows the devices of one catalog in a grid and passes the number of the chosen device to the
''' form that owns this one. Load runs L_START, which opens two ODBC connections and calls
''' L_HOLE_VG. L_HOLE_VG restores this user's window and menu settings from KAVOR and resolves the
''' catalog key uk_ge through KAUSER and KASKAT. L_START then calls L_GE_EIN, which fills a KASGER
''' table for that key, adds display columns and binds a DataView to GEANZ; text typed into SUEIN is
''' passed with that view to SUCHEN, and F3 rebinds the view with no filter. A cell click, a
''' double-click outside a cell or Enter in the grid goes through L_UEB to the owner. L_SETZE_VG
''' writes the settings back on close, on a size reset and on some menu clicks, while StartMerker
''' makes several handlers do nothing during startup.
''' </summary>
Friend Class KABLG215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Caption assigned to the form in L_START.
    ''' </summary>
    Dim Me_Text As String = "Geräteliste [28.02.2018]"

    ''' <summary>
    ''' Supplies the connection strings, the user name, the firm and the layout-management flag read
    ''' throughout the form.
    ''' </summary>
    Private AppVar As AppVariable = New AppVariable
    Private AppFarbe As AppFarben = New AppFarben

    ''' <summary>
    ''' Both connections are opened in L_START and closed in FormClosed. Every query in this form
    ''' runs on cnnPGMKAIBS; the DBIBS connection string is also handed to the grid for layout
    ''' storage.
    ''' </summary>
    Private cnnPGMDBIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Private cnnPGMKAIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Private transPGM As Odbc.OdbcTransaction

    ''' <summary>
    ''' Shared by L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click. Each of them sets a new SelectCommand
    ''' and clears dtKAVOR, so the table holds only what the most recent of them read.
    ''' </summary>
    Private daKAVOR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Private dtKAVOR As DataTable = New DataTable

    Private daKASFIT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Private dtKASFIT As DataTable = New DataTable

    ''' <summary>
    ''' Filled in L_HOLE_VG. Its first row's UK_GE value becomes uk_ge.
    ''' </summary>
    Private daKASKAT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Private dtKASKAT As DataTable = New DataTable

    Private daKASGEW As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Private dtKASGEW As DataTable = New DataTable

    ''' <summary>
    ''' dtKASGER is replaced on every load in L_GE_EIN. dvKASGER is the view bound to GEANZ and the
    ''' view that SUCHEN receives.
    ''' </summary>
    Private daKASGER As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Private dtKASGER As DataTable = New DataTable
    Private dvKASGER As DataView

    ''' <summary>
    ''' Holds a reference to the table from the last successful load, not a copy. F3 builds a fresh
    ''' unfiltered view over it.
    ''' </summary>
    Private orKASGER As DataTable = New DataTable

    ''' <summary>
    ''' True while L_START runs. tsm_NORM_Click, tsm_SCHRIST_CheckedChanged and SUEIN_KeyDown return
    ''' at once while it is set, so settings restored at startup do not trigger their side effects.
    ''' </summary>
    Private StartMerker As Boolean = True
    ''' <summary>
    ''' Restored window position. An X_POS of 0 means the form is centered on screen at the next
    ''' start.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100

    ''' <summary>
    ''' Number of devices read by the last L_GE_EIN, or 0 when the catalog was empty.
    ''' </summary>
    Private gezae As Integer = 0
    ''' <summary>
    ''' Catalog key taken from KASKAT.UK_GE and used as the KATALOG parameter of the KASGER query;
    ''' it stays "" if L_HOLE_VG fails before setting it.
    ''' </summary>
    Private uk_ge As String = ""

    ''' <summary>
    ''' Set to True by the grid's scroll, expand and collapse handlers.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Hands a device number, trimmed from the grid's OZ column, to the owner. The callers are a
    ''' cell click, a double-click outside any cell and Enter in the grid.
    ''' </summary>
    Private Sub L_UEB(_gnr As String)


        ' The owner's caption decides which form type receives the number. Both checks run
        ' independently, and any exception from the cast or the call is reported.
        If Owner.Text.IndexOf("215") >= 0 Then
            Try
                DirectCast(Owner, KABTK215).L_KABLG215_LM(_gnr)
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim ML As New Fehlermeldung(st, ex, False)
            End Try
        End If
        If Owner.Text.IndexOf("220") >= 0 Then
            Try
                DirectCast(Owner, KABEN220).L_KABLG215_LM(_gnr)
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim ML As New Fehlermeldung(st, ex, False)
            End Try
        End If


        ' With the tsm_NFE option checked, each hand-over is followed by a click on F2, whose
        ' handler minimizes this form.
        If tsm_NFE.Checked = True Then
            F2.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the device list for uk_ge in the sort order chosen in the menu, then rebinds the
    ''' grid. Any database or binding error is reported through Fehlermeldung, and the grid keeps
    ''' whatever it showed before.
    ''' </summary>
    Private Sub L_GE_EIN()

        ' Refresh paints the status text before the blocking query starts.
        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Refresh()


        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand


        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS


            ' The two statements differ only in ORDER BY: device number when tsm_SORT_NR is
            ' checked, otherwise description.
            If tsm_SORT_NR.Checked = True Then
                cmd.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            Else
                cmd.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY BEZ"
            End If
            ' ODBC binds the ? markers by position, so the parameters must be added in the order
            ' FIRMA, KATALOG, NUMMER.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ge
            ' NUMMER is compared with "0" as a character value, so rows whose number does not sort
            ' above "0" are not read.
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            cmd.CommandType = CommandType.Text

            daKASGER.SelectCommand = cmd

            ' A new table is needed on each reload. The OZ, BZ and ALL columns added below already
            ' exist in the previous table, and adding a column with a duplicate name throws. The
            ' old table stays referenced by orKASGER until the new load succeeds.
            dtKASGER = New DataTable
            dtKASGER.Clear()

            daKASGER.Fill(dtKASGER)

            ' For an empty catalog the message text is built in ASKText for ASK, the count is
            ' reset and the grid is unbound. The method then leaves before any columns are added,
            ' and the Finally block still disposes the command.
            If dtKASGER.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Geräte im Katalog '" & uk_ge & "' vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")

                DollarStatus = 0
                ASK()

                gezae = 0

                GEANZ.Show()

                ' Unbinding clears any rows from a previous catalog or sort order.
                GEANZ.DataSource = Nothing

                Exit Sub
            Else
                ' The progress bar gets the row count as its maximum and advances by one step per
                ' row. With 250 rows it reaches 250 at the end of the loop.
                gezae = dtKASGER.Rows.Count
                L_PB_ANZ("EIN", gezae)
            End If

            ' OZ, BZ and ME are the only columns GEANZ_InitializeLayout leaves visible, so these
            ' columns must exist before the grid is bound.
            dtKASGER.Columns.Add("OZ", GetType(String))
            dtKASGER.Columns.Add("BZ", GetType(String))
            dtKASGER.Columns.Add("ALL", GetType(String))

            Dim z As Integer = 0

            For z = 0 To dtKASGER.Rows.Count - 1
                UPB.PerformStep()
                Dim dr As DataRow = dtKASGER.Rows(z)
                Dim MAX As Integer = dtKASGER.Rows.Count

                ' OZ and BZ hold trimmed copies of NUMMER and BEZ, and ME is trimmed in place. ALL
                ' joins NUMMER and BEZ untrimmed with the already trimmed ME. For example, NUMMER
                ' "12  ", BEZ "Pumpe" and ME " St" give "12  PumpeSt".
                dr("OZ") = iBSStr(dtKASGER.Rows(z).Item("NUMMER")).Trim
                dr("BZ") = iBSStr(dtKASGER.Rows(z).Item("BEZ")).Trim
                dr("ME") = iBSStr(dtKASGER.Rows(z).Item("ME")).Trim
                dr("ALL") = dr("NUMMER") & dr("BEZ") & dr("ME")

            Next z

            ' Hides the progress bar and shows F2 again in its place.
            L_PB_ANZ("AUS", 0)

            ' orKASGER now points at the same table object that dtKASGER holds.
            orKASGER = dtKASGER
            ' Binding the new view makes the grid run GEANZ_InitializeLayout again.
            dvKASGER = New DataView(dtKASGER)
            dvKASGER.RowFilter = ""
            GEANZ.DataSource = dvKASGER
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)
        Finally
            ' Finally also runs after the Exit Sub on an empty catalog, so the command is disposed
            ' on every path.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

    Private Sub GEANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles GEANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' CellClickAction is RowSelect, so any click on a cell hands over the clicked row's number at
    ''' once.
    ''' </summary>
    Private Sub GEANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GEANZ.ClickCell
        L_UEB(iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub

    Private Sub GEANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GEANZ.MouseDoubleClick
        ' A double-click on a cell has already been handed over by ClickCell.
        Dim el As Infragistics.Win.UIElement = GEANZ.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        ' ElementFromPoint returns the grid element under the mouse. If that element belongs to a
        ' cell, the click has already handed the row over.
        If el IsNot Nothing AndAlso el.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)) IsNot Nothing Then Exit Sub
        ' A double-click on a row selector or empty grid space hands over the active row, if there
        ' is one.
        If GEANZ.ActiveRow Is Nothing Then Exit Sub
        L_UEB(iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub
    Private Sub GEANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowExpanded
        KeineEvents = True
    End Sub
    Private Sub GEANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' Each mapped key runs one grid action and sets e.Handled, so the grid's own handling of that
    ''' key does not also run. End and Home have empty cases and do nothing here.
    ''' </summary>
    Private Sub GEANZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GEANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down
                Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case Keys.Right
                Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                ' Left first collapses an expanded row and only moves to the previous cell when
                ' the row is already collapsed. This needs an active row.
                If GEANZ.ActiveRow.Expanded Then
                    Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                End If

                e.Handled = True
            Case Keys.PageDown
                Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                Call GEANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            ' Enter hands over the active row without setting e.Handled.
            Case Keys.Enter


                L_UEB(iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim)

            Case Keys.End
            Case Keys.Home
        End Select
    End Sub

    ''' <summary>
    ''' Runs each time a data source is bound. This happens after L_GE_EIN, after F3 and after
    ''' tsm_FINDEN. It puts all columns into one hidden-header group, styles OZ, BZ and ME, hides
    ''' the rest and then applies any stored user layout.
    ''' </summary>
    Private Sub GEANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GEANZ.InitializeLayout
        Try

            Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Groups and group-by columns are cleared first because this runs on every rebinding,
            ' and group T1 is added anew each time.
            band0.LevelCount = 1
            band0.Groups.Clear()
            band0.ClearGroupByColumns()


            band0.GroupHeadersVisible = False
            band0.Groups.Add("T1")


            ' Hides the group-by box and fits all columns to the grid width. Only one row can be
            ' selected.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


            Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each c In band0.Columns
                ' ActivateOnly lets a cell become active without being edited, so clicks and keys
                ' only select rows.
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                c.Group = band0.Groups("T1")

                Select Case c.Key.ToLower
                    Case "oz"

                        ' The OZ header shows the row count of dtKASGER at bind time. A table of
                        ' 250 devices gives the header "250".
                        c.Header.Caption = CStr(dtKASGER.Rows.Count)

                        c.Width = 50
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.CellAppearance.ForeColor = OZANZ_FARBE_V
                        c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                    Case "bz"
                        c.Header.Caption = "Bezeichnung"
                        c.Width = 190
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.CellAppearance.ForeColor = OZANZ_FARBE_V
                        c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        c.Level = 0
                        c.Level = 0

                    Case "me"
                        c.Header.Caption = "ME"
                        c.Width = 30
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.CellAppearance.ForeColor = OZANZ_FARBE_V
                        c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        c.Level = 0
                        c.Level = 0


                    ' Every other column, including the source columns NUMMER, BEZ and ALL, is
                    ' hidden.
                    Case Else
                        c.Hidden = True
                End Select
            Next


            ' Sets the visible order OZ, BZ, ME. If these columns are missing, the lookup throws
            ' and the catch below reports it.
            Dim pos As Integer = 0


            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = pos
            pos = pos + 1

            e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = pos
            pos = pos + 1

            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = pos
            pos = pos + 1


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)
            ' After a layout error the method returns before the active-row colors, the stored
            ' layout and the translation are applied.
            Exit Sub
        End Try

        Try
            Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand
            ' The active-row colors are set on every band, not only band 0.
            For Each band0 In GEANZ.DisplayLayout.Bands
                With band0.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                End With
            Next
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try


        ' The stored layout is loaded after all defaults above, so its settings take precedence.
        If GEANZ.iBSLayoutVerwalten = True Then
            GEANZ.iBSLayoutLaden()
        End If

        ' Clears the status text that L_GE_EIN set at the start of the load.
        iBSTranslateGrid(GEANZ)
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' F2 only minimizes. L_UEB also uses it when tsm_NFE is checked.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' The button is tinted and the form repainted for 100 ms as visible feedback before closing.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        ' DollarStatus is set before the close.
        DollarStatus = -1

        ' Settings are saved here, and FormClosed saves them a second time when Close completes.
        L_SETZE_VG()
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub
    ''' <summary>
    ''' The order of steps matters. The connections must be open before L_HOLE_VG queries KAVOR,
    ''' KAUSER and KASKAT, and L_HOLE_VG must set uk_ge before L_GE_EIN reads KASGER. The grid's
    ''' layout properties must be set before the binding in L_GE_EIN runs InitializeLayout, which
    ''' reads iBSLayoutVerwalten.
    ''' </summary>
    Public Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)

        ' Stays True until the end of this method, so handlers triggered by restored menu states
        ' return early.
        StartMerker = True
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open only sets DollarStatus. The following steps still run, and their own
            ' catches report the resulting errors.
            DollarStatus = -999
        End Try

        Me.Text = Me_Text
        ' The status text width is set to 9999.
        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        L_PB_ANZ("AUS", 0)
        ' Restores window bounds and menu states before the tooltip and font logic below, which
        ' read those menu states.
        L_HOLE_VG()

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = HeaderFarbe
        SUEIN.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ' Text typed into the search field is forced to lower case before TextChanged sees it.
        SUEIN.CharacterCasing = CharacterCasing.Lower

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' The global TOOLTIP_EIN switch wins. Only when tooltips are globally on does the restored
        ' tsm_TT state decide.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        'GEANZ
        GEANZ.iBSFirma = AppVar.FIRMA
        ' The firm, program name, user and layout name are set for the grid's stored layout.
        GEANZ.iBSProgramm = Me.Name
        GEANZ.iBSBenutzer = AppVar.BENUTZER
        GEANZ.iBSLayoutName = "STANDARD"
        GEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' Loads and binds the device list. This runs last because it needs uk_ge and the grid
        ' settings above.
        L_GE_EIN()

        ' From here on, the menu and search handlers react normally.
        StartMerker = False
    End Sub
    ''' <summary>
    ''' Chooses the font for the form's direct child controls. A global SCHRIST of "Bold" always
    ''' wins. Otherwise a checked tsm_SCHRIST gives bold, and a global "Regular" resets to regular.
    ''' In any other case the fonts are left unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            ' MyBase.Controls holds only direct children. Controls nested in containers keep the
            ' font they get from their parent.
            For Each ctl As System.Windows.Forms.Control In MyBase.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each ctl As Control In MyBase.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each ctl As Control In MyBase.Controls
                        ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Keys.Control and Keys.End fall through to the base handling, which receives every key
        ' not consumed here.
        If keyData = Keys.Control Then


        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        ' F2, F3, F7 and Escape are consumed above by clicking the matching button. Escape
        ' therefore closes the form through F7.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter is turned into a Tab only for one fixed LParam value.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            ' Only an Enter whose message LParam equals this fixed value is replaced by a Tab
            ' keystroke and consumed.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        ' Every other Enter goes on to normal processing, so the grid's KeyDown still receives it.
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    Private Function InitPGM() As Boolean
        Return True
    End Function




    ''' <summary>
    ''' DBNull converts to an empty string, so a null field clears the combo, and any other value
    ''' must convert to Integer.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' An empty or zero field sets the editor to 0. The Integer and Long variants below set Nothing
    ''' instead.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' A field value of 0 and a null field both give Nothing, so the editor cannot show a stored
    ''' zero.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A combo with no value writes DBNull when ue_DBNull is True, otherwise the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing, an empty string and zero are treated alike. With ue_DBNull False and ue_Wert 5, an
    ''' editor showing 0 stores 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt, which rounds half to even. An editor
    ''' value of 0.4 passes the test and stores 0; 2.5 stores 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the Double version, with the zero test and the stored value both converted by
    ''' CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub


    Private Sub KABLG215_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus


    End Sub
    Private Sub KABLG215_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave


    End Sub

    ''' <summary>
    ''' Translation runs after L_START, so it also covers the texts L_START assigned.
    ''' </summary>
    Private Sub KABLG215_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()

        iBSTranslateControl(Me)
    End Sub
    ''' <summary>
    ''' With ART "AUS" the progress bar is hidden and F2 shown. Any other ART puts the bar in F2's
    ''' place at F2's width, starting at 0 with V_MAX as maximum and a step of 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F2.Show()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = F2.Width
            F2.Hide()
            UPB.Maximum = V_MAX

            ' UPB_WiN chooses between the themed fill and the explicit foreground and background
            ' colors.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If
    End Sub


    ''' <summary>
    ''' Restores this form's settings for the current user from the keyed string in KAVOR.DRVOR and
    ''' creates a default row if none exists. It then reads the user's catalog number from KAUSER
    ''' and resolves it in KASKAT to set uk_ge.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand


        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            ' Any rows left in the shared table from an earlier query are cleared first.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the select.
            ' Passing True to the Get calls names their parameters after the columns. L_SETZE_VG
            ' relies on the same setup to save.
            Dim cb As Odbc.OdbcCommandBuilder
            cb = New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim vorwerte As String = ""
            Dim dr As DataRow

            ' When this form and user have no row yet, a row with defaults is inserted at once:
            ' position 0,0 (centered), size 700 by 700, not maximized.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                dr = dtKAVOR.NewRow

                PutItemID(vorwerte, "X_POS", "0")
                PutItemID(vorwerte, "Y_POS", "0")
                PutItemID(vorwerte, "ME_X", "700")
                PutItemID(vorwerte, "ME_Y", "700")
                PutItemID(vorwerte, "MERKER_MAX", "F")

                dr("DRVOR") = vorwerte
                dr("PROGRAMM") = Me.Name
                dr("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)

            Else
                vorwerte = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            ' A stored MERKER_MAX of "T" opens the form maximized, and the stored position and
            ' size are then not applied.
            If iBSStr(GetItemID(vorwerte, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim me_x As Integer = 700
                Dim me_y As Integer = 700

                Try
                    ' Sizes below 200, or values that fail to convert, fall back to 700. A stored
                    ' ME_X of 150 gives a width of 700.
                    me_x = iBSInt(GetItemID(vorwerte, "ME_X"))
                    me_y = iBSInt(GetItemID(vorwerte, "ME_Y"))
                    If me_x < 200 Then me_x = 700
                    If me_y < 200 Then me_y = 700
                Catch ex As Exception
                    me_x = 700
                    me_y = 700
                End Try

                X_POS = iBSInt(GetItemID(vorwerte, "X_POS"))
                Y_POS = iBSInt(GetItemID(vorwerte, "Y_POS"))

                ' X_POS 0 is the marker for centering. Y_POS is not checked for it.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If

            End If


            Dim screens As System.Windows.Forms.Screen()
            Dim x As Integer
            Dim y As Integer

            screens = System.Windows.Forms.Screen.AllScreens

            Dim WB As Boolean = False
            Dim stra As String = ""

            ' Screens are checked against the restored position. X_POS and Y_POS keep their
            ' initial 100 when the form opens maximized.
            For Each screen As System.Windows.Forms.Screen In screens
                stra = stra & screen.DeviceName
                x = screen.Bounds.Right
                y = screen.Bounds.Bottom

                ' The saved position is kept when it lies within the right and bottom edge of at
                ' least one screen in the list.
                If X_POS <= x AndAlso Y_POS <= y Then
                    WB = True
                    Exit For
                End If
            Next

            ' The position fits no screen. With one screen whose Right is 1920, a stored X_POS of
            ' 3000 lands here. tsm_NORM_Click returns early while StartMerker is True, so the flag
            ' is cleared around the click. The reset also saves the new bounds at once.
            If WB = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A missing SORT or "N" sorts by number. Any other value, such as the "B" that
            ' L_SETZE_VG writes, sorts by description.
            If iBSStr(GetItemID(vorwerte, "SORT")) = "" Then
                tsm_SORT_NR.Checked = True

            Else
                If iBSStr(GetItemID(vorwerte, "SORT")) = "N" Then
                    tsm_SORT_NR.Checked = True
                Else
                    tsm_SORT_BEZ.Checked = True
                End If
            End If

            ' A stored "T" for tsm_AUF_TL wins over tsm_AUF_SU. If neither is "T", both keep their
            ' designer state.
            If iBSStr(GetItemID(vorwerte, "tsm_AUF_TL")) = "T" Then
                tsm_AUF_TL.Checked = True
                tsm_AUF_SU.Checked = False
            Else
                If iBSStr(GetItemID(vorwerte, "tsm_AUF_SU")) = "T" Then
                    tsm_AUF_SU.Checked = True
                    tsm_AUF_TL.Checked = False
                End If
            End If

            ' Setting Checked raises CheckedChanged, but that handler returns while StartMerker is
            ' True. L_SCHRIST is therefore called directly here.
            If iBSStr(GetItemID(vorwerte, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(vorwerte, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Tooltips default to on when no value is stored, and the hand-over minimize option
            ' defaults to off.
            If iBSStr(GetItemID(vorwerte, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(vorwerte, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorwerte, "tsm_NFE")) = "" Then
                tsm_NFE.Checked = False
            Else
                If iBSStr(GetItemID(vorwerte, "tsm_NFE")) = "T" Then
                    tsm_NFE.Checked = True
                Else
                    tsm_NFE.Checked = False
                End If
            End If


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)
            ' On any error the catalog lookup below is skipped, uk_ge stays "", and L_GE_EIN then
            ' queries with an empty catalog key.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try


        ' Reads the user's record to find which catalog the list should show.
        Dim cmd1 As Odbc.OdbcCommand = New Odbc.OdbcCommand


        Try
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmd1.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmd1.CommandType = CommandType.Text

            daKAUSER.SelectCommand = cmd1
            dtKAUSER = New DataTable

            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            If Not cmd1 Is Nothing Then cmd1.Dispose()
        End Try

        ' The catalog number comes from the first row, and a blank number falls back to "1".
        Dim KT As String = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        If KT = "" Then
            KT = "1"
        End If

        '************************ KASKAT *******************************************
        Dim cmd2 As Odbc.OdbcCommand = New Odbc.OdbcCommand

        ' Looks up the catalog by firm KT_FIRMA and number KT.
        Try
            cmd2.Connection = cnnPGMKAIBS
            cmd2.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmd2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            cmd2.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = KT
            cmd2.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmd2

            dtKASKAT = New DataTable
            dtKASKAT.Clear()

            daKASKAT.Fill(dtKASKAT)

            ' An unknown catalog shows a message and then closes the form through F7, which saves
            ' the settings first.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & KT & "' ist im Benutzer nicht definiert!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                F7.PerformClick()
                Exit Sub
            End If
            ' UK_GE of the found catalog is the key that L_GE_EIN filters KASGER by.
            uk_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)

        Finally
            If Not cmd2 Is Nothing Then cmd2.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Reads this form's KAVOR row again, updates the keyed DRVOR string and writes it back. The
    ''' row is read anew because tsm_INFO_Click may have filled the shared dtKAVOR with the global
    ''' settings row. The row must already exist; L_HOLE_VG creates it. Any failure shows a message
    ''' and is not rethrown.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER


            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As Odbc.OdbcCommandBuilder
            cb = New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim vorwerte As String = ""
            ' Entries not rewritten below keep their stored values, because PutItemID works on the
            ' string read from the row.
            vorwerte = CStr(dtKAVOR.Rows(0)("DRVOR"))


            Dim dr_neu As DataRow = dtKAVOR.Rows(0)


            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(vorwerte, "MERKER_MAX", "T")
            Else
                PutItemID(vorwerte, "MERKER_MAX", "F")
            End If

            ' The location is stored only for a normal window, so a minimized or maximized
            ' location does not replace the restore position.
            If Me.WindowState = FormWindowState.Normal Then
                PutItemID(vorwerte, "X_POS", CStr(Me.Location.X))
                PutItemID(vorwerte, "Y_POS", CStr(Me.Location.Y))
            End If

            ' The size is stored in every window state. L_HOLE_VG replaces values below 200 with
            ' 700 when it restores them.
            PutItemID(vorwerte, "ME_X", CStr(Me.Width))
            PutItemID(vorwerte, "ME_Y", CStr(Me.Height))


            If tsm_SORT_NR.Checked = True Then
                PutItemID(vorwerte, "SORT", "N")
            Else
                PutItemID(vorwerte, "SORT", "B")
            End If

            ' If neither startup mode is checked, the stored AUF entries stay as they were.
            If tsm_AUF_TL.Checked = True Then
                PutItemID(vorwerte, "tsm_AUF_TL", "T")
                PutItemID(vorwerte, "tsm_AUF_SU", "F")
            End If
            If tsm_AUF_SU.Checked = True Then
                PutItemID(vorwerte, "tsm_AUF_SU", "T")
                PutItemID(vorwerte, "tsm_AUF_TL", "F")
            End If


            If tsm_SCHRIST.Checked = True Then
                PutItemID(vorwerte, "tsm_SCHRIST", "T")
            Else
                PutItemID(vorwerte, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(vorwerte, "tsm_TT", "T")
            Else
                PutItemID(vorwerte, "tsm_TT", "F")
            End If

            If tsm_NFE.Checked = True Then
                PutItemID(vorwerte, "tsm_NFE", "T")
            Else
                PutItemID(vorwerte, "tsm_NFE", "F")
            End If

            dr_neu("DRVOR") = vorwerte
            dr_neu("PROGRAMM") = Me.Name
            dr_neu("BENUTZER") = AppVar.BENUTZER

            ' Writes the changed row through the UpdateCommand built above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABLG215")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            ASK()

            Exit Sub

        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Saves the settings while cnnPGMKAIBS is still open, then disposes the form and closes both
    ''' connections.
    ''' </summary>
    Private Sub KABLG215_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABLG215_Activated(sender As Object, e As EventArgs) Handles Me.Activated


    End Sub
    Private Sub KABLG215_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub
    ''' <summary>
    ''' Sets the starting focus after the form is shown. In search mode focus goes to SUEIN; in list
    ''' mode the first grid row is activated.
    ''' </summary>
    Private Sub KABLG215_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If tsm_AUF_SU.Checked = True Then
            iBS_SetStatusText("Suchbegriff eingeben...")
            Me.Refresh()
            SUEIN.Focus()
        End If

        If tsm_AUF_TL.Checked = True Then
            iBS_SetStatusText("Teilleistung wählen...")
            Me.Refresh()
            GEANZ.Focus()
            If GEANZ.Rows.Count > 0 Then GEANZ.Rows(0).Activated = True

        End If

    End Sub

    ''' <summary>
    ''' Any paint clears StartMerker.
    ''' </summary>
    Private Sub KABLG215_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = True Then
            StartMerker = False
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Starts the system calculator or text editor as separate processes.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Call Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Call Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Remote support runs through the same code as the tsm_FAVI menu item.
    ''' </summary>
    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 700 by 700 at the top-left corner and saves this at once. The stored
    ''' X_POS of 0 makes the next start center the form.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Ignored during startup. L_HOLE_VG clears StartMerker around its own call so that the
        ' reset still runs.
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 700
        Me.Height = 700
        Me.WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Reopens the options menu so several options can be set in a row, and saves the new state at
    ''' once.
    ''' </summary>
    Private Sub tsm_NFE_Click(sender As Object, e As EventArgs) Handles tsm_NFE.Click
        tsm_OPTIONEN.ShowDropDown()
        L_SETZE_VG()
    End Sub
    ''' <summary>
    ''' The font change itself is applied by tsm_SCHRIST_CheckedChanged. This handler only reopens
    ''' the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_Click(sender As Object, e As EventArgs) Handles tsm_SCHRIST.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Switches tooltips on or off to match the item. The choice is saved on close.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Builds the info path from the global KAVOR row (PROGRAMM "GLOBAL", BENUTZER "ALLE") and
    ''' opens an ANZINFO window owned by this form. Query errors are ignored, and the window opens
    ''' in any case unless the global row is missing.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim vorwerte As String = ""

            ' Without the global row the message text is built in ASKText for ASK, and the method
            ' returns without opening the info window.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            vorwerte = CStr(dtKAVOR.Rows(0)("DRVOR"))


            ' The trimmed INFO directory is joined with the fixed document name. An INFO value D
            ' gives "D\Liste der Geräte".
            PROGRAMM_INFO = iBSStr(GetItemID(vorwerte, "INFO")).Trim & "\" & "Liste" & " der Geräte"
        Catch ex As Exception

        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' Adding ANZINFO as an owned form keeps it with this form, and it shows this form's
        ' caption.
        Dim F_ANZINFO As ANZINFO
        F_ANZINFO = New ANZINFO
        Me.AddOwnedForm(F_ANZINFO)
        F_ANZINFO.ShowInTaskbar = True
        F_ANZINFO.Text = Me.Text

        Try
            F_ANZINFO.Show()
            F_ANZINFO.Activate()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ML As New Fehlermeldung(st, ex, False)
        Finally
        End Try
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub
    ''' <summary>
    ''' Applies the font choice as soon as the item's state changes, except during startup, when
    ''' L_HOLE_VG calls L_SCHRIST itself.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Expands or collapses every row. The button state and icon record the direction, with a brief
    ''' intermediate icon shown for feedback.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            GEANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            GEANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' When the item is found unchecked it is only checked. When it is found checked, the other
    ''' sort item is cleared and the list is reloaded with the new ORDER BY. The sort order is saved
    ''' on close.
    ''' </summary>
    Private Sub tsm_SORT_NR_Click(sender As Object, e As EventArgs) Handles tsm_SORT_NR.Click
        If tsm_SORT_NR.Checked = False Then
            tsm_SORT_NR.Checked = True
        Else
            tsm_SORT_BEZ.Checked = False
            L_GE_EIN()
        End If
    End Sub

    Private Sub tsm_SORT_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_SORT_BEZ.Click
        If tsm_SORT_BEZ.Checked = False Then
            tsm_SORT_BEZ.Checked = True
        Else
            tsm_SORT_NR.Checked = False
            L_GE_EIN()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the two startup modes exclusive, reopens the menu and saves the mode at once.
    ''' </summary>
    Private Sub tsm_AUF_TL_Click(sender As Object, e As EventArgs) Handles tsm_AUF_TL.Click
        If tsm_AUF_TL.Checked = True Then
            tsm_AUF_SU.Checked = False
        End If

        tsm_AUF.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub tsm_AUF_SU_Click(sender As Object, e As EventArgs) Handles tsm_AUF_SU.Click
        If tsm_AUF_SU.Checked = True Then
            tsm_AUF_TL.Checked = False
        End If

        tsm_AUF.ShowDropDown()
        L_SETZE_VG()
    End Sub
    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter' oder den 'Pfeiltasten' oder 'Strg+M' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' An empty field leaves the current filter alone. A leading "#" is removed and sets the flag
    ''' passed to SUCHEN, and a lone "#" does nothing. "#pum" calls SUCHEN with "pum" and True;
    ''' "pum" calls it with "pum" and False.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        Dim s As String = iBSStr(SUEIN.Value).Trim()
        Dim nbz As Boolean = True

        If s = "" Then
            Exit Sub
        End If

        ' The field is trimmed first, so leading spaces before "#" still count as a "#" search.
        If s.Substring(0, 1) = "#" Then
            Dim sl As Integer = s.Length
            If sl = 1 Then Exit Sub

            nbz = True
            s = s.Substring(1, sl - 1)
        Else
            nbz = False
        End If

        SUCHEN(dvKASGER, s, nbz)
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move focus from the search field to the grid. Other keys are left to the
    ''' field, and the handler does nothing during startup.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                GEANZ.Focus()
            Case Keys.Down
                GEANZ.Focus()


            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter

                GEANZ.Focus()

            Case Keys.End
        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave

    End Sub

    ''' <summary>
    ''' Removes any search filter. A new view with an empty filter is built over the last loaded
    ''' table, and the search field and focus are reset to the startup mode.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        dtKASGER = orKASGER
        dvKASGER = New DataView(dtKASGER)
        dvKASGER.RowFilter = ""

        ' Clearing the field raises TextChanged, which returns at once for empty text.
        SUEIN.Value = ""

        If tsm_AUF_TL.Checked = True Then
            GEANZ.Focus()
            If GEANZ.Rows.Count > 0 Then GEANZ.Rows(0).Activated = True

        End If

        If tsm_AUF_SU.Checked = True Then
            SUEIN.Focus()
        End If

        ' Unbinding and rebinding makes the grid show the new view and rerun InitializeLayout.
        GEANZ.DataSource = Nothing
        GEANZ.DataSource = dvKASGER

    End Sub

    ''' <summary>
    ''' Clears the filter through F3, then puts focus in the search field whatever the startup mode
    ''' is.
    ''' </summary>
    Private Sub tsm_FINDEN_Click(sender As Object, e As EventArgs) Handles tsm_FINDEN.Click
        F3.PerformClick()
        SUEIN.Value = ""
        SUEIN.Focus()
    End Sub

    Private Sub tsm_MAANZ_Click(sender As Object, e As EventArgs) Handles tsm_MAANZ.Click
        GEANZ.Focus()
    End Sub

    ''' <summary>
    ''' Hovering highlights the button in bold and gives it keyboard focus. MouseLeave restores the
    ''' color and font but not the focus.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter

        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        ' Focus follows the mouse, so a key that activates the focused button acts on the hovered
        ' one.
        F2.Focus()

    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave

        F2.ForeColor = FTAbi
        F2.Font = FTAf0

    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter

        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()

    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave

        F3.ForeColor = FTAbi
        F3.Font = FTAf0

    End Sub

    ''' <summary>
    ''' F7 gets the same hover behavior as F2 and F3.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

End Class
