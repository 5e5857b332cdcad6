' Shows the material list of one catalog in a grid and passes the chosen material number back to
' the form that opened it. L_START opens the two ODBC connections and sets up the grid's layout
' storage. It then calls L_HOLE_VG, which restores the window and menu settings kept per user in
' KAVOR and works out the catalog filter uk_ma from KAUSER and KASKAT. Last it calls L_MA_EIN,
' which fills dtKASMAT and binds it to MAANZ through dvKASMAT. Typing in SUEIN filters that view,
' F3 removes the filter, and a click, double-click or Enter calls L_UEB with the row's OZ value.
' Closing the form writes the settings back to KAVOR through L_SETZE_VG.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Documents.Excel
Imports GL
Class KABLM215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Formularvariable "
    Private Me_Text As String = "Liste Material [28.02.2018]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
#End Region
#Region " Datanbankvariable "
    ''' <summary>
    ''' Both connections are opened in L_START and closed in KABLM215_FormClosed; every query in
    ''' this form goes through cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim transPGM As Odbc.OdbcTransaction
#Region " Tabellen "
    ''' <summary>
    ''' One adapter and table serve three lookups: the per-user row in L_HOLE_VG and L_SETZE_VG, and
    ''' the GLOBAL/ALLE row in tsm_INFO_Click. Each caller clears the table and sets its own
    ''' SelectCommand before use.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKASKAT As New Odbc.OdbcDataAdapter
    Dim dtKASKAT As New DataTable

    Dim daKASGEW As New Odbc.OdbcDataAdapter
    Dim dtKASGEW As New DataTable

    ''' <summary>
    ''' dtKASMAT holds the loaded materials plus the computed display columns; dvKASMAT is the view
    ''' bound to MAANZ and is the one the search filters.
    ''' </summary>
    Dim daKASMAT As New Odbc.OdbcDataAdapter
    Dim dtKASMAT As New DataTable
    Dim dvKASMAT As DataView

#End Region
#End Region
    ''' <summary>
    ''' L_MA_EIN sets this to the same table object as dtKASMAT, so F3_Click can rebuild an
    ''' unfiltered view from it.
    ''' </summary>
    Dim orKASMAT As New DataTable

#Region " Variable Steuerdateiendung "
    ''' <summary>
    ''' True while the form is starting; tsm_NORM_Click, tsm_SCHRIST_CheckedChanged and
    ''' SUEIN_KeyDown return early while it is set. L_START clears it at its end, and KABLM215_Paint
    ''' clears it on the first paint.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' These defaults are replaced by the stored values in L_HOLE_VG. A stored X_POS of 0 means the
    ''' form is centred instead of placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

#End Region
    ''' <summary>
    ''' Number of rows read by the last L_MA_EIN; it is reset to 0 when the catalog is empty.
    ''' </summary>
    Dim mazae As Integer = 0
    ''' <summary>
    ''' Catalog key taken from the KASKAT column UK_MA in L_HOLE_VG and used as the KATALOG filter
    ''' in L_MA_EIN, so it must be set before the materials are read.
    ''' </summary>
    Dim uk_ma As String = ""
    Dim KeineEvents As Boolean = True
#Region " Alle PGM "

#Region " Prozeduren "

    ''' <summary>
    ''' Hands a material number to the owner form. The owner's title decides the target: containing
    ''' "215" it is treated as KABTK215, containing "220" as KABEN220, and both are tried if both
    ''' appear. Errors from the cast or the call are swallowed. The form expects an owner to be set,
    ''' since Owner.Text is read without a check.
    ''' </summary>
    Private Sub L_UEB(ByVal _mnr As String)
        If Owner.Text.IndexOf("215") >= 0 Then
            Try
                CType(Owner, KABTK215).L_KABLM215_LM(_mnr)
            Catch ex As Exception

            End Try
        End If


        If Owner.Text.IndexOf("220") >= 0 Then
            Try
                CType(Owner, KABEN220).L_KABLM215_LM(_mnr)
            Catch ex As Exception

            End Try
        End If


        ' With the "minimise after transfer" option (tsm_NFE) checked, F2 is clicked, which only
        ' minimises this form so it can be reused for the next pick.
        If Me.tsm_NFE.Checked = True Then
            Me.F2.PerformClick()
        End If


    End Sub
    ''' <summary>
    ''' Reads every material of company MA_FIRMA in catalog uk_ma from KASMAT and adds the display
    ''' columns OZ, BZ, EK and ALL. It trims ME in place, drives the progress bar one step per row,
    ''' and binds a fresh unfiltered view to MAANZ. It runs at startup and again whenever the sort
    ''' order changes.
    ''' </summary>
    Private Sub L_MA_EIN()
        Me.iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try


            cmd.Connection = cnnPGMKAIBS

            ' The sort menu only changes ORDER BY; the WHERE clause stays the same for both
            ' orders.
            If Me.tsm_SORT_NR.Checked = True Then
                cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            Else
                cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY KBEZ"
            End If


            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            ' NUMMER is compared as text with "0", so the filter keeps only numbers that sort
            ' after "0" in the database's character ordering.
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmd.CommandType = CommandType.Text

            ' A new DataTable is created on each read, so columns added by an earlier run are not
            ' added a second time.
            daKASMAT.SelectCommand = cmd
            dtKASMAT = New DataTable
            dtKASMAT.Clear()

            daKASMAT.Fill(dtKASMAT)


            ' On an empty catalog a single-button message is shown, the grid is unbound and the
            ' method stops before the progress bar or display columns are touched.
            If dtKASMAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog '" & uk_ma & "' vorhanden!")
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

                mazae = 0
                Me.MAANZ.Show()
                MAANZ.DataSource = Nothing

                Exit Sub
            End If

            ' The progress bar's maximum equals the row count, so the PerformStep in each loop
            ' pass fills it exactly once.
            mazae = dtKASMAT.Rows.Count
            L_PB_ANZ("EIN", mazae)

            ' The display columns are strings so that EK can hold formatted amounts or an empty
            ' value. Columns not named in MAANZ_InitializeLayout, ALL among them, are hidden
            ' there.
            dtKASMAT.Columns.Add("OZ", Type.GetType("System.String"))
            dtKASMAT.Columns.Add("BZ", Type.GetType("System.String"))
            dtKASMAT.Columns.Add("EK", Type.GetType("System.String"))
            dtKASMAT.Columns.Add("ALL", Type.GetType("System.String"))
            Dim i_lm As Integer = 0

            For i As Integer = 0 To dtKASMAT.Rows.Count - 1
                Me.UPB.PerformStep()

                Dim datarow As DataRow
                datarow = dtKASMAT.Rows(i)

                Dim ubcomp As Integer
                ubcomp = dtKASMAT.Rows.Count

                datarow("OZ") = iBSStr(dtKASMAT.Rows(i)("NUMMER")).Trim
                datarow("BZ") = iBSStr(dtKASMAT.Rows(i)("KBEZ")).Trim
                datarow("ME") = iBSStr(dtKASMAT.Rows(i)("ME")).Trim
                ' EK starts as the list price KPREIS. Its thousands and decimal separators follow
                ' the current culture of the formatting call.
                datarow("EK") = iBSDec(dtKASMAT.Rows(i)("KPREIS")).ToString("###,###,##0.00")
                ' An absolute discount RAB_DM is subtracted from KPREIS; for example KPREIS 100
                ' and RAB_DM 5 give 95.00.
                If iBSDec(dtKASMAT.Rows(i)("RAB_DM")) <> 0 Then
                    datarow("EK") = (iBSDec(dtKASMAT.Rows(i)("KPREIS")) - iBSDec(dtKASMAT.Rows(i)("RAB_DM"))).ToString("###,###,##0.00")
                End If

                ' A percentage discount RAB_PRO is applied to KPREIS itself, not to the DM-reduced
                ' price, and overwrites that result. KPREIS 100 with RAB_PRO 10 gives 90.00 even
                ' when RAB_DM is also set. Midpoints round away from zero: KPREIS 0.25 with 10 %
                ' gives 0.225, which becomes 0.23.
                If iBSDec(dtKASMAT.Rows(i)("RAB_PRO")) <> 0 Then
                    datarow("EK") = Math.Round(iBSDec(dtKASMAT.Rows(i)("KPREIS")) - ((iBSDec(dtKASMAT.Rows(i)("KPREIS")) * iBSDec(dtKASMAT.Rows(i)("RAB_PRO"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If

                ' A zero list price leaves EK empty instead of showing 0.00, whatever the
                ' discounts are.
                If iBSDec(dtKASMAT.Rows(i)("KPREIS")) = 0 Then
                    datarow("EK") = ""
                End If

                ' ALL joins the untrimmed NUMMER, KBEZ and ME values into one string per row.
                datarow("ALL") = datarow("NUMMER") & datarow("KBEZ") & datarow("ME")

            Next
            L_PB_ANZ("AUS", 0)

            ' orKASMAT now refers to this same table, so F3 and later filters work on the rows
            ' read here until the next L_MA_EIN.
            orKASMAT = dtKASMAT

            dvKASMAT = New DataView(dtKASMAT)
            dvKASMAT.RowFilter = "" ' Filter löschen

            ' Setting DataSource raises MAANZ_InitializeLayout, which shapes the columns and
            ' applies the stored layout.
            MAANZ.DataSource = dvKASMAT

        Catch ex As Exception
            ' Any failure while reading or preparing rows is reported through Fehlermeldung, and
            ' the grid keeps its previous data source.
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    Private Sub MAANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles MAANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' A click anywhere in a row hands over that row's trimmed OZ value, the material number.
    ''' </summary>
    Private Sub MAANZ_ClickCell(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MAANZ.ClickCell
        L_UEB(iBSStr(Me.MAANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub

    Private Sub MAANZ_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MAANZ.MouseDoubleClick
        ' A double-click on a cell has already been handed over by ClickCell.
        Dim el As Infragistics.Win.UIElement = MAANZ.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        If el IsNot Nothing AndAlso el.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)) IsNot Nothing Then Exit Sub
        ' Clicks that land outside a cell, where ElementFromPoint finds no cell context, hand over
        ' the active row here.
        L_UEB(iBSStr(Me.MAANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub

    Private Sub MAANZ_AfterRowExpanded(sender As Object, e As RowEventArgs) Handles MAANZ.AfterRowExpanded
        KeineEvents = True


    End Sub

    Private Sub MAANZ_AfterRowCollapsed(sender As Object, e As RowEventArgs) Handles MAANZ.AfterRowCollapsed
        KeineEvents = True


    End Sub

    ''' <summary>
    ''' Arrow and page keys are replaced by explicit grid actions and marked handled, so the grid's
    ''' own key handling does not run as well. Enter is not marked handled.
    ''' </summary>
    Private Sub MAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MAANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                MAANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                ' Down passes True for both modifier flags of PerformAction, while Up passes False
                ' for both.
                MAANZ.PerformAction(UltraGridAction.NextRow, True, True)
                e.Handled = True
            Case Keys.Right
                MAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                ' Left first collapses an expanded row; only an unexpanded row moves to the
                ' previous cell.
                If MAANZ.ActiveRow.Expanded Then
                    MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                Else
                    MAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                End If
                e.Handled = True
            Case Keys.PageDown
                MAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                MAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            ' Enter hands over the active row the same way a click does.
            Case Keys.Enter
                L_UEB(iBSStr(Me.MAANZ.ActiveRow.Cells("OZ").Value).Trim)
            Case Keys.End
            Case Keys.Home
        End Select

    End Sub

    ''' <summary>
    ''' Shapes the bound grid: one band with one hidden-header group "T1", no group-by box, and row
    ''' selectors showing row numbers. Four known columns get captions, widths and colours, and
    ''' every other column is hidden. Then the active-row colours are set, a saved layout is loaded
    ''' when managed, and the texts are translated. The saved layout is applied after the defaults,
    ''' so a user's layout wins over them.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout
        Try
            ' Only band 0 is shaped here; the loop further down sets active-row colours for every
            ' band.
            Dim ubBand0 As UltraGridBand = e.Layout.Bands(0)
            ubBand0.LevelCount = 1
            ubBand0.Groups.Clear()
            ubBand0.ClearGroupByColumns() 'Gruppierung löschen
            ubBand0.GroupHeadersVisible = False
            ubBand0.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True  'EIN = NOT
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' A click selects the whole row, and MaxSelectedRows keeps the selection to one row,
            ' which matches the single number L_UEB hands over.
            e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Every column is walked so that all of them end up in group "T1". Only oz, bz, me and
            ' ek are shown; the raw KASMAT columns and ALL are hidden.
            Dim colenum As ColumnEnumerator = ubBand0.Columns.GetEnumerator() 'Neues Objekt: Spaltenaufzählung.

            Dim ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn
            While (colenum.MoveNext()) 'Alle Felder im Band durchlaufen ...
                ugc = colenum.Current 'Das aktuelle Feld zuweisen
                With ugc
                    .CellActivation = Activation.AllowEdit
                    .Group = ubBand0.Groups("T1")

                    Select Case .Key.ToLower
                        Case "oz"

                            ' The OZ header shows the number of rows in dtKASMAT as its caption,
                            ' for example "250" after reading 250 materials. It is refreshed
                            ' whenever the grid is rebound.
                            .Header.Caption = dtKASMAT.Rows.Count
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case "bz"
                            .Header.Caption = "Bezeichnung"
                            .Width = 190
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .Level = 0
                        Case "me"
                            .Header.Caption = "ME"
                            .Width = 30
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .Level = 0
                        Case "ek"
                            .Header.Caption = "Einkauf €"
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Right
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Right
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                        Case Else

                            .Hidden = True
                    End Select
                End With
            End While
            ' The visible order is fixed as OZ, BZ, ME, EK, counted up from position 0.
            Dim col As Integer = 0
            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = col
            col = col + 1
            e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = col
            col = col + 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = col
            col = col + 1
            e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = col
            col = col + 1

        Catch ex As Exception
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Try


            ' Active-row colours come from the AKT_ZEILE values and are set on each band's
            ' Override.
            Dim bndEnum As BandEnumerator = Me.MAANZ.DisplayLayout.Bands.GetEnumerator()
            While bndEnum.MoveNext()
                Dim band = bndEnum.Current
                Dim RowColor = band.Override

                RowColor.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                RowColor.ActiveRowAppearance.BackColor = AKT_ZEILE_H

            End While


        Catch ex As Exception
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' The saved layout is loaded only when layout management is on; the grid's firma, program,
        ' user, layout name and connection were set in L_START before the first bind.
        If MAANZ.iBSLayoutVerwalten = True Then
            Me.MAANZ.iBSLayoutLaden()

        End If

        iBSTranslate.iBSTranslateGrid(Me.MAANZ)
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub



    ''' <summary>
    ''' F2, reached by its button or the F2 key, minimises the form without closing it, so the list
    ''' stays loaded.
    ''' </summary>
    Private Sub F2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2.Click

        Me.WindowState = FormWindowState.Minimized


    End Sub

    ''' <summary>
    ''' F7, reached by its button, F7 or Escape, flashes its button colour for 100 ms, sets
    ''' DollarStatus to -1, stores the settings and closes the form. Closing runs
    ''' KABLM215_FormClosed, which stores the settings again.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        Me.F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)

        DollarStatus = -1
        L_SETZE_VG()
        Me.Close()
        Me.F7.BackColor = F7_FARBE_H
    End Sub
#Region " L_START - Startfunktionen "
    ''' <summary>
    ''' The startup sequence run from KABLM215_Load. L_HOLE_VG must come before L_MA_EIN because it
    ''' sets uk_ma and the sort menu that the material query uses. The grid properties must be set
    ''' before L_MA_EIN so that the first bind can load the stored layout.
    ''' </summary>
    Public Sub L_START()
        START_INI()
        L_SCHRIST()
        Call PALAB(Me)

        StartMerker = True
        '---------------------------------------------------------
        '------- DB-Verbindung herstellen
        '---------------------------------------------------------
        Try
            '_________________ cnnPGMDBIBS _________________
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            ' If either connection fails to open, DollarStatus becomes -999 and startup carries
            ' on. The later queries then end in their own Catch blocks.
            cnnPGMDBIBS.Open()
            '_________________ cnnPGMKAIBS _________________
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try


        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()
        Me.F7.ForeColor = F7_FARBE_V
        Me.F7.BackColor = F7_FARBE_H

        Me.SUEIN.Appearance.ForeColor = Color.Black
        Me.SUEIN.Appearance.BackColor = HeaderFarbe
        Me.SUEIN.Appearance.FontData.Bold = DefaultableBoolean.True
        Me.SUEIN.CharacterCasing = CharacterCasing.Lower

        Me.UTOOLTIP.Enabled = TOOLTIP_EIN
        Me.UTOOLTIP.InitialDelay = TT_DELAY


        ' With tooltips switched off globally (TOOLTIP_EIN) the menu item is unchecked; otherwise
        ' the item's state, already restored by L_HOLE_VG, can still switch them off.
        If TOOLTIP_EIN = False Then
            Me.tsm_TT.Checked = False
            Me.UTOOLTIP.Enabled = False
        Else
            If Me.tsm_TT.Checked = False Then
                Me.UTOOLTIP.Enabled = False
            End If
        End If

        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Me.Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        L_MA_EIN()

        ' From here on, the guarded handlers react to user actions.
        StartMerker = False

    End Sub
#End Region
    ''' <summary>
    ''' Sets the font on each top-level control of the form. The global SCHRIST value "Bold" or a
    ''' checked tsm_SCHRIST gives bold text; only SCHRIST "Regular" with the item unchecked resets
    ''' to regular. Any other combination leaves the fonts as they are.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf Me.tsm_SCHRIST.Checked = True Then
            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If


    End Sub
    ''' <summary>
    ''' Maps function keys to buttons: F2 minimises, F3 resets the search, and F7 or Escape closes.
    ''' PerformClick is preceded by Focus, and returning True keeps the key from being processed
    ''' further. All other keys go to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If


        If keyData = Keys.F2 Then
            Me.F2.Focus()
            Me.F2.PerformClick()
            Return True
        End If

        If keyData = Keys.F3 Then
            Me.F3.Focus()
            Me.F3.PerformClick()
            Return True
        End If

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.F7.Focus()
            Me.F7.PerformClick()
            Return True
        End If

        If keyData = Keys.End Then
            Return MyBase.ProcessDialogKey(keyData)

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam equals the fixed value checked
    ''' below; every other Enter goes through normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If CType(msg.LParam, Integer) = 20080415 Then

                Windows.Forms.SendKeys.Send("{TAB}")
                Return True


            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Function InitPGM() As Boolean


        Return True
    End Function
    ''' <summary>
    ''' Loads an integer field into a combo box; an empty field value, shown by an empty ToString,
    ''' clears the selection to Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Loads a double into a numeric editor. Empty and zero both give 0, unlike the Integer and
    ''' Long variants, which give Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Loads an integer into a numeric editor; empty and zero both leave the editor empty
    ''' (Nothing).
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Loads a long into a numeric editor; empty and zero both leave the editor empty (Nothing).
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes a combo value back to the row. With no value, ue_DBNull chooses between DBNull and
    ''' the default ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Writes a double back to the row. Nothing, empty text and 0 all count as no value, so a real
    ''' 0 is stored as DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Zero is tested as a double and the value is then stored with CInt, which rounds: 3.7 becomes
    ''' 4 and 2.5 becomes 2. Nothing, empty text and 0 fall back to DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub
    ''' <summary>
    ''' Same rule as the integer variant but converted with CLng; 0 counts as no value.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub


#End Region
#Region " KABLM215 "


    Private Sub KABLM215_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus


    End Sub

    Private Sub KABLM215_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave


    End Sub

    ''' <summary>
    ''' Startup runs before the form's controls are translated, so texts set during L_START are also
    ''' passed through iBSTranslateControl.
    ''' </summary>
    Private Sub KABLM215_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' "AUS" hides the progress bar and shows F2 again. Any other value shows the bar in F2's
    ''' place, F2's width, with maximum V_MAX and step 1. UPB_WiN chooses between theme colours and
    ''' the UPB colour values.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            Me.UPB.Hide()
            Me.F2.Show()
        Else
            Me.UPB.Value = 0
            Me.UPB.Show()
            Me.UPB.Width = Me.F2.Width
            Me.F2.Hide()
            Me.UPB.Maximum = V_MAX
            If UPB_WiN = True Then
                Me.UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                Me.UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                Me.UPB.FillAppearance.ForeColor = UPB_FARBE_V
                Me.UPB.FillAppearance.BackColor = UPB_FARBE_H

            End If

            Me.UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Restores the form from the user's KAVOR row, loads the KAUSER row and looks up the catalog
    ''' in KASKAT to set uk_ma. The settings are one key/value string DRVOR, read with GetItemID and
    ''' written with PutItemID. A missing settings row is created with defaults; a missing catalog
    ''' shows a message and closes the form through F7.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try


            cmd.Connection = cnnPGMKAIBS

            ' The settings row is keyed by the form's Name and the current user, so each user has
            ' separate settings for this form.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives the insert, update and delete commands from the select
            ' above; daKAVOR.Update needs them to write the row.
            Dim kavor_builder As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = kavor_builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = kavor_builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = kavor_builder.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' When no settings row exists, one is inserted with position 0,0, size 700 x 700 and
            ' not maximised. Position 0 later centres the form.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim datarow As DataRow
                datarow = dtKAVOR.NewRow
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "700")
                PutItemID(DRVOR, "ME_Y", "700")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                datarow("DRVOR") = DRVOR

                datarow("PROGRAMM") = Me.Name
                datarow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(datarow)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' Stored widths or heights below 200, or values that fail to read, fall back to 700; a
            ' stored 150 x 900 opens as 700 x 900.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 700
                Dim ME_Y As Integer = 700
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If ME_X < 200 Then
                        ME_X = 700
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 700
                    End If
                Catch ex As Exception
                    ME_X = 700
                    ME_Y = 700
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' X_POS 0 centres the form on screen; any other value places it with the stored
                ' position and size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If


            '================= Bildschirmprüfung =====================
            Dim screen() As Windows.Forms.Screen
            screen = Windows.Forms.Screen.AllScreens

            Dim OK As Boolean = True

            Dim allscreen As String = ""
            Dim ScreenBreite As Integer
            Dim ScreenHoehe As Integer

            ' Each screen is checked in turn, and the first one whose width is below X_POS or
            ' height below Y_POS marks the position as off screen. With X_POS 2500 and a first
            ' screen 1920 wide, the form is reset.
            For Each scr As Windows.Forms.Screen In screen


                allscreen = allscreen & scr.DeviceName
                ScreenBreite = scr.Bounds.Width
                ScreenHoehe = scr.Bounds.Height

                If X_POS > ScreenBreite Then
                    OK = False
                    Exit For
                End If
                If Y_POS > ScreenHoehe Then
                    OK = False
                    Exit For
                End If
            Next
            ' StartMerker is cleared around the click because tsm_NORM_Click ignores clicks during
            ' startup. The reset moves the form to 0,0 at 700 x 700 and stores that.
            If OK = False Then
                StartMerker = False
                Me.tsm_NORM.PerformClick()
                StartMerker = True
            End If
            '=========================================================
            If iBSStr(GetItemID(DRVOR, "SORT")) = "" Then
                ' A blank or "N" SORT entry selects number order; any other value selects
                ' description order.
                Me.tsm_SORT_NR.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "SORT")) = "N" Then
                    Me.tsm_SORT_NR.Checked = True
                Else
                    Me.tsm_SORT_BEZ.Checked = True
                End If
            End If
            ' The start focus option is either material list (tsm_AUF_MA) or search field
            ' (tsm_AUF_SU); a stored "T" for one clears the other. With neither stored, the menu's
            ' own state is kept.
            If iBSStr(GetItemID(DRVOR, "tsm_AUF_MA")) = "T" Then
                Me.tsm_AUF_MA.Checked = True
                Me.tsm_AUF_SU.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_AUF_SU")) = "T" Then
                    Me.tsm_AUF_SU.Checked = True
                    Me.tsm_AUF_MA.Checked = False
                End If
            End If


            ' A stored "T" checks the bold option and applies it at once through L_SCHRIST.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                Me.tsm_SCHRIST.Checked = False
            Else

                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    Me.tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    Me.tsm_SCHRIST.Checked = False
                End If
            End If
            ' Tooltips default to on when nothing is stored.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                Me.tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    Me.tsm_TT.Checked = True
                Else
                    Me.tsm_TT.Checked = False
                End If
            End If
            ' The minimise-after-transfer option defaults to off when nothing is stored.
            If iBSStr(GetItemID(DRVOR, "tsm_NFE")) = "" Then
                Me.tsm_NFE.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_NFE")) = "T" Then
                    Me.tsm_NFE.Checked = True
                Else
                    Me.tsm_NFE.Checked = False
                End If
            End If
        Catch ex As Exception
            ' Any error here is reported, and the user and catalog lookups still run.
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try


        ' The user's row is read even when the settings part failed, because the catalog lookup
        ' below depends on it.
        Dim cmdBN As New Odbc.OdbcCommand

        Try
            cmdBN.Connection = cnnPGMKAIBS

            cmdBN.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdBN.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdBN.CommandType = CommandType.Text

            daKAUSER.SelectCommand = cmdBN

            dtKAUSER = New DataTable
            dtKAUSER.Clear()

            daKAUSER.Fill(dtKAUSER)
        Catch ex As Exception
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdBN IsNot Nothing Then
                cmdBN.Dispose()
            End If
        End Try

        ' The first KAUSER row gives the user's catalog number; a blank value falls back to "1".
        Dim meKat As String = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        If meKat = "" Then
            meKat = "1"
        End If


        Dim cmdKT As New Odbc.OdbcCommand

        Try


            cmdKT.Connection = cnnPGMKAIBS

            ' The catalog is looked up under company KT_FIRMA, while L_MA_EIN reads materials
            ' under MA_FIRMA.
            cmdKT.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            cmdKT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = meKat
            cmdKT.CommandType = CommandType.Text

            daKASKAT.SelectCommand = cmdKT

            dtKASKAT = New DataTable
            dtKASKAT.Clear()

            daKASKAT.Fill(dtKASKAT)


            ' An unknown catalog shows a message and closes the form through F7, which stores the
            ' settings before closing.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & meKat & "' ist im Benutzer nicht definiert!")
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
                Me.F7.PerformClick()
                Exit Sub
            End If
            ' UK_MA of the catalog becomes the KATALOG filter for the material query.
            uk_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim


        Catch ex As Exception
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdKT IsNot Nothing Then
                cmdKT.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current window and menu state into the user's KAVOR row. The row is read again
    ''' first so the update commands match it. Any failure, including a missing row, shows a single
    ''' message and stops without writing.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try


            cmd.Connection = cnnPGMKAIBS

            ' The row is read fresh because tsm_INFO_Click may have loaded the global row into the
            ' same table.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim datarow As DataRow
            datarow = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            ' Position is stored only in the normal window state, so a minimised or maximised
            ' window keeps the last normal position. Width and height are always stored.
            If Me.WindowState = FormWindowState.Normal Then
                PutItemID(DRVOR, "X_POS", Me.Location.X)
                PutItemID(DRVOR, "Y_POS", Me.Location.Y)
            End If
            PutItemID(DRVOR, "ME_X", Me.Width)
            PutItemID(DRVOR, "ME_Y", Me.Height)

            If Me.tsm_SORT_NR.Checked = True Then
                PutItemID(DRVOR, "SORT", "N")
            Else
                PutItemID(DRVOR, "SORT", "B")
            End If

            ' Only a checked option writes its pair of values; with neither checked, the stored
            ' values stay as they were.
            If Me.tsm_AUF_MA.Checked = True Then
                PutItemID(DRVOR, "tsm_AUF_MA", "T")
                PutItemID(DRVOR, "tsm_AUF_SU", "F")
            End If
            If Me.tsm_AUF_SU.Checked = True Then
                PutItemID(DRVOR, "tsm_AUF_SU", "T")
                PutItemID(DRVOR, "tsm_AUF_MA", "F")
            End If

            If Me.tsm_SCHRIST.Checked = True Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            If Me.tsm_TT.Checked = True Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If
            If Me.tsm_NFE.Checked = True Then
                PutItemID(DRVOR, "tsm_NFE", "T")
            Else
                PutItemID(DRVOR, "tsm_NFE", "F")
            End If

            datarow("DRVOR") = DRVOR
            datarow("PROGRAMM") = Me.Name
            datarow("BENUTZER") = AppVar.BENUTZER

            ' Update sends the changed row through the update command built from the fresh select.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABLM215")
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
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Flashes the F7 colour, stores the settings, then disposes the form and closes both
    ''' connections.
    ''' </summary>
    Private Sub KABLM215_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        Me.F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()

        '---------------------------------------------------------
        '------- DB-Verbindung Schließen cnnPGMDBIBS
        '---------------------------------------------------------
        cnnPGMDBIBS.Close()


        '---------------------------------------------------------
        '------- DB-Verbindung Schließen cnnPGMKAIBS
        '---------------------------------------------------------
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABLM215_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub KABLM215_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

    End Sub

    ''' <summary>
    ''' Once the form is on screen, focus goes to the search field or to the first grid row,
    ''' according to the start option read from the settings.
    ''' </summary>
    Private Sub KABLM215_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Me.tsm_AUF_SU.Checked = True Then
            Me.iBS_SetStatusText("Suchbegriff eingeben...")
            Me.Refresh()
            Me.SUEIN.Focus()
        End If

        If Me.tsm_AUF_MA.Checked = True Then
            Me.iBS_SetStatusText("Material wählen...")
            Me.Refresh()
            MAANZ.Focus()
            If MAANZ.Rows.Count > 0 Then
                MAANZ.Rows(0).Activated = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears StartMerker on the first paint in case startup left it set; later paints do nothing.
    ''' </summary>
    Private Sub KABLM215_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker = False Then
            Exit Sub
        End If
        StartMerker = False

    End Sub

#End Region
#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub


    Private Sub cnm218_Rechner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")

    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")

    End Sub

    Private Sub tsmFernwartung_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmFernwartung.Click
        Me.tsm_FAVI.PerformClick()

    End Sub


    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click

        Me.Close()

    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHardCopy.Click
        'Druck des Bildschirm-Inhalts an Standarddrucker.
        HardCopy(Me)

    End Sub


#Region " Menu-Bereich "

#Region " Funktion - Menu "


    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        Me.tsm_NORM.PerformClick()

    End Sub


#End Region

    ''' <summary>
    ''' Resets the window to 0,0 at 700 x 700 in the normal state and stores that at once. It does
    ''' nothing during startup, which is why L_HOLE_VG clears StartMerker around its call.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then

            Exit Sub
        End If
        X_POS = 0
        Y_POS = 0
        Me.Width = 700
        Me.Height = 700

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub
#Region " Optionen - Menu "


    ''' <summary>
    ''' The options menu is reopened so more than one option can be changed in one go; the tsm_NFE
    ''' choice is stored at once.
    ''' </summary>
    Private Sub tsm_NFE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NFE.Click
        Me.tsm_OPTIONEN.ShowDropDown()
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Only reopens the menu; the fonts change in tsm_SCHRIST_CheckedChanged.
    ''' </summary>
    Private Sub tsm_SCHRIST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.Click

        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Tooltips follow the menu item's checked state straight away, and the menu stays open.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        If Me.tsm_TT.Checked = True Then
            Me.UTOOLTIP.Enabled = True
        Else
            Me.UTOOLTIP.Enabled = False
        End If

        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region
#Region " Hilfe - Menu "

    ''' <summary>
    ''' Builds the info file path from the INFO directory in the GLOBAL/ALLE settings row plus
    ''' "Liste Material" and opens ANZINFO as an owned window. A missing global row shows a message
    ''' and stops. Other read errors are ignored and the window still opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim cmdZVO As New Odbc.OdbcCommand
        cmdZVO.Parameters.Clear()
        Try


            cmdZVO.Connection = cnnPGMKAIBS

            ' This reuses daKAVOR and dtKAVOR, replacing the per-user row in the table; L_SETZE_VG
            ' reads that row again before writing.
            cmdZVO.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdZVO.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdZVO.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdZVO.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdZVO

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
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

            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & "Liste Material"

        Catch ex As Exception
        Finally
            If cmdZVO IsNot Nothing Then
                cmdZVO.Dispose()
            End If
        End Try

        Dim NewChildForm As New ANZINFO
        AddOwnedForm(NewChildForm)
        NewChildForm.ShowInTaskbar = True
        NewChildForm.Text = Me.Text
        Try
            NewChildForm.Show()
            NewChildForm.Activate()
        Catch ex As System.Exception
            Dim NewError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally

        End Try


    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Applies the font choice straight away once startup is over, then reopens the options menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then

            Exit Sub
        End If
        L_SCHRIST()
        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Expands or collapses all rows at every level and uses the button's CheckState to remember
    ''' which was done last. The image briefly shows back_16, with 100 ms pauses and a refresh so
    ''' the change is visible, before showing up_16 or down_16.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If Me.tsb_EXPAND.CheckState = CheckState.Unchecked Then
            'ALLE STUFEN EXPANDIEREN...
            MAANZ.Rows.ExpandAll(True)

            Me.tsb_EXPAND.CheckState = CheckState.Checked
            Threading.Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()

        Else
            'ALLE STUFEN COLLAPSIEREN
            MAANZ.Rows.CollapseAll(True)

            Me.tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()

        End If

    End Sub


    ''' <summary>
    ''' If the item reads unchecked here it is checked again and nothing reloads, so one sort order
    ''' always stays selected. Otherwise the other sort item is cleared and the list is read again
    ''' with the new ORDER BY.
    ''' </summary>
    Private Sub tsm_SORT_NR_Click(sender As Object, e As EventArgs) Handles tsm_SORT_NR.Click
        If Me.tsm_SORT_NR.Checked = False Then
            Me.tsm_SORT_NR.Checked = True
        Else
            Me.tsm_SORT_BEZ.Checked = False
            L_MA_EIN()
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the number sort: an unchecked state is restored, and a checked state clears the
    ''' other item and reloads.
    ''' </summary>
    Private Sub tsm_SORT_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_SORT_BEZ.Click
        If Me.tsm_SORT_BEZ.Checked = False Then
            Me.tsm_SORT_BEZ.Checked = True
        Else
            Me.tsm_SORT_NR.Checked = False
            L_MA_EIN()
        End If
    End Sub


    ''' <summary>
    ''' The two start focus options exclude each other, and the choice is stored at once.
    ''' </summary>
    Private Sub tsm_AUF_MA_Click(sender As Object, e As EventArgs) Handles tsm_AUF_MA.Click
        If Me.tsm_AUF_MA.Checked = True Then
            Me.tsm_AUF_SU.Checked = False
        End If
        Me.tsm_AUF.ShowDropDown()
        L_SETZE_VG()

    End Sub

    Private Sub tsm_AUF_SU_Click(sender As Object, e As EventArgs) Handles tsm_AUF_SU.Click
        If Me.tsm_AUF_SU.Checked = True Then
            Me.tsm_AUF_MA.Checked = False
        End If
        Me.tsm_AUF.ShowDropDown()
        L_SETZE_VG()

    End Sub


    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        Me.iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter' oder den 'Pfeiltasten' oder 'Strg+M' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Filters dvKASMAT as the text changes; SUEIN lowercases input. A leading "#" is removed and
    ''' the ganzeswort flag is set: "#abc" searches "abc" with True, "abc" searches "abc" with
    ''' False. An empty box or a lone "#" does nothing, so clearing the text keeps the last filter
    ''' until F3.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim suchtext As String = iBSStr(Me.SUEIN.Value).Trim
        Dim ganzeswort As Boolean = True

        If suchtext = "" Then
            Exit Sub
        End If

        If suchtext.Substring(0, 1) = "#" Then
            Dim welength As Integer = suchtext.Length

            If welength = 1 Then
                Exit Sub
            End If
            ganzeswort = True
            suchtext = suchtext.Substring(1, welength - 1)

        Else
            ganzeswort = False

        End If

        SUCHEN(dvKASMAT, suchtext, ganzeswort)

    End Sub

    ''' <summary>
    ''' Up, Down and Enter move focus from the search field to the grid; other keys are left to the
    ''' editor, and nothing happens during startup.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then

            Exit Sub
        End If
        Select Case e.KeyValue
            Case Keys.Up
                MAANZ.Focus()
            Case Keys.Down
                MAANZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.End
            Case Keys.Home
            Case Keys.Enter
                MAANZ.Focus()
        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave


    End Sub

    ''' <summary>
    ''' Removes the search: a new unfiltered view over the rows from the last L_MA_EIN, an empty
    ''' search box, and focus by the start option. Rebinding raises MAANZ_InitializeLayout, which
    ''' sets the columns and the OZ header count again.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        dtKASMAT = orKASMAT

        dvKASMAT = New DataView(dtKASMAT)
        dvKASMAT.RowFilter = "" ' Filter löschen
        Me.SUEIN.Value = ""

        If Me.tsm_AUF_MA.Checked = True Then
            MAANZ.Focus()
            If MAANZ.Rows.Count > 0 Then
                MAANZ.Rows(0).Activated = True
            End If
        End If
        If Me.tsm_AUF_SU.Checked = True Then
            Me.SUEIN.Focus()
        End If

        MAANZ.DataSource = Nothing
        MAANZ.DataSource = dvKASMAT

    End Sub

    ''' <summary>
    ''' Resets the search through F3, then always puts focus in the search field, whatever the start
    ''' option is.
    ''' </summary>
    Private Sub tsm_FINDEN_Click(sender As Object, e As EventArgs) Handles tsm_FINDEN.Click
        Me.F3.PerformClick()

        Me.SUEIN.Value = ""
        Me.SUEIN.Focus()

    End Sub

    Private Sub tsm_MAANZ_Click(sender As Object, e As EventArgs) Handles tsm_MAANZ.Click
        MAANZ.Focus()

    End Sub

    ''' <summary>
    ''' Hovering over a function button highlights it in bold with FTAbs and gives it focus; leaving
    ''' restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        Me.F2.ForeColor = FTAbs
        Me.F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        Me.F2.Focus()

    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        Me.F2.ForeColor = FTAbi
        Me.F2.Font = FTAf0

    End Sub


    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        Me.F3.ForeColor = FTAbs
        Me.F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        Me.F3.Focus()

    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        Me.F3.ForeColor = FTAbi
        Me.F3.Font = FTAf0

    End Sub


    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = FTAbs
        Me.F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        Me.F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = FTAbi
        Me.F7.Font = FTAf0

    End Sub

End Class
